' Converts a BlockModelEvaluationRings evaluation to and from a package the serializer can store.
' On save, the name and visibility are copied, and each ring result is packaged with the
' evaluation's parent scenario so that its ring is recorded by set and entity index. On load, each
' ring result is rebuilt against the given scenario and ParentScenario is set. Ring results whose
' indexes don't resolve in that scenario are left out.
Namespace Serialization
Partial Public Class BlockModelEvaluationRingsDP
    Inherits Object

    ''' <summary>An empty package, for the serializer.</summary>
    Public Sub New()
    End Sub

    ''' <summary>A package holding the evaluation's name, visibility and each ring's results.</summary>
    Public Sub New(b As Aegis.BlockModelEvaluation.BlockModelEvaluationRings)
        ' Evaluations is created before the null check, so even a package made from Nothing has a
        ' non-null, empty list for LoadFromDataPackage to iterate.
        Evaluations = New List(Of RingMeshResultsDP)
        If b Is Nothing Then Return
        Name = b.Name
        Visible = b.Visible
        If b.Evaluations IsNot Nothing Then
            For Each e In b.Evaluations
                ' Ring indexes are taken from the evaluation's own ParentScenario, so loading
                ' needs a scenario with the same ring sets in the same order.
                Evaluations.Add(RingMeshResultsDP.GetDataPackage(e, b.ParentScenario))
            Next
        End If
    End Sub

#Region " Properties "

    Public Property Evaluations As List(Of RingMeshResultsDP)
    Public Property Name As String
    Public Property Visible As Boolean

#End Region ' Properties

#Region " Methods "

    Public Shared Function GetDataPackage(ByVal b As Aegis.BlockModelEvaluation.BlockModelEvaluationRings) As BlockModelEvaluationRingsDP

        Return New BlockModelEvaluationRingsDP(b)

    End Function

    Public Shared Function LoadFromDataPackage(ByVal dataPackage As BlockModelEvaluationRingsDP, ByVal scenario As Scenario) As Aegis.BlockModelEvaluation.BlockModelEvaluationRings

        Dim result As Aegis.BlockModelEvaluation.BlockModelEvaluationRings = Nothing
        Dim dp As BlockModelEvaluationRingsDP = Nothing

        If dataPackage Is Nothing Then Return Nothing

        dp = dataPackage

        'create the ring mesh list
        Dim ringMeshes As New List(Of RingMeshResults)
        Dim rm As RingMeshResults

        ' This relies on Evaluations being non-null, which both constructors of this class
        ' guarantee.
        For Each v In dp.Evaluations
            rm = RingMeshResultsDP.LoadFromDataPackage(v, scenario)
            ' RingMeshResultsDP returns Nothing for a Nothing scenario or out-of-range indexes.
            ' Those entries are dropped, so 5 saved rings can load as fewer.
            If rm IsNot Nothing Then
                ringMeshes.Add(rm)
            End If
        Next

        'create the evaluation object
        result = New Aegis.BlockModelEvaluation.BlockModelEvaluationRings(
            ringMeshes,
            dp.Name,
            dp.Visible) With {.ParentScenario = scenario}
        Return result
    End Function

    ''' <summary>
    ''' The type names the serializer accepts as this package.
    ''' </summary>
    Public Shared Function GetAcceptableTypeNames() As String()

        Return {"Aegis.Serialization.BlockModelEvaluationRingsDP"}

    End Function

#End Region ' Methods

End Class
End Namespace
