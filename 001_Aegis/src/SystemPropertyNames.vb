''' <summary>
''' The property names the break step control binds by: the controls' own (a text's Text, a unit
''' input's value and enabled state) and the break step calculator's and its read-only explosive
''' and rock views' (each the name of the property the binding reads).
''' </summary>
Public NotInheritable Class SystemPropertyNames

    Private Sub New()
    End Sub

    ' The controls' properties.
    Public Const Text As String = "Text"
    Public Const DataValue As String = NameOf(CalteNor.DoubleUnitInput3.BaseValue)
    Public Const EnabledState As String = "Enabled"

    ' The calculator's and its views' properties.
    Public Const Name As String = "Name"
    Public Const HoleDiameter As String = "HoleDiameter"
    Public Const ChargeDiameter As String = "ChargeDiameter"
    Public Const Spacing As String = "Spacing"
    Public Const Burden As String = "Burden"
    Public Const SpacingOverlap As String = "SpacingOverlap"
    Public Const BurdenOverlap As String = "BurdenOverlap"
    Public Const CurrentPatternSBRatio As String = BreakStepController.PI_SB_RATIO
    Public Const StaticTensileStrength As String = "StaticTensileStrength"
    Public Const StaticCompressiveStrength As String = "StaticCompressiveStrength"
    Public Const DetonationPressure As String = "DetonationPressure"
    Public Const ThermochemicalPressure As String = "ThermochemicalPressure"

End Class
