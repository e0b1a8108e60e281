' Converts decimal column display settings to and from a package of plain values: the identifier,
' digit count, visibility and whether trailing zeros show. GetDataPackage copies through the
' constructor and turns Nothing into an empty package. LoadFromDataPackage turns Nothing back into
' Nothing and otherwise builds new settings from the four stored values.
Namespace Serialization
Partial Public Class DecimalColumnDisplaySettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As DecimalColumnDisplaySettings)
            ' An empty package has Digits 0, both flags False and Identifier Nothing.
            If p Is Nothing Then Return
            Identifier = p.Identifier
            Digits = p.Digits
            Visible = p.Visible
            DisplayTrailingZeros = p.DisplayTrailingZeros
        End Sub
    Public Property Digits As Integer
    Public Property Visible As Boolean
    Public Property DisplayTrailingZeros As Boolean
    Public Property Identifier As String

    Public Shared Function GetDataPackage(p As DecimalColumnDisplaySettings) As DecimalColumnDisplaySettingsDP
        Return New DecimalColumnDisplaySettingsDP(p)
    End Function

    Public Shared Function LoadFromDataPackage(dataPackage As DecimalColumnDisplaySettingsDP) As DecimalColumnDisplaySettings
        If dataPackage IsNot Nothing Then
            ' The initializer runs after the constructor, so Digits and both flags from the
            ' package replace whatever the constructor set. The second constructor argument is not
            ' stored, so it gets a fixed empty value.
            Return New DecimalColumnDisplaySettings(dataPackage.Identifier, "") With {
                               .Digits = dataPackage.Digits,
                               .Visible = dataPackage.Visible,
                               .DisplayTrailingZeros = dataPackage.DisplayTrailingZeros
                  }
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(DecimalColumnDisplaySettingsDP).FullName}
    End Function
End Class
End Namespace
