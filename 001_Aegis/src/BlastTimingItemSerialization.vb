' Turns a BlastTimingItem into JSON by way of its BlastTimingItemDP data package, and turns JSON
' back into an item the same way; both directions use SerializationBinder's shared settings.
Imports UUBase

Public Module BlastTimingItemSerialization
    Public Function Serialize(ByVal bti As BlastTimingItem) As String
        Dim jsonSerializerSettings = Serialization.SerializationBinder.SerializationSettings()
        Return UUBase.Common.Serialization.JSONHelper.Serialize(Of BlastTimingItemDP)(BlastTimingItemDP.GetDataPackage(bti), jsonSerializerSettings)
    End Function

    Public Function Deserialize(ByVal serialized As String) As BlastTimingItem
        Dim serializerSettings As Newtonsoft.Json.JsonSerializerSettings = Serialization.SerializationBinder.SerializationSettings
        ' Loading goes through the factory, so a Nothing package from the JSON helper gives back
        ' Nothing instead of failing.
        Return BlastTimingItemFactory.LoadFromDataPackage(UUBase.Common.Serialization.JSONHelper.Deserialize(Of BlastTimingItemDP)(serialized, Serialization.SerializationBinder.SerializationSettings()))
    End Function
End Module
