' Converts an AegisPlane to and from JSON by way of its AegisPlaneDP data package, with settings
' from SerializationBinder in both directions.
Imports UUBase.Common.Serialization

Namespace Serialization
    Friend Module AegisPlaneSerialization

        Public Function SerializeAegisPlane(ByVal x As AegisPlane) As String

            Dim json_settings = SerializationBinder.SerializationSettings()

            ' The plane is first turned into its data package, and the package is what gets
            ' written.
            Return JSONHelper.Serialize(AegisPlaneDP.GetDataPackage(x), json_settings)

        End Function

        Public Function DeserializeAegisPlane(ByVal sz As String) As AegisPlane

            Dim json_settings = SerializationBinder.SerializationSettings()

            Return AegisPlaneDP.LoadFromDataPackage(JSONHelper.Deserialize(Of AegisPlaneDP)(sz, SerializationBinder.SerializationSettings()))

        End Function

    End Module

End Namespace
