''' <summary>
''' Declares a class whose only member is one private settings field.
''' </summary>
Public Class SurveyedHolesManualImportGridSettingsForm

    Private _GridSettings As SurveyedHolesManualImportGridSettings

End Class
