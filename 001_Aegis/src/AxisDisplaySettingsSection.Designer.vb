<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AxisDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Komponenten-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Komponenten-Designer erforderlich.
    'Das Bearbeiten ist mit dem Komponenten-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AxisDisplaySettingsSection))
        Dim SuperTabColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim LineStyle1 As New UUBase.Common.ObjectStyles.LineStyle2
        Dim LineStyle2 As New UUBase.Common.ObjectStyles.LineStyle2
        Dim LengthConverter1 As UUBase.Common.Math.Units.LengthConverter = New UUBase.Common.Math.Units.LengthConverter()
        Dim TextStyle1 As New UUBase.Common.ObjectStyles.TextStyle
        Dim LengthConverter2 As UUBase.Common.Math.Units.LengthConverter = New UUBase.Common.Math.Units.LengthConverter()
        Me.tab_axis = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_Axis = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.ii_text_offset_along_line = New DevComponents.Editors.IntegerInput()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.check_automatic_step_size = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_axis_visible = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.label_axis_panel_title = New DevComponents.DotNetBar.LabelX()
        Me.cbo_text_alignment = New CalteNor.EnumerationComboBox()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.chck_show_labels = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.lspb_minor = New CalteNor.CustomLineStylePickerButton()
        Me.ii_text_offset = New DevComponents.Editors.IntegerInput()
        Me.txtbx_axis_prefix = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.pb_warning_axis = New System.Windows.Forms.PictureBox()
        Me.lspb_major = New CalteNor.CustomLineStylePickerButton()
        Me.txtbx_axis_suffix = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lcwu_minor_step = New CalteNor.LengthControlWithUnit()
        Me.chck_show_minor = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chck_label_auto_rounding = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ts_axis_labels = New CalteNor.CustomTextStylePickerButton()
        Me.lcwu_major_step = New CalteNor.LengthControlWithUnit()
        Me.ud_label_rounding = New DevComponents.Editors.DoubleInput()
        Me.lbl_text_alignment = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX29 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.chk_show_major = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.node_axis = New DevComponents.AdvTree.Node()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_Axis.SuspendLayout()
        CType(Me.ii_text_offset_along_line, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ii_text_offset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pb_warning_axis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcwu_minor_step, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lcwu_major_step, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ud_label_rounding, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabs
        '
        Me.tabs.ControlBox.Category = resources.GetString("tabs.ControlBox.Category")
        Me.tabs.ControlBox.CloseBox.Category = resources.GetString("tabs.ControlBox.CloseBox.Category")
        Me.tabs.ControlBox.CloseBox.Description = resources.GetString("tabs.ControlBox.CloseBox.Description")
        Me.tabs.ControlBox.CloseBox.Name = ""
        Me.tabs.ControlBox.Description = resources.GetString("tabs.ControlBox.Description")
        Me.tabs.ControlBox.MenuBox.Category = resources.GetString("tabs.ControlBox.MenuBox.Category")
        Me.tabs.ControlBox.MenuBox.Description = resources.GetString("tabs.ControlBox.MenuBox.Description")
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_Axis)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_axis})
        '
        'tree
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_axis})
        '
        'tab_axis
        '
        Me.tab_axis.AttachedControl = Me.SuperTabControlPanel_Axis
        Me.tab_axis.GlobalItem = False
        Me.tab_axis.Name = "tab_axis"
        resources.ApplyResources(Me.tab_axis, "tab_axis")
        '
        'SuperTabControlPanel_Axis
        '
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.ii_text_offset_along_line)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.LabelX2)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.check_automatic_step_size)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.chk_axis_visible)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.label_axis_panel_title)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.cbo_text_alignment)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.LabelX3)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.chck_show_labels)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.lspb_minor)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.ii_text_offset)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.txtbx_axis_prefix)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.pb_warning_axis)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.lspb_major)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.txtbx_axis_suffix)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.lcwu_minor_step)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.chck_show_minor)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.chck_label_auto_rounding)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.ts_axis_labels)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.lcwu_major_step)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.ud_label_rounding)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.lbl_text_alignment)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.LabelX6)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.LabelX13)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.LabelX1)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.LabelX5)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.LabelX7)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.LabelX29)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.LabelX8)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.LabelX11)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.LabelX12)
        Me.SuperTabControlPanel_Axis.Controls.Add(Me.chk_show_major)
        resources.ApplyResources(Me.SuperTabControlPanel_Axis, "SuperTabControlPanel_Axis")
        Me.SuperTabControlPanel_Axis.Name = "SuperTabControlPanel_Axis"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabColorTable1.Default = SuperTabItemColorTable1
        Me.SuperTabControlPanel_Axis.PanelColor = SuperTabColorTable1
        Me.SuperTabControlPanel_Axis.TabItem = Me.tab_axis
        '
        'ii_text_offset_along_line
        '
        Me.ii_text_offset_along_line.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ii_text_offset_along_line.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ii_text_offset_along_line.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        resources.ApplyResources(Me.ii_text_offset_along_line, "ii_text_offset_along_line")
        Me.ii_text_offset_along_line.Name = "ii_text_offset_along_line"
        Me.ii_text_offset_along_line.ShowUpDown = True
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'check_automatic_step_size
        '
        Me.check_automatic_step_size.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.check_automatic_step_size, "check_automatic_step_size")
        Me.check_automatic_step_size.Name = "check_automatic_step_size"
        Me.check_automatic_step_size.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_axis_visible
        '
        Me.chk_axis_visible.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_axis_visible, "chk_axis_visible")
        Me.chk_axis_visible.Name = "chk_axis_visible"
        Me.chk_axis_visible.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'label_axis_panel_title
        '
        Me.label_axis_panel_title.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.label_axis_panel_title, "label_axis_panel_title")
        Me.label_axis_panel_title.FontBold = True
        Me.label_axis_panel_title.Name = "label_axis_panel_title"
        '
        'cbo_text_alignment
        '
        Me.cbo_text_alignment.DisplayMember = "Text"
        Me.cbo_text_alignment.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_text_alignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_text_alignment.ExcludedEnums = Nothing
        Me.cbo_text_alignment.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_text_alignment, "cbo_text_alignment")
        Me.cbo_text_alignment.Name = "cbo_text_alignment"
        Me.cbo_text_alignment.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX3
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        '
        'chck_show_labels
        '
        Me.chck_show_labels.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chck_show_labels, "chck_show_labels")
        Me.chck_show_labels.Name = "chck_show_labels"
        Me.chck_show_labels.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lspb_minor
        '
        Me.lspb_minor.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.lspb_minor.AllowNoColor = False
        Me.lspb_minor.AutoExpandOnClick = True
        Me.lspb_minor.ColorIndicatorPadding = 4
        Me.lspb_minor.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.lspb_minor.Image = CType(resources.GetObject("lspb_minor.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.lspb_minor, "lspb_minor")
        Me.lspb_minor.Name = "lspb_minor"
        Me.lspb_minor.NoColorText = Nothing
        Me.lspb_minor.SelectedColor = System.Drawing.Color.Blue
        Me.lspb_minor.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle1.Color = System.Drawing.Color.Blue
        LineStyle1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle1.Thickness = 2.0!
        Me.lspb_minor.SelectedLineStyle = LineStyle1
        Me.lspb_minor.SelectedLineThickness = 2.0!
        Me.lspb_minor.ShowColorOptions = True
        Me.lspb_minor.ShowLineStyleOptions = True
        Me.lspb_minor.ShowLineWidthOptions = True
        Me.lspb_minor.ShowTransparencyOptions = True
        Me.lspb_minor.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ii_text_offset
        '
        Me.ii_text_offset.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ii_text_offset.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ii_text_offset.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        resources.ApplyResources(Me.ii_text_offset, "ii_text_offset")
        Me.ii_text_offset.Name = "ii_text_offset"
        Me.ii_text_offset.ShowUpDown = True
        '
        'txtbx_axis_prefix
        '
        Me.txtbx_axis_prefix.Border.Class = "TextBoxBorder"
        Me.txtbx_axis_prefix.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.txtbx_axis_prefix, "txtbx_axis_prefix")
        Me.txtbx_axis_prefix.Name = "txtbx_axis_prefix"
        Me.txtbx_axis_prefix.PreventEnterBeep = True
        '
        'pb_warning_axis
        '
        Me.pb_warning_axis.Image = My.Resources.Resources.info_16x16
        resources.ApplyResources(Me.pb_warning_axis, "pb_warning_axis")
        Me.pb_warning_axis.Name = "pb_warning_axis"
        Me.pb_warning_axis.TabStop = False
        '
        'lspb_major
        '
        Me.lspb_major.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.lspb_major.AllowNoColor = False
        Me.lspb_major.AutoExpandOnClick = True
        Me.lspb_major.ColorIndicatorPadding = 4
        Me.lspb_major.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.lspb_major.Image = CType(resources.GetObject("lspb_major.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.lspb_major, "lspb_major")
        Me.lspb_major.Name = "lspb_major"
        Me.lspb_major.NoColorText = Nothing
        Me.lspb_major.SelectedColor = System.Drawing.Color.Blue
        Me.lspb_major.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle2.Color = System.Drawing.Color.Blue
        LineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle2.Thickness = 2.0!
        Me.lspb_major.SelectedLineStyle = LineStyle2
        Me.lspb_major.SelectedLineThickness = 2.0!
        Me.lspb_major.ShowColorOptions = True
        Me.lspb_major.ShowLineStyleOptions = True
        Me.lspb_major.ShowLineWidthOptions = True
        Me.lspb_major.ShowTransparencyOptions = True
        Me.lspb_major.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'txtbx_axis_suffix
        '
        Me.txtbx_axis_suffix.Border.Class = "TextBoxBorder"
        Me.txtbx_axis_suffix.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.txtbx_axis_suffix, "txtbx_axis_suffix")
        Me.txtbx_axis_suffix.Name = "txtbx_axis_suffix"
        Me.txtbx_axis_suffix.PreventEnterBeep = True
        '
        'lcwu_minor_step
        '
        Me.lcwu_minor_step.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.lcwu_minor_step.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lcwu_minor_step.BaseValue = 0.0R
        Me.lcwu_minor_step.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.lcwu_minor_step.DisplayBaseUnits = True
        Me.lcwu_minor_step.DisplayedDigits = 2
        Me.lcwu_minor_step.DisplayFormat = "n2 un"
        Me.lcwu_minor_step.DisplayTrailingZeros = True
        Me.lcwu_minor_step.Increment = 0.1R
        resources.ApplyResources(Me.lcwu_minor_step, "lcwu_minor_step")
        Me.lcwu_minor_step.MaxValue = 100.0R
        Me.lcwu_minor_step.MinValue = 0.0R
        Me.lcwu_minor_step.Name = "lcwu_minor_step"
        Me.lcwu_minor_step.ShowUpDown = True
        LengthConverter1.TargetIndex = 3
        Me.lcwu_minor_step.UnitConverter = LengthConverter1
        '
        'chck_show_minor
        '
        Me.chck_show_minor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chck_show_minor, "chck_show_minor")
        Me.chck_show_minor.Name = "chck_show_minor"
        Me.chck_show_minor.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chck_label_auto_rounding
        '
        Me.chck_label_auto_rounding.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chck_label_auto_rounding, "chck_label_auto_rounding")
        Me.chck_label_auto_rounding.Name = "chck_label_auto_rounding"
        Me.chck_label_auto_rounding.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ts_axis_labels
        '
        Me.ts_axis_labels.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ts_axis_labels.AutoExpandOnClick = True
        Me.ts_axis_labels.ColorIndicatorPadding = 4
        Me.ts_axis_labels.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ts_axis_labels.Image = CType(resources.GetObject("ts_axis_labels.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ts_axis_labels, "ts_axis_labels")
        Me.ts_axis_labels.Name = "ts_axis_labels"
        TextStyle1.FontSize = 12.0!
        TextStyle1.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle1.TextColor = System.Drawing.Color.Black
        TextStyle1.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.ts_axis_labels.SelectedTextStyle = TextStyle1
        Me.ts_axis_labels.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lcwu_major_step
        '
        Me.lcwu_major_step.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.lcwu_major_step.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lcwu_major_step.BaseValue = 0.0R
        Me.lcwu_major_step.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.lcwu_major_step.DisplayBaseUnits = True
        Me.lcwu_major_step.DisplayedDigits = 2
        Me.lcwu_major_step.DisplayFormat = "n2 un"
        Me.lcwu_major_step.DisplayTrailingZeros = True
        Me.lcwu_major_step.Increment = 1.0R
        resources.ApplyResources(Me.lcwu_major_step, "lcwu_major_step")
        Me.lcwu_major_step.MaxValue = 100.0R
        Me.lcwu_major_step.MinValue = 0.0R
        Me.lcwu_major_step.Name = "lcwu_major_step"
        Me.lcwu_major_step.ShowUpDown = True
        LengthConverter2.TargetIndex = 3
        Me.lcwu_major_step.UnitConverter = LengthConverter2
        '
        'ud_label_rounding
        '
        Me.ud_label_rounding.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ud_label_rounding.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ud_label_rounding.ButtonFreeText.Checked = True
        Me.ud_label_rounding.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.ud_label_rounding.DisplayFormat = "n6"
        Me.ud_label_rounding.FreeTextEntryMode = True
        Me.ud_label_rounding.Increment = 1.0R
        resources.ApplyResources(Me.ud_label_rounding, "ud_label_rounding")
        Me.ud_label_rounding.MaxValue = 1000.0R
        Me.ud_label_rounding.MinValue = 1.0E-06R
        Me.ud_label_rounding.Name = "ud_label_rounding"
        Me.ud_label_rounding.Value = 1.0E-06R
        '
        'lbl_text_alignment
        '
        Me.lbl_text_alignment.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_text_alignment, "lbl_text_alignment")
        Me.lbl_text_alignment.Name = "lbl_text_alignment"
        '
        'LabelX6
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.Name = "LabelX6"
        '
        'LabelX13
        '
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX13, "LabelX13")
        Me.LabelX13.Name = "LabelX13"
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'LabelX5
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.Name = "LabelX5"
        '
        'LabelX7
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.Name = "LabelX7"
        '
        'LabelX29
        '
        Me.LabelX29.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX29, "LabelX29")
        Me.LabelX29.Name = "LabelX29"
        '
        'LabelX8
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        Me.LabelX8.Name = "LabelX8"
        '
        'LabelX11
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        Me.LabelX11.Name = "LabelX11"
        '
        'LabelX12
        '
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX12, "LabelX12")
        Me.LabelX12.Name = "LabelX12"
        '
        'chk_show_major
        '
        Me.chk_show_major.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_show_major, "chk_show_major")
        Me.chk_show_major.Name = "chk_show_major"
        Me.chk_show_major.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'node_axis
        '
        Me.node_axis.Expanded = True
        Me.node_axis.Name = "node_axis"
        resources.ApplyResources(Me.node_axis, "node_axis")
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "<DOTNETBAR-LICENSE-KEY>"
        '
        'AxisDisplaySettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "AxisDisplaySettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_Axis.ResumeLayout(False)
        CType(Me.ii_text_offset_along_line, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ii_text_offset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pb_warning_axis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcwu_minor_step, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lcwu_major_step, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ud_label_rounding, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SuperTabControlPanel_Axis As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_axis As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents ii_text_offset_along_line As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents check_automatic_step_size As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chk_axis_visible As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents label_axis_panel_title As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_text_alignment As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chck_show_labels As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lspb_minor As CalteNor.CustomLineStylePickerButton
    Friend WithEvents ii_text_offset As DevComponents.Editors.IntegerInput
    Friend WithEvents txtbx_axis_prefix As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents pb_warning_axis As System.Windows.Forms.PictureBox
    Friend WithEvents lspb_major As CalteNor.CustomLineStylePickerButton
    Friend WithEvents txtbx_axis_suffix As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lcwu_minor_step As CalteNor.LengthControlWithUnit
    Friend WithEvents chck_show_minor As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chck_label_auto_rounding As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ts_axis_labels As CalteNor.CustomTextStylePickerButton
    Friend WithEvents lcwu_major_step As CalteNor.LengthControlWithUnit
    Friend WithEvents ud_label_rounding As DevComponents.Editors.DoubleInput
    Friend WithEvents lbl_text_alignment As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX29 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_show_major As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents node_axis As DevComponents.AdvTree.Node
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip


End Class
