' Converts BlockModelEvaluationRings to and from JSON through the BlockModelEvaluationRingsDP data
' package. Both directions take their settings from SerializationBinder.SerializationSettings.
Imports Aegis
Imports System.Runtime.CompilerServices
Imports Aegis.BlockModelEvaluation
Imports Aegis.Serialization
Imports UUBase.Common.Serialization

Namespace Global.ad
Friend Module BlockModelEvaluationRingsJson
    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Function ToJson(dp As BlockModelEvaluationRings) As String
        Dim setting = SerializationBinder.SerializationSettings()
        ' The rings are first turned into a data package, and only that package is serialized.
        Dim out = JSONHelper.Serialize(Of BlockModelEvaluationRingsDP)(BlockModelEvaluationRingsDP.GetDataPackage(dp), setting)

        Return out
    End Function

    <MethodImpl(MethodImplOptions.NoInlining)>
    Public Function FromJson(str As String, scenario As Scenario) As BlockModelEvaluationRings
        Dim setting = SerializationBinder.SerializationSettings()
        Dim out = JSONHelper.Deserialize(Of BlockModelEvaluationRingsDP)(str, SerializationBinder.SerializationSettings())
        ' Reading back needs a scenario as well as the text, because LoadFromDataPackage takes
        ' both to rebuild the rings.
        Dim re = BlockModelEvaluationRingsDP.LoadFromDataPackage(out, scenario)
        Return re
    End Function

    Friend Function AlwaysTrue() As Boolean
        Return True
    End Function

    Friend Function AlwaysFalse() As Boolean
        Return False
    End Function
End Module
End Namespace
