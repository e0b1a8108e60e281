' Drives four delimited, unit-aware double inputs for length, density and energy, plus a second
' input that only receives display settings. Toolbar handlers change shared state such as decimal
' count, units, trailing zeros, push buttons and enabled state. They push that state to the inputs
' directly or through ControlExtensions across the whole form. The Units setter is the hub: each
' real change reruns InitializeDoubleInputs, which works out the metric flag and re-initializes
' the converters with the current decimal count, then toggles the unit selectors.
' UnitSelectorColumnWidth copies its width to all four inputs and raises PropertyChanged.
Imports System.ComponentModel
Imports calmeZo.Utilities.Interfaces
Imports DevComponents.DotNetBar
Imports DevComponents.Instrumentation
Imports UU_CAD
Imports calmeZo.UI
Imports CalteNor
Imports UUBase.Common.Math.Units
Imports UUBase.Common.DoubleExtensions
Imports Stroma.Grid.Tools
Imports UUBase.Common.Math.ExtensionMethods
Public Class SimpleDelimitedInputTestForm
    Inherits ChildFormSuperClass
    Implements INotifyPropertyChanged

    Public Event PropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Decimal count shared by the inputs; the buttons keep it between 0 and 15, and
    ''' InitializeDoubleInputs reuses it so a unit change keeps the chosen precision.
    ''' </summary>
    Dim m_number_of_decimals As Int32 = 3

    Dim m_class As DelimitedInputTestClass

    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' Units start as Project, so the setter never runs for them: set the inputs up here.
        InitializeDoubleInputs()
    End Sub

    Public Sub InitializeDoubleInputs()

        Dim _converter As New LengthConverter(Length.Unit.Meter, Length.Unit.Inch)
        ' Static keeps is_metric between calls, so under ColumnSpecific units the flag left by the
        ' last Metric, Imperial or Project call carries over; before any such call it is False.
        Static is_metric As Boolean

        If Me.Units = AwesomeGridEnumerations.GridUnits.ColumnSpecific Then
        Else
            ' Project units follow ActiveProject.Metric; Imperial, or Project on a non-metric
            ' project, gives False.
            If Me.Units = AwesomeGridEnumerations.GridUnits.Metric OrElse (Me.Units = AwesomeGridEnumerations.GridUnits.Project AndAlso ActiveProject.Metric = True) Then
                is_metric = True
            Else
                is_metric = False
            End If
        End If

        ' Length converts between meters and inches with values left unsorted, while density sorts
        ' ascending and energy descending.
        DelimitedDoubleUnitInput1.Initialize(_converter, Length.Unit.Meter, Length.Unit.Inch, is_metric, m_number_of_decimals, DelimitedDoubleUnitInput.SortValues.None, btn_show_trailing_zeros.Checked)


        ' Input 2 gets no converter here, only the display digits and the trailing-zero setting.
        DelimitedDoubleUnitInput2.DisplayDigits = m_number_of_decimals
        DelimitedDoubleUnitInput2.ShowTrailingZeros = btn_show_trailing_zeros.Checked

        Dim _converter2 As New UUBase.Common.Math.Units.DensityConverter(Density.unit.gcm, Density.unit.lbscf)
        DelimitedDoubleUnitInput3.Initialize(_converter2, Density.unit.gcm, Density.unit.lbscf, is_metric, m_number_of_decimals, DelimitedDoubleUnitInput.SortValues.Ascending, btn_show_trailing_zeros.Checked)

        Dim _converter3 As New UUBase.Common.Math.Units.EnergyConverter(Energy.unit.J, Energy.unit.btu)
        DelimitedDoubleUnitInput4.Initialize(_converter3, Energy.unit.J, Energy.unit.btu, is_metric, m_number_of_decimals, DelimitedDoubleUnitInput.SortValues.Descending, btn_show_trailing_zeros.Checked)

    End Sub



    Private Sub Btn_show_trailing_zeros_CheckedChanged(sender As Object, e As EventArgs)
        ControlExtensions.ShowTrailingZeros(Me, Me.ButtonItem3.Checked)
        If DelimitedDoubleUnitInput1.ShowTrailingZeros Then
        End If

    End Sub


    Private Sub n_increase_decimal_places_Click(sender As Object, e As EventArgs) Handles ButtonItem1.Click
        ' Clicking at 15 leaves the count unchanged, but the value is still re-applied to every
        ' control on the form.
        If m_number_of_decimals < 15 Then
            m_number_of_decimals += 1
        End If
        ControlExtensions.ChangeNumberOfDecimals(Me, m_number_of_decimals)

    End Sub
    Private Sub btn_decrease_decimal_places_Click(sender As Object, e As EventArgs) Handles ButtonItem2.Click
        ' The lower bound is 0, so at 0 the click only re-applies the current count.
        If m_number_of_decimals > 0 Then
            m_number_of_decimals -= 1
        End If
        ControlExtensions.ChangeNumberOfDecimals(Me, m_number_of_decimals)
    End Sub

    Private Sub btn_show_trailing_zeros_Click(sender As Object, e As EventArgs) Handles btn_show_trailing_zeros.CheckedChanged

        ControlExtensions.ShowTrailingZeros(Me, btn_show_trailing_zeros.Checked)

    End Sub

    Private Sub btn_enabled_Click(sender As Object, e As EventArgs) Handles btn_enabled.CheckedChanged
        ' Only the form's direct children are visited, and TryCast leaves non-Control entries as
        ' Nothing so they are skipped.
        For Each ctrl As Object In Me.Controls
            Dim _ctrl As Control = TryCast(ctrl, Control)
            ' Bar1 is passed over, so its enabled state never follows btn_enabled.
            If _ctrl Is Bar1 Then
                GoTo next_control
            End If
            If _ctrl IsNot Nothing Then
                _ctrl.Enabled = btn_enabled.Checked
            End If
