' Named rock strength presets, each mapped to a slope range, plus a single fixed intercept value.
' Custom has no preset range, so callers must supply their own values for it.
Imports UU.Pipelining

Public Module RockStrengthPresets
    Public Enum RockStrengthType
        <LocalizableDescription("str_HIGH_ALL_CAPS")>
        High
        <LocalizableDescription("str_MEDIUM_HIGH_ALL_CAPS")>
        MediumHigh
        <LocalizableDescription("str_MEDIUM_ALL_CAPS")>
        Medium
        <LocalizableDescription("str_MEDIUM_LOW_ALL_CAPS")>
        LowMedium
        <LocalizableDescription("str_LOW_ALL_CAPS")>
        Low
        <LocalizableDescription("str_CUSTOM_ALL_CAPS")>
        Custom
    End Enum

    ''' <summary>
    ''' The ranges are contiguous and each lower bound repeats the previous upper bound; for
    ''' example, High covers 0.8 to 0.95 and MediumHigh starts at 0.95. Slope rises as the strength
    ''' goes down.
    ''' </summary>
    Public Function GetSlopeRange(value As RockStrengthType) As UUBase.Common.Math.ValueRange
        Select Case value
            Case RockStrengthType.High
                Return New UUBase.Common.Math.ValueRange(0.8, 0.95)
            Case RockStrengthType.MediumHigh
                Return New UUBase.Common.Math.ValueRange(0.95, 1.05)
            Case RockStrengthType.Medium
                Return New UUBase.Common.Math.ValueRange(1.05, 1.15)
            Case RockStrengthType.LowMedium
                Return New UUBase.Common.Math.ValueRange(1.15, 1.25)
            Case RockStrengthType.Low
                Return New UUBase.Common.Math.ValueRange(1.25, 1.35)
            Case Else
                ' Custom, and any integer outside the enum, returns Nothing, so callers must check
                ' for it before using the range.
                Return Nothing
        End Select
    End Function

    Public Function GetIntercept() As Double
        ' The intercept is the same for every strength type and takes no argument.
        Return 10000
    End Function
End Module
