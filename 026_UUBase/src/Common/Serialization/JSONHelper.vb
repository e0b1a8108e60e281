Imports System.IO
Imports Newtonsoft.Json

Namespace Common.Serialization

    ''' <summary>
    ''' The JSON form of the data packages (DP classes) that projects, settings and the program's
    ''' own files are written from and read back into. DefaultJSONSerializationSettings leaves out
    ''' values that are Nothing or their type's default (and sets them so on reading);
    ''' DefaultJSONSerializationSettingsDefaultAndNullValues writes every value. Both replace a
    ''' list or object that a new package holds instead of adding to it, so a package reads back
    ''' as it was written.
    ''' </summary>
    Public Module JSONHelper

        Public Function DefaultJSONSerializationSettings() As JsonSerializerSettings
            Return New JsonSerializerSettings With {
                .Formatting = Formatting.Indented,
                .NullValueHandling = NullValueHandling.Ignore,
                .DefaultValueHandling = DefaultValueHandling.IgnoreAndPopulate,
                .ObjectCreationHandling = ObjectCreationHandling.Replace
            }
        End Function

        Public Function DefaultJSONSerializationSettingsDefaultAndNullValues() As JsonSerializerSettings
            Return New JsonSerializerSettings With {
                .Formatting = Formatting.None,
                .NullValueHandling = NullValueHandling.Include,
                .DefaultValueHandling = DefaultValueHandling.Include,
                .ObjectCreationHandling = ObjectCreationHandling.Replace
            }
        End Function

        Public Function Serialize(Of T)(item As T, settings As JsonSerializerSettings) As String
            Return JsonConvert.SerializeObject(item, GetType(T), settings)
        End Function

        ''' <summary>Reads a package written with every value (DefaultJSONSerializationSettingsDefaultAndNullValues).</summary>
        Public Function Deserialize(Of T)(json As String) As T
            Return Deserialize(Of T)(json, DefaultJSONSerializationSettingsDefaultAndNullValues())
        End Function

        Public Function Deserialize(Of T)(json As String, settings As JsonSerializerSettings) As T
            Return JsonConvert.DeserializeObject(Of T)(json, settings)
        End Function

        Public Sub SerializeToFile(Of T)(item As T, path As String, settings As JsonSerializerSettings)
            File.WriteAllText(path, Serialize(item, settings))
        End Sub

        ''' <summary>The package in a file; a file that doesn't read as one throws (JsonException, IOException).</summary>
        Public Function DeserializeFromFile(Of T)(path As String, settings As JsonSerializerSettings) As T
            Return Deserialize(Of T)(File.ReadAllText(path), settings)
        End Function

    End Module

End Namespace
