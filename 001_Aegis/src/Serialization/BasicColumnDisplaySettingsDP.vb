Namespace Serialization
Partial Public Class BasicColumnDisplaySettingsDP
    Public Property Visible As Boolean
    Public Property Identifier As String

    Public Shared Function GetDataPackage(p As BasicColumnDisplaySettings) As BasicColumnDisplaySettingsDP
        Return New BasicColumnDisplaySettingsDP(p)
    End Function

    ''' <summary>
    ''' Only the identifier and visibility are saved. The second constructor argument is not in the
    ''' package and comes back as an empty string.
    ''' </summary>
    Public Shared Function LoadFromDataPackage(dataPackage As BasicColumnDisplaySettingsDP) As BasicColumnDisplaySettings
        If dataPackage IsNot Nothing Then
            Return New BasicColumnDisplaySettings(dataPackage.Identifier, "") With {
                               .Visible = dataPackage.Visible
                   }
        Else
            ' A null package gives Nothing.
            Return Nothing
        End If
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(BasicColumnDisplaySettingsDP).FullName}
    End Function
End Class
End Namespace
