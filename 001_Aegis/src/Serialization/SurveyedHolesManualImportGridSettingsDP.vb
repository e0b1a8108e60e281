' Converts the surveyed holes manual import grid settings to and from a package that holds the
' units choice as a plain Integer, the decimal display options and a nested error threshold
' package.
Imports Aegis.SettingsFactory.UI.SurveyedHolesPipeline
Imports CalteNor.AwesomeGridEnumerations

Namespace Serialization
Public Class SurveyedHolesManualImportGridSettingsDP
    Public Property ShowTrailingZeros As Boolean
    ''' <summary>
    ''' Holds the numeric value of the units setting. LoadFromDataPackage casts it back with CType
    ''' to GridUnits, so a value saved as 2 returns as the GridUnits member whose value is 2.
    ''' </summary>
    Public Property Units As Integer
    Public Property NumDecimalDigits As Integer
    Public Property ErrorThresholdSettings As SurveyedHoleImportGridErrorThreshholdSettingsDP

    Public Shared Function GetDataPackage(ByVal item As SurveyedHolesManualImportGridSettings) As SurveyedHolesManualImportGridSettingsDP
        ' item must not be Nothing, since its members are read without a check.
        Dim dp As New SurveyedHolesManualImportGridSettingsDP
        dp.NumDecimalDigits = item.NumDecimalDigits
        dp.ShowTrailingZeros = item.ShowTrailingZeros
        dp.Units = item.Units
        dp.ErrorThresholdSettings = SurveyedHoleImportGridErrorThreshholdSettingsDP.GetDataPackage(item.ErrorThresholdSettings)
        Return dp
    End Function

    Public Shared Function LoadFromDataPackage(ByVal dp As SurveyedHolesManualImportGridSettingsDP) As SurveyedHolesManualImportGridSettings
        If dp Is Nothing Then
            Return Nothing
        Else
            Dim item = New SurveyedHolesManualImportGridSettings With {
                .NumDecimalDigits = dp.NumDecimalDigits,
                .ShowTrailingZeros = dp.ShowTrailingZeros,
                .Units = CType(dp.Units, GridUnits)
                }
            ' The error threshold settings are not part of the initializer; they are passed to
            ' item.Load only after the other three properties have been set.
            item.Load(SurveyedHoleImportGridErrorThreshholdSettingsDP.LoadFromDataPackage(dp.ErrorThresholdSettings))
            Return item
        End If
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        Return New String() {"Aegis.Serialization.SurveyedHolesManualImportGridSettingsDP"}
    End Function

End Class
End Namespace
