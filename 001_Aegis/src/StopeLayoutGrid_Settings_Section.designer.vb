<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StopeLayoutGrid_Settings_Section
    Inherits AbstractTreeBasedOptionsSection

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StopeLayoutGrid_Settings_Section))
        Dim superTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim superTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim superTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.node_parent = New DevComponents.AdvTree.Node()
        Me.node_general = New DevComponents.AdvTree.Node()
        Me.tab_general = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_General = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chk_show_dist_end = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_dis_start = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_burden_previous = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_burden_next = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbo_dist_end_rl_units = New CalteNor.EnumerationComboBox()
        Me.cbo_dist_start_rl_units = New CalteNor.EnumerationComboBox()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.ii_decimal_digits = New DevComponents.Editors.IntegerInput()
        Me.chk_show_trailing_zeros = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_table_units = New CalteNor.EnumerationComboBox()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.lbl = New DevComponents.DotNetBar.LabelX()
        Me.cbo_burden_next_units = New CalteNor.EnumerationComboBox()
        Me.label = New DevComponents.DotNetBar.LabelX()
        Me.cbo_burden_previous_units = New CalteNor.EnumerationComboBox()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_General.SuspendLayout()
        CType(Me.ii_decimal_digits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabs
        '
        resources.ApplyResources(Me.tabs, "tabs")
        '
        '
        '
        Me.tabs.ControlBox.Category = resources.GetString("tabs.ControlBox.Category")
        '
        'tabs.ControlBox.CloseBox
        '
        Me.tabs.ControlBox.CloseBox.Category = resources.GetString("tabs.ControlBox.CloseBox.Category")
        Me.tabs.ControlBox.CloseBox.CommandParameter = resources.GetObject("tabs.ControlBox.CloseBox.CommandParameter")
        Me.tabs.ControlBox.CloseBox.Description = resources.GetString("tabs.ControlBox.CloseBox.Description")
        Me.tabs.ControlBox.CloseBox.Name = ""
        Me.tabs.ControlBox.CloseBox.Tag = resources.GetObject("tabs.ControlBox.CloseBox.Tag")
        Me.tabs.ControlBox.CloseBox.Text = resources.GetString("tabs.ControlBox.CloseBox.Text")
        Me.tabs.ControlBox.CloseBox.Tooltip = resources.GetString("tabs.ControlBox.CloseBox.Tooltip")
        Me.tabs.ControlBox.CommandParameter = resources.GetObject("tabs.ControlBox.CommandParameter")
        Me.tabs.ControlBox.Description = resources.GetString("tabs.ControlBox.Description")
        '
        'tabs.ControlBox.MenuBox
        '
        Me.tabs.ControlBox.MenuBox.Category = resources.GetString("tabs.ControlBox.MenuBox.Category")
        Me.tabs.ControlBox.MenuBox.CommandParameter = resources.GetObject("tabs.ControlBox.MenuBox.CommandParameter")
        Me.tabs.ControlBox.MenuBox.Description = resources.GetString("tabs.ControlBox.MenuBox.Description")
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.MenuBox.Tag = resources.GetObject("tabs.ControlBox.MenuBox.Tag")
        Me.tabs.ControlBox.MenuBox.Text = resources.GetString("tabs.ControlBox.MenuBox.Text")
        Me.tabs.ControlBox.MenuBox.Tooltip = resources.GetString("tabs.ControlBox.MenuBox.Tooltip")
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.ControlBox.Tag = resources.GetObject("tabs.ControlBox.Tag")
        Me.tabs.ControlBox.Text = resources.GetString("tabs.ControlBox.Text")
        Me.tabs.ControlBox.Tooltip = resources.GetString("tabs.ControlBox.Tooltip")
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_General)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_general})
        '
        'tree
        '
        resources.ApplyResources(Me.tree, "tree")
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_parent})
        '
        'node_parent
        '
        Me.node_parent.Expanded = True
        Me.node_parent.Name = "node_parent"
        Me.node_parent.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_general})
        resources.ApplyResources(Me.node_parent, "node_parent")
        '
        'node_general
        '
        Me.node_general.Expanded = True
        Me.node_general.Name = "node_general"
        resources.ApplyResources(Me.node_general, "node_general")
        '
        'tab_general
        '
        Me.tab_general.AttachedControl = Me.SuperTabControlPanel_General
        resources.ApplyResources(Me.tab_general, "tab_general")
        Me.tab_general.GlobalItem = False
        Me.tab_general.Name = "tab_general"
        '
        'SuperTabControlPanel_General
        '
        resources.ApplyResources(Me.SuperTabControlPanel_General, "SuperTabControlPanel_General")
        Me.SuperTabControlPanel_General.Controls.Add(Me.chk_show_dist_end)
        Me.SuperTabControlPanel_General.Controls.Add(Me.chk_show_dis_start)
        Me.SuperTabControlPanel_General.Controls.Add(Me.chk_show_burden_previous)
        Me.SuperTabControlPanel_General.Controls.Add(Me.chk_show_burden_next)
        Me.SuperTabControlPanel_General.Controls.Add(Me.cbo_dist_end_rl_units)
        Me.SuperTabControlPanel_General.Controls.Add(Me.cbo_dist_start_rl_units)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX8)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX9)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX10)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX11)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX6)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX7)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX4)
        Me.SuperTabControlPanel_General.Controls.Add(Me.ii_decimal_digits)
        Me.SuperTabControlPanel_General.Controls.Add(Me.chk_show_trailing_zeros)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX3)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX2)
        Me.SuperTabControlPanel_General.Controls.Add(Me.cbo_table_units)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX5)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX14)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX1)
        Me.SuperTabControlPanel_General.Controls.Add(Me.lbl)
        Me.SuperTabControlPanel_General.Controls.Add(Me.cbo_burden_next_units)
        Me.SuperTabControlPanel_General.Controls.Add(Me.label)
        Me.SuperTabControlPanel_General.Controls.Add(Me.cbo_burden_previous_units)
        Me.SuperTabControlPanel_General.Name = "SuperTabControlPanel_General"
        superTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        superTabPanelItemColorTable1.Background = superTabLinearGradientColorTable1
        superTabPanelColorTable1.Default = superTabPanelItemColorTable1
        Me.SuperTabControlPanel_General.PanelColor = superTabPanelColorTable1
        Me.SuperTabControlPanel_General.TabItem = Me.tab_general
        '
        'chk_show_dist_end
        '
        resources.ApplyResources(Me.chk_show_dist_end, "chk_show_dist_end")
        '
        '
        '
        Me.chk_show_dist_end.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_dist_end.Name = "chk_show_dist_end"
        Me.chk_show_dist_end.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_show_dis_start
        '
        resources.ApplyResources(Me.chk_show_dis_start, "chk_show_dis_start")
        '
        '
        '
        Me.chk_show_dis_start.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_dis_start.Name = "chk_show_dis_start"
        Me.chk_show_dis_start.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_show_burden_previous
        '
        resources.ApplyResources(Me.chk_show_burden_previous, "chk_show_burden_previous")
        '
        '
        '
        Me.chk_show_burden_previous.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_burden_previous.Name = "chk_show_burden_previous"
        Me.chk_show_burden_previous.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chk_show_burden_next
        '
        resources.ApplyResources(Me.chk_show_burden_next, "chk_show_burden_next")
        '
        '
        '
        Me.chk_show_burden_next.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_burden_next.Name = "chk_show_burden_next"
        Me.chk_show_burden_next.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'cbo_dist_end_rl_units
        '
        resources.ApplyResources(Me.cbo_dist_end_rl_units, "cbo_dist_end_rl_units")
        Me.cbo_dist_end_rl_units.DisplayMember = "Name"
        Me.cbo_dist_end_rl_units.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_dist_end_rl_units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_dist_end_rl_units.ExcludedEnums = Nothing
        Me.cbo_dist_end_rl_units.FormattingEnabled = True
        Me.cbo_dist_end_rl_units.Name = "cbo_dist_end_rl_units"
        Me.cbo_dist_end_rl_units.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'cbo_dist_start_rl_units
        '
        resources.ApplyResources(Me.cbo_dist_start_rl_units, "cbo_dist_start_rl_units")
        Me.cbo_dist_start_rl_units.DisplayMember = "Name"
        Me.cbo_dist_start_rl_units.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_dist_start_rl_units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_dist_start_rl_units.ExcludedEnums = Nothing
        Me.cbo_dist_start_rl_units.FormattingEnabled = True
        Me.cbo_dist_start_rl_units.Name = "cbo_dist_start_rl_units"
        Me.cbo_dist_start_rl_units.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX8
        '
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Name = "LabelX8"
        '
        'LabelX9
        '
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Name = "LabelX9"
        '
        'LabelX10
        '
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Name = "LabelX10"
        '
        'LabelX11
        '
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Name = "LabelX11"
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        '
        'LabelX7
        '
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Name = "LabelX7"
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        '
        'ii_decimal_digits
        '
        resources.ApplyResources(Me.ii_decimal_digits, "ii_decimal_digits")
        '
        '
        '
        Me.ii_decimal_digits.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ii_decimal_digits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ii_decimal_digits.ButtonCalculator.DisplayPosition = CType(resources.GetObject("ii_decimal_digits.ButtonCalculator.DisplayPosition"), Integer)
        Me.ii_decimal_digits.ButtonCalculator.Image = CType(resources.GetObject("ii_decimal_digits.ButtonCalculator.Image"), System.Drawing.Image)
        Me.ii_decimal_digits.ButtonCalculator.Text = resources.GetString("ii_decimal_digits.ButtonCalculator.Text")
        Me.ii_decimal_digits.ButtonCalculator.Tooltip = resources.GetString("ii_decimal_digits.ButtonCalculator.Tooltip")
        '
        '
        '
        Me.ii_decimal_digits.ButtonClear.DisplayPosition = CType(resources.GetObject("ii_decimal_digits.ButtonClear.DisplayPosition"), Integer)
        Me.ii_decimal_digits.ButtonClear.Image = CType(resources.GetObject("ii_decimal_digits.ButtonClear.Image"), System.Drawing.Image)
        Me.ii_decimal_digits.ButtonClear.Text = resources.GetString("ii_decimal_digits.ButtonClear.Text")
        Me.ii_decimal_digits.ButtonClear.Tooltip = resources.GetString("ii_decimal_digits.ButtonClear.Tooltip")
        '
        '
        '
        Me.ii_decimal_digits.ButtonCustom.DisplayPosition = CType(resources.GetObject("ii_decimal_digits.ButtonCustom.DisplayPosition"), Integer)
        Me.ii_decimal_digits.ButtonCustom.Image = CType(resources.GetObject("ii_decimal_digits.ButtonCustom.Image"), System.Drawing.Image)
        Me.ii_decimal_digits.ButtonCustom.Text = resources.GetString("ii_decimal_digits.ButtonCustom.Text")
        Me.ii_decimal_digits.ButtonCustom.Tooltip = resources.GetString("ii_decimal_digits.ButtonCustom.Tooltip")
        '
        '
        '
        Me.ii_decimal_digits.ButtonCustom2.DisplayPosition = CType(resources.GetObject("ii_decimal_digits.ButtonCustom2.DisplayPosition"), Integer)
        Me.ii_decimal_digits.ButtonCustom2.Image = CType(resources.GetObject("ii_decimal_digits.ButtonCustom2.Image"), System.Drawing.Image)
        Me.ii_decimal_digits.ButtonCustom2.Text = resources.GetString("ii_decimal_digits.ButtonCustom2.Text")
        Me.ii_decimal_digits.ButtonCustom2.Tooltip = resources.GetString("ii_decimal_digits.ButtonCustom2.Tooltip")
        '
        '
        '
        Me.ii_decimal_digits.ButtonDropDown.DisplayPosition = CType(resources.GetObject("ii_decimal_digits.ButtonDropDown.DisplayPosition"), Integer)
        Me.ii_decimal_digits.ButtonDropDown.Image = CType(resources.GetObject("ii_decimal_digits.ButtonDropDown.Image"), System.Drawing.Image)
        Me.ii_decimal_digits.ButtonDropDown.Text = resources.GetString("ii_decimal_digits.ButtonDropDown.Text")
        Me.ii_decimal_digits.ButtonDropDown.Tooltip = resources.GetString("ii_decimal_digits.ButtonDropDown.Tooltip")
        '
        '
        '
        Me.ii_decimal_digits.ButtonFreeText.DisplayPosition = CType(resources.GetObject("ii_decimal_digits.ButtonFreeText.DisplayPosition"), Integer)
        Me.ii_decimal_digits.ButtonFreeText.Image = CType(resources.GetObject("ii_decimal_digits.ButtonFreeText.Image"), System.Drawing.Image)
        Me.ii_decimal_digits.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.ii_decimal_digits.ButtonFreeText.Text = resources.GetString("ii_decimal_digits.ButtonFreeText.Text")
        Me.ii_decimal_digits.ButtonFreeText.Tooltip = resources.GetString("ii_decimal_digits.ButtonFreeText.Tooltip")
        Me.ii_decimal_digits.Name = "ii_decimal_digits"
        Me.ii_decimal_digits.ShowUpDown = True
        '
        'chk_show_trailing_zeros
        '
        resources.ApplyResources(Me.chk_show_trailing_zeros, "chk_show_trailing_zeros")
        '
        '
        '
        Me.chk_show_trailing_zeros.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_trailing_zeros.Name = "chk_show_trailing_zeros"
        Me.chk_show_trailing_zeros.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        '
        'cbo_table_units
        '
        resources.ApplyResources(Me.cbo_table_units, "cbo_table_units")
        Me.cbo_table_units.DisplayMember = "Name"
        Me.cbo_table_units.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_table_units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_table_units.ExcludedEnums = Nothing
        Me.cbo_table_units.FormattingEnabled = True
        Me.cbo_table_units.Name = "cbo_table_units"
        Me.cbo_table_units.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        '
        'LabelX14
        '
        resources.ApplyResources(Me.LabelX14, "LabelX14")
        '
        '
        '
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.Name = "LabelX14"
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'lbl
        '
        resources.ApplyResources(Me.lbl, "lbl")
        '
        '
        '
        Me.lbl.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl.Name = "lbl"
        '
        'cbo_burden_next_units
        '
        resources.ApplyResources(Me.cbo_burden_next_units, "cbo_burden_next_units")
        Me.cbo_burden_next_units.DisplayMember = "Name"
        Me.cbo_burden_next_units.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_burden_next_units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_burden_next_units.ExcludedEnums = Nothing
        Me.cbo_burden_next_units.FormattingEnabled = True
        Me.cbo_burden_next_units.Name = "cbo_burden_next_units"
        Me.cbo_burden_next_units.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'label
        '
        resources.ApplyResources(Me.label, "label")
        '
        '
        '
        Me.label.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.label.Name = "label"
        '
        'cbo_burden_previous_units
        '
        resources.ApplyResources(Me.cbo_burden_previous_units, "cbo_burden_previous_units")
        Me.cbo_burden_previous_units.DisplayMember = "Name"
        Me.cbo_burden_previous_units.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_burden_previous_units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_burden_previous_units.ExcludedEnums = Nothing
        Me.cbo_burden_previous_units.FormattingEnabled = True
        Me.cbo_burden_previous_units.Name = "cbo_burden_previous_units"
        Me.cbo_burden_previous_units.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'StopeLayoutGrid_Settings_Section
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "StopeLayoutGrid_Settings_Section"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_General.ResumeLayout(False)
        CType(Me.ii_decimal_digits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SuperTabControlPanel_General As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_general As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents node_parent As DevComponents.AdvTree.Node
    Friend WithEvents node_general As DevComponents.AdvTree.Node
    Friend WithEvents cbo_table_units As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_burden_next_units As CalteNor.EnumerationComboBox
    Friend WithEvents label As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_burden_previous_units As CalteNor.EnumerationComboBox
    Friend WithEvents ii_decimal_digits As DevComponents.Editors.IntegerInput
    Friend WithEvents chk_show_trailing_zeros As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_show_dist_end As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chk_show_dis_start As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chk_show_burden_previous As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chk_show_burden_next As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents cbo_dist_end_rl_units As CalteNor.EnumerationComboBox
    Friend WithEvents cbo_dist_start_rl_units As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
End Class
