Imports MyTextBox

''' <summary>
''' MyTextBox, with rules of its own: NumToStr and RaldeVan's key filter, grouping, Validating and
''' highlight.
''' </summary>
Public Class MyTextBoxTests
    Inherits UiTest

    ''' <summary>
    ''' Builds a RaldeVan with no parent; negative and separator default to False, so a case turns
    ''' only on what it names.
    ''' </summary>
    Private Shared Function Box(ByVal inputType As RaldeVan.Inputs, Optional ByVal negative As Boolean = False, Optional ByVal separator As Boolean = False) As RaldeVan
        Dim b As New RaldeVan()
        b.InputType = inputType
        b.AllowNegative = negative
        b.Separator = separator
        Return b
    End Function

    <Fact>
    Public Sub NumToStrSpellsNumbersAndRefusesEmptyTextAndALoosePoint()
        Assert.Equal("يك ميليون و دويست و سي و چهار هزار و پانصد و شصت و هفت", New NumToStr().GetStringOfNumber(1234567))
        Assert.Equal("منفی دوازده ممیز پنج دهم", New NumToStr().GetStringOfNumber("-12.5"))
        ' Empty text returns empty text, while a point with no digit before it or after it returns
        ' the refusal message.
        Assert.Equal("", New NumToStr().GetStringOfNumber(""))
        Assert.Equal("عدد وارد شده نامتعارف می باشد", New NumToStr().GetStringOfNumber(".5"))
        Assert.Equal("عدد وارد شده نامتعارف می باشد", New NumToStr().GetStringOfNumber("5."))
    End Sub

    ''' <summary>
    ''' The fifth group is trillions, the fraction word follows the number of fraction digits, a
    ''' negative number above -1 keeps its sign, and the culture does not change the reading.
    ''' </summary>
    <Theory>
    <InlineData("1000000000000", "يك تريليون ", "")>
    <InlineData("1000005000000", "يك تريليون و پنج ميليون ", "")>
    <InlineData("12.05", "دوازده ممیز پنج صدم", "")>
    <InlineData("-0.5", "منفی صفر ممیز پنج دهم", "")>
    <InlineData("1234567.5", "يك ميليون و دويست و سي و چهار هزار و پانصد و شصت و هفت ممیز پنج دهم", "de-DE")>
    Public Sub NumToStrSpellsTrillionsFractionDigitsTheSignOfSmallNegativesInAnyCulture(ByVal num As String, ByVal words As String, ByVal culture As String)
        ' An empty name gives the invariant culture; under de-DE, where ',' marks decimals, '.' is
        ' still read as the point. The base constructor resets the culture for the next test.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo(culture)
        Assert.Equal(words, New NumToStr().GetStringOfNumber(num))
    End Sub

    ''' <summary>
    ''' Here a NationalCode box lets a letter through and Standard lets a minus through; a minus is
    ''' refused once the text has one, and a point once it has one.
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
    <InlineData(RaldeVan.Inputs.NationalCode, False, "", "a"c, True)>
    Public Sub KeysAreFilteredByInputType(ByVal inputType As RaldeVan.Inputs, ByVal negative As Boolean, ByVal text As String, ByVal key As Char, ByVal passes As Boolean)
        ' Separator stays off so grouping cannot alter the text; setting Text skips the key filter
        ' and supplies the minus or point the key is judged against.
        Dim b = Box(inputType, negative)
        b.Text = text
        Assert.Equal(passes, Press(b, key))
    End Sub

    ''' <summary>
    ''' Numbers group on TextChanged, Decimals on KeyUp.
    ''' </summary>
    <Theory>
    <InlineData(RaldeVan.Inputs.Numbers, "1234567", "1,234,567")>
    <InlineData(RaldeVan.Inputs.Numbers, "-1234567", "-1,234,567")>
    <InlineData(RaldeVan.Inputs.Decimals, "-1234567.25", "-1,234,567.25")>
    Public Sub TypingGroupsThousandsAndKeepsTheCaretAtTheEnd(ByVal inputType As RaldeVan.Inputs, ByVal typed As String, ByVal shows As String)
        ' Press raises KeyUp after each inserted key, so both the TextChanged path of Numbers and
        ' the KeyUp path of Decimals run; -1,234,567.25 has 13 characters, so the caret ends at
        ' 13.
        AssertTypedGroups(Box(inputType, True, True), typed, shows)
    End Sub

    <Fact>
    Public Sub AnEmptyBoxFailsValidatingUnlessAllowNullAndValidatedClearsTheError()
        ' The Numbers box also checks that AllowNull still refuses a 16-digit number.
        AssertEmptyCheck(Box(RaldeVan.Inputs.Standard), Box(RaldeVan.Inputs.Numbers))
    End Sub

    ''' <summary>
    ''' The passing codes fit a check digit from the first nine digits weighted 10 down to 2:
    ''' 1234567891 sums to 210, remainder 1 mod 11, and a remainder below 2 is the digit itself;
    ''' 1234567849 sums to 200, remainder 2, so 11 - 2 = 9.
    ''' </summary>
    <Theory>
    <InlineData(RaldeVan.Inputs.NationalCode, "1234567891", True)>
    <InlineData(RaldeVan.Inputs.NationalCode, "1234567890", False)>
    <InlineData(RaldeVan.Inputs.NationalCode, "0012345687", True)>
    <InlineData(RaldeVan.Inputs.NationalCode, "1234567849", True)>
    <InlineData(RaldeVan.Inputs.NationalCode, "12345678910", False)>
    <InlineData(RaldeVan.Inputs.NationalCode, "12345678901234567890", False)>
    <InlineData(RaldeVan.Inputs.Numbers, "1234567890123456", False)>
    <InlineData(RaldeVan.Inputs.Numbers, "-", False)>
    <InlineData(RaldeVan.Inputs.Decimals, "-123456789012345.125", True)>
    <InlineData(RaldeVan.Inputs.Decimals, "1.2345", False)>
    <InlineData(RaldeVan.Inputs.Decimals, "1.0005", False)>
    <InlineData(RaldeVan.Inputs.Decimals, "12.", False)>
    Public Sub ValidatingChecksTheTextByInputType(ByVal inputType As RaldeVan.Inputs, ByVal text As String, ByVal passes As Boolean)
        ' Every box here allows a minus; 15 integer and 3 fraction digits pass, while 16 digits, 4
        ' fraction digits or a trailing point fail.
        Dim b = Box(inputType, True)
        b.Text = text
        Assert.Equal(passes, Validate(b))
    End Sub

    ''' <summary>
    ''' Pasted text gets past the key filter: a numbers box leaves what is no number ungrouped, and
    ''' Validating refuses it.
    ''' </summary>
    <Fact>
    Public Sub PastedTextThatIsNoNumberIsLeftForValidatingToRefuse()
        ' Text set directly skips the key filter as a paste would; 12a is no number, so grouping
        ' leaves it as it is and Validating cancels.
        Dim b = Box(RaldeVan.Inputs.Numbers, False, True)
        b.Text = "12a"
        Assert.Equal("12a", Shown(b))
        Assert.False(Validate(b))
    End Sub

    <Fact>
    Public Sub EnterFramesTheBoxInHighlightColorAndLeaveRemovesTheFrame()
        AssertHighlight(Box(RaldeVan.Inputs.Standard))
    End Sub
End Class
