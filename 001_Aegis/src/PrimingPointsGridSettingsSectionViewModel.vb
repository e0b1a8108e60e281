''' <summary>
''' Passes choices made in a settings section on to a PrimingPointsGridSettings instance, casting
''' integer selections to the matching enums. When the constructor gets no settings, each update
''' returns without doing anything.
''' </summary>
Public Class PrimingPointsGridSettingsSectionViewModel

    Private mSettings As PrimingPointsGridSettings

    Public Sub New(ByVal settings As PrimingPointsGridSettings)
        mSettings = settings
    End Sub

    Public Sub UpdateUnitsToDisplay(units As Integer)
        If mSettings Is Nothing Then Return
        mSettings.Units = CType(units, CalteNor.AwesomeGridEnumerations.GridUnits)
    End Sub

    Public Sub UpdateRowMode(rowMode As Integer)
        If mSettings Is Nothing Then Return
        ' For example, rowMode 2 becomes SelectedRing through the enum's explicit numbering.
        mSettings.DisplayMode = CType(rowMode, PrimingPointsGridSettings.PrimingPointGridDisplayMode)
    End Sub

    Public Sub UpdateDiscardChangesPrompt(showPrompt As Boolean)
        If mSettings Is Nothing Then Return
        mSettings.PromptToKeepManualEdits = showPrompt
    End Sub

End Class
