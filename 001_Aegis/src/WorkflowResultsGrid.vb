' Shows a read-only results table for a blast design workflow with seven statistics, each with its
' accepted range, current value, gauge position and a pass, warn or fail mark. The Workflow setter
' subscribes to the property-changed events of the workflow's reflection and break-step
' controllers. Each of those events, like the setter itself, calls UpdateDataSource, which
' rebuilds every row from scratch. UpdateDataSource reads the controllers, turns missing data into
' NaN, and uses Condition, GetGuageValue and GetSliderValue to grade each value and place it on
' the gauge. The columns are set up once in the constructor and bind by property name to
' ResultsRow, and the nested ImageButtonControl draws the Pass column as an icon.
Imports System.ComponentModel
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.SuperGrid.Style
Imports CalteNor.AwesomeGridEnumerations
Imports UUBase.Extensions

Public Class WorkflowResultsGrid

#Region " Constants "

    ''' <summary>
    ''' Fraction of a range's width added on each side of it as the warning band in Condition.
    ''' </summary>
    Private Const SPACING_MULT As Double = 0.05
    ''' <summary>
    ''' Gauge position given to a value equal to the lower bound of its range; together with
    ''' GAUGE_METER_RANGE, an in-range value lands between 20 and 80.
    ''' </summary>
    Private Const GAUGE_METER_OFF As Integer = 20
    Private Const GAUGE_METER_RANGE As Integer = 60

#End Region

#Region " Fields "

    ''' <summary>
    ''' Current workflow; its two controllers are the only data source and event source of the grid.
    ''' </summary>
    Private _workflow As BlastDesignWorkflowController
    ''' <summary>
    ''' Created once and then cleared and refilled on every rebuild, so the grid is always bound to
    ''' the same list instance.
    ''' </summary>
    Private _workflowBindingList As BindingList(Of ResultsRow)

#End Region

