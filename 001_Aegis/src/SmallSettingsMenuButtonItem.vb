' Adds a DotNetBar settings button whose drop-down holds section labels and checkable option
' buttons. It exposes each option's checked state as a property and re-raises the buttons' click
' and check changes as its own events for the container. The checked-state setters also raise
' PropertyChanged, using the PI_ constants as property names. The pressure-scale button's
' visibility depends on two shared flags, m_showChartOptions and m_showPressureScale. The sub-item
' fields stay Nothing until InitializeComponent creates them, so the setters that touch sub-items
' need it to have run first.
Option Explicit On
Option Strict On

Imports DevComponents.DotNetBar

Public Class SmallSettingsMenuButtonItem
    Inherits ButtonItem
    Implements System.ComponentModel.INotifyPropertyChanged
#Region "INotifyPropertyChanged Members"

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Copies the event's hidden backing delegate into a local before testing it. A handler removed
    ''' between the test and the call then cannot cause a call on Nothing. With no subscribers it
    ''' simply returns.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        Dim handlers As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
        If handlers Is Nothing Then Return
        handlers(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub

#End Region
    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to whatever button instance
    ''' InitializeComponent assigns to these fields.
    ''' </summary>
    Private WithEvents btn_data_unit_selectors As ButtonItem
    Private WithEvents btn_show_trailing_zeros As ButtonItem
    Private WithEvents btn_pressure_scale_y_axis As ButtonItem
    Private WithEvents btn_metric As ButtonItem
    Private WithEvents btn_chart_options As ButtonItem
    Private WithEvents SuperTooltip As SuperTooltip
    Private lbl_decimals As Global.DevComponents.DotNetBar.LabelItem
    Private lbl_chart As Global.DevComponents.DotNetBar.LabelItem
    ''' <summary>
    ''' DefaultValue attributes only steer designer serialization and reset, so this field starts as
    ''' Nothing, not "Chart".
    ''' </summary>
    Private m_chartLabel As System.String
    Private m_showChartOptions As System.Boolean
    Private m_showPressureScale As System.Boolean
    Public Const PI_SHOW_PRESSURE_SCALE As String = "ShowPressureScale"
    Private m_useSuperTooltip As System.Boolean

    <System.ComponentModel.DefaultValue("Settings")>
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal value As String)
            ' Shared String.Equals accepts Nothing on either side, and skipping equal values keeps
            ' the base class's change handling from running needlessly.
            If Not String.Equals(MyBase.Text, value) Then
                MyBase.Text = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Overloads redeclares the base Image only to hide it from designer serialization, since
    ''' InitializeComponent sets it from resources.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overloads Property Image() As System.Drawing.Image
        Get
            Return MyBase.Image
        End Get
        Set(ByVal value As System.Drawing.Image)
            MyBase.Image = value
        End Set
    End Property

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Overrides Property Tooltip() As String
        Get
            Return MyBase.Tooltip
        End Get
        Set(ByVal value As String)
            MyBase.Tooltip = value
        End Set
    End Property

    <System.ComponentModel.DefaultValue("Chart")>
    Public Property ChartLabel As System.String
        Get
            Return m_chartLabel
        End Get
        Set(value As System.String)
            ' VB string = treats Nothing and "" as equal, so setting "" while the field is Nothing
            ' returns here without touching lbl_chart.
            If m_chartLabel = value Then Return

            m_chartLabel = value
            lbl_chart.Text = m_chartLabel
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False)>
    Public Property ShowChartOptions As System.Boolean
        Get
            Return m_showChartOptions
        End Get
        Set(value As Boolean)
            If m_showChartOptions = value Then Return

            m_showChartOptions = value

            ' Shows or hides all seven sub-items together, the same set added to SubItems, so the
            ' whole chart and decimals section appears as one unit.
            lbl_decimals.Visible = m_showChartOptions
            btn_data_unit_selectors.Visible = m_showChartOptions
            btn_show_trailing_zeros.Visible = m_showChartOptions
            lbl_chart.Visible = m_showChartOptions
            ' The pressure button needs both flags: ShowChartOptions True with ShowPressureScale
            ' False hides it; both True shows it.
            btn_pressure_scale_y_axis.Visible = If(m_showChartOptions, m_showPressureScale, False)
            btn_metric.Visible = m_showChartOptions
            btn_chart_options.Visible = m_showChartOptions
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False)>
    Public Property ShowPressureScale As System.Boolean
        Get
            Return m_showPressureScale
        End Get
        Set(value As System.Boolean)
            If m_showPressureScale = value Then Return
            m_showPressureScale = value
            ' Uses the same formula as ShowChartOptions, so the two flags can be set in either
            ' order with the same result.
            btn_pressure_scale_y_axis.Visible = If(m_showChartOptions, m_showPressureScale, False)
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True)>
    Public Property UseSuperTooltip As System.Boolean
        Get
            Return m_useSuperTooltip
        End Get
        Set(value As System.Boolean)
            If m_useSuperTooltip = value Then Return

            m_useSuperTooltip = value

            ' Either attaches the rich tooltip (title, body text, 40x40 image, gray) or detaches
            ' it; the plain Tooltip text below is set in both cases.
            If m_useSuperTooltip Then
                SuperTooltip.SetSuperTooltip(Me, New SuperTooltipInfo(My.Resources.UI_Strings.str_Settings, "", My.Resources.UI_Strings.str_Allow_the_user_to_change_how_the, My.Resources.settings_options_40x40, Nothing, eTooltipColor.Gray))
            Else
                SuperTooltip.SetSuperTooltip(Me, Nothing)
            End If

            Tooltip = My.Resources.UI_Strings.str_Allow_the_user_to_change_how_the
        End Set
    End Property

    ''' <summary>
    ''' Each value equals the name of the property that raises it, so bindings keyed on property
    ''' names see the right notification.
    ''' </summary>
    Public Const PI_SHOW_TRAILING_ZEROS As String = "ShowTrailingZeroesChecked"
    Public Const PI_SHOW_UNIT_SELECTORS As String = "ShowUnitSelectorsChecked"
    Public Const PI_PRESSURE_SCALE_Y_AXIS As String = "PressureScaleYAxisChecked"
    Public Const PI_METRIC As String = "MetricChecked"

    <System.ComponentModel.DefaultValue(True)>
    Public Property ShowTrailingZeroesChecked As Boolean
        Get
            ' There is no backing field; the state lives in the button's Checked flag, so user
            ' clicks and code assignments read back the same value.
            Return btn_show_trailing_zeros.Checked
        End Get
        Set(value As Boolean)
            btn_show_trailing_zeros.Checked = value
            ' Raised on every assignment, even when the value is unchanged.
            OnPropertyChanged(PI_SHOW_TRAILING_ZEROS)
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True)>
    Public Property ShowUnitSelectorsChecked As Boolean
        Get
            Return btn_data_unit_selectors.Checked
        End Get
        Set(value As Boolean)
            btn_data_unit_selectors.Checked = value
            OnPropertyChanged(PI_SHOW_UNIT_SELECTORS)
        End Set
    End Property

    <System.ComponentModel.DefaultValue(False)>
    Public Property PressureScaleYAxisChecked As Boolean
        Get
            Return btn_pressure_scale_y_axis.Checked
        End Get
        Set(value As Boolean)
            btn_pressure_scale_y_axis.Checked = value
            OnPropertyChanged(PI_PRESSURE_SCALE_Y_AXIS)
        End Set
    End Property

    <System.ComponentModel.DefaultValue(True)>
    Public Property MetricChecked As Boolean
        Get
            Return btn_metric.Checked
        End Get
        Set(value As Boolean)
            btn_metric.Checked = value
            OnPropertyChanged(PI_METRIC)
        End Set
    End Property

#Region "Events - Occur on Menu Click"

    ' Events used to notify the container of the parent form about the clicks.
    Public Event ShowUnitSelectorsCheckedChanged As ShowUnitSelectorsCheckedChangedEventHandler
    ''' <summary>
    ''' Each event passes Me as sender, so subscribers see this menu item rather than the inner
    ''' button.
    ''' </summary>
    Public Event ShowTrailingZerosCheckedChanged As ShowTrailingZerosCheckedChangedEventHandler
    Public Event MetricChanged As MetricChangedEventHandler
    Public Event MetricClick As MetricClickEventHandler
    Public Event PressureScaleChanged As PressureScaleChangedEventHandler
    Public Event FurtherOptionsClicked As FurtherOptionsClickedEventHandler

    ' Delegates specifying the signatures of the events.
    Public Delegate Sub ShowUnitSelectorsCheckedChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub ShowTrailingZerosCheckedChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub MetricChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub MetricClickEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub PressureScaleChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub FurtherOptionsClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)

    ' Intercept the click event and raise the new events to the parent form of the container.

    Private Sub btn_data_unit_selectors_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles btn_data_unit_selectors.CheckedChanged
        RaiseEvent ShowUnitSelectorsCheckedChanged(Me, e)
    End Sub

    Private Sub btn_show_trailing_zeros_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_show_trailing_zeros.CheckedChanged
        RaiseEvent ShowTrailingZerosCheckedChanged(Me, e)
    End Sub

    Private Sub btn_metric_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_metric.CheckedChanged
        ' Raise the event in the parent form.
        RaiseEvent MetricChanged(Me, e)
    End Sub

    ''' <summary>
    ''' AutoCheckOnClick makes a click also toggle the button, so one user click can raise both
    ''' MetricClick and MetricChanged.
    ''' </summary>
    Private Sub btn_metric_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_metric.Click
        ' Raise the event in the parent form.
        RaiseEvent MetricClick(Me, e)
    End Sub

    ''' <summary>
    ''' Writing the button's current state back through PressureScaleYAxisChecked makes this option
    ''' the only one whose user toggle also raises PropertyChanged before its own event. The other
    ''' handlers only forward their events.
    ''' </summary>
    Private Sub btn_elastoplastic_scale_y_axis_CheckedChanged(sender As Object, e As EventArgs) Handles btn_pressure_scale_y_axis.CheckedChanged
        PressureScaleYAxisChecked = btn_pressure_scale_y_axis.Checked
        RaiseEvent PressureScaleChanged(Me, e)
    End Sub

    Private Sub btn_chart_options_Click(sender As Object, e As EventArgs) Handles btn_chart_options.Click
        RaiseEvent FurtherOptionsClicked(Me, e)
    End Sub

