' Converts the licensing advanced settings to and from a flat package of plain properties, with
' each enum-typed setting stored as an integer. GetDataPackage copies a live settings object out.
' LoadFromDataPackage builds a new settings object back, checking each stored integer before
' assigning it, so an unknown value leaves the new object's own default in place.
' GetAcceptableTypeNames names the package type that this pair of methods handles.
Namespace Serialization
    Public Class AegisLicensingAdvancedSettingsDP

        ''' <summary>
        ''' Holds the integer value of the CheckInOptions enum. WarningFrequency, WarningStart,
        ''' DefaultModules and ServerType are stored the same way.
        ''' </summary>
        Public Property CheckInOptions As Integer
        Public Property WarningFrequency As Integer
        Public Property WarningStart As Integer
        Public Property LastWarningMessage As Date
        Public Property DefaultModules As Integer
        Public Property ServerType As Integer
        Public Property ReadOnlyModeOnStartup As Boolean

#Disable Warning IDE0090 ' Use 'new(...)'
        ''' <summary>
        ''' CInt turns each enum setting into its underlying integer, which is the form that
        ''' LoadFromDataPackage later validates.
        ''' </summary>
        Public Shared Function GetDataPackage(p As Aegis.Licensing.AegisLicensingAdvancedSettings) As AegisLicensingAdvancedSettingsDP
            Return New AegisLicensingAdvancedSettingsDP() With {
                .CheckInOptions = CInt(p.CheckInOptions),
                .WarningFrequency = CInt(p.WarningFrequency),
                .WarningStart = CInt(p.WarningStart),
                .DefaultModules = CInt(p.DefaultModules),
                .LastWarningMessage = p.LastWarningMessage,
                .ServerType = CInt(p.ServerType),
                .ReadOnlyModeOnStartup = p.ReadOnlyModeOnStartup
            }
        End Function

        Public Shared Function LoadFromDataPackage(dp As AegisLicensingAdvancedSettingsDP) As Aegis.Licensing.AegisLicensingAdvancedSettings

            ' A missing package yields Nothing, not a settings object with default values.
            If dp Is Nothing Then
                Return Nothing
            Else
                Dim o As Aegis.Licensing.AegisLicensingAdvancedSettings = New Aegis.Licensing.AegisLicensingAdvancedSettings
                With o
                    .LastWarningMessage = dp.LastWarningMessage
                    ' Enum.IsDefined accepts only a value that matches a defined member, so a
                    ' stored integer with no matching member keeps the value set by the
                    ' constructor.
                    If [Enum].IsDefined(GetType(Aegis.Licensing.LicensingEnums.CheckInOptions), dp.CheckInOptions) Then o.CheckInOptions = CType(dp.CheckInOptions, Aegis.Licensing.LicensingEnums.CheckInOptions)
                    If [Enum].IsDefined(GetType(Aegis.Licensing.LicensingEnums.WarningFrequency), dp.WarningFrequency) Then o.WarningFrequency = CType(dp.WarningFrequency, Aegis.Licensing.LicensingEnums.WarningFrequency)
                    If [Enum].IsDefined(GetType(Aegis.Licensing.LicensingEnums.WarningStart), dp.WarningStart) Then o.WarningStart = CType(dp.WarningStart, Aegis.Licensing.LicensingEnums.WarningStart)
                    If [Enum].IsDefined(GetType(Aegis.Licensing.LicensingEnums.ServerType), dp.ServerType) Then o.ServerType = CType(dp.ServerType, Aegis.Licensing.LicensingEnums.ServerType)

                    'Check Aegis Modules has not change, if it has, don't set the value. This wil be fixed 
                    'when the user goes into the settings 
                    Dim a As Array = [Enum].GetValues(GetType(Aegis.Licensing.LicensingEnums.AegisLicenseModules))
                    ' l becomes the sum of all module values. With members 1, 2 and 4 the sum is
                    ' 7, so a stored 5 is assigned and a stored 8 is skipped.
                    Dim l As Integer = 0
                    For Each i As Integer In a
                        l = l + i
                    Next
                    If dp.DefaultModules <= l Then
                        o.DefaultModules = CType(dp.DefaultModules, Aegis.Licensing.LicensingEnums.AegisLicenseModules)
                    End If

                    .ReadOnlyModeOnStartup = dp.ReadOnlyModeOnStartup
                End With
                Return o
            End If
        End Function

#Enable Warning IDE0090 ' Use 'new(...)'
        ''' <summary>
        ''' Returns a one-element array holding the full name of this package type.
        ''' </summary>
        Public Shared Function GetAcceptableTypeNames() As String()
            Return {GetType(AegisLicensingAdvancedSettingsDP).FullName}
        End Function
    End Class
End Namespace
