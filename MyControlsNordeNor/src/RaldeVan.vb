Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports System.Convert

''' <summary>
''' TextBox whose typed characters are filtered by InputType. Number and decimal text gets thousands
''' separators while typing, is checked on Validating with an ErrorProvider icon, and can be framed
''' by a coloured label while the box has focus.
''' </summary>
Public Class RaldeVan
    Inherits TextBox

    ''' <summary>
    ''' A NumberFormatInfo built with New is culture-independent, so "N0" below always groups with
    ''' ',' and the Text getter can strip it.
    ''' </summary>
    Private fm As New System.Globalization.NumberFormatInfo()
    ''' <summary>
    ''' Optional '-', then either 0 or 1 to 15 digits with no leading zero, then an optional '.'
    ''' with one to three digits whose last digit is not 0. "12.5" and "-0" match; "012", "1.0" and
    ''' "12.50" do not.
    ''' </summary>
    Const negshregex As String = "\A(?:^-?(([1-9])([0-9]{1,14})?|0)(\.[0-9]?[0-9]?[1-9])?$)\Z"
    ''' <summary>
    ''' Same pattern as negshregex without the leading '-'.
    ''' </summary>
    Const shregex As String = "\A(?:^(([1-9])([0-9]{1,14})?|0)(\.[0-9]?[0-9]?[1-9])?$)\Z"
    Private err As New System.Windows.Forms.ErrorProvider

    Enum Inputs
        Standard
        Numbers
        Alphabets
        NumberAndAlphabet
        Decimals
        NationalCode
        PersionType
        DateType
    End Enum

    Private mInputType As Inputs
    Private mOnFocusSelText As Boolean
    Private mShowDigitOnTooltip As Boolean
    Private mSeparator As Boolean
    Private mAllowNull As Boolean
    Private mAllowNegativeNumber As Boolean
    Private mHighlight As Boolean
    Private mHighlightColor As Color
    Private mLimitForInt32 As Boolean
    Private mLimitForInt64 As Boolean
    Private mSelectedBackColor As Color

    ''' <summary>
    ''' Placed 2 px outside each edge of the box while it has focus, so HighlightColor shows as a
    ''' frame around it.
    ''' </summary>
    Private lblHighlight As Label = New Label

    ''' <summary>
    ''' Property For InputType
    ''' </summary>
    ''' <value>Custom {Numbers, Decimals, Alphabets, NumberAndAlphabet}</value>
    ''' <returns>Input Value field</returns>
    ''' <remarks>for All Input Values validations</remarks>
    <Category("Custom"), Description("Property for InputType validation set by the user")> _
    Public Property InputType() As Inputs
        Get
            Return mInputType
        End Get
        Set(ByVal value As Inputs)
            mInputType = value
        End Set
    End Property

    ''' <summary>
    ''' Property For OnFocusSelText
    ''' </summary>
    ''' <value>Custom {True,False}</value>
    ''' <returns>OnFocusSelText Value field</returns>
    ''' <remarks>Selects the Text On Focus if True</remarks>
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
    ''' Property For Showing Currency Digits In Custom Tooltip
    ''' </summary>
    ''' <value>Custom{True,False}</value>
    ''' <returns>ShowTooltip Value Field(False) by default</returns>
    ''' <remarks>Shows numbers in digit form(Converts Numbers To String)</remarks>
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
    ''' Property To Show Thousand Separator
    ''' </summary>
    ''' <value>Custom{True,False}</value>
    ''' <returns>Separator Value Field</returns>
    ''' <remarks>Shows Thousand Separator</remarks>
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
    ''' Property For If Allow Null Value In TextBox
    ''' </summary>
    ''' <value>Custom{True,False}</value>
    ''' <returns>Allow Null Value</returns>
    ''' <remarks>Allows Null Value In Text Field</remarks>
    <Category("Custom"), Description("Allow Null Value In TextBox")> _
    Public Property AllowNull() As Boolean
        Get
            Return mAllowNull
        End Get
        Set(ByVal value As Boolean)
            mAllowNull = value
        End Set
    End Property

    ''' <summary>
    ''' Property To Allow Negative Number In TextBox
    ''' </summary>
    ''' <value>Custom{True,False}</value>
    ''' <returns>Allow Negative Number</returns>
    ''' <remarks>Allows Negative Number!</remarks>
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

    ''' <summary>
    ''' Property To Set or get the color for Highlight
    ''' </summary>
    ''' <value>Custom{System.Drawing.Color}</value>
    ''' <returns>Highlight Color</returns>
    ''' <remarks>Highlight color!</remarks>
    <Category("Custom"), Description("Set or Get the color for Highlight.")> _
    Public Property HighlightColor() As Color
        Get
            Return mHighlightColor
        End Get
        Set(ByVal value As Color)
            mHighlightColor = value
        End Set
    End Property

    ''' <summary>
    ''' Property To Get or set the back color when control become active.
    ''' </summary>
    ''' <value>Custom{System.Drawing.Color}</value>
    ''' <returns>Selected Back Color</returns>
    ''' <remarks>Selected Back Color</remarks>
    <Category("Custom"), Description("Set or Get the back color when control become active.")> _
    Public Property SelectedBackColor() As Color
        Get
            Return mSelectedBackColor
        End Get
        Set(ByVal value As Color)
            mSelectedBackColor = value
        End Set
    End Property


    ''' <summary>
    ''' Event For Focus, Picks Highlights Box
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Event For Focus, Picks Highlights Box if highlight property is True</remarks>
    Private Sub RaldeVan_Enter(sender As Object, e As System.EventArgs) Handles Me.Enter
        If mHighlight = True Then
            ' For a box at Left 10, Top 20, 100 x 20, the label gets bounds (8, 18) with size 104
            ' x 24.
            Dim r = New Rectangle((Me.Left - 2), (Me.Top - 2), (Me.Width + 4), Me.Bottom - Me.Top + 4)
            ' Requires a Parent. The label is added on every Enter and removed again in Leave.
            Me.Parent.Controls.Add(lblHighlight)
            lblHighlight.Bounds = r
            lblHighlight.BackColor = mHighlightColor
        End If
        ' SelectedBackColor is applied only when it differs from SystemColors.Window.
        If SelectedBackColor <> SystemColors.Window Then
            Me.BackColor = SelectedBackColor
        End If

        ' Selection is repeated in GotFocus and MouseClick because a click after focus moves the
        ' caret and would drop this selection.
        If mOnFocusSelText Then
            Me.SelectionStart = 0
            Me.SelectionLength = Len(Me.Text)
            Me.SelectAll()
        End If
    End Sub


    ''' <summary>
    ''' Event For Focus Selects the text if OnFocusSelText is True
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Selects the text if OnFocusSelText is True</remarks>
    Private Sub RaldeVan_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        If mOnFocusSelText Then
            Me.SelectionStart = 0
            Me.SelectionLength = Len(Me.Text)
            Me.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Method To Check the Validation On KeyPress Event
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Validates Input On KeyPress Event</remarks>
    Private Sub RaldeVan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Setting Handled drops the keystroke. The designer turns ShortcutsEnabled off, so
        ' keyboard paste does not get past this filter, but assigning Text in code does.
        If Not ValidateInput(e.KeyChar) Then e.Handled = True
    End Sub

         

    Private Sub RaldeVan_Leave(sender As Object, e As EventArgs) Handles Me.Leave
        ' BackColor is reset to Window on every Leave, which undoes SelectedBackColor.
        If mHighlight = True Then
            Me.Parent.Controls.Remove(lblHighlight)

        End If
        Me.BackColor = System.Drawing.SystemColors.Window
    End Sub

    Private Sub RaldeVan_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        If mOnFocusSelText Then
            Me.SelectionStart = 0
            Me.SelectionLength = Len(Me.Text)
            Me.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Validates Input On KeyPress Event
    ''' </summary>
    ''' <param name="keyC"></param>
    ''' <returns></returns>
    ''' <remarks>Validates input on KeyPress Event</remarks>
    Private Function ValidateInput(ByRef keyC As Char) As Boolean

        ' Backspace and other control characters pass in every mode so the text can still be
        ' edited.
        If Char.IsControl(keyC) Then
            Return True
        End If

        Select Case mInputType
            Case RaldeVan.Inputs.Numbers
                If mAllowNegativeNumber Then
                    ' Split(...).Length <= 1 means the text has no '-' yet. Where the '-' is typed
                    ' is not checked here; the parse in TextChanged and the pattern in Validating
                    ' reject a misplaced sign.
                    If (Char.IsNumber(keyC) _
                  Or (keyC = "-" And Split(Me.Text, "-").Length <= 1)) Then
                        Return True
                    End If
                Else
                    If (Char.IsNumber(keyC)) Then
                        Return True
                    End If
                End If
            ' At most one '.' and, when negatives are allowed, at most one '-'.
            Case RaldeVan.Inputs.Decimals
                If mAllowNegativeNumber Then
                    ' Char.IsNumber accepts any Unicode numeric character, not only 0-9, while the
                    ' Validating patterns accept only 0-9.
                    If (Char.IsNumber(keyC) _
                  Or (keyC = "." And Split(Me.Text, ".").Length <= 1) Or (keyC = "-" And Split(Me.Text, "-").Length <= 1)) Then
                        Return True
                    End If
                Else
                    If (Char.IsNumber(keyC) _
              Or (keyC = "." And Split(Me.Text, ".").Length <= 1)) Then
                        Return True
                    End If
                End If
            Case RaldeVan.Inputs.Alphabets
                If Char.IsLetter(keyC) Or Char.IsWhiteSpace(keyC) Then
                    Return True
                End If
            Case RaldeVan.Inputs.NumberAndAlphabet
                If Char.IsLetterOrDigit(keyC) Or Char.IsWhiteSpace(keyC) Then
                    Return True
                End If
            Case RaldeVan.Inputs.Standard
                Return True
            ' Only digits here. The length and the check digit are checked in ValidateNcode on
            ' Validating.
            Case RaldeVan.Inputs.NationalCode
                If Char.IsNumber(keyC) Then
                    Return True
                End If
            ' Letters of the Arabic-script block, which holds the Persian letters.
            Case RaldeVan.Inputs.PersionType
                If (Char.IsLetter(keyC) And keyC >= ChrW(&H600) And keyC <= ChrW(&H6FF)) Or Char.IsWhiteSpace(keyC) Then
                    Return True
                End If
            ' Only digits and '/'. The date itself is checked in ValidateDate on Validating.
            Case RaldeVan.Inputs.DateType
                If Char.IsNumber(keyC) Or keyC = "/" Then
                    Return True
                End If


        End Select
        ' Any character not accepted by the current InputType is rejected.
        Return False
    End Function

