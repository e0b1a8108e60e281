' Converts decimal-unit column display settings to and from a package of plain values: the decimal
' column values plus the unit type and the chosen unit. Packages are made by the copying
' constructor and read back by LoadFromDataPackage. Nothing is handled as in the basic and decimal
' column packages: it becomes an empty package on the way out and stays Nothing on the way in.
Namespace Serialization
Partial Public Class DecimalUnitColumnDisplaySettingsDP

        ''' <summary>An empty package, for the serializer.</summary>
        Public Sub New()
        End Sub

        ''' <summary>A package holding the values of the given settings; Nothing gives an empty package.</summary>
        Public Sub New(p As DecimalUnitColumnDisplaySettings)
            If p Is Nothing Then Return
            Identifier = p.Identifier
            ' The package's UnitType property stores the settings' UnitTypeIndex, and on load it
            ' is passed back as the third constructor argument.
            UnitType = p.UnitTypeIndex
            Unit = p.Unit
            Digits = p.Digits
            Visible = p.Visible
            DisplayTrailingZeros = p.DisplayTrailingZeros
        End Sub
    Public Property Unit As Integer
    Public Property Digits As Integer
    Public Property Visible As Boolean
    Public Property DisplayTrailingZeros As Boolean
    Public Property Identifier As String

    Public Property UnitType As Integer

    Public Shared Function GetDataPackage(p As DecimalUnitColumnDisplaySettings) As DecimalUnitColumnDisplaySettingsDP
        Return New DecimalUnitColumnDisplaySettingsDP(p)
    End Function

    Public Shared Function LoadFromDataPackage(dataPackage As DecimalUnitColumnDisplaySettingsDP) As DecimalUnitColumnDisplaySettings
        If dataPackage IsNot Nothing Then
            ' UnitType goes into the constructor, and Unit is set afterwards by the initializer,
            ' so the unit type is in place before the unit is assigned. For example, a package
            ' with UnitType 1 and Unit 2 builds settings with type 1 and then gives them unit 2.
            Return New DecimalUnitColumnDisplaySettings(dataPackage.Identifier, "", dataPackage.UnitType) With {
                               .Unit = dataPackage.Unit,
                               .Digits = dataPackage.Digits,
                               .Visible = dataPackage.Visible,
                               .DisplayTrailingZeros = dataPackage.DisplayTrailingZeros
                   }
        Else
            Return Nothing
        End If
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        Return {GetType(DecimalUnitColumnDisplaySettingsDP).FullName}
    End Function
End Class
End Namespace
