''' <summary>
''' Builds a tree-based options dialog for a report's ring view, registering a display settings
''' section over the given settings and, only when report settings are passed, a report settings
''' section before AddControls runs. The three default buttons work on the kept settings: loading
''' them into the stored defaults, loading them from the defaults, or clearing the defaults and
''' reloading. Each button does nothing when _global or the kept settings is Nothing.
''' </summary>
Public Class RingViewItemDisplaySettingsForm
    Inherits AbstractTreeBasedOptionsForm

    ''' <summary>
    ''' Same instance handed to the display settings section, so the default buttons act on what
    ''' that section edits.
    ''' </summary>
    Private CantReset As RingViewItemDisplaySettings

    ''' <summary>
    ''' The options of a report's ring view: its display settings pages, then the report-wide
    ''' settings the ring views draw with (remote drilling, explosive icons).
    ''' </summary>
    Public Sub New(global_settings As GlobalSettings, settings As RingViewItemDisplaySettings, reportSettings As ReportSettings)
        MyBase.New(global_settings)
        InitializeComponent()
        CantReset = settings
        _subSections.Add(New RingViewItemDisplaySettingsSection(global_settings, settings))
        If reportSettings IsNot Nothing Then _subSections.Add(New ReportSettingsSection(global_settings, reportSettings))
        AddControls()
    End Sub

    Private Sub btn_save_to_defaults_Click(sender As Object, e As EventArgs) Handles btn_save_to_defaults.Click
        If _global IsNot Nothing AndAlso CantReset IsNot Nothing Then
            GlobalSettings.DefaultObjectSettings.Reports.RingViewItemDisplaySettings.Load(CantReset)
        End If
    End Sub

    Private Sub btn_reset_to_defaults_Click(sender As Object, e As EventArgs) Handles btn_reset_to_defaults.Click
        If _global IsNot Nothing AndAlso CantReset IsNot Nothing Then
            CantReset.Load(GlobalSettings.DefaultObjectSettings.Reports.RingViewItemDisplaySettings)
        End If
    End Sub

    Private Sub btn_delete_default_settings_Click(sender As Object, e As EventArgs) Handles btn_delete_default_settings.Click
        If _global IsNot Nothing AndAlso CantReset IsNot Nothing Then
            Dim msgtext As String = My.Resources.UI_Strings.str_This_will_delete_the_user_specified1
            ' Button2 makes No the preselected choice, and only Yes clears the defaults.
            If MessageBox.Show(Me, msgtext, My.Resources.UI_Strings.str_Delete_Defaults, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                ' The defaults are first loaded from a fresh instance, then the edited settings
                ' are loaded from those defaults, so both end up matching it.
                GlobalSettings.DefaultObjectSettings.Reports.RingViewItemDisplaySettings.Load(New RingViewItemDisplaySettings())
                CantReset.Load(GlobalSettings.DefaultObjectSettings.Reports.RingViewItemDisplaySettings)
            End If
        End If
    End Sub
End Class