#Region " Properties "

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property Workflow() As BlastDesignWorkflowController
        Get
            Return _workflow
        End Get
        Set(value As BlastDesignWorkflowController)
            ' Assigning the same instance again does nothing, so handlers are never attached
            ' twice. Old handlers are removed before the swap, the rows are rebuilt, and only then
            ' are the new controllers' handlers attached.
            If value IsNot _workflow Then
                If _workflow IsNot Nothing Then
                    RemoveHandler _workflow.ReflectionController.PropertyChanged, AddressOf ReflectionController_PropertyChanged
                    RemoveHandler _workflow.BreakStepController.PropertyChanged, AddressOf BreakStepController_PropertyChanged
                End If
                _workflow = value
                ' Runs for null too, which empties the grid.
                UpdateDataSource()
                If _workflow IsNot Nothing Then
                    AddHandler _workflow.ReflectionController.PropertyChanged, AddressOf ReflectionController_PropertyChanged
                End If

                If _workflow IsNot Nothing Then
                    AddHandler _workflow.BreakStepController.PropertyChanged, AddressOf BreakStepController_PropertyChanged
                End If
            End If
        End Set
    End Property

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Columns and menu are created here, once per control, and never again.
        InitializeGrid()
    End Sub

    Private Sub InitializeGrid()

        If True Then
            ' Turning off generation means only the five columns added below appear, whatever else
            ' ResultsRow exposes.
            PrimaryGrid.AutoGenerateColumns = False

            'Data should not be editable

            PrimaryGrid.ReadOnly = True

            PrimaryGrid.ShowRowHeaders = False
            PrimaryGrid.DefaultRowHeight = 25
        End If

        If True Then
            PrimaryGrid.UseAlternateColumnStyle = True

            ' Each column is bound through DataPropertyName to a ResultsRow property, so renaming
            ' one of those properties needs only this NameOf to follow.
            Dim Statistics As New GridColumn(My.Resources.UI_Strings.str_Statistics1) With
            {
                .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.AllCellsExceptHeader,
                .DataPropertyName = NameOf(ResultsRow.Statistic)
            }
            Statistics.CellStyles.Default.Padding.Left = 15


            Dim Range As New GridColumn(My.Resources.UI_Strings.str_Range) With
            {
                .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill,
                .DataPropertyName = NameOf(ResultsRow.Range)
            }
            Range.CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter


            Dim Value1 As New GridColumn(My.Resources.UI_Strings.str_Value1) With
            {
                .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill,
                .DataPropertyName = NameOf(ResultsRow.Value)
            }
            Value1.CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter

            ' Shows the number from GetGuageValue through a gauge editor rather than as text.
            Dim GagueMeter As New GridColumn(My.Resources.UI_Strings.str_Parameter_Gauge) With
            {
                .AutoSizeMode = ColumnAutoSizeMode.AllCellsExceptHeader,
                .Width = 261,
                .DataPropertyName = NameOf(ResultsRow.GaugeValue),
                .EditorType = GetType(GridGaugeEditControl)
            }


            Dim Result As New GridColumn(My.Resources.UI_Strings.str_Result) With
            {
                .AutoSizeMode = DevComponents.DotNetBar.SuperGrid.ColumnAutoSizeMode.Fill,
                .DataPropertyName = NameOf(ResultsRow.Pass)
            }

            Result.CellStyles.Default.Alignment = DevComponents.DotNetBar.SuperGrid.Style.Alignment.MiddleCenter
            ' The Pass value is a PassFailWarnEnum, and this editor turns it into a check, warning
            ' or error icon.
            Result.EditorType = GetType(ImageButtonControl)

            PrimaryGrid.Columns.Add(Statistics)
            PrimaryGrid.Columns.Add(Range)
            PrimaryGrid.Columns.Add(Value1)
            PrimaryGrid.Columns.Add(GagueMeter)
            PrimaryGrid.Columns.Add(Result)
        End If

        ' A copy-only cell menu: cut, clear and paste are hidden, and copying is handled by the
        ' base class's handler.
        Dim Menu As New CalteNor.BasicCellContextMenu()
        Menu.ButtonCut.Visible = False
        Menu.ButtonClear.Visible = False
        Menu.ButtonPaste.Visible = False
        AddHandler Menu.CopyPressed, AddressOf MyBase.ContextMenu_CopyPressed
        Me.CellContextMenu = Menu

        ' Starts with no active row and no selection, so no row looks highlighted when the grid
        ' first shows.
        PrimaryGrid.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.None
        PrimaryGrid.InitialSelection = DevComponents.DotNetBar.SuperGrid.RelativeSelection.None

    End Sub

    ''' <summary>
    ''' Rebuilds all rows from the current workflow. Each source value falls back to NaN when its
    ''' controller or data is missing, and a NaN value shows as an empty cell. With no workflow the
    ''' list is left empty and the grid shows no rows.
    ''' </summary>
    Public Sub UpdateDataSource()

        If _workflowBindingList Is Nothing Then
            _workflowBindingList = New BindingList(Of ResultsRow)
        End If
        _workflowBindingList.Clear()

        ' Overlap fractions are multiplied by 100 so they can be compared with the percentage
        ' bounds 2 to 12 used below.
        Dim breakOverlapBurdenSpacing As Double = If(_workflow?.BreakStepController Is Nothing, Double.NaN, _workflow.BreakStepController.BurdenOverlap * 100.0)
        Dim breakSpacingOverlap As Double = If(_workflow?.BreakStepController Is Nothing, Double.NaN, _workflow.BreakStepController.SpacingOverlap * 100.0)
        Dim breakoutAngle As Double = If(_workflow?.ReflectionController Is Nothing, Double.NaN, _workflow.ReflectionController.BreakoutAngle)
        ' Any missing link in this chain, from controller to curve, gives NaN instead of an
        ' exception.
        Dim simulatedFreeFaceRadialValue As Double = If(_workflow?.ReflectionController?.ReflectionModel?.ReflectionLine?.DefaultCurve Is Nothing, Double.NaN, _workflow.ReflectionController.ReflectionModel.ReflectionLine.DefaultCurve.FreeFaceStress)
        ' Radius over burden as a percentage, e.g. radius 1.2 and burden 2.0 give 60, inside 45 to
        ' 75. The isNanOrZero checks keep the division from running on those values.
        Dim breakToBurden As Double = If(_workflow?.BreakStepController Is Nothing OrElse _workflow.BreakStepController.BreakRadius.isNanOrZero OrElse _workflow.BreakStepController.Burden.isNanOrZero, Double.NaN, (_workflow.BreakStepController.BreakRadius / _workflow.BreakStepController.Burden) * 100.0)

        Dim powderFactorMass As Double = If(_workflow?.ReflectionController Is Nothing, Double.NaN, _workflow.ReflectionController.HyperbolicPowderFactorMass)
        Dim energyFactorMass As Double = If(_workflow?.ReflectionController Is Nothing, Double.NaN, _workflow.ReflectionController.HyperbolicEnergyFactorMass)

        Dim unitChargeEnergy As Double = If(_workflow?.ReflectionController Is Nothing, Double.NaN, _workflow.ReflectionController.UnitChargeValues.UnitChargeEnergy)
        Dim unitChargeMass As Double = If(_workflow?.ReflectionController Is Nothing, Double.NaN, _workflow.ReflectionController.UnitChargeValues.UnitChargeWeight)

        Dim dynamicTensileStrength As Double = If(_workflow?.BreakStepController Is Nothing OrElse _workflow.BreakStepController.CurrentRockProperties Is Nothing, Double.NaN, _workflow.BreakStepController.CurrentRockProperties.DynamicTensileStrength)
        Dim dynamicCompressiveStrength As Double = If(_workflow?.BreakStepController Is Nothing OrElse _workflow.BreakStepController.CurrentRockProperties Is Nothing, Double.NaN, _workflow.BreakStepController.CurrentRockProperties.DynamicCompressiveStrength)

        If _workflow IsNot Nothing Then

            Dim breakOverlapBurdenRow As New ResultsRow With
            {
                .Statistic = My.Resources.UI_Strings.str_Break_Overlap_Burden,
                .Range = My.Resources.UI_Strings.str_0_2_2_12
            }
            breakOverlapBurdenRow.Value = If(Double.IsNaN(breakOverlapBurdenSpacing), String.Empty, String.Format(My.Resources.UI_Strings.str_FormatX, breakOverlapBurdenSpacing.FormatDecimal(1, True)))
            breakOverlapBurdenRow.Pass = Condition(breakOverlapBurdenSpacing, 2.0, 12.0)
            breakOverlapBurdenRow.GaugeValue = GetGuageValue(breakOverlapBurdenSpacing, 2.0, 12.0)

            Dim breakOverlapSpacingRow As New ResultsRow With
            {
                .Statistic = My.Resources.UI_Strings.str_Break_Overlap_Spacing,
                .Range = My.Resources.UI_Strings.str_0_2_2_12
            }
            breakOverlapSpacingRow.Value = If(Double.IsNaN(breakSpacingOverlap), String.Empty, String.Format(My.Resources.UI_Strings.str_FormatX, breakSpacingOverlap.FormatDecimal(1, True)))
            breakOverlapSpacingRow.Pass = Condition(breakSpacingOverlap, 2.0, 12.0)
            breakOverlapSpacingRow.GaugeValue = GetGuageValue(breakSpacingOverlap, 2.0, 12.0)

            Dim breakAngleRow As New ResultsRow With
            {
                .Statistic = My.Resources.UI_Strings.str_Break_Angle,
                .Range = My.Resources.UI_Strings.str_80_90
            }
            breakAngleRow.Value = If(Double.IsNaN(breakoutAngle), String.Empty, String.Format(My.Resources.UI_Strings.str_FormatDegs, breakoutAngle.FormatDecimal(2, True)))
            breakAngleRow.Pass = Condition(breakoutAngle, 80.0, 90.0)
            breakAngleRow.GaugeValue = GetGuageValue(breakoutAngle, 80.0, 90.0)

            Dim simulatedFreeFaceRow As New ResultsRow With
            {
                .Statistic = My.Resources.UI_Strings.str_Reflection_Point
            }
            ' The range for the reflection point is not fixed: it runs from the rock's dynamic
            ' tensile strength to its dynamic compressive strength, and these same two values
            ' bound the grade and the gauge.
            simulatedFreeFaceRow.Range = If(Double.IsNaN(dynamicCompressiveStrength) OrElse Double.IsNaN(dynamicTensileStrength), String.Empty, String.Format(My.Resources.UI_Strings.str_MPa_MPa, dynamicTensileStrength.FormatDecimal(2, True), dynamicCompressiveStrength.FormatDecimal(2, True)))
            simulatedFreeFaceRow.Value = If(Double.IsNaN(simulatedFreeFaceRadialValue), String.Empty, String.Format(My.Resources.UI_Strings.str_MPa, simulatedFreeFaceRadialValue.FormatDecimal(2, True)))
            simulatedFreeFaceRow.Pass = Condition(simulatedFreeFaceRadialValue, dynamicTensileStrength, dynamicCompressiveStrength)
            simulatedFreeFaceRow.GaugeValue = GetGuageValue(simulatedFreeFaceRadialValue, dynamicTensileStrength, dynamicCompressiveStrength)

            Dim breakBurdenRow As New ResultsRow With
            {
                .Statistic = My.Resources.UI_Strings.str_Ratio_of_Radial_Break_to_Burden,
                .Range = My.Resources.UI_Strings.str_45_75
            }
            breakBurdenRow.Value = If(Double.IsNaN(breakToBurden), String.Empty, String.Format(My.Resources.UI_Strings.str_FormatX, breakToBurden.FormatDecimal(2, True)))
            breakBurdenRow.Pass = Condition(breakToBurden, 45.0, 75.0)
            breakBurdenRow.GaugeValue = GetGuageValue(breakToBurden, 45.0, 75.0)

            Dim powerFactorMassRow = New ResultsRow With
            {
                .Statistic = My.Resources.UI_Strings.str_Powder_Factor_Mass1,
                .Range = My.Resources.UI_Strings.str_kg_tonne_kg_tonne
            }
            powerFactorMassRow.Value = If(Double.IsNaN(powderFactorMass), String.Empty, String.Format(My.Resources.UI_Strings.str_kg_tonne, powderFactorMass.FormatDecimal(2, True)))
            powerFactorMassRow.Pass = Condition(powderFactorMass, 0.4, 0.8)
            powerFactorMassRow.GaugeValue = GetGuageValue(powderFactorMass, 0.4, 0.8)

            ' Scales the powder-factor bounds 0.4 and 0.8 by the ratio of unit charge energy to
            ' unit charge weight. For example, energy 4.0 and weight 1.0 give a range of 1.6 to
            ' 3.2 for the energy factor row.
            Dim min As Double = GetSliderValue(0.4, unitChargeEnergy, unitChargeMass)
            Dim max As Double = GetSliderValue(0.8, unitChargeEnergy, unitChargeMass)

            Dim energyFactorRow = New ResultsRow With
            {
                .Statistic = My.Resources.UI_Strings.str_Energy_Factor_Mass
            }
            energyFactorRow.Range = String.Format(My.Resources.UI_Strings.str_MJ_tonne_MJ_tonne, min.FormatDecimal(2, True), max.FormatDecimal(2, True))
            energyFactorRow.Value = If(Double.IsNaN(energyFactorMass), String.Empty, String.Format(My.Resources.UI_Strings.str_MJ_tonne, energyFactorMass.FormatDecimal(2, True)))
            energyFactorRow.Pass = Condition(energyFactorMass, min, max)
            energyFactorRow.GaugeValue = GetGuageValue(energyFactorMass, min, max)

            ' The display order is set here, not by creation order: the break angle row appears
            ' fifth, after the break-to-burden row.
            _workflowBindingList.Add(breakOverlapBurdenRow)
            _workflowBindingList.Add(breakOverlapSpacingRow)
            _workflowBindingList.Add(simulatedFreeFaceRow)
            _workflowBindingList.Add(breakBurdenRow)
            _workflowBindingList.Add(breakAngleRow)
            _workflowBindingList.Add(powerFactorMassRow)
            _workflowBindingList.Add(energyFactorRow)
        End If

        PrimaryGrid.DataSource = _workflowBindingList

    End Sub

    ''' <summary>
    ''' Pass inside the closed range. Outside it, Warn within a band of 5% of the range width on
    ''' either side, otherwise Fail. With bounds 2 and 12 the band is 0.5, so 12.3 is Warn and 13 is
    ''' Fail. A NaN input ends as Fail because every comparison with NaN is false.
    ''' </summary>
    Private Function Condition(doubleValue As Double, minValue As Double, maxValue As Double) As PassFailWarnEnum

        Dim result As PassFailWarnEnum
        If doubleValue >= minValue AndAlso doubleValue <= maxValue Then
            result = PassFailWarnEnum.Pass
        Else
            Dim gap As Double = (maxValue - minValue) * SPACING_MULT
            ' When the width overflows to infinity, the band is taken as 5% of the lower bound
            ' instead.
            If Double.IsInfinity(gap) Then
                gap = SPACING_MULT * minValue
            End If
            Dim minLimit As Double = minValue - gap
            Dim maxLimit As Double = maxValue + gap

            If doubleValue >= minLimit AndAlso doubleValue <= maxLimit Then
                result = PassFailWarnEnum.Warn
            Else
                result = PassFailWarnEnum.Fail
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' Linear map from the range onto the gauge: the lower bound goes to 20 and the upper bound to
    ''' 80. With bounds 2 and 12, the value 7 gives 50 and 1.5 gives 17, so out-of-range values fall
    ''' outside 20 to 80. NaN inputs give NaN, and equal bounds divide by zero.
    ''' </summary>
    Private Function GetGuageValue(doubleValue As Double, minValue As Double, maxValue As Double) As Double
        Return ((doubleValue - minValue) / (maxValue - minValue)) * GAUGE_METER_RANGE + GAUGE_METER_OFF
    End Function

    ''' <summary>
    ''' Returns (minValue / maxValue) * sliderPercent. UpdateDataSource passes energy and weight
    ''' here as minValue and maxValue.
    ''' </summary>
    Private Function GetSliderValue(sliderPercent As Double, minValue As Double, maxValue As Double) As Double
        Return (minValue / maxValue) * sliderPercent
    End Function


#Region " Event Handlers "

    ''' <summary>
    ''' Any property change rebuilds the whole list; the property name is not checked.
    ''' </summary>
    Private Sub ReflectionController_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        UpdateDataSource()
    End Sub

    Private Sub BreakStepController_PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
        UpdateDataSource()
    End Sub

#End Region

    ''' <summary>The result cell: the pass, warning or fail mark of the row's Pass value.</summary>
    Private Class ImageButtonControl
        Inherits GridImageEditControl

        ''' <summary>
        ''' Keeps the raw bound value, so the getter returns exactly what was set even when no icon
        ''' applies.
        ''' </summary>
        Private _result As Object

        Public Overrides Property EditorValue As Object
            Get
                Return _result
            End Get
            Set(value As Object)
                _result = value
                ' Anything that is not a PassFailWarnEnum clears the icon. Any enum value other
                ' than Pass or Warn shows the red error icon.
                If TypeOf value Is PassFailWarnEnum Then
                    Select Case CType(value, PassFailWarnEnum)
                        Case PassFailWarnEnum.Pass : Image = My.Resources.Resources.check_16x16
                        Case PassFailWarnEnum.Warn : Image = My.Resources.Resources.warning_16x16
                        Case Else : Image = My.Resources.Resources.error_red_16x16
                    End Select
                Else
                    Image = Nothing
                End If
            End Set
        End Property

        Public Overrides ReadOnly Property EditorValueType As Type
            Get
                Return GetType(PassFailWarnEnum)
            End Get
        End Property
    End Class

End Class
