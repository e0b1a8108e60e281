Imports DevComponents.DotNetBar
Imports calmeZo.IO
Imports UUBase.Common.Enumerations


''' <summary>
''' Drop-down settings button whose sub-items are built in AddMe. Unit buttons act as a radio group
''' through ToggleUnits. The other options are check buttons whose changes are forwarded as this
''' item's own events.
''' </summary>
Public Class SmallSettingsMenuButtonItemWithBasicControlUnitSelection
    Inherits DevComponents.DotNetBar.ButtonItem
    Implements System.ComponentModel.INotifyPropertyChanged

#Region "Events"

    ''' <summary>
    ''' Raised only through OnPropertyChanged, which the setters of PressureScaleYAxisChecked,
    ''' ShowTrailingZeroesChecked, ShowUnitSelectors, MetricChecked and Units call.
    ''' ShowChartOptions, ShowPressureScale, ChartLabel and UseSuperTooltip change state without
    ''' raising it.
    ''' </summary>
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public, and takes any name string. The PI_ constants hold the names the setters pass.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        ' The sender is always this item, and the name is passed through unchecked, so a caller
        ' can announce a name that matches no property.
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub

#Region "Trailing Zero Events"
    ''' <summary>
    ''' Raised from the trailing-zeros button's CheckedChanged handler, so it follows both user
    ''' clicks and assignments to ShowTrailingZeroesChecked that change the check mark.
    ''' </summary>
    Public Delegate Sub ShowTrailingZerosCheckedChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ShowTrailingZerosCheckedChanged As ShowTrailingZerosCheckedChangedEventHandler
#End Region

#Region "Metric Changed Events"
    ''' <summary>
    ''' Raised whenever the chart-metric check mark changes, not only on clicks.
    ''' </summary>
    Public Delegate Sub MetricChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event MetricChanged As MetricChangedEventHandler

#End Region

#Region "Chart Metric Events"
    ''' <summary>
    ''' Raised from the chart-metric button's Click, so assigning MetricChecked from code does not
    ''' raise it.
    ''' </summary>
    Public Delegate Sub ChartMetricClickEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event ChartMetricClick As ChartMetricClickEventHandler

#End Region

#Region "Pressure Scale Events"

    ''' <summary>
    ''' Raised after the pressure-scale check mark changes, once the property has re-announced its
    ''' value.
    ''' </summary>
    Public Delegate Sub PressureScaleChangedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event PressureScaleChanged As PressureScaleChangedEventHandler

#End Region

#Region "Further Options Events"
    ''' <summary>
    ''' Its button stays hidden, so this event cannot come from the menu until ShowChartOptions is
    ''' True.
    ''' </summary>
    Public Delegate Sub FurtherOptionsClickedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event FurtherOptionsClicked As FurtherOptionsClickedEventHandler
#End Region

#Region "Units Events"
    ''' <summary>
    ''' Unlike the other events, the unit-click events carry no sender.
    ''' </summary>
    Public Delegate Sub MetricUnitsClickEventHandler(ByVal e As System.EventArgs)
    ''' <summary>
    ''' The four unit-click events are raised only by a click that changes Units. Assigning Units
    ''' from code moves the check marks and raises PropertyChanged("Units") but none of these
    ''' events.
    ''' </summary>
    Public Event MetricUnitsClick As MetricUnitsClickEventHandler

    Public Delegate Sub ImperialUnitsClickEventHandler(ByVal e As System.EventArgs)
    Public Event ImperialUnitsClick As ImperialUnitsClickEventHandler

    Public Delegate Sub ProjectUnitsClickEventHandler(ByVal e As System.EventArgs)
    Public Event ProjectUnitsClick As ProjectUnitsClickEventHandler

    Public Delegate Sub ControlSpecificUnitsClickEventHandler(ByVal e As System.EventArgs)
    Public Event ControlSpecificUnitsClick As ControlSpecificUnitsClickEventHandler

#End Region

#End Region


