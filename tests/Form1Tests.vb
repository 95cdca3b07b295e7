Imports MyControls.NordeNor

''' <summary>
''' The program's Form1: what Save validates, and the grid's RaldeVan cells.
''' </summary>
Public Class Form1Tests
    Inherits UiTest

    <Fact>
    Public Sub SaveFindsTheFourBoxesValidOnlyWhenNoneIsEmpty()
        Using f As New WindowsApplication1.Form1()
            ' Each of the four RaldeVan boxes gets a value its own Validating accepts; only the
            ' second box is then emptied, so the false result comes from the empty-field check
            ' alone.
            f.Controls("RaldeVan1").Text = "-1234567.25"
            f.Controls("RaldeVan2").Text = "سلام"
            f.Controls("RaldeVan3").Text = "12.5"
            f.Controls("RaldeVan4").Text = "1403/09/24"
            ' ValidateChildren returns True only when no enabled child cancelled its Validating.
            Assert.True(f.ValidateChildren(ValidationConstraints.Enabled))
            f.Controls("RaldeVan2").Text = ""
            Assert.False(f.ValidateChildren(ValidationConstraints.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub GridCellsAreEditedInARaldeVanWithTheColumnsSettings()
        Using f As New WindowsApplication1.Form1()
            f.Show()
            Dim grid = CType(f.Controls("DataGridView1"), DataGridView)
            grid.CurrentCell = grid.Rows(0).Cells("Column1")
            Assert.True(grid.BeginEdit(True))
            Dim box = CType(grid.EditingControl, RaldeVan)
            Assert.Equal(RaldeVan.Inputs.Decimals, box.InputType)
            Assert.True(box.AllowNegative)
            Assert.True(box.Separator)
            ' The key filter refuses the 'a', so the box holds 1234567.5 and shows it grouped.
            Type(box, "12a34567.5")
            Assert.Equal("1,234,567.5", Shown(box))
            Assert.True(grid.EndEdit())
            ' The cell receives the ungrouped text, not what the box shows.
            Assert.Equal("1234567.5", grid.Rows(0).Cells("Column1").Value)

            grid.CurrentCell = grid.Rows(0).Cells("Column3")
            grid.BeginEdit(True)
            Assert.Equal(RaldeVan.Inputs.DateType, CType(grid.EditingControl, RaldeVan).InputType)
            ' The date column's box marks the letter handled, so Press returns False.
            Assert.False(Press(CType(grid.EditingControl, RaldeVan), "a"c))
        End Using
    End Sub
End Class
