Partial Public Class SurveyedHolesManualImportGridSettingsForm

    ''' <summary>The options window of the manual survey grid.</summary>
    Public Sub New(global_settings As GlobalSettings, settings As SurveyedHolesManualImportGridSettings)
        MyBase.New(global_settings)
        InitializeComponent()
        _GridSettings = settings
        ' Added before AddControls runs, so this section is already in _subSections at that point.
        _subSections.Add(New SurveyedHolesManualImportGridSettingsSection(global_settings, settings))
        AddControls()
    End Sub

End Class
