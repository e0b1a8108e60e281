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

    End Class

End Namespace
