Imports MyControls.NordeNor

''' <summary>
''' MyControls.NordeNor: NumToStr and RaldeVan's key filter, grouping, Validating and highlight.
''' </summary>
Public Class NordeNorTests
    Inherits UiTest

    ''' <summary>
    ''' The same defaults as the other test class: AllowNegative and Separator stay off unless a
    ''' case asks for them.
    ''' </summary>
    Private Shared Function Box(ByVal inputType As RaldeVan.Inputs, Optional ByVal negative As Boolean = False, Optional ByVal separator As Boolean = False) As RaldeVan
        Dim b As New RaldeVan()
        b.InputType = inputType
        b.AllowNegative = negative
        b.Separator = separator
        Return b
    End Function

    <Fact>
    Public Sub NumToStrSpellsNumbersAndRefusesWhatThePatternRefuses()
        Assert.Equal("يك ميليون و دويست و سي و چهار هزار و پانصد و شصت و هفت", New NumToStr().GetStringOfNumber(1234567))
        Assert.Equal("منفی دوازده ممیز پنج دهم", New NumToStr().GetStringOfNumber("-12.5"))
        ' A 16-digit number is refused with the refusal message followed by a second line after
        ' vbNewLine.
        Assert.Equal("عدد وارد شده نامتعارف می باشد" & vbNewLine & "اعداد تا 15 رقم و اعشار تا 3 رقم مجاز می باشد", New NumToStr().GetStringOfNumber("1234567890123456"))
    End Sub

    ''' <summary>
    ''' The fifth group is trillions, the fraction word follows the number of fraction digits, and a
    ''' negative number above -1 keeps its sign.
    ''' </summary>
    <Theory>
    <InlineData("1000000000000", "يك تريليون ")>
    <InlineData("2000000000005", "دو تريليون و پنج")>
    <InlineData("12.05", "دوازده ممیز پنج صدم")>
    <InlineData("-0.5", "منفی صفر ممیز پنج دهم")>
    Public Sub NumToStrSpellsTrillionsFractionDigitsAndTheSignOfSmallNegatives(ByVal num As String, ByVal words As String)
        ' 2000000000005 has zero billion, million and thousand groups, which are skipped, so the
        ' trillions word joins straight to the units; a number with only a trillions group ends in
        ' a space.
        Assert.Equal(words, New NumToStr().GetStringOfNumber(num))
    End Sub

    ''' <summary>
    ''' Under cultures whose separators are not ',' and '.', typing still groups with ',' and
    ''' NumToStr still reads '.' as the decimal point.
    ''' </summary>
    <Fact>
    Public Sub GroupingAndSpellingDoNotDependOnTheCulture()
        ' de-DE groups with '.' and marks decimals with ',', the reverse of what the box and
        ' NumToStr use, so passing here shows both ignore the thread culture.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        AssertTypedGroups(Box(RaldeVan.Inputs.Numbers, False, True), "1234567", "1,234,567")
        Assert.Equal("يك ميليون و دويست و سي و چهار هزار و پانصد و شصت و هفت ممیز پنج دهم", New NumToStr().GetStringOfNumber("1234567.5"))
        ' The fa-IR culture is then tried on a Decimals box; the culture stays on the thread only
        ' until the next test's base constructor resets it.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("fa-IR")
        AssertTypedGroups(Box(RaldeVan.Inputs.Decimals, False, True), "1234.5", "1,234.5")
    End Sub

    ''' <summary>
    ''' In this assembly NationalCode takes digits only, PersionType takes the Arabic-script letter
    ''' but neither a Latin letter nor a digit, and DateType takes digits and '/' but not '-'.
    ''' </summary>
    <Theory>
    <InlineData(RaldeVan.Inputs.Numbers, False, "", "5"c, True)>
    <InlineData(RaldeVan.Inputs.Numbers, False, "", "-"c, False)>
    <InlineData(RaldeVan.Inputs.Numbers, True, "", "-"c, True)>
    <InlineData(RaldeVan.Inputs.Numbers, True, "-1", "-"c, False)>
    <InlineData(RaldeVan.Inputs.Numbers, False, "1", ChrW(8), True)>
    <InlineData(RaldeVan.Inputs.Decimals, False, "1", "."c, True)>
    <InlineData(RaldeVan.Inputs.Decimals, False, "1.5", "."c, False)>
    <InlineData(RaldeVan.Inputs.Decimals, False, "1", "-"c, False)>
    <InlineData(RaldeVan.Inputs.Decimals, True, "1.5", "-"c, True)>
    <InlineData(RaldeVan.Inputs.Decimals, True, "-1", "-"c, False)>
    <InlineData(RaldeVan.Inputs.Alphabets, False, "", "a"c, True)>
    <InlineData(RaldeVan.Inputs.Alphabets, False, "", "5"c, False)>
    <InlineData(RaldeVan.Inputs.NumberAndAlphabet, False, "", "5"c, True)>
    <InlineData(RaldeVan.Inputs.NumberAndAlphabet, False, "", "-"c, False)>
    <InlineData(RaldeVan.Inputs.Standard, False, "", "-"c, True)>
    <InlineData(RaldeVan.Inputs.NationalCode, False, "", "5"c, True)>
    <InlineData(RaldeVan.Inputs.NationalCode, False, "", "a"c, False)>
    <InlineData(RaldeVan.Inputs.PersionType, False, "", "س"c, True)>
    <InlineData(RaldeVan.Inputs.PersionType, False, "", "a"c, False)>
    <InlineData(RaldeVan.Inputs.PersionType, False, "", "5"c, False)>
    <InlineData(RaldeVan.Inputs.DateType, False, "", "5"c, True)>
    <InlineData(RaldeVan.Inputs.DateType, False, "", "/"c, True)>
    <InlineData(RaldeVan.Inputs.DateType, False, "", "-"c, False)>
    Public Sub KeysAreFilteredByInputType(ByVal inputType As RaldeVan.Inputs, ByVal negative As Boolean, ByVal text As String, ByVal key As Char, ByVal passes As Boolean)
        ' Separator stays off, and Text set directly supplies the existing minus or point the key
        ' is judged against.
        Dim b = Box(inputType, negative)
        b.Text = text
        Assert.Equal(passes, Press(b, key))
    End Sub

    <Theory>
    <InlineData(RaldeVan.Inputs.Numbers, "1234567", "1,234,567")>
    <InlineData(RaldeVan.Inputs.Numbers, "-1234567", "-1,234,567")>
    <InlineData(RaldeVan.Inputs.Decimals, "-1234567.25", "-1,234,567.25")>
    Public Sub TypingGroupsThousandsAndKeepsTheCaretAtTheEnd(ByVal inputType As RaldeVan.Inputs, ByVal typed As String, ByVal shows As String)
        ' -1234567 shows as -1,234,567, ten characters, so the caret must sit at 10.
        AssertTypedGroups(Box(inputType, True, True), typed, shows)
    End Sub

    <Fact>
    Public Sub AnEmptyBoxFailsValidatingUnlessAllowNullAndValidatedClearsTheError()
        ' The Standard box checks the empty-field error and its clearing; the Numbers box checks
        ' that AllowNull still refuses a 16-digit number.
        AssertEmptyCheck(Box(RaldeVan.Inputs.Standard), Box(RaldeVan.Inputs.Numbers))
    End Sub

    ''' <summary>
    ''' A code in Persian digits fails though its ASCII form 1234567891 passes; -12.5 passes a
    ''' Decimals box only with AllowNegative; the same day and month pass for 1403 and fail for
    ''' 1402, so the year takes part; a missing day or an empty month fails.
    ''' </summary>
    <Theory>
    <InlineData(RaldeVan.Inputs.NationalCode, False, "1234567891", True)>
    <InlineData(RaldeVan.Inputs.NationalCode, False, "1234567890", False)>
    <InlineData(RaldeVan.Inputs.NationalCode, False, "0012345687", True)>
    <InlineData(RaldeVan.Inputs.NationalCode, False, "1234567849", True)>
    <InlineData(RaldeVan.Inputs.NationalCode, False, "12345678910", False)>
    <InlineData(RaldeVan.Inputs.NationalCode, False, "۱۲۳۴۵۶۷۸۹۱", False)>
    <InlineData(RaldeVan.Inputs.Numbers, False, "1234567890123456", False)>
    <InlineData(RaldeVan.Inputs.Numbers, True, "-123456789012345", True)>
    <InlineData(RaldeVan.Inputs.Decimals, False, "1.2345", False)>
    <InlineData(RaldeVan.Inputs.Decimals, False, "-12.5", False)>
    <InlineData(RaldeVan.Inputs.Decimals, True, "-12.5", True)>
    <InlineData(RaldeVan.Inputs.DateType, False, "1403/12/30", True)>
    <InlineData(RaldeVan.Inputs.DateType, False, "1402/12/30", False)>
    <InlineData(RaldeVan.Inputs.DateType, False, "1403/09", False)>
    <InlineData(RaldeVan.Inputs.DateType, False, "1403//24", False)>
    Public Sub ValidatingChecksTheTextByInputType(ByVal inputType As RaldeVan.Inputs, ByVal negative As Boolean, ByVal text As String, ByVal passes As Boolean)
        ' negative is passed per case here, unlike the other test class, where every box allows a
        ' minus.
        Dim b = Box(inputType, negative)
        b.Text = text
        Assert.Equal(passes, Validate(b))
    End Sub

    <Fact>
    Public Sub TheDateErrorIsShownInPersian()
        Dim b = Box(RaldeVan.Inputs.DateType)
        b.Text = "1402/12/30"
        ' The result of Validate is ignored; only the message left on the box's private
        ' ErrorProvider is checked.
        Validate(b)
        ' ErrorOf reads the field named err by reflection, so renaming that field breaks this
        ' test.
        Assert.Equal("تاریخ وارد شده معتبر نمی باشد", ErrorOf(b))
    End Sub

    <Fact>
    Public Sub EnterFramesTheBoxInHighlightColorAndLeaveRemovesTheFrame()
        ' Highlight is checked through the shared late-bound helper, so the same assertions cover
        ' both assemblies' RaldeVan.
        AssertHighlight(Box(RaldeVan.Inputs.Standard))
    End Sub
End Class
