' Exposes one shared, synchronized application settings instance and makes it reachable as
' My.Settings.
Imports System.ComponentModel

Namespace My
<EditorBrowsable(System.ComponentModel.EditorBrowsableState.Advanced),
 Global.System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.4.0.0")>
Partial Friend NotInheritable Class MySettings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    ''' <summary>
    ''' Synchronized wraps the instance for access from several threads; every caller goes through
    ''' this one object.
    ''' </summary>
    Private Shared defaultInstance As MySettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New MySettings()), MySettings)

    Public Shared ReadOnly Property [Default]() As MySettings
        Get
            Return defaultInstance
        End Get
    End Property
End Class

''' <summary>
''' HideModuleName lets code write My.Settings without naming the module.
''' </summary>
<HideModuleName(), DebuggerNonUserCode()>
Friend Module MySettingsProperty
    <Global.System.ComponentModel.Design.HelpKeyword("My.Settings")>
    Friend ReadOnly Property Settings() As MySettings
        Get
            Return MySettings.Default
        End Get
    End Property
End Module
End Namespace
