''' <summary>
''' Builds an options page for one axis of a grid, binding WinForms controls two-way to an axis
''' settings object inside a tree-based options dialog. The public constructor builds the X axis
''' page and nests a second instance for the Y axis under its tree node, each with its own settings
''' object and caption. Most controls write to the settings through data bindings, while text
''' alignment goes through a combo box handler. A PropertyChanged subscription, added in the
''' constructor and removed in OnDisposeControl, keeps the combo box and the step-size warning in
''' step with the settings.
''' </summary>
Public Class AxisDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection

    Private _my_settings As GridDisplaySettings
    Private _sis As AxisDisplaySettings

    ''' <summary>
    ''' The grid's page: its X axis, with the Y axis's page under it.
    ''' </summary>
    Public Sub New(global_settings As GlobalSettings, grid_settings As GridDisplaySettings)
        ' Chaining to the private constructor first gives node_axis its X caption before the Y
        ' page is attached beneath it.
        Me.New(global_settings, grid_settings, grid_settings.XAxisDisplaySettings, My.Resources.UI_Strings.str_Axis)
        ' The Y page is a separate instance with the grid's Y settings and its own caption, and
        ' GetHelpId later tells the two pages apart only by that caption.
        AddSubSection(node_axis, New AxisDisplaySettingsSection(global_settings, grid_settings, grid_settings.YAxisDisplaySettings, My.Resources.UI_Strings.str_Axis1))
    End Sub

    ''' <summary>The page of one axis of the grid, under the caption given.</summary>
    Private Sub New(global_settings As GlobalSettings, grid_settings As GridDisplaySettings, axis_settings As AxisDisplaySettings, caption As String)
        ' InitializeComponent must run before the lines below touch node_axis, tab_axis or any
        ' bound control.
        MyBase.New(global_settings, axis_settings)
        InitializeComponent()
        _my_settings = grid_settings
        _sis = axis_settings
        node_axis.Text = caption
        ' The tag ties the tree node to the tab it shows.
        node_axis.Tag = tab_axis
        InitGUIbindings()
        InitializeComboboxes()
        ' Bindings and the combo box are set up before subscribing, and UpdateAxisTicksize then
        ' runs once so the warning matches the starting values instead of waiting for the first
        ' change.
        AddHandler CType(_settings, System.ComponentModel.INotifyPropertyChanged).PropertyChanged, AddressOf OnPropertyChanged
        UpdateAxisTicksize()
    End Sub

    Private Sub InitializeComboboxes()
        ' The change handler is attached only after Initialize, so selecting the starting
        ' alignment here does not write back to the settings.
        Me.cbo_text_alignment.Initialize(GetType(GDIHelper.TextAlignmentOptions), _sis.TextAlignment, 0)

        AddHandler cbo_text_alignment.SelectedIndexChanged, AddressOf TextAlignmentSelected
    End Sub

    ''' <summary>
    ''' Each control's bindings are cleared before new ones are added, so calling this again rebinds
    ''' instead of stacking duplicates; with no settings object the controls stay unbound.
    ''' OnPropertyChanged update mode pushes each edit into the settings at once.
    ''' </summary>
    Private Sub InitGUIbindings()
        'minor stepsize
        lcwu_minor_step.DataBindings.Clear()
        If _settings IsNot Nothing Then lcwu_minor_step.DataBindings.Add(New Binding("BaseValue", _settings, "StepSize", True, DataSourceUpdateMode.OnPropertyChanged))
        ' The negated binding enables the step inputs only while automatic step size is off.
        If _settings IsNot Nothing Then lcwu_minor_step.DataBindings.Add(New UUBase.Common.Databinding.NegateBinding("Enabled", _settings, "AutomaticStepSize"))

        'MajorStepsize with unit
        lcwu_major_step.DataBindings.Clear()
        If _settings IsNot Nothing Then lcwu_major_step.DataBindings.Add(New Binding("BaseValue", _settings, "MajorStep", True, DataSourceUpdateMode.OnPropertyChanged))
        If _settings IsNot Nothing Then lcwu_major_step.DataBindings.Add(New UUBase.Common.Databinding.NegateBinding("Enabled", _settings, "AutomaticStepSize"))

        'automatic stepsize
        check_automatic_step_size.DataBindings.Clear()
        If _settings IsNot Nothing Then check_automatic_step_size.DataBindings.Add(New Binding("Checked", _settings, "AutomaticStepSize", True, DataSourceUpdateMode.OnPropertyChanged))

        'major line style
        lspb_major.DataBindings.Clear()
        If _settings IsNot Nothing Then lspb_major.DataBindings.Add(New Binding("SelectedLineStyle", _settings, "MajorLineStyle", True, DataSourceUpdateMode.OnPropertyChanged))
        'minor line style
        lspb_minor.DataBindings.Clear()
        If _settings IsNot Nothing Then lspb_minor.DataBindings.Add(New Binding("SelectedLineStyle", _settings, "MinorLineStyle", True, DataSourceUpdateMode.OnPropertyChanged))

        'show major grid
        chk_show_major.DataBindings.Clear()
        If _settings IsNot Nothing Then chk_show_major.DataBindings.Add(New Binding("Checked", _settings, "ShowMajorGridLines", True, DataSourceUpdateMode.OnPropertyChanged))

        'show axis
        chk_axis_visible.DataBindings.Clear()
        If _settings IsNot Nothing Then chk_axis_visible.DataBindings.Add(New Binding("Checked", _settings, "ShowAxis", True, DataSourceUpdateMode.OnPropertyChanged))

        'show minor axis
        chck_show_minor.DataBindings.Clear()
        If _settings IsNot Nothing Then chck_show_minor.DataBindings.Add(New Binding("Checked", _settings, "ShowMinorGridLines", True, DataSourceUpdateMode.OnPropertyChanged))

        'show labels
        chck_show_labels.DataBindings.Clear()
        If _settings IsNot Nothing Then chck_show_labels.DataBindings.Add(New Binding("Checked", _settings, "ShowGridLabels", True, DataSourceUpdateMode.OnPropertyChanged))

        'prefix
        txtbx_axis_prefix.DataBindings.Clear()
        If _settings IsNot Nothing Then txtbx_axis_prefix.DataBindings.Add(New Binding("Text", _settings, "LabelPrefix", True, DataSourceUpdateMode.OnPropertyChanged))

        'suffix
        txtbx_axis_suffix.DataBindings.Clear()
        If _settings IsNot Nothing Then txtbx_axis_suffix.DataBindings.Add(New Binding("Text", _settings, "LabelSuffix", True, DataSourceUpdateMode.OnPropertyChanged))

        'text style
        ts_axis_labels.DataBindings.Clear()
        If _settings IsNot Nothing Then ts_axis_labels.DataBindings.Add(New Binding("SelectedTextStyle", _settings, "LabelTextStyle", True, DataSourceUpdateMode.OnPropertyChanged))

        'rounding
        ud_label_rounding.DataBindings.Clear()
        If _settings IsNot Nothing Then ud_label_rounding.DataBindings.Add(New Binding("Value", _settings, "LabelRounding", True, DataSourceUpdateMode.OnPropertyChanged))
        ' The rounding input is enabled only while ApplyRounding is True.
        If _settings IsNot Nothing Then ud_label_rounding.DataBindings.Add(New Binding("Enabled", _settings, "ApplyRounding", True, DataSourceUpdateMode.OnPropertyChanged))

        'auto rounding
        chck_label_auto_rounding.DataBindings.Clear()
        ' The check box shows the inverse of ApplyRounding, while the rounding input above is
        ' enabled when the property is True.
        If _settings IsNot Nothing Then chck_label_auto_rounding.DataBindings.Add(New UUBase.Common.Databinding.NegateBinding("Checked", _settings, "ApplyRounding"))

        'text offset
        ii_text_offset.DataBindings.Clear()
        If _settings IsNot Nothing Then ii_text_offset.DataBindings.Add(New Binding("Value", _settings, "TextOffsetFromLine", True, DataSourceUpdateMode.OnPropertyChanged))
        'text offset along line
        ii_text_offset_along_line.DataBindings.Clear()
        If _settings IsNot Nothing Then ii_text_offset_along_line.DataBindings.Add(New Binding("Value", _settings, "TextOffsetAlongLine", True, DataSourceUpdateMode.OnPropertyChanged))

    End Sub

    Public Overrides Function GetRootNode() As DevComponents.AdvTree.Node
        Return node_axis
    End Function

    ''' <summary>
    ''' The help topic follows the node caption: str_Axis gives the X topic, str_Axis1 the Y topic,
    ''' and any other caption the Z topic.
    ''' </summary>
    Public Overrides Function GetHelpId() As TopicIds.HelpTopicIds
        Dim result As TopicIds.HelpTopicIds
        If My.Resources.UI_Strings.str_Axis.Equals(node_axis.Text) Then
            result = TopicIds.HelpTopicIds.IDH_TOPIC_X_AXIS_1
        Else
            If My.Resources.UI_Strings.str_Axis1.Equals(node_axis.Text) Then
                result = TopicIds.HelpTopicIds.IDH_TOPIC_Y_AXIS_1
            Else
                result = TopicIds.HelpTopicIds.IDH_TOPIC_Z_AXIS_1
            End If
        End If

        Return result
    End Function


    ''' <summary>
    ''' This page contributes a single tab and, below, its single matching panel.
    ''' </summary>
    Protected Overrides Function GetSuperTabs() As DevComponents.DotNetBar.SuperTabItem()
        Return New DevComponents.DotNetBar.SuperTabItem() {tab_axis}
    End Function

    Protected Overrides Function GetSuperTabPanels() As DevComponents.DotNetBar.SuperTabControlPanel()
        Return New DevComponents.DotNetBar.SuperTabControlPanel() {Me.SuperTabControlPanel_Axis}
    End Function

    Public Overrides Sub OnDisposeControl()
        MyBase.OnDisposeControl()
        ' Removing the handler stops the settings object from calling back into this section after
        ' its controls are disposed.
        If _settings IsNot Nothing Then RemoveHandler CType(_settings, System.ComponentModel.INotifyPropertyChanged).PropertyChanged, AddressOf OnPropertyChanged
    End Sub

    Private Sub TextAlignmentSelected(sender As Object, e As EventArgs)
        ' Casting SelectedIndex to the enum relies on the combo box items being in the enum's
        ' value order, so index 2 becomes the member whose value is 2.
        CType(_settings, AxisDisplaySettings).TextAlignment = CType(cbo_text_alignment.SelectedIndex, GDIHelper.TextAlignmentOptions)
    End Sub

    Private Sub OnPropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        ' The warning is recomputed on every property change, not only step changes; only
        ' TextAlignment is pushed back by hand, since the other controls follow their bindings.
        UpdateAxisTicksize()
        Select Case e.PropertyName
            Case NameOf(AxisDisplaySettings.TextAlignment)
                Me.cbo_text_alignment.SelectedEnumValue = CType(_settings, AxisDisplaySettings).TextAlignment
        End Select
    End Sub

    Private Sub UpdateAxisTicksize()
        If _settings IsNot Nothing Then
            With CType(_settings, AxisDisplaySettings)
                ' The warning shows only with manual step sizes when MajorStep is not a whole
                ' multiple of StepSize within 0.00001: MajorStep 10 and StepSize 4 give 2.5, off
                ' by 0.5, so it shows; StepSize 2.5 gives exactly 4, so it hides.
                pb_warning_axis.Visible = Not check_automatic_step_size.Checked AndAlso Not Math.Abs((.MajorStep / .StepSize) - Math.Round(.MajorStep / .StepSize)) < 0.00001
                ' The tooltip text is rebuilt from the control values on each call, even while the
                ' warning icon is hidden.
                Dim warning_text As String = String.Format(My.Resources.UI_Strings.str_Major_step_size_is_not_multiple_of_the, lcwu_minor_step.Value, lcwu_major_step.Value, lcwu_major_step.Unit)

                SuperTooltip1.SetSuperTooltip(pb_warning_axis, New DevComponents.DotNetBar.SuperTooltipInfo("", "", warning_text, My.Resources.info_32x32, Nothing, DevComponents.DotNetBar.eTooltipColor.Lemon))
            End With

        End If
    End Sub

    Private Sub SuperTabControlPanel_Axis_Click(sender As Object, e As EventArgs) Handles SuperTabControlPanel_Axis.Click

    End Sub

End Class
