''' <summary>
''' The options window of the automatic behaviour (re-drill, reload, re-prime) as the debug forms
''' open it, on the settings and the project's automatic behaviour settings.
''' </summary>
Partial Public Class AutomaticBehaviorSettingsForm

    Public Sub New(globalSettings As GlobalSettings, settings As AutomaticBehaviorSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
    End Sub

End Class
