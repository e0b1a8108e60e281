Imports DevComponents.DotNetBar

''' <summary>
''' A form for the global settings dialog to manage local "Layout objects" settings.
''' </summary>
Public Class PrimingPointsGridSettingsForm

    ''' <summary>
    ''' Local copy edited by this page; the defaults change only through the save and delete
    ''' handlers.
    ''' </summary>
    Private _settings As PrimingPointsGridSettings

    ''' <summary>The options window of the priming points table, on the table's own settings.</summary>
    Public Sub New(ByVal global_settings As GlobalSettings, ByVal settings As PrimingPointsGridSettings)
        MyBase.New(global_settings)
        InitializeComponent()
        _settings = settings
        _subSections.Add(New PrimingPointsGridSettingsSection(global_settings, settings))
        AddControls()
    End Sub

    'settings button handlers
    Private Sub DeleteDefaultSettingsButtonClicked(ByVal sender As Object, ByVal e As EventArgs) Handles btn_delete_default_settings.Click
        If Not _global Is Nothing AndAlso Not _settings Is Nothing Then
            Dim question As String
            question = My.Resources.UI_Strings.str_This_will_delete_the_user_specified
            ' Button2 makes No the default, so pressing Enter does not delete.
            If MessageBox.Show(Me, question, My.Resources.UI_Strings.str_Delete_Defaults, MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                'load dummy object which resets components to the build-in-type default defined by corresponding constructor
                GlobalSettings.DefaultObjectSettings.Project.PrimingPointLayoutGrid.Load(New PrimingPointsGridSettings())
                ' Must run after the defaults are reset, so the page shows the built-in defaults
                ' instead of the deleted ones.
                _settings.Load(GlobalSettings.DefaultObjectSettings.Project.PrimingPointLayoutGrid)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Discards local edits without touching the stored defaults.
    ''' </summary>
    Private Sub ResetToDefaultsButtonClicked(ByVal sender As Object, ByVal e As EventArgs) Handles btn_reset_to_defaults.Click
        If Not _global Is Nothing AndAlso Not _settings Is Nothing Then
            'load local copy with current class settings loaded from file
            _settings.Load(GlobalSettings.DefaultObjectSettings.Project.PrimingPointLayoutGrid)
        End If
    End Sub

    ''' <summary>
    ''' Overwrites the stored defaults with the local copy.
    ''' </summary>
    Private Sub SaveToDefaultsButtonClicked(ByVal sender As Object, ByVal e As EventArgs) Handles btn_save_to_defaults.Click
        If Not _global Is Nothing AndAlso Not _settings Is Nothing Then
            'save local copy to current class settings
            GlobalSettings.DefaultObjectSettings.Project.PrimingPointLayoutGrid.Load(_settings)
        End If
    End Sub

#Region "Required names to make the OptionsForm work"
    ''' <summary>
    ''' Disables focus magic during init.
    ''' </summary>
    Protected Overrides Function EnableRunTimeTabOrder() As Boolean
        Return false
    End Function
#End Region

End Class
