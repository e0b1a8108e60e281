<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColumnSettingsSection
    Inherits Aegis.AbstractTreeBasedOptionsSection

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
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ColumnSettingsSection))
        Me.node_root = New DevComponents.AdvTree.Node()
        Me.tab_columns = New DevComponents.DotNetBar.SuperTabItem()
        Me.supertab_charges_columns = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.lbl_info = New Aegis.NotificationLabel()
        Me.tree_columns = New DevComponents.AdvTree.AdvTree()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.panel_column_settings = New DevComponents.DotNetBar.PanelEx()
        Me.panel_info = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.panel_unit_settings = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_units = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.panel_decimal_settings = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ii_digits = New DevComponents.Editors.IntegerInput()
        Me.chk_trailing_zeros = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_significant_digits = New DevComponents.DotNetBar.LabelX()
        Me.panel_colum_general_settings = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_visible = New DevComponents.DotNetBar.LabelX()
        Me.chk_visible = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_column_settings_heading = New DevComponents.DotNetBar.LabelX()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.supertab_charges_columns.SuspendLayout()
        CType(Me.tree_columns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_column_settings.SuspendLayout()
        Me.panel_info.SuspendLayout()
        Me.panel_unit_settings.SuspendLayout()
        Me.panel_decimal_settings.SuspendLayout()
        CType(Me.ii_digits, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_colum_general_settings.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
        '
        '
        '
        '
        '
        '
        Me.tabs.ControlBox.CloseBox.Name = ""
        '
        '
        '
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.Controls.Add(Me.supertab_charges_columns)
        resources.ApplyResources(Me.tabs, "tabs")
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_columns})
        '
        'tree
        '
        '
        '
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.MultiSelectRule = DevComponents.AdvTree.eMultiSelectRule.AnyNode
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_root})
        '
        'node_root
        '
        Me.node_root.Expanded = True
        Me.node_root.Name = "node_root"
        resources.ApplyResources(Me.node_root, "node_root")
        '
        'tab_columns
        '
        Me.tab_columns.AttachedControl = Me.supertab_charges_columns
        Me.tab_columns.GlobalItem = False
        Me.tab_columns.Name = "tab_columns"
        resources.ApplyResources(Me.tab_columns, "tab_columns")
        '
        'supertab_charges_columns
        '
        Me.supertab_charges_columns.Controls.Add(Me.lbl_info)
        Me.supertab_charges_columns.Controls.Add(Me.tree_columns)
        Me.supertab_charges_columns.Controls.Add(Me.panel_column_settings)
        resources.ApplyResources(Me.supertab_charges_columns, "supertab_charges_columns")
        Me.supertab_charges_columns.Name = "supertab_charges_columns"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.supertab_charges_columns.PanelColor = SuperTabPanelColorTable1
        Me.supertab_charges_columns.TabItem = Me.tab_columns
        '
        'lbl_info
        '
        Me.lbl_info.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lbl_info, "lbl_info")
        Me.lbl_info.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.lbl_info.Image = Global.Aegis.NotificationLabel.ImageType.Information
        Me.lbl_info.ImageSizing = Global.Aegis.NotificationLabel.ImageSize.Small
        Me.lbl_info.ImageTextSpacing = 15
        Me.lbl_info.Name = "lbl_info"
        '
        'tree_columns
        '
        Me.tree_columns.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.tree_columns.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.tree_columns.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree_columns.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree_columns.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.tree_columns, "tree_columns")
        Me.tree_columns.Name = "tree_columns"
        Me.tree_columns.NodesConnector = Me.NodeConnector1
        Me.tree_columns.NodeStyle = Me.ElementStyle1
        Me.tree_columns.PathSeparator = ";"
        Me.tree_columns.Styles.Add(Me.ElementStyle1)
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.ElementStyle1.BorderBottomColor = System.Drawing.Color.FromArgb(CType(CType(25, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ElementStyle1.BorderBottomWidth = 1
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.PaddingBottom = 1
        Me.ElementStyle1.PaddingTop = 1
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        Me.ElementStyle1.TextTrimming = DevComponents.DotNetBar.eStyleTextTrimming.None
        Me.ElementStyle1.WordWrap = True
        '
        'panel_column_settings
        '
        resources.ApplyResources(Me.panel_column_settings, "panel_column_settings")
        Me.panel_column_settings.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_column_settings.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_column_settings.Controls.Add(Me.panel_info)
        Me.panel_column_settings.Controls.Add(Me.panel_unit_settings)
        Me.panel_column_settings.Controls.Add(Me.panel_decimal_settings)
        Me.panel_column_settings.Controls.Add(Me.panel_colum_general_settings)
        Me.panel_column_settings.Controls.Add(Me.PanelEx1)
        Me.panel_column_settings.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_column_settings.Name = "panel_column_settings"
        Me.panel_column_settings.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_column_settings.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_column_settings.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_column_settings.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_column_settings.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_column_settings.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_column_settings.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_column_settings.Style.GradientAngle = 90
        '
        'panel_info
        '
        resources.ApplyResources(Me.panel_info, "panel_info")
        Me.panel_info.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_info.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_info.Controls.Add(Me.LabelX2)
        Me.panel_info.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_info.Name = "panel_info"
        Me.panel_info.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_info.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_info.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_info.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_info.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_info.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_info.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_info.Style.GradientAngle = 90
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.PaddingBottom = 10
        Me.LabelX2.PaddingRight = 10
        Me.LabelX2.PaddingTop = 5
        Me.LabelX2.WordWrap = True
        '
        'panel_unit_settings
        '
        resources.ApplyResources(Me.panel_unit_settings, "panel_unit_settings")
        Me.panel_unit_settings.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_unit_settings.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_unit_settings.Controls.Add(Me.LabelX1)
        Me.panel_unit_settings.Controls.Add(Me.cbo_units)
        Me.panel_unit_settings.Controls.Add(Me.LabelX6)
        Me.panel_unit_settings.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_unit_settings.Name = "panel_unit_settings"
        Me.panel_unit_settings.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_unit_settings.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_unit_settings.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_unit_settings.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_unit_settings.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_unit_settings.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_unit_settings.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_unit_settings.Style.GradientAngle = 90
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
        Me.cbo_units.DisplayMember = "Text"
        Me.cbo_units.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_units.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_units, "cbo_units")
        Me.cbo_units.Name = "cbo_units"
        Me.cbo_units.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        'panel_decimal_settings
        '
        resources.ApplyResources(Me.panel_decimal_settings, "panel_decimal_settings")
        Me.panel_decimal_settings.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_decimal_settings.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_decimal_settings.Controls.Add(Me.LabelX3)
        Me.panel_decimal_settings.Controls.Add(Me.ii_digits)
        Me.panel_decimal_settings.Controls.Add(Me.chk_trailing_zeros)
        Me.panel_decimal_settings.Controls.Add(Me.LabelX5)
        Me.panel_decimal_settings.Controls.Add(Me.lbl_significant_digits)
        Me.panel_decimal_settings.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_decimal_settings.Name = "panel_decimal_settings"
        Me.panel_decimal_settings.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_decimal_settings.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_decimal_settings.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_decimal_settings.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_decimal_settings.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_decimal_settings.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_decimal_settings.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_decimal_settings.Style.GradientAngle = 90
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
        'ii_digits
        '
        '
        '
        '
        Me.ii_digits.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ii_digits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ii_digits.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        resources.ApplyResources(Me.ii_digits, "ii_digits")
        Me.ii_digits.MaxValue = 15
        Me.ii_digits.MinValue = 0
        Me.ii_digits.Name = "ii_digits"
        Me.ii_digits.ShowUpDown = True
        '
        'chk_trailing_zeros
        '
        '
        '
        '
        Me.chk_trailing_zeros.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_trailing_zeros, "chk_trailing_zeros")
        Me.chk_trailing_zeros.Name = "chk_trailing_zeros"
        Me.chk_trailing_zeros.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        'lbl_significant_digits
        '
        resources.ApplyResources(Me.lbl_significant_digits, "lbl_significant_digits")
        '
        '
        '
        Me.lbl_significant_digits.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_significant_digits.Name = "lbl_significant_digits"
        '
        'panel_colum_general_settings
        '
        resources.ApplyResources(Me.panel_colum_general_settings, "panel_colum_general_settings")
        Me.panel_colum_general_settings.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_colum_general_settings.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_colum_general_settings.Controls.Add(Me.lbl_visible)
        Me.panel_colum_general_settings.Controls.Add(Me.chk_visible)
        Me.panel_colum_general_settings.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_colum_general_settings.Name = "panel_colum_general_settings"
        Me.panel_colum_general_settings.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_colum_general_settings.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_colum_general_settings.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_colum_general_settings.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_colum_general_settings.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_colum_general_settings.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_colum_general_settings.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_colum_general_settings.Style.GradientAngle = 90
        '
        'lbl_visible
        '
        '
        '
        '
        Me.lbl_visible.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_visible, "lbl_visible")
        Me.lbl_visible.Name = "lbl_visible"
        '
        'chk_visible
        '
        '
        '
        '
        Me.chk_visible.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_visible.CheckValue = "Y"
        Me.chk_visible.CheckValueChecked = "Y"
        Me.chk_visible.CheckValueIndeterminate = "Y"
        Me.chk_visible.CheckValueUnchecked = "Y"
        resources.ApplyResources(Me.chk_visible, "chk_visible")
        Me.chk_visible.Name = "chk_visible"
        Me.chk_visible.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.lbl_column_settings_heading)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx1.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'lbl_column_settings_heading
        '
        resources.ApplyResources(Me.lbl_column_settings_heading, "lbl_column_settings_heading")
        '
        '
        '
        Me.lbl_column_settings_heading.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_column_settings_heading.Name = "lbl_column_settings_heading"
        '
        'ColumnSettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "ColumnSettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.supertab_charges_columns.ResumeLayout(False)
        Me.supertab_charges_columns.PerformLayout()
        CType(Me.tree_columns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_column_settings.ResumeLayout(False)
        Me.panel_column_settings.PerformLayout()
        Me.panel_info.ResumeLayout(False)
        Me.panel_info.PerformLayout()
        Me.panel_unit_settings.ResumeLayout(False)
        Me.panel_unit_settings.PerformLayout()
        Me.panel_decimal_settings.ResumeLayout(False)
        Me.panel_decimal_settings.PerformLayout()
        CType(Me.ii_digits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_colum_general_settings.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents node_root As DevComponents.AdvTree.Node
    Friend WithEvents supertab_charges_columns As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_columns As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_significant_digits As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_visible As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_column_settings_heading As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_visible As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents panel_column_settings As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_unit_settings As DevComponents.DotNetBar.PanelEx
    Friend WithEvents chk_trailing_zeros As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents panel_decimal_settings As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_colum_general_settings As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ii_digits As DevComponents.Editors.IntegerInput
    Friend WithEvents cbo_units As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents panel_info As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tree_columns As DevComponents.AdvTree.AdvTree
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents lbl_info As Aegis.NotificationLabel

End Class
