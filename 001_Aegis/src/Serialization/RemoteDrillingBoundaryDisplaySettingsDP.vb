' Packs remote drilling boundary display settings into a serializable package and rebuilds
' settings from one. The outline style is delegated to LineStyle2DP in both directions, and the
' other values are copied directly. GetDataPackage is a thin wrapper around the settings
' constructor. LoadFromDataPackage builds a new settings object with an object initializer.
Imports Aegis.SettingsEnumerations
Imports calmeZo.Aegis.SecurityStrings

Namespace Serialization
    Partial Public Class RemoteDrillingBoundaryDisplaySettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As RemoteDrillingBoundaryDisplaySettings)
            ' Nothing settings leave every property at its default, giving an empty package.
            If p Is Nothing Then Return
            UseMeshColor = p.UseMeshColor
            ' The outline style is stored as its own nested package produced by LineStyle2DP.
            OutlineStyle = UUBase.Serialization.LineStyle2DP.GetDataPackage(p.OutlineStyle)
            MeshClass = p.MeshClass
        End Sub
        Public Property Visible As Boolean
        Public Property UseMeshColor As Boolean
        Public Property OutlineStyle As UUBase.Serialization.LineStyle2DP
        Public Property MeshClass As AegisMesh.MeshType

        Public Shared Function GetDataPackage(item As RemoteDrillingBoundaryDisplaySettings) As RemoteDrillingBoundaryDisplaySettingsDP
            Return New RemoteDrillingBoundaryDisplaySettingsDP(item)
        End Function

        Public Shared Function LoadFromDataPackage(dp As RemoteDrillingBoundaryDisplaySettingsDP) As RemoteDrillingBoundaryDisplaySettings
            If dp IsNot Nothing Then
                ' Each load creates a new settings object. The outline is rebuilt from its nested
                ' package, while the flags and mesh class are copied as they are.
                Dim item = New RemoteDrillingBoundaryDisplaySettings() With {.Visible = dp.Visible,
                                                                             .UseMeshColor = dp.UseMeshColor,
                                                                             .OutlineStyle = UUBase.Serialization.LineStyle2DP.LoadFromDataPackage(dp.OutlineStyle),
                                                                             .MeshClass = dp.MeshClass
                                                                 }
                Return item
            End If
            ' A Nothing package yields Nothing, not default settings, so callers must handle a
            ' missing result.
            Return Nothing
        End Function

        ''' <summary>
        ''' Gets all of the type names that this data package can be deserialized into.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            ' NameOf gives the simple type name without its namespace.
            Return {NameOf(RemoteDrillingBoundaryDisplaySettings)}
        End Function
    End Class
End Namespace
