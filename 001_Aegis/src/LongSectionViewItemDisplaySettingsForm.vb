' Edits one LongSectionViewItemDisplaySettings object and moves its values to and from the
' application-wide default in GlobalSettings.DefaultObjectSettings.Reports. The constructor builds
' the section page from the same object, so the page and the buttons share one instance. Each
' button handler does nothing when _global or that object is Nothing. Save loads the defaults from
' the current object and reset loads the current object from the defaults. Delete replaces the
' defaults with a new settings object and then reloads the current object from them.
Partial Public Class LongSectionViewItemDisplaySettingsForm

    ''' <summary>
    ''' The same reference is given to the section page, so Load calls on it change what that page
    ''' edits.
    ''' </summary>
    Private _ViewItemDisplaySettings As LongSectionViewItemDisplaySettings

    ''' <summary>The options of a report's long section view: its display settings page.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As LongSectionViewItemDisplaySettings)
        MyBase.New(global_settings)
        InitializeComponent()
        _ViewItemDisplaySettings = settings
        _subSections.Add(New LongSectionViewItemDisplaySettingsSection(global_settings, settings))
        AddControls()
    End Sub

    Private Sub OnButtonSaveToDefaultsClicked(sender As System.Object, e As System.EventArgs) Handles btn_save_to_defaults.Click

        If _global Is Nothing Then
            Return
        End If

        If (_ViewItemDisplaySettings Is Nothing) Then Exit Sub

        GlobalSettings.DefaultObjectSettings.Reports.LongSectionViewItemDisplaySettings.Load(_ViewItemDisplaySettings)

    End Sub

    Private Sub OnButtonResetToDefaultsClicked(sender As System.Object, e As System.EventArgs) Handles btn_reset_to_defaults.Click

        If _global Is Nothing Then
            Return
        End If

        If (_ViewItemDisplaySettings Is Nothing) Then Exit Sub

        _ViewItemDisplaySettings.Load(GlobalSettings.DefaultObjectSettings.Reports.LongSectionViewItemDisplaySettings)

    End Sub

    Private Sub OnButtonDeleteClicked(sender As System.Object, e As System.EventArgs) Handles btn_delete_default_settings.Click

        If _global Is Nothing Then
            Return
        End If

        If (_ViewItemDisplaySettings Is Nothing) Then Exit Sub

        Dim strMessage As String = My.Resources.UI_Strings.str_This_will_delete_the_user_specified1
        ' Button2 makes No the default answer, so pressing Enter leaves the defaults untouched.
        If (MessageBox.Show(Me, strMessage, My.Resources.UI_Strings.str_Delete_Defaults, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Exclamation, System.Windows.Forms.MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes) Then

            ' The defaults are cleared first, so the next line reloads the current object from the
            ' cleared values and not from the old ones.
            GlobalSettings.DefaultObjectSettings.Reports.LongSectionViewItemDisplaySettings.Load(New LongSectionViewItemDisplaySettings())

            _ViewItemDisplaySettings.Load(GlobalSettings.DefaultObjectSettings.Reports.LongSectionViewItemDisplaySettings)
        End If

    End Sub

End Class
