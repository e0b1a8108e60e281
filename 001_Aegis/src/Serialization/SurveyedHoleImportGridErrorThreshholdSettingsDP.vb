' Copies the four error thresholds of the surveyed hole import grid (toe, collar, length and
' rotation) between the settings object and a package that can be serialized, one Double per
' threshold.
Namespace Serialization
Public Class SurveyedHoleImportGridErrorThreshholdSettingsDP
    Property ToeErrorThreshold As Double
    Property CollarErrorThreshold As Double
    Property LengthErrorThreshold As Double
    Property RotationErrorThreshold As Double

    ''' <summary>
    ''' There is no Nothing check, so the item must be present; the load method below, by contrast,
    ''' returns Nothing for a Nothing package.
    ''' </summary>
    Public Shared Function GetDataPackage(ByVal item As SurveyedHoleImportGridErrorThreshholdSettings) As SurveyedHoleImportGridErrorThreshholdSettingsDP
        Return New SurveyedHoleImportGridErrorThreshholdSettingsDP With {
            .ToeErrorThreshold = item.ToeErrorThreshold,
            .CollarErrorThreshold = item.CollarErrorThreshold,
            .LengthErrorThreshold = item.LengthErrorThreshold,
            .RotationErrorThreshold = item.RotationErrorThreshold
        }
    End Function
    ''' <summary>
    ''' Builds a new settings object and copies the values as they are, with no range checks.
    ''' </summary>
    Public Shared Function LoadFromDataPackage(ByVal dp As SurveyedHoleImportGridErrorThreshholdSettingsDP) As SurveyedHoleImportGridErrorThreshholdSettings
        If dp IsNot Nothing Then
            Return New SurveyedHoleImportGridErrorThreshholdSettings With {
                .ToeErrorThreshold = dp.ToeErrorThreshold,
                .CollarErrorThreshold = dp.CollarErrorThreshold,
                .LengthErrorThreshold = dp.LengthErrorThreshold,
                .RotationErrorThreshold = dp.RotationErrorThreshold
            }
        End If
        Return Nothing
    End Function

    Public Shared Function GetAcceptableTypeNames() As String()
        ' This is the name of the package class itself, with its namespace, as Type.ToString gives
        ' it.
        Return {GetType(SurveyedHoleImportGridErrorThreshholdSettingsDP).ToString}
    End Function
End Class
End Namespace