#Region " Controls "

    ''' <summary>
    ''' All sub-items are Nothing until AddMe creates them, so no setter that touches them may run
    ''' before the constructor finishes. WithEvents lets the Handles clauses below attach as each
    ''' button is assigned.
    ''' </summary>
    Private WithEvents btn_show_trailing_zeros As ButtonItem
    Private WithEvents btn_chart_metric As ButtonItem
    Private WithEvents btn_pressure_scale_y_axis As ButtonItem
    Private WithEvents btn_chart_options As ButtonItem
    ''' <summary>
    ''' The field has the same name as its DevComponents type. It holds the one SuperTooltip
    ''' component that both AddMe and the UseSuperTooltip setter use.
    ''' </summary>
    Private WithEvents SuperTooltip As SuperTooltip
    ''' <summary>
    ''' Heading placed above the trailing-zeros option.
    ''' </summary>
    Private lbl_chart_decimal_ind_rows As LabelItem
    Private lbl_chart_units_label As LabelItem
    ''' <summary>
    ''' Shows the ChartLabel text, and its visibility follows ShowChartOptions.
    ''' </summary>
    Private lbl_chart_decimal_ind_cols As LabelItem
    Private WithEvents btn_units_project As ButtonItem
    Private WithEvents btn_units_metric As ButtonItem
    Private WithEvents btn_units_imperial As ButtonItem
    Private WithEvents btn_units_control_specific As ButtonItem

#End Region

#Region " Dynamic Control Properties "

    ''' <summary>
    ''' DefaultValue only guides designer serialization. The visible text is assigned from resources
    ''' in AddMe.
    ''' </summary>
    <System.ComponentModel.DefaultValue("Settings")>
    Public Overrides Property Text As String
        Get
            ' Reads straight from the base item. The override exists only to carry the
            ' DefaultValue attribute and the equality guard.
            Return MyBase.Text
        End Get
        Set(ByVal Value As String)
            ' String.Equals compares ordinally, so a value that differs only in case is still
            ' assigned.
            If Not String.Equals(MyBase.Text, Value) Then
                MyBase.Text = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Hidden from designer serialization because AddMe assigns the image from resources on every
    ''' construction.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Shadows Property Image As Image
        Get
            ' Shadows only hides the base member by name. Code that holds this item through a
            ' ButtonItem or BaseItem reference reaches the base Image directly.
            Return MyBase.Image
        End Get
        Set(ByVal Value As Image)
            MyBase.Image = Value
        End Set
    End Property

    ''' <summary>
    ''' Hidden because the tooltip text is assigned when UseSuperTooltip is set to True.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Tooltip As String
        Get
            Return MyBase.Tooltip
        End Get
        Set(ByVal Value As String)
            MyBase.Tooltip = Value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until ChartLabel is first assigned a non-empty string.
    ''' </summary>
    Private _chart As String
    ''' <summary>
    ''' Without an access modifier the property is Public, like the others here.
    ''' </summary>
    Property ChartLabel As String
        Get
            Return _chart
        End Get
        Set(ByVal value As String)
            ' VB string comparison treats Nothing and "" as equal, so setting "" while _chart is
            ' still Nothing leaves the label untouched.
            If _chart <> value Then
                _chart = value
                Me.lbl_chart_decimal_ind_cols.Text = _chart
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts False to match the hidden state AddMe gives the chart items, so assigning False first
    ''' does nothing.
    ''' </summary>
    Private _showChartOptions As Boolean = False
    <System.ComponentModel.DefaultValue(False)>
    Public Property ShowChartOptions() As Boolean
        Set(ByVal Value As Boolean)
            ' Only a real change touches the sub-items. The guard also keeps the pressure-scale
            ' visibility from being recomputed for nothing.
            If _showChartOptions <> Value Then
                _showChartOptions = Value
                Me.lbl_chart_decimal_ind_cols.Visible = _showChartOptions
                Me.btn_chart_metric.Visible = _showChartOptions
                Me.btn_chart_options.Visible = _showChartOptions
                ' The pressure-scale button is shown only when both ShowChartOptions and
                ' ShowPressureScale are True. ShowPressureScale's setter uses the same expression,
                ' so the two can be set in either order.
                Me.btn_pressure_scale_y_axis.Visible = If(_showChartOptions, _showPressureScale, False)
            End If
        End Set
        Get
            Return _showChartOptions
        End Get
    End Property

    ''' <summary>
    ''' Only a request to show the button. It takes effect when ShowChartOptions is also True.
    ''' </summary>
    Private _showPressureScale As Boolean = False
    <System.ComponentModel.DefaultValue(False)>
    Public Property ShowPressureScale() As Boolean
        Set(ByVal Value As Boolean)
            If _showPressureScale <> Value Then
                _showPressureScale = Value
                ' For example, ShowPressureScale = True while ShowChartOptions is False leaves the
                ' button hidden. Setting ShowChartOptions to True later evaluates the same
                ' expression to True and shows it.
                Me.btn_pressure_scale_y_axis.Visible = If(_showChartOptions, _showPressureScale, False)
            End If
        End Set
        Get
            Return _showPressureScale
        End Get
    End Property

    ''' <summary>
    ''' Name constants for PropertyChanged subscribers to compare against. Not every property has
    ''' one, and no setter raises PI_SHOW_PRESSURE_SCALE.
    ''' </summary>
    Public Const PI_SHOW_PRESSURE_SCALE As String = "ShowPressureScale"
    Public Const PI_PRESSURE_SCALE_Y_AXIS As String = "PressureScaleYAxisChecked"

    ''' <summary>
    ''' Has no backing field, so the button's Checked state is the single source of truth. It starts
    ''' unchecked because AddMe never sets it.
    ''' </summary>
    <System.ComponentModel.DefaultValue(False)>
    Public Property PressureScaleYAxisChecked As Boolean
        Set(ByVal Value As Boolean)
            ' There is no equality guard. Assigning Checked can raise CheckedChanged, whose
            ' handler assigns this property again before the next line runs, so a changing
            ' assignment can announce this name more than once.
            Me.btn_pressure_scale_y_axis.Checked = Value
            OnPropertyChanged("PressureScaleYAxisChecked")
        End Set
        Get
            ' Reads the live check mark, which a user click may have flipped through
            ' AutoCheckOnClick.
            Return Me.btn_pressure_scale_y_axis.Checked()
        End Get
    End Property

    ''' <summary>
    ''' Starts False even though DefaultValue says True. That lets the assignment of True in AddMe
    ''' pass the guard and install the tooltip.
    ''' </summary>
    Dim _useSuperTooltip As Boolean
    <System.ComponentModel.DefaultValue(True)>
    Public Property UseSuperTooltip As Boolean
        Set(ByVal Value As Boolean)
            ' Repeating the current value does nothing, so the tooltip is built only when the flag
            ' actually flips.
            If _useSuperTooltip <> Value Then
                _useSuperTooltip = Value
                If Not _useSuperTooltip Then
                    ' Removes the super tooltip only. The plain Tooltip text set in the other
                    ' branch stays in place.
                    SuperTooltip.SetSuperTooltip(Me, Nothing)
                Else
                    ' Uses the settings title as header, an empty footer, the description string
                    ' as body, the 40x40 settings image and the yellow colour scheme.
                    SuperTooltip.SetSuperTooltip(Me, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Settings, "", My.Resources.UI_Strings.str_Allow_the_user_to_change_how_the, My.Resources.settings_options_40x40, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow))
                    ' Goes through the overridden Tooltip property, so the plain tooltip text
                    ' matches the super tooltip body.
                    Me.Tooltip = My.Resources.UI_Strings.str_Allow_the_user_to_change_how_the
                End If
            End If
        End Set
        Get
            Return _useSuperTooltip
        End Get
    End Property

    ''' <summary>
    ''' The constant's value is spelt "Zeroes" to match the property name passed in
    ''' ShowTrailingZeroesChecked's setter, not the "Zeros" in the constant and event names.
    ''' </summary>
    Public Const PI_SHOW_TRAILING_ZEROS As String = "ShowTrailingZeroesChecked"
    Public Const PI_SHOW_UNIT_SELECTORS As String = "ShowUnitSelectors"
    Public Const PI_METRIC As String = "MetricChecked"

    ''' <summary>
    ''' Backed by the button's check mark, which AddMe sets to True. The attribute therefore matches
    ''' the starting state.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)>
    Public Property ShowTrailingZeroesChecked As Boolean
        Get
            Return Me.btn_show_trailing_zeros.Checked
        End Get
        Set(ByVal Value As Boolean)
            ' Raises PropertyChanged on every assignment, even an unchanged one. A changed value
            ' also reaches ShowTrailingZerosCheckedChanged through the button's CheckedChanged
            ' handler.
            Me.btn_show_trailing_zeros.Checked = Value
            OnPropertyChanged("ShowTrailingZeroesChecked")
        End Set
    End Property

    ''' <summary>
    ''' Shares its state with the custom-units check mark. After Units becomes ControlSpecific this
    ''' reads True, and after any other Units value it reads False.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)>
    Public Property ShowUnitSelectors As Boolean
        Get
            Return Me.btn_units_control_specific.Checked
        End Get
        Set(ByVal Value As Boolean)
            ' Moves only the custom-units check mark. Units and the other three unit buttons keep
            ' their values, so afterwards the check marks can disagree with Units.
            Me.btn_units_control_specific.Checked = Value
            OnPropertyChanged("ShowUnitSelectors")
        End Set
    End Property

    ''' <summary>
    ''' Reads the hidden chart-metric toggle, which is separate from the metric unit button and from
    ''' Units.
    ''' </summary>
    <System.ComponentModel.DefaultValue(True)>
    Public Property MetricChecked As Boolean
        Get
            Return btn_chart_metric.Checked
        End Get
        Set(ByVal Value As Boolean)
            ' Can raise MetricChanged through the button's CheckedChanged handler, but never
            ' ChartMetricClick.
            btn_chart_metric.Checked() = Value
            OnPropertyChanged("MetricChecked")
        End Set
    End Property

    ''' <summary>
    ''' Not assigned in the constructor, so it starts at the enum's zero value while AddMe checks
    ''' the project button.
    ''' </summary>
    Dim _units As UnitEnumerations.DisplayUnitType
    ''' <summary>
    ''' Must equal the string the Units setter passes to OnPropertyChanged.
    ''' </summary>
    Public Const PI_UNITS As String = "Units"
    ''' <summary>
    ''' Stores the chosen unit system. The unit buttons are a view of it that ToggleUnits refreshes.
    ''' </summary>
    Public Property Units() As UnitEnumerations.DisplayUnitType
        Get
            Return _units
        End Get
        Set(value As UnitEnumerations.DisplayUnitType)
            ' An unchanged value skips both the notification and the check-mark update. For
            ' example, Units = Metric while already Metric does nothing.
            If _units <> value Then
                _units = value
                ' Notifies before ToggleUnits runs, so a subscriber that reads the unit buttons in
                ' its handler still sees the old check marks.
                OnPropertyChanged("Units")
                ToggleUnits(_units)
            End If
        End Set
    End Property

#End Region

    Public Sub New()
        MyBase.New()

        ' Builds and wires every sub-item before the constructor returns, so the property setters
        ' above can use the buttons from then on.
        AddMe()
    End Sub

    ''' <summary>
    ''' Creates every sub-item, sets its starting state and then adds them in menu order. It ends by
    ''' turning on the super tooltip, which needs the SuperTooltip component it creates just before.
    ''' </summary>
    Private Sub AddMe()
        ' The three labels are styled identically, so a style change has to be made to all three.
        Me.lbl_chart_units_label = New DevComponents.DotNetBar.LabelItem
        Me.lbl_chart_units_label.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.lbl_chart_units_label.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.lbl_chart_units_label.BorderType = DevComponents.DotNetBar.eBorderType.Etched
        Me.lbl_chart_units_label.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.lbl_chart_units_label.Name = "lbl_chart_units_label"
        Me.lbl_chart_units_label.PaddingBottom = 1
        Me.lbl_chart_units_label.PaddingLeft = 10
        Me.lbl_chart_units_label.PaddingTop = 1
        Me.lbl_chart_units_label.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.lbl_chart_units_label.Text = My.Resources.UI_Strings.str_Units

        ' Heading for the decimals section that holds the trailing-zeros option. It stays visible
        ' whatever ShowChartOptions is.
        Me.lbl_chart_decimal_ind_rows = New DevComponents.DotNetBar.LabelItem
        Me.lbl_chart_decimal_ind_rows.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.lbl_chart_decimal_ind_rows.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.lbl_chart_decimal_ind_rows.BorderType = DevComponents.DotNetBar.eBorderType.Etched
        Me.lbl_chart_decimal_ind_rows.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.lbl_chart_decimal_ind_rows.Name = "lbl_chart_decimal_ind_rows"
        Me.lbl_chart_decimal_ind_rows.PaddingBottom = 1
        Me.lbl_chart_decimal_ind_rows.PaddingLeft = 10
        Me.lbl_chart_decimal_ind_rows.PaddingTop = 1
        Me.lbl_chart_decimal_ind_rows.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.lbl_chart_decimal_ind_rows.Text = My.Resources.UI_Strings.str_Decimals
        Me.lbl_chart_decimal_ind_rows.Visible = True

        ' Starts hidden and is shown only through ShowChartOptions.
        Me.lbl_chart_decimal_ind_cols = New DevComponents.DotNetBar.LabelItem
        Me.lbl_chart_decimal_ind_cols.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.lbl_chart_decimal_ind_cols.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.lbl_chart_decimal_ind_cols.BorderType = DevComponents.DotNetBar.eBorderType.Etched
        Me.lbl_chart_decimal_ind_cols.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.lbl_chart_decimal_ind_cols.Name = "lbl_chart_decimal_ind_cols"
        Me.lbl_chart_decimal_ind_cols.PaddingBottom = 1
        Me.lbl_chart_decimal_ind_cols.PaddingLeft = 10
        Me.lbl_chart_decimal_ind_cols.PaddingTop = 1
        Me.lbl_chart_decimal_ind_cols.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        Me.lbl_chart_decimal_ind_cols.Visible = False
        ' ChartLabel is still Nothing here, so this label has no text until ChartLabel is set.
        Me.lbl_chart_decimal_ind_cols.Text = ChartLabel

        ' The trailing-zeros option starts checked, which matches its property's DefaultValue of
        ' True.
        Me.btn_show_trailing_zeros = New DevComponents.DotNetBar.ButtonItem
        ' AutoCheckOnClick lets a click flip Checked, which raises CheckedChanged. The unit
        ' buttons turn this off, so re-clicking the selected unit cannot uncheck it.
        Me.btn_show_trailing_zeros.AutoCheckOnClick = True
        Me.btn_show_trailing_zeros.Checked = True
        Me.btn_show_trailing_zeros.Name = "btn_show_trailing_zeros"
        Me.btn_show_trailing_zeros.Text = My.Resources.UI_Strings.str_Show_Trailing_Zeros

        ' Starts checked and hidden. Its CheckedChanged and Click handlers raise MetricChanged and
        ' ChartMetricClick respectively.
        Me.btn_chart_metric = New DevComponents.DotNetBar.ButtonItem
        Me.btn_chart_metric.AutoCheckOnClick = True
        Me.btn_chart_metric.Checked = True
        Me.btn_chart_metric.Name = "btn_chart_metric"
        Me.btn_chart_metric.Text = My.Resources.UI_Strings.str_Metric2
        btn_chart_metric.Visible = False

        ' AutoCheckOnClick is left off, so this is a plain command that only raises
        ' FurtherOptionsClicked.
        Me.btn_chart_options = New DevComponents.DotNetBar.ButtonItem
        Me.btn_chart_options.BeginGroup = True
        Me.btn_chart_options.Name = "btn_chart_options"
        Me.btn_chart_options.Text = My.Resources.UI_Strings.str_Options1
        Me.btn_chart_options.Visible = False

        Me.btn_chart_options.Image = My.Resources.settings_options_16x16

        Me.btn_units_metric = New DevComponents.DotNetBar.ButtonItem
        btn_units_metric.AutoCheckOnClick = False
        btn_units_metric.Checked = False
        btn_units_metric.BeginGroup = True
        Me.btn_units_metric.Name = "btn_units_metric"
        Me.btn_units_metric.Text = My.Resources.UI_Strings.str_Metric2
        Me.btn_units_imperial = New DevComponents.DotNetBar.ButtonItem
        btn_units_imperial.AutoCheckOnClick = False
        btn_units_imperial.Checked = False
        Me.btn_units_imperial.Name = "btn_units_imperial"
        Me.btn_units_imperial.Text = My.Resources.UI_Strings.str_Imperial2
        Me.btn_units_project = New DevComponents.DotNetBar.ButtonItem
        Me.btn_units_project.AutoCheckOnClick = False

        ' Starts with project units checked. The other three unit buttons start unchecked.
        btn_units_project.Checked = True

        Me.btn_units_project.Name = "btn_units_project"
        Me.btn_units_project.Text = My.Resources.UI_Strings.str_Project
        Me.btn_units_control_specific = New DevComponents.DotNetBar.ButtonItem
        Me.btn_units_control_specific.AutoCheckOnClick = False
        Me.btn_units_control_specific.BeginGroup = True
        Me.btn_units_control_specific.Checked = False
        Me.btn_units_control_specific.Name = "btn_units_control_specific"
        Me.btn_units_control_specific.Text = My.Resources.UI_Strings.str_Custom_Units
        ' Toggles on click, and each toggle runs the handler that re-assigns
        ' PressureScaleYAxisChecked.
        Me.btn_pressure_scale_y_axis = New DevComponents.DotNetBar.ButtonItem
        Me.btn_pressure_scale_y_axis.AutoCheckOnClick = True
        Me.btn_pressure_scale_y_axis.Name = "btn_pressure_scale_y_axis"
        Me.btn_pressure_scale_y_axis.Text = My.Resources.UI_Strings.str_Pressure_Scale_Axis
        btn_pressure_scale_y_axis.Visible = False

        ' Opens the sub-item menu when the button itself is clicked, instead of requiring the
        ' drop-down arrow.
        Me.AutoExpandOnClick = True

        ' Runs through the overridden Text setter, so the visible caption comes from resources
        ' whatever the designer stored.
        Me.Text = My.Resources.UI_Strings.str_Settings

        Me.Image = My.Resources.settings_options_16x16

        Me.Name = "unitsettingsbase"

        ' This array sets the menu order. BeginGroup draws separators before the metric,
        ' custom-units and options buttons.
        Me.SubItems.AddRange(New BaseItem() {Me.lbl_chart_units_label, Me.btn_units_project, Me.btn_units_metric, Me.btn_units_imperial, Me.btn_units_control_specific, Me.lbl_chart_decimal_ind_rows, Me.btn_show_trailing_zeros, Me.lbl_chart_decimal_ind_cols, Me.btn_pressure_scale_y_axis, Me.btn_chart_metric, Me.btn_chart_options})

        ' Must be created before UseSuperTooltip is set, because that setter calls
        ' SuperTooltip.SetSuperTooltip.
        Me.SuperTooltip = New DevComponents.DotNetBar.SuperTooltip()
        ' Because _useSuperTooltip is still False, this passes the setter's guard and sets both
        ' the super tooltip and the plain Tooltip text.
        UseSuperTooltip = True

        ' Repeats the tooltip that the UseSuperTooltip setter has just installed.
        Me.SuperTooltip.SetSuperTooltip(Me, New DevComponents.DotNetBar.SuperTooltipInfo(My.Resources.UI_Strings.str_Settings, "", My.Resources.UI_Strings.str_Allow_the_user_to_change_how_the, My.Resources.settings_options_40x40, Nothing, DevComponents.DotNetBar.eTooltipColor.Yellow))
    End Sub

#Region " Event Handlers "


    ''' <summary>
    ''' Every forwarded event passes this item as sender in place of the inner button, so
    ''' subscribers cannot tell which sub-item fired.
    ''' </summary>
    Private Sub btn_show_trailing_zeros_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_show_trailing_zeros.CheckedChanged
        RaiseEvent ShowTrailingZerosCheckedChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Follows the check mark, so this also fires when MetricChecked is assigned. ChartMetricClick
    ''' comes from Click instead.
    ''' </summary>
    Private Sub btn_chart_metric_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_chart_metric.CheckedChanged
        ' Also fires during construction if a handler is attached before AddMe, which cannot
        ' happen because AddMe runs in the constructor.
        RaiseEvent MetricChanged(Me, e)
    End Sub

    Private Sub btn_chart_metric_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_chart_metric.Click
        ' Raised for every click. By this point AutoCheckOnClick has already flipped the check
        ' mark.
        RaiseEvent ChartMetricClick(Me, e)
    End Sub

    Private Sub btn_chart_options_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_chart_options.Click
        ' Raised only on click, and only while ShowChartOptions keeps the button visible.
        RaiseEvent FurtherOptionsClicked(Me, e)
    End Sub

    Private Sub btn_units_project_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_units_project.Click
        ' Re-clicking the current unit system does nothing and raises no event. In each unit
        ' handler, Units is set first, so PropertyChanged("Units") fires before the check marks
        ' move and before the click event.
        If Units <> UnitEnumerations.DisplayUnitType.Project Then
            ' The setter raises PropertyChanged("Units") and refreshes the check marks before the
            ' following lines run.
            Units = UnitEnumerations.DisplayUnitType.Project

            ToggleUnits(UnitEnumerations.DisplayUnitType.Project)
            ' Passes only the event args, since the unit-click delegates take no sender.
            RaiseEvent ProjectUnitsClick(e)
        End If
    End Sub

    ''' <summary>
    ''' Exactly one unit button ends up checked when v is one of the four handled values. Any other
    ''' value leaves all four unchecked.
    ''' </summary>
    Private Sub ToggleUnits(v As UnitEnumerations.DisplayUnitType)
        ' For example, v = Imperial sets metric False, imperial True, project False and custom
        ' False. Each line compares v against its own unit independently.
        Me.btn_units_metric.Checked = If(v = UnitEnumerations.DisplayUnitType.Metric, True, False)
        Me.btn_units_imperial.Checked = If(v = UnitEnumerations.DisplayUnitType.Imperial, True, False)
        Me.btn_units_project.Checked = If(v = UnitEnumerations.DisplayUnitType.Project, True, False)
        ' This also drives the value ShowUnitSelectors reads, so it changes whenever Units does.
        Me.btn_units_control_specific.Checked = If(v = UnitEnumerations.DisplayUnitType.ControlSpecific, True, False)
    End Sub

    ''' <summary>
    ''' Fires for user toggles and for assignments from code that change the check mark.
    ''' </summary>
    Private Sub btn_pressure_scale_y_axis_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_pressure_scale_y_axis.CheckedChanged
        ' Routes user toggles through the property, so
        ' PropertyChanged("PressureScaleYAxisChecked") is raised before PressureScaleChanged.
        PressureScaleYAxisChecked = Me.btn_pressure_scale_y_axis.Checked()

        ' Raised after PropertyChanged, so subscribers that read PressureScaleYAxisChecked here
        ' see the new value.
        RaiseEvent PressureScaleChanged(Me, e)
    End Sub

    ''' <summary>
    ''' Same pattern as the project handler. Because AutoCheckOnClick is off, the check marks move
    ''' only through ToggleUnits.
    ''' </summary>
    Private Sub btn_units_metric_Click(sender As Object, e As EventArgs) Handles btn_units_metric.Click
        If Units <> UnitEnumerations.DisplayUnitType.Metric Then
            Units = UnitEnumerations.DisplayUnitType.Metric
            ToggleUnits(UnitEnumerations.DisplayUnitType.Metric)

            ' Not raised when Metric was already selected, so repeated clicks produce no event.
            RaiseEvent MetricUnitsClick(e)
        End If
    End Sub

    ''' <summary>
    ''' Same guard-then-set order as the other unit handlers.
    ''' </summary>
    Private Sub btn_units_imperial_Click(sender As Object, e As EventArgs) Handles btn_units_imperial.Click
        If Units <> UnitEnumerations.DisplayUnitType.Imperial Then
            Units = UnitEnumerations.DisplayUnitType.Imperial
            ToggleUnits(UnitEnumerations.DisplayUnitType.Imperial)

            RaiseEvent ImperialUnitsClick(e)
        End If
    End Sub

    ''' <summary>
    ''' Selecting custom units also makes ShowUnitSelectors read True, since both share this
    ''' button's check mark.
    ''' </summary>
    Private Sub btn_units_control_specific_Click(sender As Object, e As EventArgs) Handles btn_units_control_specific.Click
        If Units <> UnitEnumerations.DisplayUnitType.ControlSpecific Then
            Units = UnitEnumerations.DisplayUnitType.ControlSpecific
            ToggleUnits(UnitEnumerations.DisplayUnitType.ControlSpecific)

            ' Subscribers see ShowUnitSelectors already True when this event arrives.
            RaiseEvent ControlSpecificUnitsClick(e)
        End If
    End Sub

#End Region


End Class
