' Turns a number, passed as any object whose text is a plain decimal, into Persian words, or
' returns a fixed message when the text is out of range. GetStringOfNumber checks the text and
' splits off the sign and the fraction. It then groups the integer part in threes and names the
' first group with its scale word. GetThree spells each group from exact entries that Search finds
' in listOFNumbers. The groups after the first are spelled by a recursive call on a new instance,
' and the fraction is spelled as an integer followed by a suffix from searchdes.
Imports System.Text.RegularExpressions

Public Class NumToStr

    ''' <summary>
    ''' Only 0 to 20, whole tens and whole hundreds are listed. Search matches exactly, so every
    ''' value GetThree asks for must appear here.
    ''' </summary>
    Private listOFNumbers As Numbers() = {New Numbers(0, "صفر"), New Numbers(1, "يك"), New Numbers(2, "دو"), New Numbers(3, "سه"), New Numbers(4, "چهار"), _
    New Numbers(5, "پنج"), New Numbers(6, "شش"), New Numbers(7, "هفت"), New Numbers(8, "هشت"), New Numbers(9, "نه"), _
    New Numbers(10, "ده"), New Numbers(11, "يازده"), New Numbers(12, "دوازده"), New Numbers(13, "سيزده"), New Numbers(14, "چهارده"), _
    New Numbers(15, "پانزده"), New Numbers(16, "شانزده"), New Numbers(17, "هفده"), New Numbers(18, "هجده"), New Numbers(19, "نوزده"), _
    New Numbers(20, "بيست"), New Numbers(30, "سي"), New Numbers(40, "چهل"), New Numbers(50, "پنجاه"), New Numbers(60, "شصت"), _
    New Numbers(70, "هفتاد"), New Numbers(80, "هشتاد"), New Numbers(90, "نود"), New Numbers(100, "یکصد"), New Numbers(200, "دويست"), _
    New Numbers(300, "سيصد"), New Numbers(400, "چهارصد"), New Numbers(500, "پانصد"), New Numbers(600, "ششصد"), New Numbers(700, "هفتصد"), _
    New Numbers(800, "هشتصد"), New Numbers(900, "نهصد")}
    ''' <summary>
    ''' searchdes picks one of these fraction suffixes from the number of digits after '.'.
    ''' </summary>
    Private listOfDesimals As String() = {" دهم", " صدم", " هزارم"}

    ''' <summary>
    ''' Pairs one integer with its word for Search to look up.
    ''' </summary>
    Private Class Numbers
        Public intNum As Integer
        Public strNum As String

        Public Sub New(ByVal int As Integer, ByVal str As String)
            intNum = int
            strNum = str
        End Sub
    End Class

    Public Function GetStringOfNumber(ByVal num As Object) As String

        Dim myint As Integer = 0
        Dim mydec As Integer = 0
        Dim mydeclen As Integer = 0
        Dim myCurrency As Long = 0
        Dim isNumeric As Boolean

        Try
            ' Accepts an optional '-', an integer part of 1 to 15 digits with no leading zero (or
            ' a lone 0), and an optional fraction of 1 to 3 digits whose last digit is not zero,
            ' so "1.50" fails. On a regex exception isNumeric stays False and the error text is
            ' returned.
            isNumeric = Regex.IsMatch(num.ToString, "\A(?:^-?(([1-9])([0-9]{1,14})?|0)(\.[0-9]?[0-9]?[1-9])?$)\Z")
        Catch ex As ArgumentException
            MessageBox.Show(ex.Message)
        End Try
        If Not isNumeric Then
            Return "عدد وارد شده نامتعارف می باشد" & vbNewLine &
                      "اعداد تا 15 رقم و اعشار تا 3 رقم مجاز می باشد"
        End If

        If num.ToString.Contains(".") Then
            isdec = True
            ' Example "12.05": myint is 3, mydec is 5 and mydeclen is 2, so the fraction is read
            ' as five with the hundredths suffix. The length keeps the scale that the leading zero
            ' would otherwise lose.
            myint = num.ToString.IndexOf(".") + 1
            mydec = Convert.ToInt32(num.ToString.Substring(myint))
            mydeclen = num.ToString.Length - myint
            myCurrency = Convert.ToInt64(Math.Truncate(Convert.ToDecimal(num, System.Globalization.CultureInfo.InvariantCulture)))
        Else
            myCurrency = Convert.ToInt64(num)
        End If

        If myCurrency < 0 Or (isdec And num.ToString.StartsWith("-")) Then
            ' The sign is removed before grouping, so the groups contain only digits. The negative
            ' word is added as a prefix on return. Above -1 the integer part is 0, so the sign is
            ' read from the text.
            myCurrency = Math.Abs(myCurrency)
            isnegative = True
        End If

        ' The invariant culture groups with ','. Example: 1234567 becomes "1,234,567", which gives
        ' three groups and the million case.
        Dim arr() As String = Split(myCurrency.ToString("N0", System.Globalization.CultureInfo.InvariantCulture), ",")
        ' The group count picks the scale word placed after the first group, for up to five
        ' groups. When all later groups are zero, only that word follows; otherwise " و " and the
        ' rest follow. Every branch adds the negative prefix and the fraction text taken from the
        ' fields set above.
        Select Case arr.Length
            Case 1
                Return (If(isnegative, "منفی ", Nothing)) & (GetThree(CInt(arr(0)))) & (If(isdec, " ممیز " & GetThree(mydec) & searchdes(mydeclen), Nothing))
            Case 2
                If CInt(arr(1)) = 0 Then
                    Return (If(isnegative, "منفی ", Nothing)) & (GetThree(CInt(arr(0))) & " هزار ") & (If(isdec, " ممیز " & GetThree(mydec) & searchdes(mydeclen), Nothing))
                Else
                    Return (If(isnegative, "منفی ", Nothing)) & (GetThree(CInt(arr(0))) & " هزار و " & GetThree(CInt(arr(1)))) & (If(isdec, " ممیز " & GetThree(mydec) & searchdes(mydeclen), Nothing))
                End If
            Case 3
                If CInt(arr(1)) + CInt(arr(2)) = 0 Then
                    Return (If(isnegative, "منفی ", Nothing)) & (GetThree(CInt(arr(0))) & " ميليون ") & (If(isdec, " ممیز " & GetThree(mydec) & searchdes(mydeclen), Nothing))
                Else
                    ' The later groups are joined as text and read as one number: for 1,000,005,
                    ' "000" & "005" gives 5. A new instance is used so its isdec and isnegative
                    ' start False, which keeps the sign and the fraction out of the nested words.
                    Return (If(isnegative, "منفی ", Nothing)) & (GetThree(CInt(arr(0))) & " ميليون و " & New NumToStr().GetStringOfNumber(CLng(arr(1) + arr(2)))) & (If(isdec, " ممیز " & GetThree(mydec) & searchdes(mydeclen), Nothing))
                End If

            Case 4
                If CInt(arr(1)) + CInt(arr(2)) + CInt(arr(3)) = 0 Then
                    Return (If(isnegative, "منفی ", Nothing)) & (GetThree(CInt(arr(0))) & " ميليارد ") & (If(isdec, " ممیز " & GetThree(mydec) & searchdes(mydeclen), Nothing))
                Else
                    Return (If(isnegative, "منفی ", Nothing)) & (GetThree(CInt(arr(0))) & " ميليارد و " & New NumToStr().GetStringOfNumber(CLng(arr(1) + arr(2) + arr(3)))) & (If(isdec, " ممیز " & GetThree(mydec) & searchdes(mydeclen), Nothing))
                End If

            Case 5
                If CInt(arr(1)) + CInt(arr(2)) + CInt(arr(3)) + CInt(arr(4)) = 0 Then
                    Return (If(isnegative, "منفی ", Nothing)) & (GetThree(CInt(arr(0))) & " تريليون ") & (If(isdec, " ممیز " & GetThree(mydec) & searchdes(mydeclen), Nothing))
                Else
                    Return (If(isnegative, "منفی ", Nothing)) & (GetThree(CInt(arr(0))) & " تريليون و " & New NumToStr().GetStringOfNumber(CLng(arr(1) + arr(2) + arr(3) + arr(4)))) & (If(isdec, " ممیز " & GetThree(mydec) & searchdes(mydeclen), Nothing))
                End If
            Case Else
                Return Nothing
        End Select

    End Function

    ''' <summary>
    ''' Spells 0 to 999. Example 347: it is not a multiple of 100, so it gives Search(300), " و ",
    ''' then GetThree(47), which gives Search(40), " و ", Search(7). Math.Floor returns a Double,
    ''' which is converted back to Integer for Search.
    ''' </summary>
    Private Function GetThree(ByVal Num As Integer) As String

        Select Case Num
            Case Is < 10
                Return Search(Num)
            Case Is < 100
                If Num <= 20 Or Num Mod 10 = 0 Then
                    Return Search(Num)
                Else
                    Return Search(Math.Floor(Num / 10) * 10) & " و " & Search(Num - Math.Floor(Num / 10) * 10)
                End If
            Case Is < 1000
                If Num Mod 100 = 0 Then
                    Return Search(Num)
                Else
                    Return Search(Math.Floor(Num / 100) * 100) & " و " & GetThree(Num - Math.Floor(Num / 100) * 100)
                End If
        End Select
    End Function

    ''' <summary>
    ''' Set by GetStringOfNumber for the current call and read when it assembles the result.
    ''' </summary>
    Private isdec As Boolean = False
    Private isnegative As Boolean = False

    ''' <summary>
    ''' Scans the table in order for an exact match. With no match the function ends without Return
    ''' and yields Nothing.
    ''' </summary>
    Private Function Search(ByVal Num As Integer) As String
        For I = 0 To listOFNumbers.Length - 1
            If listOFNumbers(I).intNum = Num Then
                Return listOFNumbers(I).strNum
            End If
        Next
    End Function

    ''' <summary>
    ''' Maps 1, 2 or 3 fraction digits to a suffix, and the regex at the top allows only these
    ''' lengths. Any other value yields Nothing.
    ''' </summary>
    Private Function searchdes(ByVal dess As Integer) As String
        Select Case dess
            Case 1
                Return listOfDesimals(0)
            Case 2
                Return listOfDesimals(1)
            Case 3
                Return listOfDesimals(2)

        End Select
    End Function

End Class
