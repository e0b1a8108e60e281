' Edits a hole grid display settings object in a tree-based options dialog. It also offers three
' buttons that move values between that object and the project's stored default hole layout grid:
' save the edited values as the defaults, reload the edited values from the defaults, or, after a
' Yes/No confirmation, reset the defaults and then reload the edited values from them. Each button
' handler does nothing when no global settings or no hole settings object was supplied.
Partial Public Class HoleGridDisplaySettingsForm
    Inherits AbstractTreeBasedOptionsForm

    Private holes_settings As HoleGridDisplaySettings

    Public Sub New(global_settings As GlobalSettings, settings As HoleGridDisplaySettings)
        MyBase.New(global_settings)
        InitializeComponent()
        ' Keeps the same settings object that is handed to the section, so the buttons act on the
        ' values the section works with.
        holes_settings = settings
        _subSections.Add(New HoleGridSettingsSection(global_settings, settings))
        AddControls()
    End Sub

    Protected Overrides Function EnableRunTimeTabOrder() As Boolean
        Return False
    End Function

    Private Sub btn_save_to_global_variable_Click(ByVal sender As Object,
                          ByVal e As System.EventArgs) Handles btn_save_to_defaults.Click
        If _global Is Nothing Then
            Return
        End If
        If holes_settings Is Nothing Then
            Return
        End If
        GlobalSettings.DefaultObjectSettings.Project.HoleLayoutGrid.Load(holes_settings)
    End Sub

    Private Sub btn_reset_to_global_defaults_Click(ByVal sender As Object,
                          ByVal e As System.EventArgs) Handles btn_reset_to_defaults.Click
        If _global Is Nothing Then
            Return
        End If
        If holes_settings Is Nothing Then
            Return
        End If
        holes_settings.Load(GlobalSettings.DefaultObjectSettings.Project.HoleLayoutGrid)
    End Sub

    Private Sub btn_delete_default_settings_click(sender As Object, e As EventArgs) Handles btn_delete_default_settings.Click
        If _global Is Nothing Then
            Return
        End If
        If holes_settings Is Nothing Then
            Return
        End If

        ' Define the message, caption, and icon
        Dim message As String = My.Resources.UI_Strings.str_This_will_delete_the_user_specified
        Dim caption As String = My.Resources.UI_Strings.str_Delete_Defaults
        Dim icon As MessageBoxIcon = MessageBoxIcon.Exclamation
        Dim buttons As MessageBoxButtons = MessageBoxButtons.YesNo
        ' Button2 makes No the default, so pressing Enter leaves the stored defaults untouched.
        Dim result As DialogResult = MessageBox.Show(Me, message, caption, buttons, icon, MessageBoxDefaultButton.Button2)

        If result <> Windows.Forms.DialogResult.Yes Then
            Return
        End If

        ' The defaults take the values of a newly constructed settings object. They are then
        ' copied back so the edited settings match the cleared defaults.
        GlobalSettings.DefaultObjectSettings.Project.HoleLayoutGrid.Load(New HoleGridDisplaySettings)
        holes_settings.Load(GlobalSettings.DefaultObjectSettings.Project.HoleLayoutGrid)
    End Sub
End Class