next_control:
        Next

    End Sub

    Private Sub btn_units_Click(sender As Object, e As EventArgs) Handles btn_project_units.Click, btn_metric_units.Click, btn_imperial_units.Click, btn_custom_units.Click, btn_project_units.Click, btn_metric_units.Click, btn_imperial_units.Click, btn_custom_units.Click

        ' Only the clicked button ends up checked, so the four act like radio buttons; clicking
        ' Custom, for example, unchecks the other three and falls through to ColumnSpecific.
        Me.btn_custom_units.Checked = (sender Is Me.btn_custom_units)
        Me.btn_imperial_units.Checked = (sender Is Me.btn_imperial_units)
        Me.btn_metric_units.Checked = (sender Is Me.btn_metric_units)
        Me.btn_project_units.Checked = (sender Is Me.btn_project_units)
        If Me.btn_imperial_units.Checked Then
            Me.Units = AwesomeGridEnumerations.GridUnits.Imperial
            Exit Sub
        End If

        If Me.btn_metric_units.Checked Then
            Me.Units = AwesomeGridEnumerations.GridUnits.Metric
        ElseIf Me.btn_project_units.Checked Then
            Me.Units = AwesomeGridEnumerations.GridUnits.Project
        Else
            Me.Units = AwesomeGridEnumerations.GridUnits.ColumnSpecific
        End If
    End Sub

    Private m_units As AwesomeGridEnumerations.GridUnits
    Public Property Units() As AwesomeGridEnumerations.GridUnits
        Get
            Return m_units
        End Get
        Set(ByVal value As AwesomeGridEnumerations.GridUnits)
            ' Assigning the current value does nothing. Only a real change re-initializes the
            ' inputs and updates the unit selectors, which are shown only for ColumnSpecific.
            If m_units = value Then
            Else
                m_units = value
                Me.InitializeDoubleInputs()
                ControlExtensions.ShowUnitSelectors(Me, Me.Units = AwesomeGridEnumerations.GridUnits.ColumnSpecific)
            End If
        End Set
    End Property


    Private Sub btn_show_push_buttons_Click(sender As Object, e As EventArgs) Handles ButtonItem3.CheckedChanged
        DelimitedDoubleUnitInput1.ShowPushButton = Me.ButtonItem3.Checked
        DelimitedDoubleUnitInput2.ShowPushButton = Me.ButtonItem3.Checked
        DelimitedDoubleUnitInput3.ShowPushButton = Me.ButtonItem3.Checked
        DelimitedDoubleUnitInput4.ShowPushButton = Me.ButtonItem3.Checked
        ' Showing push buttons forces ButtonItem5 on, and its CheckedChanged handler then sets
        ' LeaveSpaceForPushButton on all four inputs; hiding them leaves ButtonItem5 as it was.
        If Me.ButtonItem3.Checked Then
            If Me.ButtonItem5.Checked Then
            Else
                Me.ButtonItem5.Checked = True
            End If
        End If


    End Sub

    Private Sub btn_leave_space_for_push_buttons_Click(sender As Object, e As EventArgs) Handles ButtonItem5.CheckedChanged
        DelimitedDoubleUnitInput1.LeaveSpaceForPushButton = Me.ButtonItem5.Checked
        DelimitedDoubleUnitInput2.LeaveSpaceForPushButton = Me.ButtonItem5.Checked
        DelimitedDoubleUnitInput3.LeaveSpaceForPushButton = Me.ButtonItem5.Checked
        DelimitedDoubleUnitInput4.LeaveSpaceForPushButton = Me.ButtonItem5.Checked
    End Sub

    ''' <summary>
    ''' Property name raised through PropertyChanged when the unit selector width changes.
    ''' </summary>
    Public Const PI_UNIT_SELECTOR_COLUMN_WIDTH As String = "UnitSelectorColumnWidth"
    Private m_unit_selector_column_width As Double
    Public Property UnitSelectorColumnWidth As Double
        Get
            Return m_unit_selector_column_width
        End Get
        Set(value As Double)
            ' Equal values return early, so no input is resized and no PropertyChanged event is
            ' raised.
            If value = m_unit_selector_column_width Then
            Else
                m_unit_selector_column_width = value
                ' Convert.ToInt32 rounds halves to even, so a width of 42.5 becomes 42 and 43.5
                ' becomes 44.
                DelimitedDoubleUnitInput1.WidthOfUnitSelector = Convert.ToInt32(m_unit_selector_column_width)
                DelimitedDoubleUnitInput2.WidthOfUnitSelector = Convert.ToInt32(m_unit_selector_column_width)
                DelimitedDoubleUnitInput3.WidthOfUnitSelector = Convert.ToInt32(m_unit_selector_column_width)
                DelimitedDoubleUnitInput4.WidthOfUnitSelector = Convert.ToInt32(m_unit_selector_column_width)
                OnPropertyChanged(PI_UNIT_SELECTOR_COLUMN_WIDTH)
            End If

        End Set
    End Property

    ''' <summary>
    ''' Raises PropertyChanged with whatever name the caller passes, as the width setter does with
    ''' PI_UNIT_SELECTOR_COLUMN_WIDTH.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
End Class
