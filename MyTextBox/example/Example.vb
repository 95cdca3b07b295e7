Imports MyTextBox

''' <summary>
''' Example program for the MyTextBox library: a form holding one RaldeVan for each kind of input.
''' </summary>
Public Module Example

    ''' <summary>
    ''' Every box sits at x 20 with width 200. Main steps the tops by 30 (20, 50, 80, 110, 140, 170)
    ''' so the six boxes stack inside the 210-high client area.
    ''' </summary>
    Private Function Box(ByVal inputType As RaldeVan.Inputs, ByVal top As Integer) As RaldeVan
        Dim b As New RaldeVan()
        b.InputType = inputType
        b.Location = New Point(20, top)
        b.Width = 200
        Return b
    End Function

    Public Sub Main()
        Dim numbers As RaldeVan = Box(RaldeVan.Inputs.Numbers, 20)
        numbers.Separator = True
        numbers.AllowNegative = True
        ' With ShowTooltip set, hovering over a Numbers or Decimals box spells its comma-free text
        ' through NumToStr.
        numbers.ShowTooltip = True
        Dim decimals As RaldeVan = Box(RaldeVan.Inputs.Decimals, 50)
        decimals.Separator = True
        decimals.ShowTooltip = True
        Dim highlighted As RaldeVan = Box(RaldeVan.Inputs.Standard, 170)
        ' On Enter, Highlight places a SteelBlue label 2 pixels larger behind the box.
        ' SelectedBackColor differs from Window, so the back color also changes while the box is
        ' active.
        highlighted.Highlight = True
        highlighted.HighlightColor = Color.SteelBlue
        highlighted.SelectedBackColor = Color.LightYellow

        Dim form As New Form()
        form.Text = "MyTextBox"
        form.ClientSize = New Size(240, 210)
        form.Controls.AddRange(New Control() {numbers, decimals, Box(RaldeVan.Inputs.NationalCode, 80),
                                              Box(RaldeVan.Inputs.Alphabets, 110), Box(RaldeVan.Inputs.NumberAndAlphabet, 140), highlighted})
        Application.Run(form)
    End Sub
End Module
