''' <summary>
''' Which of the optional features the charts ask for (FeatureID) this program offers. The
''' attenuation chart draws its fit, markers, original reflection points and tooltips; it has no
''' spectrum view.
''' </summary>
Public NotInheritable Class ProgramConfiguration

    Public Shared ReadOnly Property Instance As New ProgramConfiguration()

    Private ReadOnly _allowed As New HashSet(Of FeatureID) From {FeatureID.DoubleLogFit, FeatureID.PointMarkers, FeatureID.OriginalReflectionPoints, FeatureID.ChartToolTips}

    Private Sub New()
    End Sub

    Public Function IsAllowed(feature As FeatureID) As Boolean
        Return _allowed.Contains(feature)
    End Function

End Class

Public Enum FeatureID
    SpectrumViewing
    OriginalReflectionPoints
    PointMarkers
    DoubleLogFit
    ChartToolTips
End Enum
