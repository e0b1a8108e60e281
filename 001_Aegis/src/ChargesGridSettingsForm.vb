''' <summary>
''' A settings dialog for the charges table that edits one ChargeGridSettings through a
''' ChargesGridSettingsSection, with buttons that move values between it and the project-wide
''' default charge grid in GlobalSettings.DefaultObjectSettings.
''' </summary>
Public Class ChargesGridSettingsForm

    Dim m_settings As ChargeGridSettings

    ''' <summary>The options of the charges table.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As ChargeGridSettings)
        MyBase.New(global_settings)
        InitializeComponent()
        m_settings = settings
        ' m_settings is the same object the section edits, so the button handlers below act on
        ' what the user sees.
        _subSections.Add(New ChargesGridSettingsSection(global_settings, settings))
        AddControls()
    End Sub

    Protected Overrides Function EnableRunTimeTabOrder() As Boolean
        Return False
    End Function

        Private Sub GridSettingsForm_SaveToDefaults(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save_to_defaults.Click
            ' If either guard value is unset, the button does nothing and shows no message.
            If _global Is Nothing Then Return
            If m_settings Is Nothing Then Return
            GlobalSettings.DefaultObjectSettings.Project.ChargeLayoutGrid.Load(m_settings)
        End Sub

        Private Sub GridSettingsForm_ResetToDefaults(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_reset_to_defaults.Click
            If _global Is Nothing Then Return
            If m_settings Is Nothing Then Return
            m_settings.Load(GlobalSettings.DefaultObjectSettings.Project.ChargeLayoutGrid)
        End Sub

    Private Sub GridSettingsForm_deleteDefaultSettings(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete_default_settings.Click
        If _global Is Nothing Then Return
        If m_settings Is Nothing Then Return
        Dim confirm As String = My.Resources.UI_Strings.str_This_will_delete_the_user_specified
        ' Button2 makes No the default, so pressing Enter leaves the defaults untouched.
        If MessageBox.Show(Me, confirm, My.Resources.UI_Strings.str_Delete_Defaults, MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            Dim defaultSettings As New ChargeGridSettings
            ' A newly constructed ChargeGridSettings is loaded into the project default, and
            ' m_settings then loads from that default.
            GlobalSettings.DefaultObjectSettings.Project.ChargeLayoutGrid.Load(defaultSettings)
            m_settings.Load(GlobalSettings.DefaultObjectSettings.Project.ChargeLayoutGrid)
        End If
    End Sub

End Class
