<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TimingGridSettingsSection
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TimingGridSettingsSection))
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim SuperTabPanelColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.node_parent = New DevComponents.AdvTree.Node()
        Me.node_general = New DevComponents.AdvTree.Node()
        Me.node_columns = New DevComponents.AdvTree.Node()
        Me.tab_general = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_General = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.cbo_hole_drawing_mode = New CalteNor.EnumerationComboBox()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX23 = New DevComponents.DotNetBar.LabelX()
        Me.chk_show_trailing_zeros = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.ii_sig_digits = New DevComponents.Editors.IntegerInput()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_units = New CalteNor.EnumerationComboBox()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.tab_columns = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_Columns = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.chk_show_isslot_column = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_charge_length_column = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_hole_length_column = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_General.SuspendLayout()
        CType(Me.ii_sig_digits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_Columns.SuspendLayout()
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
        '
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
        '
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
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_Columns)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_general, Me.tab_columns})
        '
        'tree
        '
        resources.ApplyResources(Me.tree, "tree")
        '
        '
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_parent})
        '
        'node_parent
        '
        Me.node_parent.Expanded = True
        Me.node_parent.Name = "node_parent"
        Me.node_parent.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_general, Me.node_columns})
        resources.ApplyResources(Me.node_parent, "node_parent")
        '
        'node_general
        '
        Me.node_general.Expanded = True
        Me.node_general.Name = "node_general"
        resources.ApplyResources(Me.node_general, "node_general")
        '
        'node_columns
        '
        Me.node_columns.Expanded = True
        Me.node_columns.Name = "node_columns"
        resources.ApplyResources(Me.node_columns, "node_columns")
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
        Me.SuperTabControlPanel_General.Controls.Add(Me.cbo_hole_drawing_mode)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX19)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX23)
        Me.SuperTabControlPanel_General.Controls.Add(Me.chk_show_trailing_zeros)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX5)
        Me.SuperTabControlPanel_General.Controls.Add(Me.ii_sig_digits)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX3)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX1)
        Me.SuperTabControlPanel_General.Controls.Add(Me.cbo_units)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX2)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX4)
        Me.SuperTabControlPanel_General.Name = "SuperTabControlPanel_General"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.SuperTabControlPanel_General.PanelColor = SuperTabPanelColorTable1
        Me.SuperTabControlPanel_General.TabItem = Me.tab_general
        '
        'cbo_hole_drawing_mode
        '
        resources.ApplyResources(Me.cbo_hole_drawing_mode, "cbo_hole_drawing_mode")
        Me.cbo_hole_drawing_mode.DisplayMember = "Text"
        Me.cbo_hole_drawing_mode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_hole_drawing_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_hole_drawing_mode.ExcludedEnums = Nothing
        Me.cbo_hole_drawing_mode.FormattingEnabled = True
        Me.cbo_hole_drawing_mode.Name = "cbo_hole_drawing_mode"
        Me.cbo_hole_drawing_mode.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LabelX19
        '
        resources.ApplyResources(Me.LabelX19, "LabelX19")
        '
        '
        '
        Me.LabelX19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX19.Name = "LabelX19"
        '
        'LabelX23
        '
        resources.ApplyResources(Me.LabelX23, "LabelX23")
        '
        '
        '
        Me.LabelX23.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX23.Name = "LabelX23"
        '
        'chk_show_trailing_zeros
        '
        resources.ApplyResources(Me.chk_show_trailing_zeros, "chk_show_trailing_zeros")
        '
        '
        '
        Me.chk_show_trailing_zeros.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_trailing_zeros.Name = "chk_show_trailing_zeros"
        Me.chk_show_trailing_zeros.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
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
        'ii_sig_digits
        '
        resources.ApplyResources(Me.ii_sig_digits, "ii_sig_digits")
        '
        '
        '
        Me.ii_sig_digits.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ii_sig_digits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ii_sig_digits.ButtonCalculator.DisplayPosition = CType(resources.GetObject("ii_sig_digits.ButtonCalculator.DisplayPosition"), Integer)
        Me.ii_sig_digits.ButtonCalculator.Image = CType(resources.GetObject("ii_sig_digits.ButtonCalculator.Image"), System.Drawing.Image)
        Me.ii_sig_digits.ButtonCalculator.Text = resources.GetString("ii_sig_digits.ButtonCalculator.Text")
        Me.ii_sig_digits.ButtonCalculator.Tooltip = resources.GetString("ii_sig_digits.ButtonCalculator.Tooltip")
        '
        '
        '
        Me.ii_sig_digits.ButtonClear.DisplayPosition = CType(resources.GetObject("ii_sig_digits.ButtonClear.DisplayPosition"), Integer)
        Me.ii_sig_digits.ButtonClear.Image = CType(resources.GetObject("ii_sig_digits.ButtonClear.Image"), System.Drawing.Image)
        Me.ii_sig_digits.ButtonClear.Text = resources.GetString("ii_sig_digits.ButtonClear.Text")
        Me.ii_sig_digits.ButtonClear.Tooltip = resources.GetString("ii_sig_digits.ButtonClear.Tooltip")
        '
        '
        '
        Me.ii_sig_digits.ButtonCustom.DisplayPosition = CType(resources.GetObject("ii_sig_digits.ButtonCustom.DisplayPosition"), Integer)
        Me.ii_sig_digits.ButtonCustom.Image = CType(resources.GetObject("ii_sig_digits.ButtonCustom.Image"), System.Drawing.Image)
        Me.ii_sig_digits.ButtonCustom.Text = resources.GetString("ii_sig_digits.ButtonCustom.Text")
        Me.ii_sig_digits.ButtonCustom.Tooltip = resources.GetString("ii_sig_digits.ButtonCustom.Tooltip")
        '
        '
        '
        Me.ii_sig_digits.ButtonCustom2.DisplayPosition = CType(resources.GetObject("ii_sig_digits.ButtonCustom2.DisplayPosition"), Integer)
        Me.ii_sig_digits.ButtonCustom2.Image = CType(resources.GetObject("ii_sig_digits.ButtonCustom2.Image"), System.Drawing.Image)
        Me.ii_sig_digits.ButtonCustom2.Text = resources.GetString("ii_sig_digits.ButtonCustom2.Text")
        Me.ii_sig_digits.ButtonCustom2.Tooltip = resources.GetString("ii_sig_digits.ButtonCustom2.Tooltip")
        '
        '
        '
        Me.ii_sig_digits.ButtonDropDown.DisplayPosition = CType(resources.GetObject("ii_sig_digits.ButtonDropDown.DisplayPosition"), Integer)
        Me.ii_sig_digits.ButtonDropDown.Image = CType(resources.GetObject("ii_sig_digits.ButtonDropDown.Image"), System.Drawing.Image)
        Me.ii_sig_digits.ButtonDropDown.Text = resources.GetString("ii_sig_digits.ButtonDropDown.Text")
        Me.ii_sig_digits.ButtonDropDown.Tooltip = resources.GetString("ii_sig_digits.ButtonDropDown.Tooltip")
        '
        '
        '
        Me.ii_sig_digits.ButtonFreeText.DisplayPosition = CType(resources.GetObject("ii_sig_digits.ButtonFreeText.DisplayPosition"), Integer)
        Me.ii_sig_digits.ButtonFreeText.Image = CType(resources.GetObject("ii_sig_digits.ButtonFreeText.Image"), System.Drawing.Image)
        Me.ii_sig_digits.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.ii_sig_digits.ButtonFreeText.Text = resources.GetString("ii_sig_digits.ButtonFreeText.Text")
        Me.ii_sig_digits.ButtonFreeText.Tooltip = resources.GetString("ii_sig_digits.ButtonFreeText.Tooltip")
        Me.ii_sig_digits.Name = "ii_sig_digits"
        Me.ii_sig_digits.ShowUpDown = True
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
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'cbo_units
        '
        resources.ApplyResources(Me.cbo_units, "cbo_units")
        Me.cbo_units.DisplayMember = "Text"
        Me.cbo_units.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_units.ExcludedEnums = Nothing
        Me.cbo_units.FormattingEnabled = True
        Me.cbo_units.Name = "cbo_units"
        Me.cbo_units.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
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
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        '
        'tab_columns
        '
        Me.tab_columns.AttachedControl = Me.SuperTabControlPanel_Columns
        resources.ApplyResources(Me.tab_columns, "tab_columns")
        Me.tab_columns.GlobalItem = False
        Me.tab_columns.Name = "tab_columns"
        '
        'SuperTabControlPanel_Columns
        '
        resources.ApplyResources(Me.SuperTabControlPanel_Columns, "SuperTabControlPanel_Columns")
        Me.SuperTabControlPanel_Columns.Controls.Add(Me.LabelX9)
        Me.SuperTabControlPanel_Columns.Controls.Add(Me.chk_show_isslot_column)
        Me.SuperTabControlPanel_Columns.Controls.Add(Me.chk_show_charge_length_column)
        Me.SuperTabControlPanel_Columns.Controls.Add(Me.chk_show_hole_length_column)
        Me.SuperTabControlPanel_Columns.Controls.Add(Me.LabelX8)
        Me.SuperTabControlPanel_Columns.Controls.Add(Me.LabelX7)
        Me.SuperTabControlPanel_Columns.Controls.Add(Me.LabelX6)
        Me.SuperTabControlPanel_Columns.Name = "SuperTabControlPanel_Columns"
        SuperTabLinearGradientColorTable2.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable2.Background = SuperTabLinearGradientColorTable2
        SuperTabPanelColorTable2.Default = SuperTabPanelItemColorTable2
        Me.SuperTabControlPanel_Columns.PanelColor = SuperTabPanelColorTable2
        Me.SuperTabControlPanel_Columns.TabItem = Me.tab_columns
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
        'chk_show_isslot_column
        '
        resources.ApplyResources(Me.chk_show_isslot_column, "chk_show_isslot_column")
        '
        '
        '
        Me.chk_show_isslot_column.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_isslot_column.Name = "chk_show_isslot_column"
        Me.chk_show_isslot_column.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'chk_show_charge_length_column
        '
        resources.ApplyResources(Me.chk_show_charge_length_column, "chk_show_charge_length_column")
        '
        '
        '
        Me.chk_show_charge_length_column.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_charge_length_column.Name = "chk_show_charge_length_column"
        Me.chk_show_charge_length_column.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'chk_show_hole_length_column
        '
        resources.ApplyResources(Me.chk_show_hole_length_column, "chk_show_hole_length_column")
        '
        '
        '
        Me.chk_show_hole_length_column.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_hole_length_column.Name = "chk_show_hole_length_column"
        Me.chk_show_hole_length_column.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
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
        'LabelX7
        '
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Name = "LabelX7"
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
        'TimingGridSettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "TimingGridSettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_General.ResumeLayout(False)
        CType(Me.ii_sig_digits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_Columns.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents node_parent As DevComponents.AdvTree.Node
    Friend WithEvents node_columns As DevComponents.AdvTree.Node
    Friend WithEvents SuperTabControlPanel_General As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_general As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel_Columns As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_columns As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents chk_show_charge_length_column As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chk_show_hole_length_column As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents cbo_units As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_show_trailing_zeros As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ii_sig_digits As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_hole_drawing_mode As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX23 As DevComponents.DotNetBar.LabelX
    Friend WithEvents node_general As DevComponents.AdvTree.Node
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_show_isslot_column As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
End Class
