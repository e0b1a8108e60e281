Imports DevComponents.DotNetBar

Namespace Aegis.MainWindow

    ''' <summary>The ring set's ring table and the bulk priming rules, opened from their ribbon commands.</summary>
    Public Class RingTableAndBulkPrimingTests

        ''' <summary>
        ''' DoEvents lets the form opened by the bulk priming button finish showing before its inner
        ''' rules grid is looked up.
        ''' </summary>
        <Fact>
        Public Sub BulkPrimingOpensWithItsRulesTableUnchanged()
            Using window As New RibbonWindow()
                Dim form = window.Click(Of Global.Aegis.BulkOperationsApplyPrimingRulesForm)("btn_bulk_priming")
                Application.DoEvents()
                Dim rules = RibbonWindow.Inner(Of Global.Aegis.PrimingRuleGrid)(form)
                Assert.True(form.Visible)
                ' Opening the form alone must not mark its priming rules as changed.
                Assert.False(rules.CheckGridUpdated())
            End Using
        End Sub

        <Fact>
        Public Sub StopeTableListsTheActiveRingSetsRings()
            Using window As New RibbonWindow()
                window.Item(Of ButtonItem)("DisplayStopeGridViewButton").RaiseClick()
                Application.DoEvents()
                Dim table = RibbonWindow.Inner(Of Global.Aegis.StopeLayoutGrid)(window.Main)
                Dim grid = RibbonWindow.Inner(Of DevComponents.DotNetBar.SuperGrid.SuperGridControl)(table)
                ' The grid is refreshed before it is read.
                grid.Refresh()
                Assert.True(grid.Visible)
                ' The active ring set's two rings, R1 then R2, are read from the first cell of
                ' each row, in row order.
                Assert.Equal({"R1", "R2"}, grid.PrimaryGrid.Rows.Cast(Of DevComponents.DotNetBar.SuperGrid.GridRow)().Select(Function(r) r.Cells(0).Value))
            End Using
        End Sub

    End Class

End Namespace
