' A TextBox that filters keystrokes by the chosen InputType, shows numbers with thousands
' separators and checks the entry when focus leaves. KeyPress sends each character to
' ValidateInput, which rejects keys. KeyUp for Decimals and TextChanged for Numbers then regroup
' the digits and put the caret at the end. The overridden Text getter strips commas, so every
' check and reformat works on plain digits, while TextLength still counts the commas shown.
' Validating runs ValidateNcode or Length and reports failures through one ErrorProvider, and
' Enter and Leave add and remove a highlight label on the parent and swap the back color.
Imports System.ComponentModel
Partial Public Class RaldeVan : Inherits TextBox

#Region "Declaration"
    ''' <summary>
    ''' Values not given a number count on from the one before, so Alphabets is 2, NumberAndAlphabet
    ''' 3, Decimals 4 and NationalCode 5.
    ''' </summary>
    Public Enum Inputs
        Standard = 0
        Numbers = 1
        Alphabets
        NumberAndAlphabet
        Decimals
        NationalCode
    End Enum
    
    ''' <summary>
    ''' Shared by every check in Validating, which sets its icon and message; Validated clears the
    ''' message again.
    ''' </summary>
    Private err As New ErrorProvider
#End Region

#Region "Property(ies)"
    ''' <summary>
    ''' Read afresh on every keypress, KeyUp, TextChanged, hover and Validating, so a change affects
    ''' the next event without reformatting text already typed.
    ''' </summary>
    <Category("Custom"), Description("Property for InputType validation set by the user")> _
    Public Property InputType() As Inputs
        Get
            Return mInputType
        End Get
        Set(ByVal value As Inputs)
            mInputType = value
        End Set
    End Property
    <Category("Custom"), Description("Selects the Text On Focus if True")> _
    Public Property OnFocusSelText() As Boolean
        Get
            Return mOnFocusSelText
        End Get
        Set(ByVal value As Boolean)
            mOnFocusSelText = value
        End Set
    End Property
    ''' <summary>
    ''' Only the Decimals and Numbers input types produce a tooltip on hover.
    ''' </summary>
    <Category("Custom"), Description("Property For Show Currency Digits in Tooltip")> _
    Public Property ShowTooltip() As Boolean
        Get
            Return mShowDigitOnTooltip
        End Get
        Set(ByVal value As Boolean)
            mShowDigitOnTooltip = value
        End Set
    End Property
    ''' <summary>
    ''' Grouping is applied in KeyUp for Decimals and in TextChanged for Numbers; other input types
    ''' ignore it.
    ''' </summary>
    <Category("Custom"), Description("Property For Thousand Separator ")> _
    Public Property Separator() As Boolean
        Get
            Return mSeparator
        End Get
        Set(ByVal value As Boolean)
            mSeparator = value
        End Set
    End Property
    ''' <summary>
    ''' With True, only text that is empty after trimming skips Validating; any other text is still
    ''' checked.
    ''' </summary>
    <Category("Custom"), Description("Property For Allow Null")> _
   Public Property AllowNull() As Boolean
        Get
            Return mAllowNull
        End Get
        Set(ByVal value As Boolean)
            mAllowNull = value
        End Set
    End Property
    ''' <summary>
    ''' Lets ValidateInput accept one "-" key; whether it stands first is checked afterwards in
    ''' KeyUp or TextChanged.
    ''' </summary>
    <Category("Custom"), Description("Allow To Enter Negative Numbers")> _
    Public Property AllowNegative() As Boolean
        Get
            Return mAllowNegativeNumber
        End Get
        Set(ByVal value As Boolean)
            mAllowNegativeNumber = value
        End Set
    End Property
    <Category("Custom"), Description("Set or Get if the control should shows the highlight when control become active.")> _
    Public Property Highlight() As Boolean
        Get
            Return mHighlight
        End Get
        Set(ByVal value As Boolean)
            mHighlight = value
        End Set
    End Property

    <Category("Custom"), Description("Set or Get the color for Highlight.")> _
    Public Property HighlightColor() As System.Drawing.Color
        Get
            Return mHighlightColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            mHighlightColor = value
        End Set
    End Property

    <Category("Custom"), Description("Set or Get the back color when control become active.")> _
    Public Property SelectedBackColor() As System.Drawing.Color
        Get
            Return mSelectedBackColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            mSelectedBackColor = value
        End Set
    End Property

#End Region

#Region "Bool Commands"
    ''' <summary>
    ''' True only when the first character is "-"; together with HasNegative it separates no minus,
    ''' a leading minus and a minus elsewhere.
    ''' </summary>
    Private Function CheckNegative(ByVal txt As String) As Boolean
        If txt.StartsWith("-") Then
            Return True
        End If
        Return False
    End Function
    Private Function HasNegative(ByVal txt As String) As Boolean
        If txt.Contains("-") Then
            Return True
        End If
        Return False
    End Function
#End Region

#Region "Text Assignment"
    Public Overrides Property Text() As String
        Get
            ' The getter always returns the text without thousands separators. DecGroup,
            ' FormatNumber and Length all read this comma-free value.
            Return MyBase.Text.Replace(",", "")
        End Get
        Set(ByVal value As String)
            ' Mono raises TextChanged again for the same grouped text, because it compares the new
            ' value with the stripped Text; assigning only a changed value ends that loop.
            If value <> MyBase.Text Then
                MyBase.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' The length of the text as shown, commas included, as on .NET; Mono measures the stripped
    ''' Text, which would leave the caret before the last digits.
    ''' </summary>
    Public Overrides ReadOnly Property TextLength() As Integer
        Get
            Return MyBase.Text.Length
        End Get
    End Property
#End Region

#Region "Events"
    Private mInputType As Inputs
    Private mOnFocusSelText As Boolean
    Private mShowDigitOnTooltip As Boolean
    Private mSeparator As Boolean
    Private mAllowNull As Boolean
    Private mAllowNegativeNumber As Boolean
    Private mHighlight As Boolean
    Private mHighlightColor As System.Drawing.Color
    Private mLimitForInt32 As Boolean
    Private mLimitForInt64 As Boolean
    Private mSelectedBackColor As System.Drawing.Color
    Private lblHighlight As New Label
    ''' <summary>
    ''' Highlight, back color and selection are applied when the box becomes active and undone in
    ''' the Leave handler.
    ''' </summary>
    Private Sub RaldeVan_Enter(sender As Object, e As EventArgs) Handles Me.Enter
        If mHighlight Then
            ' Left and Top are in the parent's coordinates, so the label is 2 pixels larger than
            ' the box on every side; Bottom - Top is the height.
            Dim rect As New Rectangle(Left - 2, Top - 2, Width + 4, Bottom - Top + 4)
            ' Needs a non-null Parent; the label is removed again in the Leave handler.
            Me.Parent.Controls.Add(lblHighlight)
            lblHighlight.Bounds = rect
            lblHighlight.BackColor = mHighlightColor
        End If
        If SelectedBackColor <> SystemColors.Window Then
            Me.BackColor = SelectedBackColor
        End If

        If mOnFocusSelText = True Then
            ' Len(Me.Text) counts the comma-free text, which is shorter than what is shown, so
            ' SelectAll is what covers the whole grouped text.
            Me.SelectionStart = 0
            Me.SelectionLength = Len(Me.Text)
            Me.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Repeats the selection for focus that arrives without an Enter, with the same comma-length
    ''' caveat.
    ''' </summary>
    Private Sub RaldeVan_GotFocus(sender As Object, e As EventArgs) Handles Me.GotFocus
        If mOnFocusSelText = True Then
            Me.SelectionStart = 0
            Me.SelectionLength = Len(Me.Text)
            Me.SelectAll()
        End If
    End Sub

    Private Sub RaldeVan_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress
        ' A rejected key is marked Handled, so it never reaches the text.
        If Not ValidateInput(e.KeyChar) Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Only Decimals is regrouped here; Numbers is regrouped in TextChanged instead.
    ''' </summary>
    Private Sub RaldeVan_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Select Case mInputType
            Case Inputs.Decimals
                If mAllowNegativeNumber Then
                    If HasNegative(Me.Text.Trim) Then
                        If CheckNegative(Me.Text.Trim) Then
                            ' Requiring more than one character leaves a lone "-" untouched.
                            If mSeparator = True And Me.TextLength > 1 Then
                                ' For "-1234.5" DecGroup gives "-1,234.5"; the Text setter skips
                                ' the assignment when the grouped text is already shown.
                                Text = DecGroup(Me.Text)
                                ' TextLength includes the commas, so the caret lands after the
                                ' last character.
                                Me.SelectionStart = Me.TextLength
                            End If
                        Else
                            ' A minus that is not first shows an information message, empties the
                            ' box and keeps focus in it.
                            MessageBox.Show("علامت منفی باید در ابتدای اعداد درج گردد", "ارزیابی اطلاعات", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Clear()
                            Me.Focus()
                        End If
                    Else
                        If mSeparator = True And Me.TextLength > 0 Then
                            Text = DecGroup(Me.Text)
                            Me.SelectionStart = Me.TextLength
                        End If
                    End If
                Else
                    If mSeparator = True And Me.TextLength > 0 Then
                        Text = DecGroup(Me.Text)
                        Me.SelectionStart = Me.TextLength
                    End If
                End If
        End Select
    End Sub
    Private Sub RaldeVan_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        ' BackColor returns to SystemColors.Window whatever it was before Enter.
        Me.Parent.Controls.Remove(lblHighlight)
        Me.BackColor = SystemColors.Window
    End Sub

    Private Sub RaldeVan_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        If mOnFocusSelText = True Then
            Me.SelectionStart = 0
            Me.SelectionLength = Len(Me.Text)
            Me.SelectAll()
        End If
    End Sub
    Private Function ValidateInput(ByRef keyC As Char) As Boolean
        ' Control characters such as Backspace pass in every mode, so editing keys keep working.
        If Char.IsControl(keyC) Then
            Return True
        End If
        Select Case mInputType
            Case Inputs.Numbers
                If mAllowNegativeNumber Then
                    ' Split gives one element when Text has no "-", so a second minus is refused;
                    ' the test ignores the caret position, and Char.IsNumber accepts any Unicode
                    ' numeric character, not just 0-9.
                    If (Char.IsNumber(keyC) Or (keyC = "-" And (Split(Text, "-").Length <= 1))) Then
                        Return True
                    End If
                Else
                    If Char.IsNumber(keyC) Then
                        Return True
                    End If
                End If
            Case Inputs.Decimals
                If mAllowNegativeNumber Then
                    ' The "." test works the same way: one decimal point and, when negatives are
                    ' allowed, one minus.
                    If (Char.IsNumber(keyC) Or (keyC = "." And (Split(Text, ".").Length <= 1))) Or (keyC = "-" And (Split(Text, "-").Length <= 1)) Then
                        Return True
                    End If
                Else
                    If (Char.IsNumber(keyC) Or (keyC = "." And (Split(Text, ".").Length <= 1))) Then
                        Return True
                    End If
                End If
            Case Inputs.Alphabets
                If Char.IsLetter(keyC) Or Char.IsWhiteSpace(keyC) Then
                    Return True
                End If
            Case Inputs.NumberAndAlphabet
                If Char.IsLetterOrDigit(keyC) Or Char.IsWhiteSpace(keyC) Then
                    Return True
                End If
            ' Standard and NationalCode accept every key; a national code is checked only in
            ' Validating.
            Case Inputs.Standard
                Return True
            Case Inputs.NationalCode
                Return True
        End Select
        ' Keys the chosen mode refuses, and any key when InputType lies outside the enum, end
        ' here.
        Return False
    End Function


    ''' <summary>
    ''' Weighted check of exactly ten digits: digits 1 to 9 are multiplied by 10 down to 2 and
    ''' summed mod 11. A remainder below 2 must equal digit 10, otherwise 11 minus it must. For
    ''' 1000000001 the sum is 10 and 10 mod 11 is 10, so digit 10 must be 11 - 10 = 1, and it
    ''' passes.
    ''' </summary>
    Private Function ValidateNcode(ByVal NC As String) As Boolean
        ' Anything but ten digits 0-9 returns False; leading zeros are kept in the text.
        If Not System.Text.RegularExpressions.Regex.IsMatch(NC, "\A[0-9]{10}\z") Then
            Return False
        End If
        ' The first digit gets weight 10 and the ninth gets 2.
        Dim weight As Integer = 10
        Dim sum As Integer = 0
        For i As Integer = 0 To 8
            sum += Int32.Parse(NC(i).ToString()) * weight
            weight -= 1
        Next
        Dim remainder As Integer = sum Mod 11
        ' The tenth digit is the check digit compared with the remainder.
        Dim checkDigit As Integer = Int32.Parse(NC(9))
        If remainder < 2 Then
            If remainder = checkDigit Then
                Return True
            Else : Return False
            End If
        Else
            If (11 - remainder = checkDigit) Then
                Return True
            Else : Return False
            End If
        End If
    End Function
    ' Checks if the number of digits after the decelmal and the before the decelmal less thatn specified number
    Private Function Length(ByVal inputs As String) As Boolean
        ' Returns False unless the text converts and has at most 15 integer digits and 3 digits
        ' after the point: "-12.050" passes, with 2 integer and 3 fraction digits, while
        ' "123.4567" fails on its 4 fraction digits.
        Dim dot As Integer = 0
        Dim des As Integer = 0
        Dim num As Long = 0
        ' Text that does not convert, such as a lone "-", a trailing "." or more than 19 digits, is
        ' no valid number.
        Try
            If inputs.Contains(".") Then
                dot = inputs.IndexOf(".") + 1
                des = Convert.ToInt32(inputs.Substring(dot))
                ' The integer part comes from the decimal value read with the invariant culture
                ' and truncated toward zero, so "-12.9" gives -12.
                num = Convert.ToInt64(Math.Truncate(Convert.ToDecimal(inputs, Globalization.CultureInfo.InvariantCulture)))
            Else
                ' Without a point the whole text must convert to a Long, using the current
                ' culture.
                num = Convert.ToInt64(inputs)
            End If
        Catch ex As Exception
            Return False
        End Try
        ' A 16-digit integer part such as 1234567890123456 fails here.
        If Math.Abs(num).ToString.Length > 15 Then
            Return False
        Else
            ' The digits after the point as typed, so leading zeros count.
            Dim abs_decimal As String = If(dot > 0, inputs.Substring(dot), "")
            If abs_decimal.Length > 3 Then
                Return False
            Else
                Return True
            End If
        End If
    End Function
    ' add separator to decelmal number (currency characteristics)
    Private Function DecGroup(ByVal strValor As String, Optional ByVal intNumDecimales As Integer = 0) As String
        Dim strResto As String
        Dim strDevolver As String = ""
        Dim intI As Integer
        Dim blnNegativo As Boolean = False ' Declare a variable as negative and set it to false.

        ' Commas are removed first, so text that is already grouped can be passed in again.
        strValor = strValor.Replace(",", "") ' جدا کننده هزار ها حذف گردد

        ' The split is at the first point; strDevolver keeps the point and everything after it.
        If InStr(strValor, ".") > 0 Then ' Check if the number has decimals
            strResto = Mid(strValor, 1, InStr(strValor, ".") - 1)
            strDevolver = Mid(strValor, InStr(strValor, "."))
        Else
            strResto = strValor
        End If

        If Mid(strResto, 1, 1) = "-" Then ' Check is number is negative
            blnNegativo = True ' Set a flag
            strResto = Mid(strResto, 2) ' take negative symbol out
        End If

        Dim strEntero As String = strResto
        strResto = ""
        ' Commas are added from the right: "1234567" gives ",567" with "1234" left, then
        ' ",234,567" with "1" left, ending as "1,234,567".
        Do While strEntero.Length > 3 ' This is where the commas are added
            strResto = "," & Mid(strEntero, strEntero.Length - 2, 3) & strResto
            strEntero = Mid(strEntero, 1, strEntero.Length - 3)
        Loop

        ' Pads the fraction with zeros up to intNumDecimales digits: ".5" with 3 gives ".500".
        ' With the default of 0 the fraction is left as typed.
        If intNumDecimales <> 0 Then ' اضافه کردن اعشار در صورت صفر بودن
            If strDevolver = "" Then strDevolver = "."
            For intI = Len(strDevolver) - 1 To intNumDecimales - 1
                strDevolver = strDevolver + "0"
            Next
        End If

        strResto = strEntero + strResto + strDevolver
        If Mid(strResto, 1, 1) = "," Then strResto = Mid(strResto, 2)
        ' The sign is put back in front of the first group, so "-1234" becomes "-1,234".
        If blnNegativo Then strResto = "-" & strResto 'If the number was negative, show again the sign
        Return strResto
    End Function
    ''' <summary>
    ''' One ToolTip serves every hover of the box.
    ''' </summary>
    Private tip As New ToolTip
    ''' <summary>
    ''' The tooltip text is whatever NumToStr.GetStringOfNumber returns for the trimmed, comma-free
    ''' text.
    ''' </summary>
    Private Sub RaldeVan_MouseHover(sender As Object, e As EventArgs) Handles Me.MouseHover
        If Not mShowDigitOnTooltip Then Exit Sub
        Dim NUM As New NumToStr
        ' Balloon, fading and a 2000 ms display time are set again on each hover of the shared
        ' ToolTip.
        tip.IsBalloon = True
        tip.UseFading = True
        tip.AutoPopDelay = 2000
        Select Case Me.InputType
            Case Inputs.Decimals
                tip.SetToolTip(Me, NUM.GetStringOfNumber(Me.Text.Trim))
            Case Inputs.Numbers

                tip.SetToolTip(Me, NUM.GetStringOfNumber(Me.Text.Trim))
        End Select
    End Sub

    
    ''' <summary>
    ''' Regroups the Numbers input type with FormatNumber as the text changes; Decimals is handled
    ''' in KeyUp.
    ''' </summary>
    Private Sub RaldeVan_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged
        Select Case mInputType
            Case Inputs.Numbers
                If mAllowNegativeNumber Then
                    If HasNegative(Me.Text.Trim) Then
                        If CheckNegative(Me.Text.Trim) Then
                            If mSeparator = True And Me.TextLength > 1 And IsNumeric(Me.Text.Trim) Then
                                ' "-1234" is formatted from -1234 to "-1,234". The assignment
                                ' raises TextChanged again, and that pass yields the same string,
                                ' so the Text setter makes no further assignment and the recursion
                                ' stops.
                                Text = FormatNumber(-CType(Me.Text.Trim.Replace("-", ""), Double), 0, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.True)
                                Me.SelectionStart = Me.TextLength
                            End If
                        Else
                            MessageBox.Show("علامت منفی باید در ابتدای اعداد درج گردد", "ارزیابی اطلاعات", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' Clear raises TextChanged with empty text, which no branch acts on.
                            Me.Clear()
                            Me.Focus()
                        End If
                    Else
                        If mSeparator = True And Me.TextLength > 0 And IsNumeric(Me.Text.Trim) Then
                            ' Grouping comes from FormatNumber's last argument; 0 decimal places
                            ' means a pasted fraction would be rounded away.
                            Text = FormatNumber(Me.Text.Trim, 0, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.True)
                            Me.SelectionStart = Me.TextLength
                        End If
                    End If
                Else
                    If mSeparator = True And Me.TextLength > 0 And IsNumeric(Me.Text.Trim) Then
                        Text = FormatNumber(Me.Text.Trim, 0, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.UseDefault, Microsoft.VisualBasic.TriState.True)
                        Me.SelectionStart = Me.TextLength
                    End If
                End If
        End Select
    End Sub

    Private Sub RaldeVan_Validated(sender As Object, e As EventArgs) Handles Me.Validated
        ' Once validation succeeds, the error message from an earlier failed check is cleared.
        err.SetError(Me, "")
    End Sub

    Private Sub RaldeVan_Validating(sender As Object, e As CancelEventArgs) Handles Me.Validating
        ' When AllowNull is True, only empty text skips the checks.
        If AllowNull = False Or Not String.IsNullOrEmpty(Me.Text.Trim) Then
            ' Empty text fails at once, with no type-specific check.
            If String.IsNullOrEmpty(Me.Text.Trim) Then
                err.SetIconAlignment(Me, ErrorIconAlignment.MiddleLeft)
                err.SetIconPadding(Me, 6)
                err.SetError(Me, "کادر ورود اطلاعات خالی می باشد")
                err.Icon = SystemIcons.Error
                ' Cancelling keeps focus in the box until the text is corrected.
                e.Cancel = True
                Exit Sub
            End If
            Select Case mInputType
                Case Inputs.NationalCode
                    ' OrElse skips ValidateNcode when the text is not numeric.
                    If Not IsNumeric(Me.Text.Trim) OrElse Not ValidateNcode(Me.Text.Trim) Then
                        err.SetIconAlignment(Me, ErrorIconAlignment.MiddleLeft)
                        err.SetIconPadding(Me, 6)
                        err.SetError(Me, "کد ملی وارد شده معتبر نمی باشد")
                        err.Icon = System.Drawing.SystemIcons.Error
                        e.Cancel = True
                    End If
                Case Inputs.Decimals
                    If Not Length(Me.Text.Trim) Then
                        err.SetIconAlignment(Me, ErrorIconAlignment.MiddleLeft)
                        err.SetIconPadding(Me, 6)
                        err.SetError(Me, "فرمت اعداد صحیح نمی باشد" & vbCrLf & "حداکثر طول اعداد صحیح 15 رقم" & vbCrLf & "و حداکثر طول اعداد اعشار سه رقم می باشد")
                        err.Icon = System.Drawing.SystemIcons.Error
                        e.Cancel = True
                    End If
                Case Inputs.Numbers
                    ' Numbers uses the same 15-digit limit as Decimals; a point can only get here
                    ' by a paste, since typing one is refused in this mode.
                    If Not Length(Me.Text.Trim) Then
                        err.SetIconAlignment(Me, ErrorIconAlignment.MiddleLeft)
                        err.SetIconPadding(Me, 6)
                        err.SetError(Me, "فرمت اعداد صحیح نمی باشد" & vbCrLf & "حداکثر طول اعداد صحیح 15 رقم" & vbCrLf & "و حداکثر طول اعداد اعشار سه رقم می باشد")
                        err.Icon = System.Drawing.SystemIcons.Error
                        e.Cancel = True
                    End If
            End Select
        End If
    End Sub
#End Region

End Class
