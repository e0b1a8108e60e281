' Converts column display settings to and from a package holding only the identifier and
' visibility, so the serializer can write and read them. GetDataPackage turns Nothing into an
' empty package, while LoadFromDataPackage turns Nothing back into Nothing.
Namespace Serialization
Partial Public Class BasicColumnDisplaySettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As BasicColumnDisplaySettings)
            ' With Nothing, Identifier stays Nothing and Visible stays False, so loading this
            ' package back gives a settings object rather than Nothing.
            If p Is Nothing Then Return
            Identifier = p.Identifier
            Visible = p.Visible
        End Sub
    Public Property Visible As Boolean
    Public Property Identifier As String

    Public Shared Function GetDataPackage(p As BasicColumnDisplaySettings) As BasicColumnDisplaySettingsDP
        Return New BasicColumnDisplaySettingsDP(p)
    End Function

    Public Shared Function LoadFromDataPackage(dataPackage As BasicColumnDisplaySettingsDP) As BasicColumnDisplaySettings
        If dataPackage IsNot Nothing Then
            ' Only the identifier and visibility travel in the package, so the second constructor
            ' argument gets a fixed empty value in place of a stored one.
            Return New BasicColumnDisplaySettings(dataPackage.Identifier, "") With {
                               .Visible = dataPackage.Visible
                   }
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(BasicColumnDisplaySettingsDP).FullName}
    End Function
End Class
End Namespace
