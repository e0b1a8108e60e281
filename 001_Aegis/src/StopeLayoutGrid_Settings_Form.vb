''' <summary>
''' Provides an options window for one StopeLayoutGrid_Settings object, whose buttons save it into
''' the stored project defaults, reload it from them, or replace the defaults with a new
''' StopeLayoutGrid_Settings.
''' </summary>
Public Class StopeLayoutGrid_Settings_Form

    ''' <summary>
    ''' Set once in the constructor; each button handler exits without acting while it is Nothing.
    ''' </summary>
    Dim settingsHost As StopeLayoutGrid_Settings

    ''' <summary>
    ''' The options window of the stope layout grid for the settings given (the project's, or the
    ''' defaults); save/reset/delete move them to and from the stored defaults.
    ''' </summary>
    Public Sub New(global_settings As GlobalSettings, settings As StopeLayoutGrid_Settings)
        MyBase.New(global_settings)
        InitializeComponent()
        settingsHost = settings
        ' The section gets the same settings object that the buttons later save from or reload
        ' into.
        _subSections.Add(New StopeLayoutGrid_Settings_Section(global_settings, settings))
        AddControls()
    End Sub

    Private Sub save_to_base_btn_Click(sender As Object, e As EventArgs) Handles btn_save_to_defaults.Click
        If _global Is Nothing Then Exit Sub
        If settingsHost Is Nothing Then Exit Sub
        ' The defaults load from settingsHost, the reverse of the reset handler.
        GlobalSettings.DefaultObjectSettings.Project.StopeLayoutGrid.Load(settingsHost)
    End Sub

    Private Sub reset_to_base_btn_Click(sender As Object, e As EventArgs) Handles btn_reset_to_defaults.Click
        If _global Is Nothing Then Exit Sub
        If settingsHost Is Nothing Then Exit Sub
        settingsHost.Load(GlobalSettings.DefaultObjectSettings.Project.StopeLayoutGrid)
    End Sub

    Private Sub btn_delete_defaults_Click(sender As Object, e As EventArgs) Handles btn_delete_default_settings.Click
        If _global Is Nothing Then Exit Sub
        If settingsHost Is Nothing Then Exit Sub
        Dim message As String = My.Resources.UI_Strings.str_This_will_delete_the_user_specified
        ' Button2 makes No the default button, so pressing Enter keeps the stored defaults.
        If MessageBox.Show(Me, message, My.Resources.UI_Strings.str_Delete_Defaults, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            GlobalSettings.DefaultObjectSettings.Project.StopeLayoutGrid.Load(New StopeLayoutGrid_Settings)
            ' After Yes, both the defaults and the shown settings hold the values of a new
            ' StopeLayoutGrid_Settings.
            settingsHost.Load(GlobalSettings.DefaultObjectSettings.Project.StopeLayoutGrid)
        End If
    End Sub
End Class
