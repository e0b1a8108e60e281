Namespace Serialization
Partial Public Class DecimalColumnDisplaySettingsDP
    Public Property Digits As Integer
    Public Property Visible As Boolean
    Public Property DisplayTrailingZeros As Boolean
    Public Property Identifier As String

    Public Shared Function GetDataPackage(p As DecimalColumnDisplaySettings) As DecimalColumnDisplaySettingsDP
        Return New DecimalColumnDisplaySettingsDP(p)
    End Function

    ''' <summary>
    ''' Digits, visibility and the trailing-zero choice are restored. The second constructor
    ''' argument is not saved and comes back as an empty string.
    ''' </summary>
    Public Shared Function LoadFromDataPackage(dataPackage As DecimalColumnDisplaySettingsDP) As DecimalColumnDisplaySettings
        If dataPackage IsNot Nothing Then
            Return New DecimalColumnDisplaySettings(dataPackage.Identifier, "") With {
                               .Digits = dataPackage.Digits,
                               .Visible = dataPackage.Visible,
                               .DisplayTrailingZeros = dataPackage.DisplayTrailingZeros
                  }
        Else
            ' A null package gives Nothing.
            Return Nothing
        End If
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(DecimalColumnDisplaySettingsDP).FullName}
    End Function
End Class
End Namespace
