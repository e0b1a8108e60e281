' Holds the options dialog for a report's blast plan view. The constructor wraps the settings in
' one tree-based section. Three buttons copy values between those settings and the stored defaults
' under DefaultObjectSettings.Reports. Each button does nothing while _global or _settings is
' Nothing.
Imports System.ComponentModel
Public Class BlastPlanViewItemDisplaySettingsForm

    Private _settings As BlastPlanViewItemDisplaySettings

    ''' <summary>The options of a report's blast plan view: its overlays and grid pages.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As BlastPlanViewItemDisplaySettings)
        MyBase.New(global_settings)
        InitializeComponent()
        ' The section added below edits this same object, so the buttons' Load calls on _settings
        ' change the values that section works on.
        _settings = settings
        _subSections.Add(New BlastPlanViewItemDisplaySettingsSection(global_settings, settings))
        AddControls()
    End Sub

    Private Sub btn_save_to_defaults_Click(sender As Object, e As EventArgs) Handles btn_save_to_defaults.Click

        If _global IsNot Nothing Then
            If _settings IsNot Nothing Then
                GlobalSettings.DefaultObjectSettings.Reports.PlanViewItemDisplaySettings.Load(_settings)
            End If
        End If

    End Sub

    Private Sub btn_reset_to_defaults_Click(sender As Object, e As EventArgs) Handles btn_reset_to_defaults.Click

        If _global IsNot Nothing Then
            If _settings IsNot Nothing Then
                _settings.Load(GlobalSettings.DefaultObjectSettings.Reports.PlanViewItemDisplaySettings)
            End If
        End If

    End Sub

    Private Sub btn_delete_default_settings_Click(sender As Object, e As EventArgs) Handles btn_delete_default_settings.Click

        Dim message As String

        If _global IsNot Nothing Then

            If _settings IsNot Nothing Then

                message = My.Resources.UI_Strings.str_This_will_delete_the_user_specified1

                ' Button2 makes No the preselected answer, so pressing Enter keeps the user's
                ' defaults.
                If MessageBox.Show(Me, message, My.Resources.UI_Strings.str_Delete_Defaults, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                    ' The defaults are overwritten first, so the next line copies these factory
                    ' values into the edited settings as well.
                    GlobalSettings.DefaultObjectSettings.Reports.PlanViewItemDisplaySettings.Load(BlastPlanViewItemDisplaySettings.DefaultValue())
                    _settings.Load(GlobalSettings.DefaultObjectSettings.Reports.PlanViewItemDisplaySettings)

                End If

            End If

        End If

    End Sub
End Class