#End Region

    Private Sub InitializeComponent()
        '
        'lbl_decimals
        '
        lbl_decimals = New Global.DevComponents.DotNetBar.LabelItem()
        lbl_decimals.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        lbl_decimals.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        lbl_decimals.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        lbl_decimals.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        lbl_decimals.Name = "LabelChartOptions"
        lbl_decimals.PaddingBottom = 1
        lbl_decimals.PaddingLeft = 10
        lbl_decimals.PaddingTop = 1
        lbl_decimals.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        lbl_decimals.Text = My.Resources.UI_Strings.str_Decimals
        lbl_decimals.Visible = False
        '
        'lbl_chart
        '
        lbl_chart = New Global.DevComponents.DotNetBar.LabelItem()
        lbl_chart.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        lbl_chart.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        lbl_chart.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        lbl_chart.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        lbl_chart.Name = "Label"
        lbl_chart.PaddingBottom = 1
        lbl_chart.PaddingLeft = 10
        lbl_chart.PaddingTop = 1
        lbl_chart.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        lbl_chart.Visible = False
        lbl_chart.Text = ChartLabel
        '
        'btn_data_unit_selectors
        '
        btn_data_unit_selectors = New Global.DevComponents.DotNetBar.ButtonItem()
        btn_data_unit_selectors.AutoCheckOnClick = True
        btn_data_unit_selectors.Name = "btn_unit_selectors"
        btn_data_unit_selectors.Text = My.Resources.UI_Strings.str_Display_Unit_Selectors
        '
        'btn_show_trailing_zeros
        '
        btn_show_trailing_zeros = New Global.DevComponents.DotNetBar.ButtonItem()
        btn_show_trailing_zeros.AutoCheckOnClick = True
        btn_show_trailing_zeros.Checked = True
        btn_show_trailing_zeros.Name = "btn_show_trailing_zeros"
        btn_show_trailing_zeros.Text = My.Resources.UI_Strings.str_Show_Trailing_Zeros
        '
        'btn_pressure_scale_y_axis
        '
        btn_pressure_scale_y_axis = New Global.DevComponents.DotNetBar.ButtonItem()
        btn_pressure_scale_y_axis.AutoCheckOnClick = True
        btn_pressure_scale_y_axis.Name = "btn_elastoplastic_scale_y_axis"
        btn_pressure_scale_y_axis.Text = My.Resources.UI_Strings.str_Pressure_Scale_Axis
        btn_pressure_scale_y_axis.Visible = False
        '
        'btn_metric
        '
        btn_metric = New Global.DevComponents.DotNetBar.ButtonItem()
        btn_metric.AutoCheckOnClick = True
        btn_metric.Checked = True
        btn_metric.Name = "btn_metric"
        btn_metric.Text = My.Resources.UI_Strings.str_Metric2
        btn_metric.Visible = False
        '
        'btn_chart_options
        '
        btn_chart_options = New Global.DevComponents.DotNetBar.ButtonItem()
        btn_chart_options.BeginGroup = True
        btn_chart_options.Name = "btn_chart_options"
        btn_chart_options.Text = My.Resources.UI_Strings.str_Options1
        btn_chart_options.Visible = False
        btn_chart_options.Image = My.Resources.settings_options_16x16
        '
        'SmallSettingsMenuButtonItem
        '
        AutoExpandOnClick = True
        Text = My.Resources.UI_Strings.str_Settings
        Image = My.Resources.settings_options_16x16
        Name = "btn_settings_item"
        SubItems.AddRange(New BaseItem() {lbl_decimals, btn_data_unit_selectors, btn_show_trailing_zeros, lbl_chart, btn_pressure_scale_y_axis, btn_metric, btn_chart_options})
        SuperTooltip = New SuperTooltip
        SuperTooltip.SetSuperTooltip(Me, New SuperTooltipInfo(My.Resources.UI_Strings.str_Settings, "", My.Resources.UI_Strings.str_Allow_the_user_to_change_how_the, My.Resources.settings_options_40x40, Nothing, eTooltipColor.Gray))
    End Sub

End Class
