<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SurveyedHolesManualImportGridSettingsSection
    Inherits AbstractTreeBasedOptionsSection

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SurveyedHolesManualImportGridSettingsSection))
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim SuperTabPanelColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Me.tab_general = New DevComponents.DotNetBar.SuperTabItem()
        Me.panel_general = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chk_show_trailing_zeros = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.ii_sig_digits = New DevComponents.Editors.IntegerInput()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_units = New CalteNor.EnumerationComboBox()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.node_general = New DevComponents.AdvTree.Node()
        Me.node_error_threshold = New DevComponents.AdvTree.Node()
        Me.tab_error_thresholds = New DevComponents.DotNetBar.SuperTabItem()
        Me.panel_error_thresholds = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.dui_collar_error_threshhold = New CalteNor.DoubleUnitInput3()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.dui_length_error_threshhold = New CalteNor.DoubleUnitInput3()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.dui_rotation_error_threshhold = New CalteNor.DoubleUnitInput3()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.dui_toe_error_threshhold = New CalteNor.DoubleUnitInput3()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.node_parent = New DevComponents.AdvTree.Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_general.SuspendLayout()
        CType(Me.ii_sig_digits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_error_thresholds.SuspendLayout()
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
        Me.tabs.Controls.Add(Me.panel_error_thresholds)
        Me.tabs.Controls.Add(Me.panel_general)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_general, Me.tab_error_thresholds})
        '
        'tree
        '
        resources.ApplyResources(Me.tree, "tree")
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_parent})
        '
        'tab_general
        '
        Me.tab_general.AttachedControl = Me.panel_general
        resources.ApplyResources(Me.tab_general, "tab_general")
        Me.tab_general.GlobalItem = False
        Me.tab_general.Name = "tab_general"
        '
        'panel_general
        '
        resources.ApplyResources(Me.panel_general, "panel_general")
        Me.panel_general.Controls.Add(Me.chk_show_trailing_zeros)
        Me.panel_general.Controls.Add(Me.LabelX5)
        Me.panel_general.Controls.Add(Me.ii_sig_digits)
        Me.panel_general.Controls.Add(Me.LabelX3)
        Me.panel_general.Controls.Add(Me.LabelX1)
        Me.panel_general.Controls.Add(Me.cbo_units)
        Me.panel_general.Controls.Add(Me.LabelX2)
        Me.panel_general.Controls.Add(Me.LabelX4)
        Me.panel_general.Name = "panel_general"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.panel_general.PanelColor = SuperTabPanelColorTable1
        Me.panel_general.TabItem = Me.tab_general
        '
        'chk_show_trailing_zeros
        '
        resources.ApplyResources(Me.chk_show_trailing_zeros, "chk_show_trailing_zeros")
        '
        '
        '
        Me.chk_show_trailing_zeros.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_trailing_zeros.Name = "chk_show_trailing_zeros"
        Me.chk_show_trailing_zeros.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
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
        Me.ii_sig_digits.ButtonCalculator.DisplayPosition = CType(resources.GetObject("ii_sig_digits.ButtonCalculator.DisplayPosition"), DevComponents.Editors.Data.eButtonDisplayPosition)
        Me.ii_sig_digits.ButtonCalculator.Image = CType(resources.GetObject("ii_sig_digits.ButtonCalculator.Image"), System.Drawing.Image)
        Me.ii_sig_digits.ButtonCalculator.Text = resources.GetString("ii_sig_digits.ButtonCalculator.Text")
        Me.ii_sig_digits.ButtonCalculator.Tooltip = resources.GetString("ii_sig_digits.ButtonCalculator.Tooltip")
        '
        '
        '
        Me.ii_sig_digits.ButtonClear.DisplayPosition = CType(resources.GetObject("ii_sig_digits.ButtonClear.DisplayPosition"), DevComponents.Editors.Data.eButtonDisplayPosition)
        Me.ii_sig_digits.ButtonClear.Image = CType(resources.GetObject("ii_sig_digits.ButtonClear.Image"), System.Drawing.Image)
        Me.ii_sig_digits.ButtonClear.Text = resources.GetString("ii_sig_digits.ButtonClear.Text")
        Me.ii_sig_digits.ButtonClear.Tooltip = resources.GetString("ii_sig_digits.ButtonClear.Tooltip")
        '
        '
        '
        Me.ii_sig_digits.ButtonCustom.DisplayPosition = CType(resources.GetObject("ii_sig_digits.ButtonCustom.DisplayPosition"), DevComponents.Editors.Data.eButtonDisplayPosition)
        Me.ii_sig_digits.ButtonCustom.Image = CType(resources.GetObject("ii_sig_digits.ButtonCustom.Image"), System.Drawing.Image)
        Me.ii_sig_digits.ButtonCustom.Text = resources.GetString("ii_sig_digits.ButtonCustom.Text")
        Me.ii_sig_digits.ButtonCustom.Tooltip = resources.GetString("ii_sig_digits.ButtonCustom.Tooltip")
        '
        '
        '
        Me.ii_sig_digits.ButtonCustom2.DisplayPosition = CType(resources.GetObject("ii_sig_digits.ButtonCustom2.DisplayPosition"), DevComponents.Editors.Data.eButtonDisplayPosition)
        Me.ii_sig_digits.ButtonCustom2.Image = CType(resources.GetObject("ii_sig_digits.ButtonCustom2.Image"), System.Drawing.Image)
        Me.ii_sig_digits.ButtonCustom2.Text = resources.GetString("ii_sig_digits.ButtonCustom2.Text")
        Me.ii_sig_digits.ButtonCustom2.Tooltip = resources.GetString("ii_sig_digits.ButtonCustom2.Tooltip")
        '
        '
        '
        Me.ii_sig_digits.ButtonDropDown.DisplayPosition = CType(resources.GetObject("ii_sig_digits.ButtonDropDown.DisplayPosition"), DevComponents.Editors.Data.eButtonDisplayPosition)
        Me.ii_sig_digits.ButtonDropDown.Image = CType(resources.GetObject("ii_sig_digits.ButtonDropDown.Image"), System.Drawing.Image)
        Me.ii_sig_digits.ButtonDropDown.Text = resources.GetString("ii_sig_digits.ButtonDropDown.Text")
        Me.ii_sig_digits.ButtonDropDown.Tooltip = resources.GetString("ii_sig_digits.ButtonDropDown.Tooltip")
        '
        '
        '
        Me.ii_sig_digits.ButtonFreeText.DisplayPosition = CType(resources.GetObject("ii_sig_digits.ButtonFreeText.DisplayPosition"), DevComponents.Editors.Data.eButtonDisplayPosition)
        Me.ii_sig_digits.ButtonFreeText.Image = CType(resources.GetObject("ii_sig_digits.ButtonFreeText.Image"), System.Drawing.Image)
        Me.ii_sig_digits.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.ii_sig_digits.ButtonFreeText.Text = resources.GetString("ii_sig_digits.ButtonFreeText.Text")
        Me.ii_sig_digits.ButtonFreeText.Tooltip = resources.GetString("ii_sig_digits.ButtonFreeText.Tooltip")
        Me.ii_sig_digits.MaxValue = 15
        Me.ii_sig_digits.MinValue = 0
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
        Me.cbo_units.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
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
        'node_general
        '
        Me.node_general.Expanded = True
        Me.node_general.Name = "node_general"
        resources.ApplyResources(Me.node_general, "node_general")
        '
        'node_error_threshold
        '
        Me.node_error_threshold.Expanded = True
        Me.node_error_threshold.Name = "node_error_threshold"
        resources.ApplyResources(Me.node_error_threshold, "node_error_threshold")
        '
        'tab_error_thresholds
        '
        Me.tab_error_thresholds.AttachedControl = Me.panel_error_thresholds
        resources.ApplyResources(Me.tab_error_thresholds, "tab_error_thresholds")
        Me.tab_error_thresholds.GlobalItem = False
        Me.tab_error_thresholds.Name = "tab_error_thresholds"
        '
        'panel_error_thresholds
        '
        resources.ApplyResources(Me.panel_error_thresholds, "panel_error_thresholds")
        Me.panel_error_thresholds.Controls.Add(Me.dui_collar_error_threshhold)
        Me.panel_error_thresholds.Controls.Add(Me.LabelX10)
        Me.panel_error_thresholds.Controls.Add(Me.dui_length_error_threshhold)
        Me.panel_error_thresholds.Controls.Add(Me.LabelX9)
        Me.panel_error_thresholds.Controls.Add(Me.dui_rotation_error_threshhold)
        Me.panel_error_thresholds.Controls.Add(Me.LabelX8)
        Me.panel_error_thresholds.Controls.Add(Me.dui_toe_error_threshhold)
        Me.panel_error_thresholds.Controls.Add(Me.LabelX7)
        Me.panel_error_thresholds.Controls.Add(Me.LabelX6)
        Me.panel_error_thresholds.Name = "panel_error_thresholds"
        SuperTabLinearGradientColorTable2.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable2.Background = SuperTabLinearGradientColorTable2
        SuperTabPanelColorTable2.Default = SuperTabPanelItemColorTable2
        Me.panel_error_thresholds.PanelColor = SuperTabPanelColorTable2
        Me.panel_error_thresholds.TabItem = Me.tab_error_thresholds
        '
        'dui_collar_error_threshhold
        '
        resources.ApplyResources(Me.dui_collar_error_threshhold, "dui_collar_error_threshhold")
        Me.dui_collar_error_threshhold.BackColor = System.Drawing.Color.Transparent
        Me.dui_collar_error_threshhold.IsInputReadOnly = False
        Me.dui_collar_error_threshhold.LeaveSpaceForPushButton = False
        Me.dui_collar_error_threshhold.Name = "dui_collar_error_threshhold"
        Me.dui_collar_error_threshhold.PushButtonImage = CType(resources.GetObject("dui_collar_error_threshhold.PushButtonImage"), System.Drawing.Image)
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
        'dui_length_error_threshhold
        '
        resources.ApplyResources(Me.dui_length_error_threshhold, "dui_length_error_threshhold")
        Me.dui_length_error_threshhold.BackColor = System.Drawing.Color.Transparent
        Me.dui_length_error_threshhold.IsInputReadOnly = False
        Me.dui_length_error_threshhold.LeaveSpaceForPushButton = False
        Me.dui_length_error_threshhold.Name = "dui_length_error_threshhold"
        Me.dui_length_error_threshhold.PushButtonImage = CType(resources.GetObject("dui_length_error_threshhold.PushButtonImage"), System.Drawing.Image)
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
        'dui_rotation_error_threshhold
        '
        resources.ApplyResources(Me.dui_rotation_error_threshhold, "dui_rotation_error_threshhold")
        Me.dui_rotation_error_threshhold.BackColor = System.Drawing.Color.Transparent
        Me.dui_rotation_error_threshhold.IsInputReadOnly = False
        Me.dui_rotation_error_threshhold.LeaveSpaceForPushButton = False
        Me.dui_rotation_error_threshhold.Name = "dui_rotation_error_threshhold"
        Me.dui_rotation_error_threshhold.PushButtonImage = CType(resources.GetObject("dui_rotation_error_threshhold.PushButtonImage"), System.Drawing.Image)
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
        'dui_toe_error_threshhold
        '
        resources.ApplyResources(Me.dui_toe_error_threshhold, "dui_toe_error_threshhold")
        Me.dui_toe_error_threshhold.BackColor = System.Drawing.Color.Transparent
        Me.dui_toe_error_threshhold.IsInputReadOnly = False
        Me.dui_toe_error_threshhold.LeaveSpaceForPushButton = False
        Me.dui_toe_error_threshhold.Name = "dui_toe_error_threshhold"
        Me.dui_toe_error_threshhold.PushButtonImage = CType(resources.GetObject("dui_toe_error_threshhold.PushButtonImage"), System.Drawing.Image)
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
        'node_parent
        '
        Me.node_parent.Expanded = True
        Me.node_parent.Name = "node_parent"
        Me.node_parent.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_general, Me.node_error_threshold})
        resources.ApplyResources(Me.node_parent, "node_parent")
        '
        'SurveyedHolesManualImportGridSettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "SurveyedHolesManualImportGridSettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_general.ResumeLayout(False)
        CType(Me.ii_sig_digits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_error_thresholds.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panel_general As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_general As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents chk_show_trailing_zeros As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ii_sig_digits As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_units As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents node_general As DevComponents.AdvTree.Node
    Friend WithEvents panel_error_thresholds As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_error_thresholds As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents node_error_threshold As DevComponents.AdvTree.Node
    Friend WithEvents dui_toe_error_threshhold As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_collar_error_threshhold As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_length_error_threshhold As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_rotation_error_threshhold As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents node_parent As DevComponents.AdvTree.Node
End Class
