Imports System.Reflection
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports UUBase.Common.Core

Namespace Aegis.MainWindow

    ''' <summary>
    ''' The charging and priming jobs from the ribbon: loading and primer rules applied through their windows, the
    ''' charge and priming point tables edited in their cells, and the bulk priming rule table's menu.
    ''' </summary>
    Public Class ChargingAndBlastJobsTests

        ''' <summary>
        ''' Non-public instance members, used for designer members and protected WinForms methods
        ''' alike.
        ''' </summary>
        Private Const Flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

        ''' <summary>A button of a window's own ribbon (its designer's field).</summary>
        Private Shared Function WindowItem(form As Form, name As String) As ButtonItem
            ' Each button is read by name as a non-public instance property. A wrong name makes
            ' GetProperty return Nothing, and GetValue then throws.
            Return DirectCast(form.GetType().GetProperty(name, Flags).GetValue(form), ButtonItem)
        End Function

        Private Shared Function Find(Of T As Control)(parent As Control, name As String) As T
            ' DirectCast requires the found control to be a T or derived from it.
            Return DirectCast(parent.Controls.Find(name, True).Single(), T)
        End Function

        ''' <summary>OK clicked: focus leaves the box being typed in for the button, which the window then closes on.</summary>
        Private Shared Sub ClickOk(form As Form)
            Dim ok = Find(Of Button)(form, "OkButton")
            ok.Focus()
            ok.PerformClick()
            ' Lets the close that follows OK run before the test reads results.
            Application.DoEvents()
        End Sub

        ''' <summary>An entry picked in a drop-down as the user picks it (which raises SelectionChangeCommitted).</summary>
        Private Shared Sub Pick(combo As ComboBox, index As Integer)
            combo.SelectedIndex = index
            ' Setting SelectedIndex from code does not raise SelectionChangeCommitted, so the
            ' protected method is invoked to act as a user's pick.
            GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Flags).Invoke(combo, {EventArgs.Empty})
        End Sub

        ''' <summary>The cell's editor opened, an entry picked and the edit closed.</summary>
        Private Shared Sub PickInCell(grid As SuperGridControl, cell As GridCell, index As Integer)
            ' BeginEdit returns False when the cell won't edit, which would make ActiveEditor
            ' unusable below.
            Assert.True(cell.BeginEdit(True))
            DirectCast(grid.ActiveEditor, ComboBox).SelectedIndex = index
            ' Ending the edit commits the pick to the bound row. DoEvents then lets the grid
            ' update.
            cell.EndEdit()
            Application.DoEvents()
        End Sub

        Private Shared Function CellOf(row As GridElement, propertyName As String) As GridCell
            ' Single throws when no column, or more than one, binds to the property.
            Return DirectCast(row, GridRow).Cells.Cast(Of GridCell)().Single(Function(c) c.GridColumn.DataPropertyName = propertyName)
        End Function

        <Fact>
        Public Sub LoadingRulesReloadCoupledChargesAndKeepWhatDiffersBetweenRings()
            Using window As New RibbonWindow()
                ' The active ring alone gets a plug distance typed in.
                Dim form = window.Click(Of Global.Aegis.ChangeLoadingParameters)("chargeParameters2Button")
                Dim plug = RibbonWindow.Inner(Of TextBox)(form.Controls.Find("plugDistanceUnitNumericDisplayTextbox", True).Single())
                plug.Focus()
                plug.Text = "0.5"
                ClickOk(form)
                Dim rings = window.RingSet.RingEntities
                ' Captured after the first OK. The two-element expected array also fixes the ring
                ' set at two rings, with only the first changed.
                Dim secondPlug = rings(1).LoadingParameters.PlugDistance
                Assert.Equal({0.5, secondPlug}, rings.Select(Function(r) r.LoadingParameters.PlugDistance))

                ' Then every ring is reloaded as coupled: the disabled diameter box and the plug distance box, whose
                ' rings now differ, record nothing.
                form = window.Click(Of Global.Aegis.ChangeLoadingParameters)("chargeParameters2Button")
                ' Checks every ring so the coupled choice reaches both.
                WindowItem(form, "selectAllButton").RaiseClick()
                Dim coupled = Find(Of RadioButton)(form, "coupledRadioButton")
                coupled.Focus()
                coupled.PerformClick()
                ClickOk(form)
                ' Both plug distances survive the second OK unchanged, 0.5 and the second ring's
                ' own.
                Assert.Equal({0.5, secondPlug}, rings.Select(Function(r) r.LoadingParameters.PlugDistance))
                Dim charges = rings.SelectMany(Function(r) r.Ring.Holes).SelectMany(Function(h) h.Charges).ToList()
                Assert.NotEmpty(charges)
                ' Coupled charges fill their hole, so each charge radius equals its hole's radius.
                Assert.All(charges, Sub(c) Assert.Equal(c.Hole.Radius, c.Radius))
                ' Reloading recomputed masses. NaN would mean a charge was left uncomputed.
                Assert.All(charges, Sub(c) Assert.False(Double.IsNaN(c.mass)))
            End Using
        End Sub

        <Fact>
        Public Sub ChargeTableExplosiveCellTakesTheStoredExplosivePicked()
            Using window As New RibbonWindow()
                window.Item(Of ButtonItem)("btn_charge_grid_view").RaiseClick()
                Dim charge = window.RingSet.RingEntities(0).Ring.Holes(0).Charges(0)
                ' Selecting a charge fills the table. DoEvents and Refresh let the grid build its
                ' single row.
                window.RingSet.RingEntities(0).SelectedCharge = charge
                Application.DoEvents()
                Dim grid = RibbonWindow.Inner(Of Global.Aegis.ChargeGrid)(window.Main).Grid
                grid.Refresh()
                Dim cell = CellOf(grid.PrimaryGrid.Rows.Single(), NameOf(Global.Aegis.ChargeGridBindingRow.ChargeExplosive))
                Assert.Equal("ANFO", cell.FormattedValue)

                ' Opened and left without a pick, the charge keeps its explosive (which is not a stored one).
                Assert.True(cell.BeginEdit(True))
                cell.EndEdit()
                Assert.Equal("ANFO", charge.Explosive.Name)

                ' Index 1 of the editor's list is expected to be stored(1), so the drop-down lists
                ' the repository's explosives in their stored order.
                Dim stored = window.Main.FlatFileRepository.Explosives.Items().ToList()
                PickInCell(grid, cell, 1)
                Assert.Equal(stored(1).Name, charge.Explosive.Name)
            End Using
        End Sub

        <Fact>
        Public Sub PrimerRulesPrimeTheCheckedRingsWithThePrimerAndDetonatorPicked()
            Using window As New RibbonWindow()
                Dim form = window.Click(Of Global.Aegis.ChangePrimingParameters1)("primerParameters2Button")
                WindowItem(form, "selectAllButton").RaiseClick()
                Dim primers = Find(Of ComboBox)(form, "primerSandComboControl")
                Dim detonators = Find(Of ComboBox)(form, "detonatorSandComboControl")
                Pick(primers, 0)
                Pick(detonators, 0)
                Dim collar = Find(Of RadioButton)(form, "collarRadioButton")
                collar.Focus()
                collar.PerformClick()
                ClickOk(form)

                ' Single demands exactly one priming point per hole's first charge after the rule
                ' is applied.
                Dim points = window.RingSet.RingEntities.SelectMany(Function(r) r.Ring.Holes).Select(Function(h) h.Charges(0).primingPoints.Single()).ToList()
                ' Six points, one for each hole of the ring set.
                Assert.Equal(6, points.Count)
                ' The drop-downs list the database's items by their ids.
                Assert.All(points, Sub(p) Assert.Equal(primers.SelectedValue.ID, p.Primer.UniqueID))
                Assert.All(points, Sub(p) Assert.Equal(detonators.SelectedValue.ID, p.Detonator.UniqueID))
            End Using
        End Sub

        <Fact>
        Public Sub PrimingPointTableShowsThePickedChargesPrimerAndTakesTheDetonatorPicked()
            Using window As New RibbonWindow()
                Dim repository = window.Main.FlatFileRepository
                Dim ring = window.RingSet.RingEntities(0)
                Dim charge = ring.Ring.Holes(1).Charges(0)
                ' PrimeTime 0.025 is shown as 25 in the delay column below, 0.025 times 1000.
                charge.primingPoints.Add(New PrimingPoint(1, charge, repository.Primers.Items()(0), repository.Detonators.Items()(0), 1, 1) With {.PrimeTime = 0.025})
                window.Item(Of ButtonItem)("btn_priming_point_grid_view").RaiseClick()
                Application.DoEvents()
                Dim grid = RibbonWindow.Inner(Of SuperGridControl)(RibbonWindow.Inner(Of Global.Aegis.PrimingPointGrid)(window.Main))
                ' Nothing is selected yet, so the table shows no rows.
                Assert.Empty(grid.PrimaryGrid.Rows)

                ' The table shows the priming points of the charge picked.
                ring.SelectedCharge = charge
                Application.DoEvents()
                grid.Refresh()
                Dim row = grid.PrimaryGrid.Rows.Single()
                ' H2 is the id of the second hole, Holes(1), whose charge was primed above.
                Assert.Equal("H2", CellOf(row, Global.Aegis.PrimingPointGridBindingRow.PI_HOLE_ID).FormattedValue)
                Assert.Equal("25", CellOf(row, Global.Aegis.PrimingPointGridBindingRow.PI_DELAY).FormattedValue)
                Dim detonator = CellOf(row, Global.Aegis.PrimingPointGridBindingRow.PI_DETONATOR)
                Assert.Equal(repository.Detonators.Items()(0).Name, detonator.FormattedValue)

                ' Picking index 1 must replace the detonator on the charge's priming point itself.
                PickInCell(grid, detonator, 1)
                Assert.Equal(repository.Detonators.Items()(1).Name, charge.primingPoints.Single().Detonator.Name)
            End Using
        End Sub

        <Fact>
        Public Sub BulkPrimingRuleTableMenuAddsDuplicatesAndDeletesRules()
            Using window As New RibbonWindow()
                Dim form = window.Click(Of Global.Aegis.BulkOperationsApplyPrimingRulesForm)("btn_bulk_priming")
                Dim table = RibbonWindow.Inner(Of Global.Aegis.PrimingRuleGrid)(form)
                Dim grid = RibbonWindow.Inner(Of SuperGridControl)(table)
                ' The private _menu field gives the test the menu whose buttons it reads and
                ' clicks.
                Dim menu = DirectCast(GetType(Global.Aegis.PrimingRuleGrid).GetField("_menu", Flags).GetValue(table), Global.Aegis.PrimingRuleGridContextMenu)
                ' The right click at (20, 40) goes through the protected OnMouseClick. The menu's
                ' button states are read after each click.
                Dim rightClick = Sub() GetType(Control).GetMethod("OnMouseClick", Flags).Invoke(grid, {New MouseEventArgs(MouseButtons.Right, 1, 20, 40, 0)})
                ' The controller's rule list, where the menu's edits should land.
                Dim rules = table.Controller.Rules

                ' The empty table's menu offers a new rule, nothing to duplicate.
                rightClick()
                Assert.False(menu.DuplicateRowsButton.Enabled)
                menu.NewRowButton.RaiseClick()
                Application.DoEvents()
                grid.Refresh()
                Dim row = grid.PrimaryGrid.Rows.Single()
                ' The new row's primer cell is picked like a user pick, so the rule holds the
                ' repository's first primer.
                PickInCell(grid, CellOf(row, NameOf(PrimingRule.Primer)), 0)
                Assert.Same(window.Main.FlatFileRepository.Primers.Items()(0), rules.Single().Primer)

                ' Duplicating needs a selected row, and the right click after selecting enables
                ' it.
                DirectCast(row, GridRow).IsSelected = True
                rightClick()
                menu.DuplicateRowsButton.RaiseClick()
                Assert.Equal(2, rules.Count)
                ' The copy shares the same primer instance.
                Assert.Same(rules(0).Primer, rules(1).Primer)
                menu.DeleteRowsButton.RaiseClick()
                Assert.Single(rules)
                ' Refreshed so the grid's one remaining row can be selected before the second
                ' delete.
                grid.Refresh()
                DirectCast(grid.PrimaryGrid.Rows.Single(), GridRow).IsSelected = True
                rightClick()
                menu.DeleteRowsButton.RaiseClick()
                Assert.Empty(rules)
            End Using
        End Sub

    End Class

End Namespace
