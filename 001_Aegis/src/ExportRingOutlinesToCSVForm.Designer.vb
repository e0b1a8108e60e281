<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportRingOutlinesToCSVForm
    Inherits Aegis.ChildFormSuperClass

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExportRingOutlinesToCSVForm))
        Me.btn_export = New DevComponents.DotNetBar.ButtonX()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_error_set_parameters = New Aegis.NotificationLabel()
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
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.Node2 = New DevComponents.AdvTree.Node()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.SelectableRingsStopesTree2 = New Aegis.SelectableRingsStopesTree(Me.components)
        Me.Node4 = New DevComponents.AdvTree.Node()
        Me.NodeConnector3 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle3 = New DevComponents.DotNetBar.ElementStyle()
        Me.SelectableRingsStopesTree1 = New Aegis.SelectableRingsStopesTree(Me.components)
        Me.Node3 = New DevComponents.AdvTree.Node()
        Me.NodeConnector2 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.PanelEx3.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        CType(Me.SelectableRingsStopesTree2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SelectableRingsStopesTree1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btn_export
        '
        Me.btn_export.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_export, "btn_export")
        Me.btn_export.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_export.Name = "btn_export"
        Me.btn_export.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'btn_cancel
        '
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_error_set_parameters
        '
        Me.lbl_error_set_parameters.BackColor = System.Drawing.Color.Transparent
        Me.lbl_error_set_parameters.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.lbl_error_set_parameters.Image = Aegis.NotificationLabel.ImageType.Warning
        Me.lbl_error_set_parameters.ImageSizing = Aegis.NotificationLabel.ImageSize.Small
        Me.lbl_error_set_parameters.ImageTextSpacing = 5
        resources.ApplyResources(Me.lbl_error_set_parameters, "lbl_error_set_parameters")
        Me.lbl_error_set_parameters.Name = "lbl_error_set_parameters"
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
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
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
        Me.cbo_intersection.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_intersection
        '
        resources.ApplyResources(Me.lbl_intersection, "lbl_intersection")
        '
        '
        '
        Me.lbl_intersection.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_intersection.Name = "lbl_intersection"
        '
        'lbl_stope_limit
        '
        resources.ApplyResources(Me.lbl_stope_limit, "lbl_stope_limit")
        '
        '
        '
        Me.lbl_stope_limit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_stope_limit.Name = "lbl_stope_limit"
        '
        'cb_stope_limit
        '
        resources.ApplyResources(Me.cb_stope_limit, "cb_stope_limit")
        '
        '
        '
        Me.cb_stope_limit.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.cb_stope_limit.Name = "cb_stope_limit"
        Me.cb_stope_limit.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        Me.cbo_mesh_type.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_mesh_type
        '
        resources.ApplyResources(Me.lbl_mesh_type, "lbl_mesh_type")
        '
        '
        '
        Me.lbl_mesh_type.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_mesh_type.Name = "lbl_mesh_type"
        '
        'lbl_wireframe_enable
        '
        resources.ApplyResources(Me.lbl_wireframe_enable, "lbl_wireframe_enable")
        '
        '
        '
        Me.lbl_wireframe_enable.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_wireframe_enable.Name = "lbl_wireframe_enable"
        '
        'cb_wireframe_enable
        '
        '
        '
        '
        Me.cb_wireframe_enable.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cb_wireframe_enable, "cb_wireframe_enable")
        Me.cb_wireframe_enable.Name = "cb_wireframe_enable"
        Me.cb_wireframe_enable.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        Me.cbo_offset_mode.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_offset_mode
        '
        resources.ApplyResources(Me.lbl_offset_mode, "lbl_offset_mode")
        '
        '
        '
        Me.lbl_offset_mode.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_offset_mode.Name = "lbl_offset_mode"
        '
        'lbl_include_slot
        '
        resources.ApplyResources(Me.lbl_include_slot, "lbl_include_slot")
        '
        '
        '
        Me.lbl_include_slot.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_include_slot.Name = "lbl_include_slot"
        '
        'cb_include_slot
        '
        '
        '
        '
        Me.cb_include_slot.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.cb_include_slot, "cb_include_slot")
        Me.cb_include_slot.Name = "cb_include_slot"
        Me.cb_include_slot.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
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
        Me.cbo_hole_charge.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_hole_charge
        '
        resources.ApplyResources(Me.lbl_hole_charge, "lbl_hole_charge")
        '
        '
        '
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
        Me.dui_right_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        Me.dui_right_offset.WidthOfUnitSelector = 35
        '
        'lbl_right_offset
        '
        resources.ApplyResources(Me.lbl_right_offset, "lbl_right_offset")
        '
        '
        '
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
        Me.dui_left_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        Me.dui_left_offset.WidthOfUnitSelector = 35
        '
        'lbl_left_offset
        '
        resources.ApplyResources(Me.lbl_left_offset, "lbl_left_offset")
        '
        '
        '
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
        Me.dui_collar_offset.MaxBaseValue = 0R
        Me.dui_collar_offset.Name = "dui_collar_offset"
        Me.dui_collar_offset.DisplayedDigits = 0
        Me.dui_collar_offset.PushButtonImage = CType(resources.GetObject("dui_collar_offset.PushButtonImage"), System.Drawing.Image)
        Me.dui_collar_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        Me.dui_collar_offset.WidthOfUnitSelector = 35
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
        Me.dui_toe_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        Me.dui_toe_offset.WidthOfUnitSelector = 35
        '
        'lbl_toe_offset
        '
        resources.ApplyResources(Me.lbl_toe_offset, "lbl_toe_offset")
        '
        '
        '
        Me.lbl_toe_offset.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_toe_offset.Name = "lbl_toe_offset"
        '
        'lbl_collar_offset
        '
        resources.ApplyResources(Me.lbl_collar_offset, "lbl_collar_offset")
        '
        '
        '
        Me.lbl_collar_offset.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_collar_offset.Name = "lbl_collar_offset"
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Metro
        '
        'PanelEx3
        '
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.CanvasColor = System.Drawing.Color.Transparent
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx3.Controls.Add(Me.LabelX4)
        Me.PanelEx3.Controls.Add(Me.lbl_hole_charge)
        Me.PanelEx3.Controls.Add(Me.LabelX2)
        Me.PanelEx3.Controls.Add(Me.cbo_hole_charge)
        Me.PanelEx3.Controls.Add(Me.cbo_intersection)
        Me.PanelEx3.Controls.Add(Me.cb_include_slot)
        Me.PanelEx3.Controls.Add(Me.lbl_intersection)
        Me.PanelEx3.Controls.Add(Me.lbl_include_slot)
        Me.PanelEx3.Controls.Add(Me.lbl_stope_limit)
        Me.PanelEx3.Controls.Add(Me.lbl_offset_mode)
        Me.PanelEx3.Controls.Add(Me.cb_stope_limit)
        Me.PanelEx3.Controls.Add(Me.cbo_offset_mode)
        Me.PanelEx3.Controls.Add(Me.cbo_mesh_type)
        Me.PanelEx3.Controls.Add(Me.cb_wireframe_enable)
        Me.PanelEx3.Controls.Add(Me.lbl_mesh_type)
        Me.PanelEx3.Controls.Add(Me.lbl_wireframe_enable)
        Me.PanelEx3.Controls.Add(Me.lbl_error_set_parameters)
        Me.PanelEx3.Controls.Add(Me.dui_right_offset)
        Me.PanelEx3.Controls.Add(Me.LabelX1)
        Me.PanelEx3.Controls.Add(Me.lbl_right_offset)
        Me.PanelEx3.Controls.Add(Me.lbl_collar_offset)
        Me.PanelEx3.Controls.Add(Me.dui_left_offset)
        Me.PanelEx3.Controls.Add(Me.lbl_toe_offset)
        Me.PanelEx3.Controls.Add(Me.lbl_left_offset)
        Me.PanelEx3.Controls.Add(Me.dui_toe_offset)
        Me.PanelEx3.Controls.Add(Me.dui_collar_offset)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelEx3.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx3.Style.GradientAngle = 90
        '
        'Node2
        '
        Me.Node2.Expanded = True
        Me.Node2.Name = "Node2"
        resources.ApplyResources(Me.Node2, "Node2")
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.SelectableRingsStopesTree2)
        Me.PanelEx1.Controls.Add(Me.PanelEx3)
        Me.PanelEx1.Controls.Add(Me.btn_export)
        Me.PanelEx1.Controls.Add(Me.btn_cancel)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'SelectableRingsStopesTree2
        '
        Me.SelectableRingsStopesTree2.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.SelectableRingsStopesTree2.AllowExternalDrop = False
        Me.SelectableRingsStopesTree2.AllowLockedRingSelection = False
        Me.SelectableRingsStopesTree2.AllowSelectAssociatedWithBlast = False
        Me.SelectableRingsStopesTree2.AllowSelectionOfAllRings = False
        Me.SelectableRingsStopesTree2.AlternateRowColor = System.Drawing.Color.Snow
        Me.SelectableRingsStopesTree2.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.SelectableRingsStopesTree2.BackgroundStyle.Class = "TreeBorderKey"
        Me.SelectableRingsStopesTree2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SelectableRingsStopesTree2.CellEdit = True
        Me.SelectableRingsStopesTree2.CollapseNonActiveScenariosAndStopes = False
        Me.SelectableRingsStopesTree2.DragDropEnabled = False
        Me.SelectableRingsStopesTree2.DragDropNodeCopyEnabled = False
        Me.SelectableRingsStopesTree2.GridColumnLineResizeEnabled = True
        Me.SelectableRingsStopesTree2.GridLinesColor = System.Drawing.Color.White
        Me.SelectableRingsStopesTree2.HotTracking = True
        Me.SelectableRingsStopesTree2.IsMetric = False
        Me.SelectableRingsStopesTree2.KeyboardSearchEnabled = False
        Me.SelectableRingsStopesTree2.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.SelectableRingsStopesTree2, "SelectableRingsStopesTree2")
        Me.SelectableRingsStopesTree2.MultiNodeDragCountVisible = False
        Me.SelectableRingsStopesTree2.MultiNodeDragDropAllowed = False
        Me.SelectableRingsStopesTree2.Name = "SelectableRingsStopesTree2"
        Me.SelectableRingsStopesTree2.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node4})
        Me.SelectableRingsStopesTree2.NodesConnector = Me.NodeConnector3
        Me.SelectableRingsStopesTree2.NodeStyle = Me.ElementStyle3
        Me.SelectableRingsStopesTree2.PathSeparator = ";"
        Me.SelectableRingsStopesTree2.SelectionBoxStyle = DevComponents.AdvTree.eSelectionStyle.FullRowSelect
        Me.SelectableRingsStopesTree2.ShowCheckBoxes = True
        Me.SelectableRingsStopesTree2.ShowCheckBoxesWhenRingHasNoHoles = True
        Me.SelectableRingsStopesTree2.ShowHoleCount = True
        Me.SelectableRingsStopesTree2.ShowRingCheckBoxes = True
        Me.SelectableRingsStopesTree2.ShowRingSetCheckBoxes = True
        Me.SelectableRingsStopesTree2.Styles.Add(Me.ElementStyle3)
        '
        'Node4
        '
        Me.Node4.Expanded = True
        Me.Node4.Name = "Node4"
        resources.ApplyResources(Me.Node4, "Node4")
        '
        'NodeConnector3
        '
        Me.NodeConnector3.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle3
        '
        Me.ElementStyle3.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle3.Name = "ElementStyle3"
        Me.ElementStyle3.TextColor = System.Drawing.SystemColors.ControlText
        '
        'SelectableRingsStopesTree1
        '
        Me.SelectableRingsStopesTree1.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.SelectableRingsStopesTree1.AllowExternalDrop = False
        Me.SelectableRingsStopesTree1.AllowLockedRingSelection = False
        Me.SelectableRingsStopesTree1.AllowSelectAssociatedWithBlast = False
        Me.SelectableRingsStopesTree1.AllowSelectionOfAllRings = False
        Me.SelectableRingsStopesTree1.AlternateRowColor = System.Drawing.Color.Snow
        Me.SelectableRingsStopesTree1.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.SelectableRingsStopesTree1.BackgroundStyle.Class = "TreeBorderKey"
        Me.SelectableRingsStopesTree1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SelectableRingsStopesTree1.CellEdit = True
        Me.SelectableRingsStopesTree1.CollapseNonActiveScenariosAndStopes = False
        Me.SelectableRingsStopesTree1.DragDropEnabled = False
        Me.SelectableRingsStopesTree1.DragDropNodeCopyEnabled = False
        Me.SelectableRingsStopesTree1.GridColumnLineResizeEnabled = True
        Me.SelectableRingsStopesTree1.GridLinesColor = System.Drawing.Color.White
        Me.SelectableRingsStopesTree1.HotTracking = True
        Me.SelectableRingsStopesTree1.IsMetric = True
        Me.SelectableRingsStopesTree1.KeyboardSearchEnabled = False
        Me.SelectableRingsStopesTree1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.SelectableRingsStopesTree1, "SelectableRingsStopesTree1")
        Me.SelectableRingsStopesTree1.MultiNodeDragCountVisible = False
        Me.SelectableRingsStopesTree1.MultiNodeDragDropAllowed = False
        Me.SelectableRingsStopesTree1.Name = "SelectableRingsStopesTree1"
        Me.SelectableRingsStopesTree1.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node3})
        Me.SelectableRingsStopesTree1.NodesConnector = Me.NodeConnector2
        Me.SelectableRingsStopesTree1.NodeStyle = Me.ElementStyle2
        Me.SelectableRingsStopesTree1.PathSeparator = ";"
        Me.SelectableRingsStopesTree1.ShowCheckBoxes = True
        Me.SelectableRingsStopesTree1.ShowCheckBoxesWhenRingHasNoHoles = True
        Me.SelectableRingsStopesTree1.ShowHoleCount = False
        Me.SelectableRingsStopesTree1.ShowRingCheckBoxes = True
        Me.SelectableRingsStopesTree1.ShowRingSetCheckBoxes = True
        Me.SelectableRingsStopesTree1.Styles.Add(Me.ElementStyle2)
        '
        'Node3
        '
        Me.Node3.Expanded = True
        Me.Node3.Name = "Node3"
        resources.ApplyResources(Me.Node3, "Node3")
        '
        'NodeConnector2
        '
        Me.NodeConnector2.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle2
        '
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Name = "ElementStyle2"
        Me.ElementStyle2.TextColor = System.Drawing.SystemColors.ControlText
        '
        'ExportRingOutlinesToCSVForm
        '
        Me.AcceptButton = Me.btn_export
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ExportRingOutlinesToCSVForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx3.PerformLayout()
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.SelectableRingsStopesTree2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SelectableRingsStopesTree1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_export As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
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
    Friend WithEvents lbl_error_set_parameters As Aegis.NotificationLabel
    Private WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Node2 As DevComponents.AdvTree.Node
    Private WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents SelectableRingsStopesTree2 As SelectableRingsStopesTree
    Friend WithEvents Node4 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector3 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle3 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents SelectableRingsStopesTree1 As SelectableRingsStopesTree
    Friend WithEvents Node3 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector2 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
End Class
