Imports CalteNor
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.Math.Units

Namespace CalteNor

    ''' <summary>A grid cell of a length held in metres: it shows the value in the grid's unit and takes what is typed in it.</summary>
    Public Class UnitCellTests

        Private Class Row
            Public Property Length As Double
        End Class

        ''' <summary>The cell opened: the text it shows is given back, then the text typed in, and the edit closed.</summary>
        Friend Shared Function TypeInto(grid As SuperGridControl, cell As GridCell, text As String) As String
            Assert.True(cell.BeginEdit(True))
            Dim shown = grid.ActiveEditor.EditorFormattedValue
            DirectCast(grid.ActiveEditor, Control).Text = text
            cell.EndEdit()
            Return shown
        End Function

        <Fact>
        Public Sub LengthCellShowsAndTakesTheGridsUnitAlsoAfterTheUnitsChange()
            Dim row As New Row() With {.Length = 5}
            Dim column As New GridColumnDoubleWithUnits("Length") With {.DataPropertyName = NameOf(Row.Length), .DisplayedDigits = 2, .DisplayTrailingZeros = True,
                .UnitConverter = New LengthConverter(LengthConverter.IDX_m), .DefaultMetricUnit = LengthConverter.IDX_m, .DefaultImperialUnit = LengthConverter.IDX_ft}
            Using form As New Form(), grid As New AwesomeSupergrid()
                form.Controls.Add(grid)
                form.Show()
                grid.PrimaryGrid.Columns.Add(column)
                grid.Units = AwesomeGridEnumerations.GridUnits.Metric
                grid.PrimaryGrid.DataSource = {row}.ToList()
                Dim cell = DirectCast(grid.PrimaryGrid.Rows.Single(), GridRow).Cells.Cast(Of GridCell)().Single()
                Assert.Equal("5.00", TypeInto(grid, cell, "6"))
                Assert.Equal(6.0, row.Length, 9)

                ' Switched to imperial units once the cell has been shown: feet shown and typed, metres held.
                grid.Units = AwesomeGridEnumerations.GridUnits.Imperial
                Assert.Equal("19.69", TypeInto(grid, cell, "10"))
                Assert.Equal(3.048, row.Length, 9)
            End Using
        End Sub

        Private Class Reading
            Public Property Depth As Double?
        End Class

        <Fact>
        Public Sub CopiedRowsLeaveTheFieldOfACellWithNoValueEmpty()
            Dim column As New GridColumnDoubleWithUnits("Depth") With {.DataPropertyName = NameOf(Reading.Depth), .UnitConverter = New LengthConverter(LengthConverter.IDX_m)}
            Using form As New Form(), grid As New AwesomeSupergrid()
                form.Controls.Add(grid)
                form.Show()
                grid.PrimaryGrid.Columns.Add(column)
                grid.PrimaryGrid.DataSource = {New Reading() With {.Depth = 5}, New Reading()}.ToList()
                Assert.Equal({"5", ""}, DotNetBarExtensions.CopyCellsToString(grid.PrimaryGrid, True).Split({Environment.NewLine}, StringSplitOptions.None).Take(2))
            End Using
        End Sub

    End Class

End Namespace
