' Contract for global settings: it raises change notifications, holds the license settings file
' location and advanced settings, and applies a license.
Imports System.ComponentModel
Imports Aegis.Licensing
Imports UUBase.Licensing.Entities

Namespace Settings
Public Interface IGlobalSettings
    Inherits INotifyPropertyChanged

#Region "License"

    Property LicenseSettingsFileLocation As String


    Property LicenseSettings As AegisLicensingAdvancedSettings

    Sub SetLicense(license As AegisLicense)

#End Region

End Interface
End Namespace
