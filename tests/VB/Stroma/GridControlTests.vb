Imports DevComponents.DotNetBar.SuperGrid
Imports Stroma.Grid
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units

Namespace Stroma

    ''' <summary>
    ''' Checks how GridControl binds a list, converts a unit column between shown and stored units,
    ''' lets a BeforeEdit handler cancel edits, and raises its selection and check events.
    ''' </summary>
    Public Class GridControlTests

        ''' <summary>
        ''' Row type bound to the grid: Name goes to the plain column 0 and Length to the unit
        ''' column 1, so the tests reach cells as (row, column) in this order.
        ''' </summary>
        Public Class Item
            Public Property Name As String
            Public Property Length As Double
        End Class

        Private Shared Function MakeGrid(items As List(Of Item)) As GridControl
            Dim grid As New GridControl()
            grid.AddBindingColumn("Name", "Name", True)
            ' The converter goes from metres to millimetres, so the bound Length is held in metres
            ' and shown in millimetres, rounded to the nearest tenth.
            grid.AddUnitBindingColumn("Length", "Length", Rounding.GetRoundingToNearestTenth(), New LengthConverter(LengthConverter.IDX_m, LengthConverter.IDX_mm), True)
            grid.DataSource = items
            Return grid
        End Function

        ''' <summary>Types text into a cell's editor and ends the edit, as the user does.</summary>
        Private Shared Function Edit(cell As GridCell, text As String) As String
            ' The assert makes a refused edit fail here, before EditControl is read.
            Assert.True(cell.BeginEdit(True))
            Dim editor = DirectCast(cell.EditControl, Control)
            ' The text is read before it is overwritten, so callers can check how the grid
            ' formatted the bound value.
            Dim shown = editor.Text
            editor.Text = text
            ' Ending the edit is what writes the typed text back to the bound item.
            cell.EndEdit()
            Return shown
        End Function

        <Fact>
        Public Sub EditedUnitCellWritesBaseValueToBoundItem()
            Dim items As New List(Of Item) From {New Item With {.Name = "a", .Length = 1.25}}
            Dim grid = MakeGrid(items)
            ' Shown and typed in millimetres, held in metres.
            Assert.Equal("1250.0", Edit(grid.GetCell(0, 1), "2500"))
            Assert.Equal(2.5, items(0).Length, 9)
            ' In base units the text is taken as metres.
            grid.DisplayBaseUnits = True
            Assert.Equal("2.5", Edit(grid.GetCell(0, 1), "3"))
            Assert.Equal(3.0, items(0).Length, 9)
            Assert.Equal("Length [m]", grid.Columns(1).HeaderText)
            ' The Name column has no converter, so its text reaches the item as typed.
            Edit(grid.GetCell(0, 0), "b")
            Assert.Equal("b", items(0).Name)
        End Sub

        <Fact>
        Public Sub TextThatIsNoNumberLeavesBoundValue()
            Dim items As New List(Of Item) From {New Item With {.Length = 1.0}}
            Dim grid = MakeGrid(items)
            Dim changed = 0
            AddHandler grid.CellValueChanged, Sub(s, e) changed += 1
            Edit(grid.GetCell(0, 1), "abc")
            Assert.Equal(1.0, items(0).Length)
            Assert.Equal(0, changed)
        End Sub

        <Fact>
        Public Sub BeforeEditHandlerCancelsEdit()
            Dim items As New List(Of Item) From {New Item With {.Name = "a"}}
            Dim grid = MakeGrid(items)
            AddHandler grid.BeforeEdit, Sub(s, e)
                                            Assert.Same(items(0), e.Item)
                                            Assert.Equal("Name", e.DataItem)
                                            e.Cancel = True
                                        End Sub
            Assert.False(grid.GetCell(0, 0).BeginEdit(True))
            Assert.False(grid.EditorActive)
        End Sub

        <Fact>
        Public Sub SelectingAndCheckingRowsRaiseTheirEvents()
            Dim items As New List(Of Item) From {New Item With {.Name = "a"}, New Item With {.Name = "b"}}
            Dim grid = MakeGrid(items)
            Dim raised = 0
            AddHandler grid.SelectionChanged, Sub(s, e) raised += 1
            grid.SelectElement(items(1))
            ' Only "at least once" is required, since the number of SelectionChanged events is not
            ' fixed.
            Assert.True(raised > 0)
            Assert.Equal(New Object() {items(1)}, grid.SelectedElements)
            Dim checks As New List(Of Boolean)
            AddHandler grid.CheckChanged, Sub(s, e) checks.Add(e.Checked)
            ' Check boxes are switched on before a check state is set.
            grid.ShowCheckBoxes = True
            grid.setCheckState(items(0), CheckState.Checked)
            Assert.Equal(CheckState.Checked, grid.getCheckState(items(0)))
            ' One CheckChanged event with Checked True is expected for the single state change.
            Assert.Equal({True}, checks)
        End Sub

    End Class

End Namespace
