Imports Lansaren.Data
Imports DevComponents.AdvTree
Imports DevComponents.DotNetBar

Namespace Forms.Integer_Hole_Rotation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class HoleRotationRoundingForm
    Inherits ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HoleRotationRoundingForm))
        Me.SelectableRingObjectsTree1 = New Aegis.SelectableRingObjectsTree(Me.components)
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_slot_re_drill = New Aegis.NotificationLabel()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.cbo_resulting_hole = New CalteNor.EnumerationComboBox()
        Me.ComboItem2 = New DevComponents.Editors.ComboItem()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.panel_slot = New DevComponents.DotNetBar.PanelEx()
        Me.cbo_slot_override = New CalteNor.EnumerationComboBox()
        Me.ComboItem1 = New DevComponents.Editors.ComboItem()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.panel_start_angle = New DevComponents.DotNetBar.PanelEx()
        Me.angletxt_starting_angle = New CalteNor.AngleDisplayTextbox3()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.cbo_start_hole = New CalteNor.EnumerationComboBox()
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
        Me.dui_roundto = New CalteNor.DoubleUnitInput3()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.panel_other_explosive_parameters = New DevComponents.DotNetBar.PanelEx()
        Me.dui_toe_spacing = New CalteNor.DoubleUnitInput3()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.Btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.btn_accept = New DevComponents.DotNetBar.ButtonX()
        CType(Me.SelectableRingObjectsTree1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx3.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.panel_slot.SuspendLayout()
        Me.panel_start_angle.SuspendLayout()
        Me.PanelEx4.SuspendLayout()
        Me.PanelEx5.SuspendLayout()
        Me.panel_other_explosive_parameters.SuspendLayout()
        Me.SuspendLayout()
        '
        'SelectableRingObjectsTree1
        '
        Me.SelectableRingObjectsTree1.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.SelectableRingObjectsTree1.AllowDuplicateSelection = True
        Me.SelectableRingObjectsTree1.AllowExternalDrop = False
        Me.SelectableRingObjectsTree1.AllowLockedRingSelection = False
        Me.SelectableRingObjectsTree1.AllowSelectAssociatedWithBlast = False
        Me.SelectableRingObjectsTree1.AllowSelectionOfAllRings = False
        Me.SelectableRingObjectsTree1.AlternateRowColor = System.Drawing.Color.Snow
        resources.ApplyResources(Me.SelectableRingObjectsTree1, "SelectableRingObjectsTree1")
        Me.SelectableRingObjectsTree1.BackColor = System.Drawing.SystemColors.Window
        Me.SelectableRingObjectsTree1.BackgroundStyle.Class = "TreeBorderKey"
        Me.SelectableRingObjectsTree1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SelectableRingObjectsTree1.CellEdit = True
        Me.SelectableRingObjectsTree1.CollapseNonActiveScenariosAndStopes = False
        Me.SelectableRingObjectsTree1.DragDropEnabled = False
        Me.SelectableRingObjectsTree1.DragDropNodeCopyEnabled = False
        Me.SelectableRingObjectsTree1.GridColumnLineResizeEnabled = True
        Me.SelectableRingObjectsTree1.GridLinesColor = System.Drawing.Color.White
        Me.SelectableRingObjectsTree1.HideCheckBoxEmptyRings = False
        Me.SelectableRingObjectsTree1.HotTracking = True
        Me.SelectableRingObjectsTree1.IsMetric = True
        Me.SelectableRingObjectsTree1.KeyboardSearchEnabled = False
        Me.SelectableRingObjectsTree1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.SelectableRingObjectsTree1.MarkEditedRings = True
        Me.SelectableRingObjectsTree1.MarkRingsInBlast = True
        Me.SelectableRingObjectsTree1.MultiNodeDragCountVisible = False
        Me.SelectableRingObjectsTree1.MultiNodeDragDropAllowed = False
        Me.SelectableRingObjectsTree1.Name = "SelectableRingObjectsTree1"
        Me.SelectableRingObjectsTree1.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.SelectableRingObjectsTree1.NodesConnector = Me.NodeConnector1
        Me.SelectableRingObjectsTree1.NodeStyle = Me.ElementStyle1
        Me.SelectableRingObjectsTree1.PathSeparator = ";"
        Me.SelectableRingObjectsTree1.ShowBlastCheckBoxes = True
        Me.SelectableRingObjectsTree1.ShowCheckBoxes = True
        Me.SelectableRingObjectsTree1.ShowCheckBoxesWhenBlastHasNoCharges = True
        Me.SelectableRingObjectsTree1.ShowCheckBoxesWhenRingHasNoHoles = False
        Me.SelectableRingObjectsTree1.ShowHoleCount = False
        Me.SelectableRingObjectsTree1.ShowRingCheckBoxes = True
        Me.SelectableRingObjectsTree1.ShowRingSetCheckBoxes = True
        Me.SelectableRingObjectsTree1.ShowSlot = False
        Me.SelectableRingObjectsTree1.Styles.Add(Me.ElementStyle1)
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
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.WordWrap = True
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'PanelEx3
        '
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx3.Controls.Add(Me.SelectableRingObjectsTree1)
        Me.PanelEx3.Controls.Add(Me.btn_ok)
        Me.PanelEx3.Controls.Add(Me.PanelEx2)
        Me.PanelEx3.Controls.Add(Me.Btn_cancel)
        Me.PanelEx3.Controls.Add(Me.btn_accept)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        '
        'btn_ok
        '
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.Color.Transparent
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.lbl_slot_re_drill)
        Me.PanelEx2.Controls.Add(Me.PanelEx1)
        Me.PanelEx2.Controls.Add(Me.panel_slot)
        Me.PanelEx2.Controls.Add(Me.panel_start_angle)
        Me.PanelEx2.Controls.Add(Me.PanelEx4)
        Me.PanelEx2.Controls.Add(Me.PanelEx5)
        Me.PanelEx2.Controls.Add(Me.panel_other_explosive_parameters)
        Me.PanelEx2.Controls.Add(Me.LabelX5)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'lbl_slot_re_drill
        '
        Me.lbl_slot_re_drill.BackColor = System.Drawing.Color.Transparent
        Me.lbl_slot_re_drill.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.lbl_slot_re_drill.Image = Aegis.NotificationLabel.ImageType.Warning
        Me.lbl_slot_re_drill.ImageSizing = Aegis.NotificationLabel.ImageSize.Small
        Me.lbl_slot_re_drill.ImageTextSpacing = 5
        resources.ApplyResources(Me.lbl_slot_re_drill, "lbl_slot_re_drill")
        Me.lbl_slot_re_drill.Name = "lbl_slot_re_drill"
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.Color.Transparent
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.cbo_resulting_hole)
        Me.PanelEx1.Controls.Add(Me.LabelX7)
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
        'cbo_resulting_hole
        '
        Me.cbo_resulting_hole.DisplayMember = "str"
        Me.cbo_resulting_hole.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_resulting_hole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_resulting_hole.DropDownWidth = 300
        Me.cbo_resulting_hole.ExcludedEnums = Nothing
        Me.cbo_resulting_hole.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_resulting_hole, "cbo_resulting_hole")
        Me.cbo_resulting_hole.Items.AddRange(New Object() {Me.ComboItem2})
        Me.cbo_resulting_hole.Name = "cbo_resulting_hole"
        Me.cbo_resulting_hole.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ComboItem2
        '
        resources.ApplyResources(Me.ComboItem2, "ComboItem2")
        '
        'LabelX7
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.Name = "LabelX7"
        '
        'panel_slot
        '
        resources.ApplyResources(Me.panel_slot, "panel_slot")
        Me.panel_slot.CanvasColor = System.Drawing.Color.Transparent
        Me.panel_slot.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_slot.Controls.Add(Me.cbo_slot_override)
        Me.panel_slot.Controls.Add(Me.LabelX6)
        Me.panel_slot.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_slot.Name = "panel_slot"
        Me.panel_slot.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_slot.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_slot.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_slot.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_slot.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_slot.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_slot.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_slot.Style.GradientAngle = 90
        '
        'cbo_slot_override
        '
        Me.cbo_slot_override.DisplayMember = "str"
        Me.cbo_slot_override.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_slot_override.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_slot_override.ExcludedEnums = Nothing
        Me.cbo_slot_override.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_slot_override, "cbo_slot_override")
        Me.cbo_slot_override.Items.AddRange(New Object() {Me.ComboItem1})
        Me.cbo_slot_override.Name = "cbo_slot_override"
        Me.cbo_slot_override.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ComboItem1
        '
        resources.ApplyResources(Me.ComboItem1, "ComboItem1")
        '
        'LabelX6
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.Name = "LabelX6"
        '
        'panel_start_angle
        '
        resources.ApplyResources(Me.panel_start_angle, "panel_start_angle")
        Me.panel_start_angle.CanvasColor = System.Drawing.Color.Transparent
        Me.panel_start_angle.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_start_angle.Controls.Add(Me.angletxt_starting_angle)
        Me.panel_start_angle.Controls.Add(Me.LabelX4)
        Me.panel_start_angle.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_start_angle.Name = "panel_start_angle"
        Me.panel_start_angle.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_start_angle.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_start_angle.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_start_angle.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_start_angle.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_start_angle.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_start_angle.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_start_angle.Style.GradientAngle = 90
        '
        'angletxt_starting_angle
        '
        Me.angletxt_starting_angle.AngularConvention = Nothing
        Me.angletxt_starting_angle.IgnoreAngularConverter = False
        Me.angletxt_starting_angle.IsDumpConvention = False
        resources.ApplyResources(Me.angletxt_starting_angle, "angletxt_starting_angle")
        Me.angletxt_starting_angle.Name = "angletxt_starting_angle"
        Me.angletxt_starting_angle.RoundingProvider = Nothing
        Me.angletxt_starting_angle.Value = 0.0R
        '
        'PanelEx4
        '
        resources.ApplyResources(Me.PanelEx4, "PanelEx4")
        Me.PanelEx4.CanvasColor = System.Drawing.Color.Transparent
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx4.Controls.Add(Me.cbo_start_hole)
        Me.PanelEx4.Controls.Add(Me.LabelX1)
        Me.PanelEx4.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx4.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx4.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx4.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx4.Style.GradientAngle = 90
        '
        'cbo_start_hole
        '
        Me.cbo_start_hole.DisplayMember = "str"
        Me.cbo_start_hole.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_start_hole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_start_hole.ExcludedEnums = Nothing
        Me.cbo_start_hole.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_start_hole, "cbo_start_hole")
        Me.cbo_start_hole.Name = "cbo_start_hole"
        Me.cbo_start_hole.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'PanelEx5
        '
        resources.ApplyResources(Me.PanelEx5, "PanelEx5")
        Me.PanelEx5.CanvasColor = System.Drawing.Color.Transparent
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx5.Controls.Add(Me.dui_roundto)
        Me.PanelEx5.Controls.Add(Me.LabelX2)
        Me.PanelEx5.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx5.Name = "PanelEx5"
        Me.PanelEx5.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx5.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx5.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx5.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx5.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx5.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx5.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx5.Style.GradientAngle = 90
        '
        'dui_roundto
        '
        Me.dui_roundto.BackColor = System.Drawing.Color.Transparent
        Me.dui_roundto.BaseValue = Double.NaN
        Me.dui_roundto.DisplayValue = Double.NaN
        Me.dui_roundto.IsInputReadOnly = False
        Me.dui_roundto.isNaNDisplayed = False
        Me.dui_roundto.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_roundto, "dui_roundto")
        Me.dui_roundto.Name = "dui_roundto"
        Me.dui_roundto.PushButtonImage = CType(resources.GetObject("dui_roundto.PushButtonImage"), System.Drawing.Image)
        Me.dui_roundto.WidthOfUnitSelector = 27
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        'panel_other_explosive_parameters
        '
        resources.ApplyResources(Me.panel_other_explosive_parameters, "panel_other_explosive_parameters")
        Me.panel_other_explosive_parameters.CanvasColor = System.Drawing.Color.Transparent
        Me.panel_other_explosive_parameters.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_other_explosive_parameters.Controls.Add(Me.LabelX3)
        Me.panel_other_explosive_parameters.Controls.Add(Me.dui_toe_spacing)
        Me.panel_other_explosive_parameters.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_other_explosive_parameters.Name = "panel_other_explosive_parameters"
        Me.panel_other_explosive_parameters.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_other_explosive_parameters.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_other_explosive_parameters.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_other_explosive_parameters.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_other_explosive_parameters.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_other_explosive_parameters.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_other_explosive_parameters.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_other_explosive_parameters.Style.GradientAngle = 90
        '
        'dui_toe_spacing
        '
        Me.dui_toe_spacing.BackColor = System.Drawing.Color.Transparent
        Me.dui_toe_spacing.BaseValue = Double.NaN
        Me.dui_toe_spacing.DisplayValue = Double.NaN
        Me.dui_toe_spacing.IsInputReadOnly = False
        Me.dui_toe_spacing.isNaNDisplayed = False
        Me.dui_toe_spacing.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_toe_spacing, "dui_toe_spacing")
        Me.dui_toe_spacing.Name = "dui_toe_spacing"
        Me.dui_toe_spacing.PushButtonImage = CType(resources.GetObject("dui_toe_spacing.PushButtonImage"), System.Drawing.Image)
        Me.dui_toe_spacing.WidthOfUnitSelector = 27
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.PaddingBottom = 6
        Me.LabelX5.PaddingLeft = 17
        '
        'Btn_cancel
        '
        Me.Btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.Btn_cancel, "Btn_cancel")
        Me.Btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.Btn_cancel.Name = "Btn_cancel"
        Me.Btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'btn_accept
        '
        Me.btn_accept.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_accept, "btn_accept")
        Me.btn_accept.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_accept.Name = "btn_accept"
        Me.btn_accept.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'HoleRotationRoundingForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "HoleRotationRoundingForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        CType(Me.SelectableRingObjectsTree1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        Me.PanelEx1.ResumeLayout(False)
        Me.panel_slot.ResumeLayout(False)
        Me.panel_start_angle.ResumeLayout(False)
        Me.PanelEx4.ResumeLayout(False)
        Me.PanelEx5.ResumeLayout(False)
        Me.panel_other_explosive_parameters.ResumeLayout(False)
        Me.panel_other_explosive_parameters.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents angletxt_starting_angle As CalteNor.AngleDisplayTextbox3
    Friend WithEvents dui_toe_spacing As CalteNor.DoubleUnitInput3
    Friend WithEvents ComboItem1 As DevComponents.Editors.ComboItem
    Private WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Private WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Private WithEvents SelectableRingObjectsTree1 As Aegis.SelectableRingObjectsTree
    Private WithEvents Node1 As DevComponents.AdvTree.Node
    Private WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Private WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Private WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Private WithEvents Btn_cancel As DevComponents.DotNetBar.ButtonX
    Private WithEvents btn_accept As DevComponents.DotNetBar.ButtonX
    Private WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Private WithEvents panel_slot As DevComponents.DotNetBar.PanelEx
    Private WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Private WithEvents panel_start_angle As DevComponents.DotNetBar.PanelEx
    Private WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Private WithEvents panel_other_explosive_parameters As DevComponents.DotNetBar.PanelEx
    Private WithEvents cbo_start_hole As CalteNor.EnumerationComboBox
    Private WithEvents cbo_slot_override As CalteNor.EnumerationComboBox
    Private WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Private WithEvents cbo_resulting_hole As CalteNor.EnumerationComboBox
    Friend WithEvents ComboItem2 As DevComponents.Editors.ComboItem
    Private WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_slot_re_drill As Aegis.NotificationLabel
    Private WithEvents PanelEx5 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents dui_roundto As CalteNor.DoubleUnitInput3
    Private WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
End Class
End Namespace
