' Sets up a control whose drill-direction combo box is driven by the DrillDirection enum, which is
' declared here alongside ScenarioDefaults, each value carrying a localizable description key.
Imports Aegis.Data.Dto
Imports Aegis.Events
Imports DevComponents.DotNetBar.Controls
Imports UUBase.Common
Imports UUBase.Common.Math.Knowns
Imports UUBase.Common.Math.Unit
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Dimensions
Imports DevComponents.DotNetBar
Imports Aegis.Views

Namespace Views.Controls
Public Class RingSetParametersControl
    Public Sub New()
        InitializeComponent()
        ' Runs after InitializeComponent, which must first create the combo box.
        drillDirectionCombobox.EnumerationType = GetType(DrillDirection)
    End Sub

    Public Enum DrillDirection
        <LocalizableDescription("str_UP_HOLES")> UpHoles = 0
        ''' <summary>
        ''' Unnumbered members count up from UpHoles = 0, so DownHoles is 1 and CustomStartEndAngle
        ''' is 4.
        ''' </summary>
        <LocalizableDescription("str_DOWN_HOLES")> DownHoles
        <LocalizableDescription("str_TARGET_LINE_ITEM")> TargetLine
        <LocalizableDescription("str_DRILL_DIRECTION_ITEM")> CustomAngle
        <LocalizableDescription("str_CUSTOM_START_END_ITEM")> CustomStartEndAngle
    End Enum


    Public Enum ScenarioDefaults
        <LocalizableDescription("str_new_scenario_option")> NewScenario
    End Enum

End Class
End Namespace
