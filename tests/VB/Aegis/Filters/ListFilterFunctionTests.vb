Imports Aegis.DevExpressUtilities

Namespace Aegis.Filters

    ''' <summary>The conditional style grids' list filters: "contains" and its opposite "does not contain".</summary>
    Public Class ListFilterFunctionTests

        Private Shared ReadOnly List As String = "Steel" & Environment.NewLine & "Pipe" & Environment.NewLine

        <Fact>
        Public Sub ContainsNeedsEveryValueAndDoesNotContainNeedsNone()
            Dim contains = StringListContainsCustomFunctionOperator.Instance
            Dim notContains = StringListNotContainsCustomFunctionOperator.Instance
            Assert.True(CBool(contains.Evaluate(List, "pipe", "STEEL")))
            Assert.False(CBool(contains.Evaluate(List, "pipe", "rock")))
            Assert.True(CBool(notContains.Evaluate(List, "rock", "ste")))
            Assert.False(CBool(notContains.Evaluate(List, "rock", "pipe")))
            ' An empty operand makes either function false.
            Assert.False(CBool(notContains.Evaluate(List, "")))
            Assert.NotEqual(contains.Name, notContains.Name)
        End Sub

    End Class

End Namespace
