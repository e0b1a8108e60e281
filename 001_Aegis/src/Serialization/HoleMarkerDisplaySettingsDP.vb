Imports Aegis.SettingsEnumerations
Imports calmeZo.Aegis.SecurityStrings

Namespace Serialization
    Partial Public Class HoleMarkerDisplaySettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As HoleMarkerDisplaySettings)
            If p Is Nothing Then Return
            MarkerType = p.MarkerType
        End Sub
        Public Property MarkerType As HoleMarkerType
        Public Shared Function GetDataPackage(item As HoleMarkerDisplaySettings) As HoleMarkerDisplaySettingsDP
            ' The constructor that takes the settings object does the copying.
            Return New HoleMarkerDisplaySettingsDP(item)
        End Function

        ''' <summary>
        ''' A Nothing package gives Nothing. Only MarkerType is restored, so every other member
        ''' keeps the value a new HoleMarkerDisplaySettings starts with.
        ''' </summary>
        Public Shared Function LoadFromDataPackage(dp As HoleMarkerDisplaySettingsDP) As HoleMarkerDisplaySettings
            If dp IsNot Nothing Then
                Dim item = New HoleMarkerDisplaySettings() With {.MarkerType = dp.MarkerType
                                                                 }
                Return item
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Gets all of the type names that this data package can be deserialized into.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            Return {NameOf(HoleMarkerDisplaySettings)}
        End Function
    End Class
End Namespace
