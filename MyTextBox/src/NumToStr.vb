''' <summary>
''' Converts a number, given as any object whose text is a plain decimal numeral, into Persian
''' words, or returns a message string when the text is malformed or too long. GetStringOfNumber
''' checks the text and splits it into a whole part and up to three fractional digits. It cuts the
''' whole part into three-digit groups, names the leading group with a scale word, and recurses on
''' the remaining groups. GetThree builds the words for 0–999 from table entries found by Search,
''' and searchdes picks the unit for the fractional part. The sign and decimal flags are instance
''' fields that every call resets, recursive calls included.
''' </summary>
Public Class NumToStr
    ''' <summary>
    ''' Pairs a numeric value with its word so that Search can look it up.
    ''' </summary>
    Private Class Numbers
        Public intNum As Integer
        Public strNum As String
        Public Sub New(ByVal int As Integer, ByVal str As String)
            Me.intNum = int
            Me.strNum = str
        End Sub
    End Class
    ''' <summary>
    ''' Holds only 0–20, the tens and the hundreds. GetThree builds every other value below 1000 by
    ''' joining these entries with a connector.
    ''' </summary>
    Private listOFNumbers() As Numbers = {
                                           New Numbers(0, "صفر"),
                                           New Numbers(1, "يك"),
                                           New Numbers(2, "دو"),
                                           New Numbers(3, "سه"),
                                           New Numbers(4, "چهار"),
                                           New Numbers(5, "پنج"),
                                           New Numbers(6, "شش"),
                                           New Numbers(7, "هفت"),
                                           New Numbers(8, "هشت"),
                                           New Numbers(9, "نه"),
                                           New Numbers(10, "ده"),
                                           New Numbers(11, "يازده"),
                                           New Numbers(12, "دوازده"),
                                           New Numbers(13, "سيزده"),
                                           New Numbers(14, "چهارده"),
                                           New Numbers(15, "پانزده"),
                                           New Numbers(16, "شانزده"),
                                           New Numbers(17, "هفده"),
                                           New Numbers(18, "هجده"),
                                           New Numbers(19, "نوزده"),
                                           New Numbers(20, "بيست"),
                                           New Numbers(30, "سي"),
                                           New Numbers(40, "چهل"),
                                           New Numbers(50, "پنجاه"),
                                           New Numbers(60, "شصت"),
                                           New Numbers(70, "هفتاد"),
                                           New Numbers(80, "هشتاد"),
                                           New Numbers(90, "نود"),
                                           New Numbers(100, "یکصد"),
                                           New Numbers(200, "دويست"),
                                           New Numbers(300, "سيصد"),
                                           New Numbers(400, "چهارصد"),
                                           New Numbers(500, "پانصد"),
                                           New Numbers(600, "ششصد"),
                                           New Numbers(700, "هفتصد"),
                                           New Numbers(800, "هشتصد"),
                                           New Numbers(900, "نهصد")
                                           }

    ''' <summary>
    ''' Indexed by the count of fractional digits minus one, through searchdes.
    ''' </summary>
    Private listOfDesimals() As String = {" دهم", " صدم", " هزارم"}

    ''' <summary>
    ''' Reset at the top of every call. A recursive call therefore clears them, so a caller must
    ''' read isnegative before it recurses.
    ''' </summary>
    Private isdec As Boolean = False
    Private isnegative As Boolean = False
    Public Function GetStringOfNumber(ByVal num As Object) As String
        'sep holds the whole part split into groups of three digits
        'lngNum holds the whole part of the number
        'des is the decimal part
        'dot is the position after the decimal point
        Dim des As Integer = 0
        Dim dot As Integer = 0
        Dim lngNum As Long = 0
        Dim sep() As String
        isdec = False
        isnegative = False
        '---------------------
        If (String.IsNullOrEmpty(num.ToString)) Then
            ' Empty text gives an empty result rather than a message.
            Return ""
        End If

        If ((num.ToString.StartsWith(".")) Or (num.ToString.EndsWith("."))) Then
            Return "عدد وارد شده نامتعارف می باشد"
        End If

        If (num.ToString.Contains(".")) Then
            isdec = True
            dot = num.ToString.IndexOf(".") + 1
            ' Leading zeros are lost here: "12.05" gives des 5. lds, counted from the text, still
            ' selects the hundredths unit.
            des = Convert.ToInt32(num.ToString.Substring(dot))
            ' Truncation goes toward zero, so "-0.5" gets a whole part of 0 and loses its sign.
            lngNum = Convert.ToInt64(Math.Truncate(Convert.ToDecimal(num, Globalization.CultureInfo.InvariantCulture)))
        Else
            lngNum = Convert.ToInt64(num)
        End If
        ' Fifteen digits make at most five groups, and the Select below handles up to five.
        If Math.Abs(lngNum).ToString.Length > 15 Then
            Return "اعداد  تا 15 رقم مجاز می باشد"
        End If

        ' lds counts the digits after the point, leading zeros included.
        Dim lds As Integer
        lds = If(isdec, num.ToString.Length - dot, 0)
        If lds > 3 Then
            Return "اعداد اعشار تا سه رقم مجاز می باشد"
        End If


        ' Above -1 the whole part is 0, so the sign is read from the text.
        If (lngNum < 0) Or (isdec And num.ToString.StartsWith("-")) Then
            lngNum = Math.Abs(lngNum)
            isnegative = True
        End If
        ' Each element is one group of up to three digits, most significant first, e.g. 1234567
        ' gives "1", "234", "567". The invariant culture groups with a comma, whatever the
        ' current culture.
        sep = Split(lngNum.ToString("N0", Globalization.CultureInfo.InvariantCulture), ",")

        '----------------------
        Dim decPart As String = If(isdec, " ممیز " + GetThree(des) + searchdes(lds), Nothing)

        ' The index of the last group picks the scale word that follows sep(0): none for 0, then
        ' thousand, million, billion and trillion for 1 to 4.
        Select Case sep.Length - 1
            Case 0
                Return (If(isnegative, "منفی ", Nothing) + GetThree(CInt(sep(0))) + decPart)
            Case 1
                ' 5000 splits into "5" and "000", so no connector and no lower part are added.
                If (CInt((sep(1))) = 0) Then
                    Return (If(isnegative, "منفی ", Nothing) + GetThree(CInt(sep(0))) + " هزار " + decPart)
                Else
                    Return (If(isnegative, "منفی ", Nothing) + GetThree(CInt(sep(0))) + " هزار و " + GetThree(CInt(sep(1))) + decPart)
                End If

            Case 2
                If (CInt(sep(1)) + CInt(sep(2))) = 0 Then
                    Return (If(isnegative, "منفی ", Nothing) + GetThree(CInt(sep(0))) + " ميليون " + decPart)
                Else
                    ' The lower groups are joined and passed back as text, so 2,000,005 recurses
                    ' on "000005", which parses to 5. That call resets isdec and isnegative. The
                    ' sign prefix to its left is evaluated first, and decPart is a local, so
                    ' neither is lost.
                    Return (If(isnegative, "منفی ", Nothing) + GetThree(CInt(sep(0))) + " ميليون و " + GetStringOfNumber(sep(1) + sep(2)) + decPart)
                End If

            Case 3
                If (CInt(sep(1)) + CInt(sep(2)) + CInt(sep(3))) = 0 Then
                    Return (If(isnegative, "منفی ", Nothing) + GetThree(CInt(sep(0))) + " ميليارد " + decPart)
                Else
                    Return (If(isnegative, "منفی ", Nothing) + GetThree(CInt(sep(0))) + " ميليارد و " + GetStringOfNumber(sep(1) + sep(2) + sep(3)) + decPart)
                End If

            Case 4
                If (CInt(sep(1)) + CInt(sep(2)) + CInt(sep(3)) + CInt(sep(4))) = 0 Then
                    Return (If(isnegative, "منفی ", Nothing) + GetThree(CInt(sep(0))) + " تريليون " + decPart)
                Else
                    Return (If(isnegative, "منفی ", Nothing) + GetThree(CInt(sep(0))) + " تريليون و " + GetStringOfNumber(sep(1) + sep(2) + sep(3) + sep(4)) + decPart)
                End If

            Case Else

        End Select


        Return Nothing
        '--------------------

    End Function
    Private Function GetThree(ByVal Num As Integer) As String
        '-----------------------
        Select Case Num
            Case Is < 10
                Return Search(Num)
            Case Is < 100
                ' Values 10–19 and the exact tens each have their own table entry.
                If ((Num <= 20) Or (Num Mod 10 = 0)) Then
                    Return Search(Num)
                Else
                    ' 47 becomes Search(40), the connector, then Search(7).
                    Return Search(CInt(Math.Floor((Num / 10)) * 10)) + " و " + Search(CInt(Num - Math.Floor((Num / 10)) * 10))
                End If
            Case Is < 1000
                If Num Mod 100 = 0 Then
                    Return Search(Num)
                Else
                    ' 305 becomes Search(300), the connector, then GetThree(5). A remainder of 10
                    ' or more goes back through the two-digit branch above.
                    Return Search(CInt(Math.Floor(Num / 100) * 100)) + " و " + GetThree(CInt(Num - Math.Floor((Num / 100)) * 100))
                End If
            Case Else
        End Select
        ' Reached only when Num is 1000 or more. The three-digit groups passed in are never above
        ' 999.
        Return Nothing
    End Function
    Private Function Search(ByVal Num As Integer) As String
        ' A linear scan of the 37-entry table. It returns Nothing when the value has no entry.
        For i = 0 To listOFNumbers.Length - 1
            If listOFNumbers(i).intNum = Num Then
                Return listOFNumbers(i).strNum
            End If
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' The unit depends on the number of decimal digits, e.g. 0.25 and 0.05 have two, which take
    ''' the hundredths word.
    ''' </summary>
    Private Function searchdes(ByVal dess As Integer) As String
        ' A dess of 0 does not reach here, because decPart is built only when the text has a
        ' point. A trailing point is rejected earlier, so at least one digit follows it.
        Select Case dess
            Case 1
                Return listOfDesimals(0)
            Case 2
                Return listOfDesimals(1)
            Case 3
                Return listOfDesimals(2)
            Case Else

        End Select
        Return Nothing
    End Function

End Class
