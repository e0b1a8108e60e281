Imports DevComponents.DotNetBar

Namespace Aegis.Costs

    ''' <summary>
    ''' A new model in the cost model manager: its tab opens with the ribbon's rule and save buttons on; a cost typed into a
    ''' rule's cell and committed by Enter is kept, saved, and prices the scenario when the model is applied to it.
    ''' </summary>
    Public Class CostModelManagerTypedCostTests

        <Fact>
        Public Sub ACostTypedIntoANewModelsRuleIsKeptSavedAndPriced()
            Dim file = IO.Path.Combine(Global.Aegis.ProjectConstants.CostModelsPath, "Typed costs" & Global.Aegis.ProjectConstants.CostModelExtension)
            Try
                Using window As New MainWindow.RibbonWindow()
                    Dim scenario = window.Settings.ActiveProject.ActiveScenario
                    Dim manager = window.Click(Of Global.Aegis.CostModelManager)("btn_cost_model_manager")
                    ModalDialogs.PickFile(file)
                    CostModelManagerJobsTests.Item(manager, "btn_new_cost_model").RaiseClick()
                    Assert.All({"btn_scenario_costs", "btn_project_costs", "btn_add_cost", "btn_add_explosive", "btn_add_primer", "btn_add_detonators", "btn_remove_cost", "btn_save", "btn_save_as"},
                               Sub(name) Assert.True(CostModelManagerJobsTests.Item(manager, name).Enabled, name))
                    CostModelManagerJobsTests.Item(manager, "btn_scenario_costs").RaiseClick()
                    ' The cell opened by the user, 2.5 typed into its editor's box and Enter pressed there.
                    Dim cell = CostModelManagerJobsTests.CostCell(manager)
                    Assert.True(cell.BeginEdit(True))
                    Dim box = DirectCast(cell.SuperGrid.ActiveEditor, Control).Controls.OfType(Of TextBox)().Single()
                    box.Text = "2.5"
                    Assert.True(box.PreProcessMessage(Message.Create(box.Handle, &H100, New IntPtr(Keys.Enter), IntPtr.Zero)))
                    Assert.Equal(2.5, cell.Value)
                    CostModelManagerJobsTests.Item(manager, "btn_save").RaiseClick()
                    manager.Close()

                    CostModelManagerJobsTests.Apply(window, file)
                    Dim costs = scenario.CostsApplied.AllCosts
                    Assert.True(costs.Sum(Function(c) c.Quantity) > 0)
                    Assert.All(costs, Sub(c) Assert.Equal(2.5 * c.Quantity, c.TotalCostOfItem))
                End Using
            Finally
                IO.File.Delete(file)
            End Try
        End Sub

    End Class

End Namespace
