<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GenerateRingOutlinesForm
    Inherits ChildFormSuperClass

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GenerateRingOutlinesForm))
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.panel_select_rings = New DevComponents.DotNetBar.PanelEx()
        Me.DisplayRingsTree = New Aegis.SelectableRingsStopesTree(Me.components)
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.panel_parameters = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.ccp_line_color = New CalteNor.CustomColorPickerButton()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.cbo_intersection = New CalteNor.EnumerationComboBox()
        Me.lbl_intersection = New DevComponents.DotNetBar.LabelX()
        Me.lbl_stope_limit = New DevComponents.DotNetBar.LabelX()
        Me.cb_stope_limit = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbo_mesh_type = New CalteNor.EnumerationComboBox()
        Me.lbl_mesh_type = New DevComponents.DotNetBar.LabelX()
        Me.lbl_wireframe_enable = New DevComponents.DotNetBar.LabelX()
        Me.cb_wireframe_enable = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbo_offset_mode = New CalteNor.EnumerationComboBox()
        Me.lbl_offset_mode = New DevComponents.DotNetBar.LabelX()
        Me.lbl_include_slot = New DevComponents.DotNetBar.LabelX()
        Me.cb_include_slot = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbo_hole_charge = New CalteNor.EnumerationComboBox()
        Me.lbl_hole_charge = New DevComponents.DotNetBar.LabelX()
        Me.dui_right_offset = New CalteNor.DoubleUnitInput3()
        Me.lbl_right_offset = New DevComponents.DotNetBar.LabelX()
        Me.dui_left_offset = New CalteNor.DoubleUnitInput3()
        Me.lbl_left_offset = New DevComponents.DotNetBar.LabelX()
        Me.dui_collar_offset = New CalteNor.DoubleUnitInput3()
        Me.dui_toe_offset = New CalteNor.DoubleUnitInput3()
        Me.lbl_toe_offset = New DevComponents.DotNetBar.LabelX()
        Me.lbl_collar_offset = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.textbox_name = New CalteNor.ThemeEnabledTextBox()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_options = New Aegis.SmallSettingsMenuButtonItem()
        Me.btn_increase_digits = New Aegis.SmallIncreaseDecimalButtonItem()
        Me.btn_decrease_digits = New Aegis.SmallDecreaseDecimalButtonItem()
        Me.PanelEx3.SuspendLayout()
        Me.panel_select_rings.SuspendLayout()
        CType(Me.DisplayRingsTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_parameters.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx3
        '
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx3.Controls.Add(Me.panel_select_rings)
        Me.PanelEx3.Controls.Add(Me.panel_parameters)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Top
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        '
        'panel_select_rings
        '
        Me.panel_select_rings.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_select_rings.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_select_rings.Controls.Add(Me.DisplayRingsTree)
        Me.panel_select_rings.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_select_rings, "panel_select_rings")
        Me.panel_select_rings.Name = "panel_select_rings"
        Me.panel_select_rings.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_select_rings.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_select_rings.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_select_rings.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_select_rings.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_select_rings.Style.GradientAngle = 90
        '
        'DisplayRingsTree
        '
        Me.DisplayRingsTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.DisplayRingsTree.AllowDuplicateSelection = True
        Me.DisplayRingsTree.AllowExternalDrop = False
        Me.DisplayRingsTree.AllowLockedRingSelection = False
        Me.DisplayRingsTree.AllowSelectAssociatedWithBlast = False
        Me.DisplayRingsTree.AllowSelectionOfAllRings = False
        Me.DisplayRingsTree.AlternateRowColor = System.Drawing.Color.Snow
        resources.ApplyResources(Me.DisplayRingsTree, "DisplayRingsTree")
        Me.DisplayRingsTree.BackColor = System.Drawing.SystemColors.Window
        Me.DisplayRingsTree.BackgroundStyle.Class = "TreeBorderKey"
        Me.DisplayRingsTree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DisplayRingsTree.CellEdit = True
        Me.DisplayRingsTree.CollapseNonActiveScenariosAndStopes = False
        Me.DisplayRingsTree.DragDropEnabled = False
        Me.DisplayRingsTree.DragDropNodeCopyEnabled = False
        Me.DisplayRingsTree.GridColumnLineResizeEnabled = True
        Me.DisplayRingsTree.GridLinesColor = System.Drawing.Color.White
        Me.DisplayRingsTree.HotTracking = True
        Me.DisplayRingsTree.IsMetric = True
        Me.DisplayRingsTree.KeyboardSearchEnabled = False
        Me.DisplayRingsTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.DisplayRingsTree.MarkEditedRings = True
        Me.DisplayRingsTree.MarkRingsInBlast = True
        Me.DisplayRingsTree.MultiNodeDragCountVisible = False
        Me.DisplayRingsTree.MultiNodeDragDropAllowed = False
        Me.DisplayRingsTree.Name = "DisplayRingsTree"
        Me.DisplayRingsTree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.DisplayRingsTree.NodesConnector = Me.NodeConnector1
        Me.DisplayRingsTree.NodeStyle = Me.ElementStyle1
        Me.DisplayRingsTree.PathSeparator = ";"
        Me.DisplayRingsTree.ShowCheckBoxes = True
        Me.DisplayRingsTree.ShowCheckBoxesWhenRingHasNoHoles = True
        Me.DisplayRingsTree.ShowHoleCount = True
        Me.DisplayRingsTree.ShowRingCheckBoxes = True
        Me.DisplayRingsTree.ShowRingSetCheckBoxes = True
        Me.DisplayRingsTree.Styles.Add(Me.ElementStyle1)
        '
        'Node1
        '
        Me.Node1.Expanded = True
        Me.Node1.Name = "Node1"
        resources.ApplyResources(Me.Node1, "Node1")
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'panel_parameters
        '
        Me.panel_parameters.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_parameters.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_parameters.Controls.Add(Me.PanelEx2)
        Me.panel_parameters.Controls.Add(Me.LabelX1)
        Me.panel_parameters.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_parameters, "panel_parameters")
        Me.panel_parameters.Name = "panel_parameters"
        Me.panel_parameters.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_parameters.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_parameters.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_parameters.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_parameters.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Top
        Me.panel_parameters.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_parameters.Style.GradientAngle = 90
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.ccp_line_color)
        Me.PanelEx2.Controls.Add(Me.LabelX5)
        Me.PanelEx2.Controls.Add(Me.LabelX4)
        Me.PanelEx2.Controls.Add(Me.LabelX2)
        Me.PanelEx2.Controls.Add(Me.cbo_intersection)
        Me.PanelEx2.Controls.Add(Me.lbl_intersection)
        Me.PanelEx2.Controls.Add(Me.lbl_stope_limit)
        Me.PanelEx2.Controls.Add(Me.cb_stope_limit)
        Me.PanelEx2.Controls.Add(Me.cbo_mesh_type)
        Me.PanelEx2.Controls.Add(Me.lbl_mesh_type)
        Me.PanelEx2.Controls.Add(Me.lbl_wireframe_enable)
        Me.PanelEx2.Controls.Add(Me.cb_wireframe_enable)
        Me.PanelEx2.Controls.Add(Me.cbo_offset_mode)
        Me.PanelEx2.Controls.Add(Me.lbl_offset_mode)
        Me.PanelEx2.Controls.Add(Me.lbl_include_slot)
        Me.PanelEx2.Controls.Add(Me.cb_include_slot)
        Me.PanelEx2.Controls.Add(Me.cbo_hole_charge)
        Me.PanelEx2.Controls.Add(Me.lbl_hole_charge)
        Me.PanelEx2.Controls.Add(Me.dui_right_offset)
        Me.PanelEx2.Controls.Add(Me.lbl_right_offset)
        Me.PanelEx2.Controls.Add(Me.dui_left_offset)
        Me.PanelEx2.Controls.Add(Me.lbl_left_offset)
        Me.PanelEx2.Controls.Add(Me.dui_collar_offset)
        Me.PanelEx2.Controls.Add(Me.dui_toe_offset)
        Me.PanelEx2.Controls.Add(Me.lbl_toe_offset)
        Me.PanelEx2.Controls.Add(Me.lbl_collar_offset)
        Me.PanelEx2.Controls.Add(Me.LabelX6)
        Me.PanelEx2.Controls.Add(Me.textbox_name)
        Me.PanelEx2.Controls.Add(Me.LabelX3)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'ccp_line_color
        '
        Me.ccp_line_color.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ccp_line_color.AllowNoColor = False
        Me.ccp_line_color.AutoExpandOnClick = True
        Me.ccp_line_color.ColorIndicatorPadding = 4
        Me.ccp_line_color.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        Me.ccp_line_color.FocusCuesEnabled = False
        Me.ccp_line_color.Image = CType(resources.GetObject("ccp_line_color.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ccp_line_color, "ccp_line_color")
        Me.ccp_line_color.Name = "ccp_line_color"
        Me.ccp_line_color.SelectedColor = System.Drawing.Color.OrangeRed
        Me.ccp_line_color.ShowTransparencyOptions = False
        Me.ccp_line_color.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'cbo_intersection
        '
        Me.cbo_intersection.DisplayMember = "Text"
        Me.cbo_intersection.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_intersection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_intersection.ExcludedEnums = Nothing
        Me.cbo_intersection.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_intersection, "cbo_intersection")
        Me.cbo_intersection.Name = "cbo_intersection"
        Me.cbo_intersection.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'lbl_intersection
        '
        resources.ApplyResources(Me.lbl_intersection, "lbl_intersection")
        Me.lbl_intersection.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_intersection.Name = "lbl_intersection"
        '
        'lbl_stope_limit
        '
        resources.ApplyResources(Me.lbl_stope_limit, "lbl_stope_limit")
        Me.lbl_stope_limit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_stope_limit.Name = "lbl_stope_limit"
        '
        'cb_stope_limit
        '
        Me.cb_stope_limit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cb_stope_limit, "cb_stope_limit")
        Me.cb_stope_limit.Name = "cb_stope_limit"
        Me.cb_stope_limit.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'cbo_mesh_type
        '
        Me.cbo_mesh_type.DisplayMember = "Text"
        Me.cbo_mesh_type.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_mesh_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_mesh_type.DropDownWidth = 200
        Me.cbo_mesh_type.ExcludedEnums = Nothing
        Me.cbo_mesh_type.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_mesh_type, "cbo_mesh_type")
        Me.cbo_mesh_type.Name = "cbo_mesh_type"
        Me.cbo_mesh_type.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'lbl_mesh_type
        '
        resources.ApplyResources(Me.lbl_mesh_type, "lbl_mesh_type")
        Me.lbl_mesh_type.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_mesh_type.Name = "lbl_mesh_type"
        '
        'lbl_wireframe_enable
        '
        resources.ApplyResources(Me.lbl_wireframe_enable, "lbl_wireframe_enable")
        Me.lbl_wireframe_enable.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_wireframe_enable.Name = "lbl_wireframe_enable"
        '
        'cb_wireframe_enable
        '
        Me.cb_wireframe_enable.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cb_wireframe_enable, "cb_wireframe_enable")
        Me.cb_wireframe_enable.Name = "cb_wireframe_enable"
        Me.cb_wireframe_enable.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'cbo_offset_mode
        '
        Me.cbo_offset_mode.DisplayMember = "Text"
        Me.cbo_offset_mode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_offset_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_offset_mode.ExcludedEnums = Nothing
        Me.cbo_offset_mode.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_offset_mode, "cbo_offset_mode")
        Me.cbo_offset_mode.Name = "cbo_offset_mode"
        Me.cbo_offset_mode.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'lbl_offset_mode
        '
        resources.ApplyResources(Me.lbl_offset_mode, "lbl_offset_mode")
        Me.lbl_offset_mode.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_offset_mode.Name = "lbl_offset_mode"
        '
        'lbl_include_slot
        '
        resources.ApplyResources(Me.lbl_include_slot, "lbl_include_slot")
        Me.lbl_include_slot.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_include_slot.Name = "lbl_include_slot"
        '
        'cb_include_slot
        '
        Me.cb_include_slot.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cb_include_slot, "cb_include_slot")
        Me.cb_include_slot.Name = "cb_include_slot"
        Me.cb_include_slot.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'cbo_hole_charge
        '
        Me.cbo_hole_charge.DisplayMember = "Text"
        Me.cbo_hole_charge.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_hole_charge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_hole_charge.ExcludedEnums = Nothing
        Me.cbo_hole_charge.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_hole_charge, "cbo_hole_charge")
        Me.cbo_hole_charge.Name = "cbo_hole_charge"
        Me.cbo_hole_charge.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'lbl_hole_charge
        '
        resources.ApplyResources(Me.lbl_hole_charge, "lbl_hole_charge")
        Me.lbl_hole_charge.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_hole_charge.Name = "lbl_hole_charge"
        '
        'dui_right_offset
        '
        Me.dui_right_offset.BackColor = System.Drawing.Color.Transparent
        Me.dui_right_offset.isInfinityDisplayed = False
        Me.dui_right_offset.IsInputReadOnly = False
        Me.dui_right_offset.isNaNDisplayed = False
        Me.dui_right_offset.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_right_offset, "dui_right_offset")
        Me.dui_right_offset.Name = "dui_right_offset"
        Me.dui_right_offset.DisplayedDigits = 0
        Me.dui_right_offset.PushButtonImage = CType(resources.GetObject("dui_right_offset.PushButtonImage"), System.Drawing.Image)
        Me.dui_right_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.SetToZero
        '
        'lbl_right_offset
        '
        resources.ApplyResources(Me.lbl_right_offset, "lbl_right_offset")
        Me.lbl_right_offset.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_right_offset.Name = "lbl_right_offset"
        '
        'dui_left_offset
        '
        Me.dui_left_offset.BackColor = System.Drawing.Color.Transparent
        Me.dui_left_offset.isInfinityDisplayed = False
        Me.dui_left_offset.IsInputReadOnly = False
        Me.dui_left_offset.isNaNDisplayed = False
        Me.dui_left_offset.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_left_offset, "dui_left_offset")
        Me.dui_left_offset.Name = "dui_left_offset"
        Me.dui_left_offset.DisplayedDigits = 0
        Me.dui_left_offset.PushButtonImage = CType(resources.GetObject("dui_left_offset.PushButtonImage"), System.Drawing.Image)
        Me.dui_left_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.SetToZero
        '
        'lbl_left_offset
        '
        resources.ApplyResources(Me.lbl_left_offset, "lbl_left_offset")
        Me.lbl_left_offset.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_left_offset.Name = "lbl_left_offset"
        '
        'dui_collar_offset
        '
        Me.dui_collar_offset.BackColor = System.Drawing.Color.Transparent
        Me.dui_collar_offset.isInfinityDisplayed = False
        Me.dui_collar_offset.IsInputReadOnly = False
        Me.dui_collar_offset.isNaNDisplayed = False
        Me.dui_collar_offset.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_collar_offset, "dui_collar_offset")
        Me.dui_collar_offset.MaxBaseValue = 0.0R
        Me.dui_collar_offset.Name = "dui_collar_offset"
        Me.dui_collar_offset.DisplayedDigits = 0
        Me.dui_collar_offset.PushButtonImage = CType(resources.GetObject("dui_collar_offset.PushButtonImage"), System.Drawing.Image)
        Me.dui_collar_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.SetToZero
        '
        'dui_toe_offset
        '
        Me.dui_toe_offset.BackColor = System.Drawing.Color.Transparent
        Me.dui_toe_offset.isInfinityDisplayed = False
        Me.dui_toe_offset.IsInputReadOnly = False
        Me.dui_toe_offset.isNaNDisplayed = False
        Me.dui_toe_offset.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_toe_offset, "dui_toe_offset")
        Me.dui_toe_offset.Name = "dui_toe_offset"
        Me.dui_toe_offset.DisplayedDigits = 0
        Me.dui_toe_offset.PushButtonImage = CType(resources.GetObject("dui_toe_offset.PushButtonImage"), System.Drawing.Image)
        Me.dui_toe_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.SetToZero
        '
        'lbl_toe_offset
        '
        resources.ApplyResources(Me.lbl_toe_offset, "lbl_toe_offset")
        Me.lbl_toe_offset.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_toe_offset.Name = "lbl_toe_offset"
        '
        'lbl_collar_offset
        '
        resources.ApplyResources(Me.lbl_collar_offset, "lbl_collar_offset")
        Me.lbl_collar_offset.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_collar_offset.Name = "lbl_collar_offset"
        '
        'LabelX6
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.Name = "LabelX6"
        '
        'textbox_name
        '
        Me.textbox_name.Border.Class = "TextBoxBorder"
        Me.textbox_name.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.textbox_name, "textbox_name")
        Me.textbox_name.Name = "textbox_name"
        Me.textbox_name.PreventEnterBeep = True
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.PaddingBottom = 5
        Me.LabelX1.PaddingLeft = 18
        Me.LabelX1.PaddingRight = 20
        Me.LabelX1.PaddingTop = 15
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.btn_cancel)
        Me.PanelEx1.Controls.Add(Me.btn_ok)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Top
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'btn_cancel
        '
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'btn_ok
        '
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.DockedBorderStyle = DevComponents.DotNetBar.eBorderType.NoBorder
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_options, Me.btn_increase_digits, Me.btn_decrease_digits})
        Me.Bar1.ItemSpacing = 5
        Me.Bar1.Name = "Bar1"
        Me.Bar1.PaddingBottom = 0
        Me.Bar1.PaddingLeft = 0
        Me.Bar1.PaddingRight = 0
        Me.Bar1.PaddingTop = 0
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar1.TabStop = False
        '
        'btn_options
        '
        Me.btn_options.AutoExpandOnClick = True
        Me.btn_options.Name = "btn_options"
        Me.btn_options.ShowUnitSelectorsChecked = False
        '
        'btn_increase_digits
        '
        Me.btn_increase_digits.BeginGroup = True
        Me.btn_increase_digits.IconSize = Aegis.SmallIncreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_increase_digits.Name = "btn_increase_digits"
        '
        'btn_decrease_digits
        '
        Me.btn_decrease_digits.IconSize = Aegis.SmallDecreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_decrease_digits.Name = "btn_decrease_digits"
        '
        'GenerateRingOutlinesForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx3)
        Me.Controls.Add(Me.Bar1)
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "GenerateRingOutlinesForm"
        Me.PanelEx3.ResumeLayout(False)
        Me.panel_select_rings.ResumeLayout(False)
        CType(Me.DisplayRingsTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_parameters.ResumeLayout(False)
        Me.panel_parameters.PerformLayout()
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panel_select_rings As DevComponents.DotNetBar.PanelEx
    Friend WithEvents DisplayRingsTree As SelectableRingsStopesTree
    Friend WithEvents Node1 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents panel_parameters As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents textbox_name As CalteNor.ThemeEnabledTextBox
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_options As SmallSettingsMenuButtonItem
    Friend WithEvents btn_increase_digits As SmallIncreaseDecimalButtonItem
    Friend WithEvents btn_decrease_digits As SmallDecreaseDecimalButtonItem
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_intersection As CalteNor.EnumerationComboBox
    Friend WithEvents lbl_intersection As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_stope_limit As DevComponents.DotNetBar.LabelX
    Friend WithEvents cb_stope_limit As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents cbo_mesh_type As CalteNor.EnumerationComboBox
    Friend WithEvents lbl_mesh_type As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_wireframe_enable As DevComponents.DotNetBar.LabelX
    Friend WithEvents cb_wireframe_enable As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents cbo_offset_mode As CalteNor.EnumerationComboBox
    Friend WithEvents lbl_offset_mode As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_include_slot As DevComponents.DotNetBar.LabelX
    Friend WithEvents cb_include_slot As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents cbo_hole_charge As CalteNor.EnumerationComboBox
    Friend WithEvents lbl_hole_charge As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_right_offset As CalteNor.DoubleUnitInput3
    Friend WithEvents lbl_right_offset As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_left_offset As CalteNor.DoubleUnitInput3
    Friend WithEvents lbl_left_offset As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_collar_offset As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_toe_offset As CalteNor.DoubleUnitInput3
    Friend WithEvents lbl_toe_offset As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_collar_offset As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ccp_line_color As CalteNor.CustomColorPickerButton
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
End Class
