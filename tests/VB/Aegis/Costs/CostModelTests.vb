Imports System.IO

Namespace Aegis.Costs

    ''' <summary>The cost model manager's models: saved and opened again, and the rule check made before saving.</summary>
    Public Class CostModelTests

        Private Shared Function Rule(product As Global.Aegis.CostRule.ProductType, name As String, cost As Double) As Global.Aegis.CostRule
            Dim result As New Global.Aegis.CostRule() With {.Product = product, .Name = name}
            result.CostDoubleValue = cost
            Return result
        End Function

        <Fact>
        Public Sub ASavedModelOpensWithItsRules()
            Dim model As New Global.Aegis.CostModel() With {.Name = "Standard", .CurrencySymbol = "$"}
            model.CostRules.Add(Rule(Global.Aegis.CostRule.ProductType.Primer, "Booster 400 g", 12.5))
            model.CostRules.Add(Rule(Global.Aegis.CostRule.ProductType.Detonator, "Shock tube 6 m", 4.2))

            Using stream As New MemoryStream()
                model.Write(stream, calmeZo.Aegis.Base.Version.MostRecent)
                stream.Position = 0
                Dim opened As New Global.Aegis.CostModel(stream)

                Assert.Equal(model, opened)
                Assert.Equal(12.5, opened.CostRules(0).CostDoubleValue, 6)
            End Using
        End Sub

        <Fact>
        Public Sub AModelWithAProductTwiceOrAnUnnamedRuleIsNotValid()
            Dim model As New Global.Aegis.CostModel()
            model.CostRules.Add(Rule(Global.Aegis.CostRule.ProductType.Primer, "Booster 400 g", 12.5))
            Assert.True(model.Valid)

            model.CostRules.Add(Rule(Global.Aegis.CostRule.ProductType.Primer, "booster 400 G", 13))
            Assert.False(model.AllItemsUnique)
            Assert.False(model.Valid)

            model.CostRules.RemoveAt(1)
            model.AddNewCostItem()
            Assert.True(model.HasEmptyCosts)
            Assert.False(model.Valid)
        End Sub

        ''' <summary>
        ''' Scenario costs from the ribbon (btn_scenario_costs): the button starts off, as the analyzer options do until a
        ''' cost model is applied (and licensed); with one applied (as the cost model selector's OK applies it) the window
        ''' names the scenario and counts the model's rules that price its charges and those that price nothing.
        ''' </summary>
        <Fact>
        Public Sub ScenarioCostsCountTheRulesOfTheAppliedModelThatPriceTheScenario()
            Using window As New MainWindow.RibbonWindow()
                Dim scenario = window.Settings.ActiveProject.ActiveScenario
                Assert.False(window.Item(Of DevComponents.DotNetBar.ButtonItem)("btn_scenario_costs").Enabled)

                Dim charge = window.RingSet.RingEntities(0).Ring.Holes(0).Charges(0)
                Dim model As New Global.Aegis.CostModel() With {.Name = "Standard", .CurrencySymbol = "$"}
                Dim explosive = Rule(Global.Aegis.CostRule.ProductType.Explosive, Global.Aegis.CostRule.GetExplosiveCostingName(charge, window.Settings.ActiveProject.Metric), 1.2)
                explosive.CostUnit = Global.UUBase.Common.Math.Units.Cost.unit.per_kg
                model.CostRules.Add(explosive)
                model.CostRules.Add(Rule(Global.Aegis.CostRule.ProductType.Primer, "Booster 400 g", 12.5))
                scenario.CostsApplied = New Global.Aegis.ScenarioCosts(scenario, model)
                Dim form = window.Click(Of Global.Aegis.ScenarioCostsForm)("btn_scenario_costs")
                Assert.Equal({scenario.ID, "1", "1"}, {"lbl_scenario_name", "lbl_costs_used", "lbl_costs_unused"}.Select(Function(name) form.Controls.Find(name, True).Single().Text))
            End Using
        End Sub

    End Class

End Namespace
