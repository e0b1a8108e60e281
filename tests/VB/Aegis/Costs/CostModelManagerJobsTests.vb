Imports System.Reflection
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid

Namespace Aegis.Costs

    ''' <summary>
    ''' A cost model made in the cost model manager (the analyzer ribbon's button): New with the file named in the save
    ''' dialog (its tab opens with the ribbon's rule and save buttons on), the rules the scenario needs added, their costs
    ''' typed in the grid (Enter in the cell's editor) and the model saved; then applied to the
    ''' scenario from the ribbon (a pick in the cost model selector and its OK), which opens the scenario's costs.
    ''' </summary>
    Public Class CostModelManagerJobsTests

        Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

        Friend Shared Function Item(form As Form, name As String) As ButtonItem
            Return DirectCast(form.GetType().GetProperty(name, Flags).GetValue(form), ButtonItem)
        End Function

        ''' <summary>A height within the row of the node, shown.</summary>
        Friend Shared Function RowY(tree As DevComponents.AdvTree.AdvTree, node As DevComponents.AdvTree.Node) As Integer
            node.EnsureVisible()
            Return Enumerable.Range(0, tree.Height).First(Function(v) tree.GetNodeAt(30, v) Is node)
        End Function

        ''' <summary>The cost cell of the open model's one rule.</summary>
        Friend Shared Function CostCell(manager As Form) As GridCell
            Dim grid = MainWindow.RibbonWindow.Inner(Of Global.Aegis.CostModelSupergrid)(manager).SuperGridControl1
            Return grid.PrimaryGrid.Rows.OfType(Of GridRow)().Single().Cells.Cast(Of GridCell)().Single(Function(c) c.GridColumn.DataPropertyName = "CostDoubleValue")
        End Function

        ''' <summary>Applies the saved model to the scenario from the ribbon: picked in the cost model selector, OK.</summary>
        Friend Shared Sub Apply(window As MainWindow.RibbonWindow, file As String)
            ModalDialogs.Answer(Function(f) TypeOf f Is Global.Aegis.CostModelSelector,
                                Sub(selector)
                                    Dim tree = MainWindow.RibbonWindow.Inner(Of DevComponents.AdvTree.AdvTree)(selector)
                                    Dim node = Project.ProjectFilesJobsTests.Rows(tree.Nodes).Single(Function(n) n.Text = IO.Path.GetFileName(file))
                                    Dim click As New MouseEventArgs(MouseButtons.Left, 1, 30, RowY(tree, node), 0)
                                    GetType(Control).GetMethod("OnMouseDown", Flags).Invoke(tree, {click})
                                    GetType(Control).GetMethod("OnMouseUp", Flags).Invoke(tree, {click})
                                    DirectCast(selector.Controls.Find("btn_ok", True).Single(), ButtonX).PerformClick()
                                End Sub)
            window.Item(Of ButtonItem)("btn_apply_cost_model").RaiseClick()
        End Sub

        <Fact>
        Public Sub AModelMadeFromTheScenarioInTheManagerIsAppliedToIt()
            Dim file = IO.Path.Combine(Global.Aegis.ProjectConstants.CostModelsPath, "Stope costs" & Global.Aegis.ProjectConstants.CostModelExtension)
            Try
                Using window As New MainWindow.RibbonWindow()
                    Dim scenario = window.Settings.ActiveProject.ActiveScenario
                    Dim manager = window.Click(Of Global.Aegis.CostModelManager)("btn_cost_model_manager")
                    ModalDialogs.PickFile(file)
                    Item(manager, "btn_new_cost_model").RaiseClick()
                    ' The new model's tab is open: the ribbon's rule and save buttons are on.
                    Assert.All({"btn_scenario_costs", "btn_project_costs", "btn_add_cost", "btn_add_explosive", "btn_add_primer", "btn_add_detonators", "btn_remove_cost", "btn_save", "btn_save_as"},
                               Sub(name) Assert.True(Item(manager, name).Enabled, name))
                    Item(manager, "btn_scenario_costs").RaiseClick()
                    ' The scenario's one product (its ANFO, in its hole diameter) gets a cost typed in its row's editor; Enter is pressed there.
                    Dim cell = CostCell(manager)
                    Assert.True(cell.BeginEdit(True))
                    Dim box = DirectCast(cell.SuperGrid.ActiveEditor, Control).Controls.OfType(Of TextBox)().Single()
                    box.Text = "1.2"
                    Assert.True(box.PreProcessMessage(Message.Create(box.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)))
                    Assert.Equal(1.2, cell.Value)
                    Assert.IsType(Of Date)(cell.GridRow.Cells.Cast(Of GridCell)().Single(Function(c) c.GridColumn.DataPropertyName = "DateUpdated").Value)
                    Item(manager, "btn_save").RaiseClick()
                    manager.Close()
                    Assert.True(manager.IsDisposed)

                    Apply(window, file)
                    Dim rule = scenario.CostsApplied.AppliedCostModel.CostRules.Single()
                    Assert.Equal((1.2, Global.UUBase.Common.Math.Units.Cost.unit.per_lb), (rule.CostDoubleValue, rule.CostUnit))
                    Assert.All(scenario.CostsApplied.AllCosts, Sub(c) Assert.Equal(1.2 * c.Quantity, c.TotalCostOfItem, 6))
                    ' The scenario's costs open: the one rule prices its charges.
                    Dim costs = Application.OpenForms.OfType(Of Global.Aegis.ScenarioCostsForm)().Single()
                    Assert.Equal({"1", "0"}, {"lbl_costs_used", "lbl_costs_unused"}.Select(Function(name) costs.Controls.Find(name, True).Single().Text))
                End Using
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

    End Class

End Namespace
