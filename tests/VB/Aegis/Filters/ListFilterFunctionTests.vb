Imports Aegis.DevExpressUtilities

Namespace Aegis.Filters

    ''' <summary>The conditional style grids' list filters: "contains" and its opposite "does not contain".</summary>
    Public Class ListFilterFunctionTests

        ''' <summary>
        ''' Two entries, each followed by a newline; it is the first operand of every Evaluate call
        ''' in this file, and the later operands are the values searched for in it.
        ''' </summary>
        Private Shared ReadOnly List As String = "Steel" & Environment.NewLine & "Pipe" & Environment.NewLine

        <Fact>
        Public Sub ContainsNeedsEveryValueAndDoesNotContainNeedsNone()
            Dim contains = StringListContainsCustomFunctionOperator.Instance
            Dim notContains = StringListNotContainsCustomFunctionOperator.Instance
            ' Matching ignores case: "pipe" finds "Pipe" and "STEEL" finds "Steel".
            Assert.True(CBool(contains.Evaluate(List, "pipe", "STEEL")))
            ' One value missing from the list, here "rock", is enough to make contains false.
            Assert.False(CBool(contains.Evaluate(List, "pipe", "rock")))
            ' "ste" is only the start of "Steel" and is not counted as present, so entries are
            ' matched whole rather than as substrings.
            Assert.True(CBool(notContains.Evaluate(List, "rock", "ste")))
            Assert.False(CBool(notContains.Evaluate(List, "rock", "pipe")))
            ' An empty operand makes either function false.
            Assert.False(CBool(notContains.Evaluate(List, "")))
            ' The two operators have distinct names, so both can be known side by side.
            Assert.NotEqual(contains.Name, notContains.Name)
        End Sub

        <Fact>
        Public Sub WireframeStylesRegisterTheListFunctionsForEachStyle()
            ' Every style's criteria registers the list functions again before it is read.
            Dim tagged As New Global.Aegis.AegisMesh() With {.DescriptiveTags = New List(Of String) From {"Pipe"}}
            Dim untagged As New Global.Aegis.AegisMesh()
            Dim noTags As New Global.Aegis.WireframeConditionalStyle() With {.Criteria = "IsNullOrEmpty([Tags])"}
            Dim withTags As New Global.Aegis.WireframeConditionalStyle() With {.Criteria = "Not IsNullOrEmpty([Tags])"}
            ' Each mesh is keyed to the style whose criteria it meets: the tagged one to withTags,
            ' the untagged one to noTags.
            Dim styles = Global.Aegis.Criteria.AegisMeshCriteriaFilter.CreateStyleDictionary(New List(Of Global.Aegis.AegisMesh) From {tagged, untagged}, New List(Of Global.Aegis.WireframeConditionalStyle) From {noTags, withTags})
            Assert.Same(withTags, styles(tagged))
            Assert.Same(noTags, styles(untagged))
        End Sub

    End Class

End Namespace
