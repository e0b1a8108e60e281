''' <summary>
''' Shows a report's plan view options as one tree section, and lets the user copy values between
''' the edited settings and the global defaults. The constructor keeps the settings as root,
''' registers the section, then calls AddControls. The three buttons act on root through Load, whose
''' argument is the source of the copy. They do nothing while the global settings or root is
''' missing.
''' </summary>
Public Class PlanViewItemDisplaySettingsForm
    Inherits AbstractTreeBasedOptionsForm

    Private root As PlanViewItemDisplaySettings

    ''' <summary>The options of a report's plan view: its overlays and grid pages.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As PlanViewItemDisplaySettings)
        MyBase.New(global_settings)
        InitializeComponent()
        root = settings
        _subSections.Add(New PlanViewItemDisplaySettingsSection(global_settings, settings))
        AddControls()
    End Sub

    Private Sub btn_save_to_defaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save_to_defaults.Click
        If _global IsNot Nothing Then
            If root IsNot Nothing Then
                ' The defaults take a copy of the edited values.
                GlobalSettings.DefaultObjectSettings.Reports.PlanViewItemDisplaySettings.Load(root)
            End If
        End If
    End Sub


    Private Sub btn_reset_to_defaults_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_reset_to_defaults.Click
        If _global IsNot Nothing Then
            If root IsNot Nothing Then
                ' The copy runs the other way: the edited settings take the stored defaults.
                root.Load(GlobalSettings.DefaultObjectSettings.Reports.PlanViewItemDisplaySettings)
            End If
        End If
    End Sub

    'Delete the user specified defaults
    Private Sub btn_delete_default_settings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_delete_default_settings.Click
        If _global IsNot Nothing Then
            If root IsNot Nothing Then
                Dim question As String = My.Resources.UI_Strings.str_This_will_delete_the_user_specified1
                ' Any answer but Yes returns with nothing changed, and No is the preset button.
                If MessageBox.Show(Me, question, My.Resources.UI_Strings.str_Delete_Defaults, _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, _
                    MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes Then Return
                ' The defaults become a fresh PlanViewItemDisplaySettings, and the next line
                ' copies them into root so the form shows them.
                GlobalSettings.DefaultObjectSettings.Reports.PlanViewItemDisplaySettings.Load(New PlanViewItemDisplaySettings)
                root.Load(GlobalSettings.DefaultObjectSettings.Reports.PlanViewItemDisplaySettings)
            End If
        End If
    End Sub

End Class
