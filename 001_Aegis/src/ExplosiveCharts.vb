' Hosts a VOD chart and an energy-curve chart for one explosive and decides whether they may be
' drawn. Setting Explosive, ShowDesignDiameter or DisplayBaseUnits goes through
' configChartSettings, which rebinds both charts and then calls UpdatePlots. UpdatePlots first
' runs checkCharts, which either writes a warning into both labels and raises the no-data panel,
' or lowers the panel so the charts redraw. Changing CurrentState only reruns checkCharts, which
' changes the warning icons without redrawing. Each setter returns early on an unchanged value and
' otherwise raises PropertyChanged with the property name, and that event also feeds the
' design-diameter bindings.
Imports System.ComponentModel
Imports UUBase.Common
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions

Public Class ExplosiveCharts
    Implements IBaseOrTargetUnit, INotifyPropertyChanged

#Region "Properties"
    Private _showWarningWhenNoVODCurve As Boolean
    Public PI_SHOW_WARNING_WHEN_NO_VOD_CURVE As String = "ShowWarningWhenNoVODCurve"

    <DefaultValue(False)>
    Public Property ShowWarningWhenNoVODCurve As Boolean
        Get
            Return _showWarningWhenNoVODCurve
        End Get
        Set(ByVal value As Boolean)
            ' An unchanged value returns early, so the charts aren't rechecked and no event is
            ' raised. A change needs no rebinding, only a fresh validity check and redraw through
            ' UpdatePlots.
            If value = _showWarningWhenNoVODCurve Then
                Return
            End If

            _showWarningWhenNoVODCurve = value
            UpdatePlots()
            OnPropertyChanged(PI_SHOW_WARNING_WHEN_NO_VOD_CURVE)
        End Set
    End Property

    Private _showDesignDiammeter As Boolean

    Public PI_SHOW_DESIGN_DIAMETER As String = "ShowDesignDiameter"

    <DefaultValue(False)>
    Public Property ShowDesignDiameter As Boolean
        Get
            Return _showDesignDiammeter
        End Get
        Set(ByVal value As Boolean)
            If value = _showDesignDiammeter Then
                Return
            End If

            _showDesignDiammeter = value
            ' The design-value flag is copied into both charts inside configChartSettings, so a
            ' full reconfiguration is needed rather than just a redraw.
            configChartSettings()
            OnPropertyChanged(PI_SHOW_DESIGN_DIAMETER)
        End Set
    End Property

    Private _explosive As Core.Explosive
    Public Const PI_EXPLOSIVE As String = "Explosive"
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Explosive As Core.Explosive
        Get
            Return _explosive
        End Get
        Set(ByVal value As Core.Explosive)
            ' The equality shortcut applies only when an explosive is already held. While the
            ' field is Nothing, every assignment, including Nothing again, reconfigures the
            ' charts.
            If _explosive IsNot Nothing AndAlso _explosive.Equals(value) Then
                Return
            End If
            _explosive = value

            configChartSettings()

            OnPropertyChanged(PI_EXPLOSIVE)
        End Set
    End Property

    Private _designChargeDiameter As Double
    Public Const PI_DESIGN_CHARGE_DIAMETER As String = "DesignChargeDiameter"
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property DesignChargeDiameter As Double
        Get
            Return _designChargeDiameter
        End Get
        Set(ByVal value As Double)
            ' Values closer than 0.00001 count as equal: going from 100.0 to 100.000005 raises
            ' nothing. No chart call is made here, because the charts' DesignDiameter bindings
            ' pick up the new value from the PropertyChanged event.
            If EffectivelyEquals(_designChargeDiameter, value, 0.00001) Then
                Return
            End If

            _designChargeDiameter = value

            OnPropertyChanged(PI_DESIGN_CHARGE_DIAMETER)
        End Set
    End Property

    Private _isNothingSelected As Boolean

    Public Const PI_IS_NOTHING_SELECTED As String = "IsNothingSelected"
    <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property IsNothingSelected As Boolean
        Get
            Return _isNothingSelected
        End Get
        Set(ByVal value As Boolean)
            ' This only raises the event. The new flag affects the display at the next checkCharts
            ' call, which comes through UpdatePlots or a CurrentState change.
            If _isNothingSelected = value Then Return

            _isNothingSelected = value

            OnPropertyChanged(PI_IS_NOTHING_SELECTED)

        End Set
    End Property


    Private _currentState As ChartState
    ''' <summary>
    ''' In db state the VOD and charge-diameter warnings use the info icon, while read_only and
    ''' study use the red error icon. The no-explosive warning always uses info.
    ''' </summary>
    Public Enum ChartState
        read_only
        study
        db
    End Enum
    Public Const PI_CURRENT_STATE As String = "CurrentState"
    Public Property CurrentState As ChartState
        Get
            Return _currentState
        End Get
        Set(ByVal value As ChartState)
            If _currentState = value Then Return

            _currentState = value
            ' The state only changes which warning icons appear, so checkCharts runs alone and the
            ' charts aren't redrawn.
            checkCharts()
            OnPropertyChanged(PI_CURRENT_STATE)

        End Set
    End Property

    ''' <summary>
    ''' Clearing first matters because WinForms throws if a second binding to the same control
    ''' property is added, and this runs on every change of explosive, design flag or units.
    ''' </summary>
    Private Sub configChartSettings()
        'VOD
        VodChart1.DataBindings.Clear()

        VodChart1.ShowDesignValue = _showDesignDiammeter
        VodChart1.UsePracticalVOD = True
        ' The binding works both ways. PropertyChanged from this control pushes
        ' DesignChargeDiameter into the chart, and a change to the chart's DesignDiameter is
        ' written back here.
        VodChart1.DataBindings.Add(New Binding(NameOf(VodChart1.DesignDiameter), Me, NameOf(DesignChargeDiameter), True, DataSourceUpdateMode.OnPropertyChanged))
        VodChart1.DisplayBaseUnits = Me.DisplayBaseUnits

        VodChart1.Explosive = _explosive

        '-----------------------------------  Energy fraction Part
        EnergyCurveChart1.DataBindings.Clear()
        EnergyCurveChart1.ShowDesignValue = _showDesignDiammeter

        EnergyCurveChart1.UsePracticalVOD = True
        EnergyCurveChart1.DataBindings.Add(New Binding(NameOf(EnergyCurveChart1.DesignDiameter), Me, NameOf(DesignChargeDiameter), True, DataSourceUpdateMode.OnPropertyChanged))
        EnergyCurveChart1.DisplayBaseUnits = Me.DisplayBaseUnits
        EnergyCurveChart1.Explosive = _explosive

        ' This runs last so the check and redraw see the explosive and settings just given to both
        ' charts.
        UpdatePlots()

    End Sub

    ''' <summary>
    ''' The tests run in order and the first failure wins: it sets the same message on both labels,
    ''' raises the no-data panel and returns False. True means the panel is lowered and the charts
    ''' may redraw.
    ''' </summary>
    Private Function checkCharts() As Boolean
        If Explosive Is Nothing OrElse IsNothingSelected Then
            lbl_warning_energy.Text = My.Resources.UI_Strings.str_font_size_div_No_Explosive_Selected_br
            lbl_warning_vod.Text = My.Resources.UI_Strings.str_font_size_div_No_Explosive_Selected_br

            lbl_warning_vod.Image = My.Resources.Resources.info_32x32
            lbl_warning_energy.Image = My.Resources.Resources.info_32x32

            HidePlots(True)

            Return False
        End If

        ' The empty Then branch falls through when the warning is off or a VOD curve exists, so
        ' only a warning that is on with no curve shows the "required" message.
        If Not ShowWarningWhenNoVODCurve OrElse Explosive.VODParameters IsNot Nothing Then
        Else

            lbl_warning_energy.Text = My.Resources.UI_Strings.str_font_size_div_VOD_curve_is_required_br
            lbl_warning_vod.Text = My.Resources.UI_Strings.str_font_size_div_VOD_curve_is_required_br

            lbl_warning_vod.Image = If(CurrentState = ChartState.db, My.Resources.Resources.info_32x32, My.Resources.Resources.error_red_32x32)
            lbl_warning_energy.Image = If(CurrentState = ChartState.db, My.Resources.Resources.info_32x32, My.Resources.Resources.error_red_32x32)

            HidePlots(True)
            Return False
        End If

        ' With the warning on, this point is reached only when VODParameters exists, so AndAlso
        ' keeps IsMissingValues from being read on Nothing.
        If ShowWarningWhenNoVODCurve AndAlso Explosive.VODParameters.IsMissingValues Then


            lbl_warning_energy.Text = My.Resources.UI_Strings.str_font_size_div_VOD_curve_is_Invalid_br
            lbl_warning_vod.Text = My.Resources.UI_Strings.str_font_size_div_VOD_curve_is_Invalid_br

            lbl_warning_vod.Image = If(CurrentState = ChartState.db, My.Resources.Resources.info_32x32, My.Resources.Resources.error_red_32x32)
            lbl_warning_energy.Image = If(CurrentState = ChartState.db, My.Resources.Resources.info_32x32, My.Resources.Resources.error_red_32x32)

            HidePlots(True)

            Return False
        Else
            ' Either source is enough. For example, with the warning off, VODParameters Nothing
            ' and ChargeDiameters empty or Nothing, the code gives the charge-diameters-or-VOD
            ' message and returns False.
            If (Explosive.VODParameters IsNot Nothing) OrElse (Explosive.ChargeDiameters IsNot Nothing AndAlso Explosive.ChargeDiameters.Count >= 1) Then

            Else
                lbl_warning_energy.Text = My.Resources.UI_Strings.str_font_size_div_Charge_diameters_or_VOD
                lbl_warning_vod.Text = My.Resources.UI_Strings.str_font_size_div_Charge_diameters_or_VOD

                lbl_warning_vod.Image = If(CurrentState = ChartState.db, My.Resources.Resources.info_32x32, My.Resources.Resources.error_red_32x32)
                lbl_warning_energy.Image = If(CurrentState = ChartState.db, My.Resources.Resources.info_32x32, My.Resources.Resources.error_red_32x32)

                HidePlots(True)

                Return False

            End If
        End If


        'config plots and Y-Axis
        HidePlots(False)

        Return True
    End Function

#End Region

    ''' <summary>
    ''' Hiding works by z-order only: the no-data panel is raised above or lowered beneath its
    ''' siblings, and the chart data isn't cleared.
    ''' </summary>
    Public Sub HidePlots(ByVal hide As Boolean)
        If hide Then
            table_panel_no_data.BringToFront()
        Else
            table_panel_no_data.SendToBack()
        End If
    End Sub

    Public Sub UpdatePlots()


        ' A failed check leaves both charts unrefreshed behind the panel.
        If Not checkCharts() Then Return

        VodChart1.UpdatePlots()
        EnergyCurveChart1.UpdatePlots()

    End Sub

    Public Property DisplayBaseUnits As Boolean Implements IBaseOrTargetUnit.DisplayBaseUnits

        Get
            Return _displayBaseUnit
        End Get
        Set(value As Boolean)


            If _displayBaseUnit = value Then Return

            _displayBaseUnit = value

            configChartSettings()

            ' NameOf yields "DisplayBaseUnits", the same text as PI_DISPLAYBASEUNITS.
            OnPropertyChanged(NameOf(VodChart1.DisplayBaseUnits))
        End Set
    End Property
    Private _displayBaseUnit As Boolean

    Public Const PI_DISPLAYBASEUNITS As String = "DisplayBaseUnits"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


End Class