#Region "ValidateNCode"


    ''' <summary>
    ''' Check-digit rule for a code of exactly ten digits 0-9, leading zeros included. The first
    ''' nine digits are weighted 10 down to 2 and the sum is taken mod 11. A remainder of 0 or 1
    ''' must equal the tenth digit; otherwise the tenth digit must equal 11 minus the remainder.
    ''' </summary>
    Private Function ValidateNcode(ByVal NC As String) As Boolean
        If Not Regex.IsMatch(NC, "\A[0-9]{10}\z") Then
            Return False
        End If
        Dim remainder, I, weight, sum As Integer
        weight = 10
        sum = 0

        For I = 0 To 8
            sum += (Int32.Parse(NC(I).ToString())) * weight
            weight -= 1
        Next
        ' Example: for 123456789 the weighted sum is 210 and 210 Mod 11 = 1, so "1234567891" is
        ' accepted.
        remainder = sum Mod 11
        If remainder < 2 Then
            If remainder = Int32.Parse(NC(9)) Then
                Return True
            Else
                Return False
            End If
        Else
            If (11 - remainder) = Int32.Parse(NC(9)) Then
                Return True
            Else
                Return False
            End If
        End If
    End Function
#End Region

    ''' <summary>
    ''' Accepts year/month/day only when the Persian (solar hijri) calendar holds that date, so
    ''' 1403/12/30 passes and 1402/12/30 does not.
    ''' </summary>
    Private Function ValidateDate(ByVal txt As String) As Boolean
        Dim parts() As String = txt.Split("/"c)
        If parts.Length <> 3 Then
            Return False
        End If
        Try
            Dim pc As New System.Globalization.PersianCalendar()
            pc.ToDateTime(Int32.Parse(parts(0)), Int32.Parse(parts(1)), Int32.Parse(parts(2)), 0, 0, 0, 0)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

#Region "Group"

    ''' <summary>
    ''' Retorna "strValor" con los cero o decimales requeridos
    ''' Agrupa los millares
    ''' </summary>
    Private Function DecGroup(ByVal strValor As String, Optional ByVal intNumDecimales As Integer = 0) As String

        Dim booHayNegativo As Boolean = False
        Dim X As Integer
        Dim strParteEntera As String
        Dim strParteDecimal As String = ""
        Dim strResultado As String
        Dim strTempEntera As String

        ' Quitar las comas que existan
        strValor = strValor.Replace(",", "")

        If InStr(strValor, ".") > 0 Then ' Obtener las partes
            strParteEntera = Mid(strValor, 1, InStr(strValor, ".") - 1)
            strParteDecimal = Mid(strValor, InStr(strValor, "."))
        Else
            strParteEntera = strValor
        End If

        ' The sign is taken off before grouping so it is not counted as a digit. Otherwise "-123"
        ' would become "-,123".
        If Mid(strParteEntera, 1, 1) = "-" Then ' Comprobar si es negativo
            booHayNegativo = True
            strParteEntera = Mid(strParteEntera, 2)
        End If

        ' parte entera
        strTempEntera = strParteEntera
        strParteEntera = ""
        ' Takes the last three digits each pass, leaving one to three digits in strTempEntera.
        Do While strTempEntera.Length > 3
            strParteEntera = "," & Mid(strTempEntera, strTempEntera.Length - 2, 3) & strParteEntera
            strTempEntera = Mid(strTempEntera, 1, strTempEntera.Length - 3)
        Loop

        ' Si hay que agregar decimales...
        If intNumDecimales <> 0 Then

            If strParteDecimal = "" Then
                strParteDecimal = "."
            End If

            ' Example: ".5" has length 2, so with intNumDecimales 2 one zero is added, giving
            ' ".50".
            For X = Len(strParteDecimal) - 1 To intNumDecimales - 1
                strParteDecimal = strParteDecimal & "0"
            Next X
        End If

        ' Unir todo
        strResultado = strTempEntera & strParteEntera & strParteDecimal

        ' Poner negativo si que hay
        If Mid(strResultado, 1, 1) = "," Then
            strResultado = Mid(strResultado, 2)
        End If
        If booHayNegativo = True Then
            strResultado = "-" & strResultado
        End If

        Return strResultado

    End Function
#End Region

    ''' <summary>
    ''' Each box keeps one ToolTip for all its hovers.
    ''' </summary>
    Private tip As New System.Windows.Forms.ToolTip()

    ''' <summary>
    ''' The Text getter has already removed commas, so the string matches the digit pattern
    ''' GetStringOfNumber expects.
    ''' </summary>
    Private Sub RaldeVan_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseHover
        Dim numtostr As NumToStr = New NumToStr()
        tip.IsBalloon = True
        tip.UseFading = True
        tip.AutoPopDelay = 2000

        If mShowDigitOnTooltip And (InputType = Inputs.Numbers Or InputType = Inputs.Decimals) Then
            tip.SetToolTip(Me, numtostr.GetStringOfNumber(Me.Text.Trim()))
        End If

    End Sub

    ''' <summary>
    ''' Textchanged event that validates input!
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Does not allow "-" without number or more than one "-" or "." in input text</remarks>
    Private Sub RaldeVan_TextChanged(sender As Object, e As EventArgs) Handles Me.TextChanged, Me.Validating

        Select Case mInputType
            Case Inputs.Numbers
                ' A lone '-' or empty text is left alone so the user can begin typing a negative
                ' number.
                If Me.Text.Trim = "-" Or String.IsNullOrEmpty(Me.Text.Trim) Then
                    Exit Sub
                End If
                Try
                    ' Text that Int64 cannot parse, such as a misplaced '-' or more than 19
                    ' digits, lands in the Catch, which shows a message, clears the box and keeps
                    ' focus.
                    If CheckNegative(ToInt64(Me.Text.Trim)) Then
                        If mSeparator And Me.TextLength > 1 Then
                            ' The sign is removed and reapplied so that "N0" with fm controls the
                            ' grouping.
                            Me.Text = (ToInt64(Me.Text.Trim().Replace("-", String.Empty)) * -1).ToString("N0", fm)
                            ' Assigning Text puts the caret at the start, so it is moved back to
                            ' the end for continued typing.
                            Me.SelectionStart = Me.TextLength
                        End If
                    Else
                        If mSeparator And Me.TextLength > 0 Then
                            Me.Text = ToInt64(Me.Text.Trim).ToString("N0", fm)
                            Me.SelectionStart = Me.TextLength
                        End If
                    End If
                Catch ex As Exception
                    MessageBox.Show("لطفاً اعداد را بصورت صحیح وارد نمائید", "ارزیابی اطلاعات", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Clear()
                    Me.Focus()
                End Try

            Case Inputs.Decimals
                If Me.Text.Trim = "-" Or String.IsNullOrEmpty(Me.Text.Trim) Then
                    Exit Sub
                End If
                Try
                    If CheckNegative(ToDecimal(Me.Text.Trim, fm)) Then
                        If mSeparator And Me.TextLength > 1 Then
                            ' intNumDecimales 0 leaves the fraction as typed, so a trailing '.'
                            ' survives ("1234." becomes "1,234.") and typing can continue.
                            Me.Text = DecGroup(Me.Text, 0)
                            Me.SelectionStart = Me.TextLength
                        End If
                    Else
                        If mSeparator And Me.TextLength > 0 Then
                            Me.Text = DecGroup(Me.Text, 0)
                            Me.SelectionStart = Me.TextLength
                        End If
                    End If
                Catch ex As Exception

                    MessageBox.Show("لطفاً اعداد را بصورت صحیح وارد نمائید", "ارزیابی اطلاعات", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Clear()
                    Me.Focus()
                End Try
        End Select

    End Sub

    ''' <summary>
    ''' The getter always strips ',', so every read of Text in this class sees ungrouped digits. The
    ''' setter stores the value unchanged.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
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

    ''' <summary>
    ''' For zero or a positive number the function returns False, the default value of Boolean.
    ''' </summary>
    Private Function CheckNegative(ByVal num As Int64) As Boolean
        If num < 0 Then
            Return True
        End If
    End Function

    Private Function CheckNegative(ByVal num As Decimal) As Boolean
        If num < 0 Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Remove Error TipText
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub RaldeVan_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Validated
        err.SetError(Me, String.Empty)
    End Sub

    ''' <summary>
    ''' On Validating InputValue Validates Input Value
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>Shows ErrorTipText</remarks>
    Private Sub RaldeVan_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Validating
        ' With AllowNull True only empty text skips the checks below. Setting e.Cancel keeps focus
        ' in the control until the error is corrected.
        If Not AllowNull Or Not String.IsNullOrEmpty(Me.Text.Trim) Then
            If String.IsNullOrEmpty(Me.Text.Trim) Then
                err.SetIconAlignment(Me, ErrorIconAlignment.MiddleLeft)
                err.SetIconPadding(Me, 5)
                err.SetError(Me, "کادر ورود اطلاعات خالی می باشد")
                e.Cancel = True
            Else
                Select Case InputType
                    Case Inputs.NationalCode
                        If Not ValidateNcode(Me.Text.Trim) Then
                            err.SetIconAlignment(Me, ErrorIconAlignment.MiddleLeft)
                            err.SetIconPadding(Me, 5)
                            err.SetError(Me, "کد ملی وارد شده معتبر نمی باشد")
                            e.Cancel = True
                        End If
                    Case Inputs.DateType
                        If Not ValidateDate(Me.Text.Trim) Then
                            err.SetIconAlignment(Me, ErrorIconAlignment.MiddleLeft)
                            err.SetIconPadding(Me, 5)
                            err.SetError(Me, "تاریخ وارد شده معتبر نمی باشد")
                            e.Cancel = True
                        End If
                    Case Inputs.Numbers
                        If AllowNegative Then
                            If ismatched(Me.Text.Trim, negshregex) Then Exit Sub
                            err.SetIconAlignment(Me, ErrorIconAlignment.MiddleLeft)
                            err.SetIconPadding(Me, 5)
                            err.SetError(Me, "فرمت اعداد صحیح نمی باشد" & vbNewLine &
                                         "حداکثر طول اعداد صحیح 15 رقم" & vbNewLine &
                                         "و حداکثر طول اعداد اعشار سه رقم می باشد")
                            e.Cancel = True
                        Else
                            If ismatched(Me.Text.Trim, shregex) Then Exit Sub
                            err.SetIconAlignment(Me, ErrorIconAlignment.MiddleLeft)
                            err.SetIconPadding(Me, 5)
                            err.SetError(Me, "فرمت اعداد صحیح نمی باشد" & vbNewLine &
                                         "حداکثر طول اعداد صحیح 15 رقم" & vbNewLine &
                                         "و حداکثر طول اعداد اعشار سه رقم می باشد")
                            e.Cancel = True
                        End If
                    Case Inputs.Decimals
                        If AllowNegative Then
                            If ismatched(Me.Text.Trim, negshregex) Then Exit Sub
                            err.SetIconAlignment(Me, ErrorIconAlignment.MiddleLeft)
                            err.SetIconPadding(Me, 5)
                            err.SetError(Me, "فرمت اعداد صحیح نمی باشد" & vbNewLine &
                                         "حداکثر طول اعداد صحیح 15 رقم" & vbNewLine &
                                         "و حداکثر طول اعداد اعشار سه رقم می باشد")
                            e.Cancel = True
                        Else
                            If ismatched(Me.Text.Trim, shregex) Then Exit Sub
                            err.SetIconAlignment(Me, ErrorIconAlignment.MiddleLeft)
                            err.SetIconPadding(Me, 5)
                            err.SetError(Me, "فرمت اعداد صحیح نمی باشد" & vbNewLine &
                                         "حداکثر طول اعداد صحیح 15 رقم" & vbNewLine &
                                         "و حداکثر طول اعداد اعشار سه رقم می باشد")
                            e.Cancel = True
                        End If
                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' For an invalid pattern a message is shown and False, the Boolean default, is returned.
    ''' </summary>
    Public Function ismatched(ByVal inputstr As String, ByVal regexstr As String) As Boolean
        Try
            ismatched = Regex.IsMatch(inputstr, regexstr)
        Catch ex As ArgumentException
            MessageBox.Show(ex.Message)
        End Try

    End Function
End Class
