<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BridgeRingOutlinesControl
    Inherits Aegis.BaseGlobalDisplayUnitsControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BridgeRingOutlinesControl))
        Me.panel_main = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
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
        Me.cbo_intersection = New CalteNor.EnumerationComboBox()
        Me.lbl_intersection = New DevComponents.DotNetBar.LabelX()
        Me.lbl_stope_limit = New DevComponents.DotNetBar.LabelX()
        Me.cb_stope_limit = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.cbo_mesh_type = New CalteNor.EnumerationComboBox()
        Me.lbl_mesh_type = New DevComponents.DotNetBar.LabelX()
        Me.textbox_name = New CalteNor.ThemeEnabledTextBox()
        Me.panel_group_name = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX19 = New DevComponents.DotNetBar.LabelX()
        Me.panel_extend = New DevComponents.DotNetBar.PanelEx()
        Me.panel_main.SuspendLayout()
        Me.panel_group_name.SuspendLayout()
        Me.panel_extend.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel_main
        '
        resources.ApplyResources(Me.panel_main, "panel_main")
        '
        '
        '
        Me.panel_main.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_main.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_main.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_main.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_main.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_main.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_main.Style.GradientAngle = 90
        Me.panel_main.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_main.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_main.Controls.Add(Me.LabelX4)
        Me.panel_main.Controls.Add(Me.LabelX2)
        Me.panel_main.Controls.Add(Me.lbl_wireframe_enable)
        Me.panel_main.Controls.Add(Me.cb_wireframe_enable)
        Me.panel_main.Controls.Add(Me.cbo_offset_mode)
        Me.panel_main.Controls.Add(Me.lbl_offset_mode)
        Me.panel_main.Controls.Add(Me.lbl_include_slot)
        Me.panel_main.Controls.Add(Me.cb_include_slot)
        Me.panel_main.Controls.Add(Me.cbo_hole_charge)
        Me.panel_main.Controls.Add(Me.lbl_hole_charge)
        Me.panel_main.Controls.Add(Me.dui_right_offset)
        Me.panel_main.Controls.Add(Me.lbl_right_offset)
        Me.panel_main.Controls.Add(Me.dui_left_offset)
        Me.panel_main.Controls.Add(Me.lbl_left_offset)
        Me.panel_main.Controls.Add(Me.dui_collar_offset)
        Me.panel_main.Controls.Add(Me.dui_toe_offset)
        Me.panel_main.Controls.Add(Me.lbl_toe_offset)
        Me.panel_main.Controls.Add(Me.lbl_collar_offset)
        Me.panel_main.Controls.Add(Me.LabelX6)
        Me.panel_main.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_main.Name = "panel_main"
        Me.panel_main.Style.Alignment = System.Drawing.StringAlignment.Center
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
        resources.ApplyResources(Me.cb_wireframe_enable, "cb_wireframe_enable")
        '
        '
        '
        Me.cb_wireframe_enable.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.cb_wireframe_enable.Name = "cb_wireframe_enable"
        Me.cb_wireframe_enable.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'cbo_offset_mode
        '
        resources.ApplyResources(Me.cbo_offset_mode, "cbo_offset_mode")
        Me.cbo_offset_mode.DisplayMember = "Text"
        Me.cbo_offset_mode.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_offset_mode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_offset_mode.ExcludedEnums = Nothing
        Me.cbo_offset_mode.FormattingEnabled = True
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
        resources.ApplyResources(Me.cb_include_slot, "cb_include_slot")
        '
        '
        '
        Me.cb_include_slot.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.cb_include_slot.Name = "cb_include_slot"
        Me.cb_include_slot.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'cbo_hole_charge
        '
        resources.ApplyResources(Me.cbo_hole_charge, "cbo_hole_charge")
        Me.cbo_hole_charge.DisplayMember = "Text"
        Me.cbo_hole_charge.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_hole_charge.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_hole_charge.ExcludedEnums = Nothing
        Me.cbo_hole_charge.FormattingEnabled = True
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
        resources.ApplyResources(Me.dui_right_offset, "dui_right_offset")
        Me.dui_right_offset.BackColor = System.Drawing.Color.Transparent
        Me.dui_right_offset.isInfinityDisplayed = False
        Me.dui_right_offset.IsInputReadOnly = False
        Me.dui_right_offset.isNaNDisplayed = False
        Me.dui_right_offset.LeaveSpaceForPushButton = False
        Me.dui_right_offset.Name = "dui_right_offset"
        Me.dui_right_offset.DisplayedDigits = 0
        Me.dui_right_offset.PushButtonImage = CType(resources.GetObject("dui_right_offset.PushButtonImage"), System.Drawing.Image)
        Me.dui_right_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.LeaveEmpty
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
        resources.ApplyResources(Me.dui_left_offset, "dui_left_offset")
        Me.dui_left_offset.BackColor = System.Drawing.Color.Transparent
        Me.dui_left_offset.isInfinityDisplayed = False
        Me.dui_left_offset.IsInputReadOnly = False
        Me.dui_left_offset.isNaNDisplayed = False
        Me.dui_left_offset.LeaveSpaceForPushButton = False
        Me.dui_left_offset.Name = "dui_left_offset"
        Me.dui_left_offset.DisplayedDigits = 0
        Me.dui_left_offset.PushButtonImage = CType(resources.GetObject("dui_left_offset.PushButtonImage"), System.Drawing.Image)
        Me.dui_left_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.LeaveEmpty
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
        resources.ApplyResources(Me.dui_collar_offset, "dui_collar_offset")
        Me.dui_collar_offset.BackColor = System.Drawing.Color.Transparent
        Me.dui_collar_offset.isInfinityDisplayed = False
        Me.dui_collar_offset.IsInputReadOnly = False
        Me.dui_collar_offset.isNaNDisplayed = False
        Me.dui_collar_offset.LeaveSpaceForPushButton = False
        Me.dui_collar_offset.MaxBaseValue = 0R
        Me.dui_collar_offset.Name = "dui_collar_offset"
        Me.dui_collar_offset.DisplayedDigits = 0
        Me.dui_collar_offset.PushButtonImage = CType(resources.GetObject("dui_collar_offset.PushButtonImage"), System.Drawing.Image)
        Me.dui_collar_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.LeaveEmpty
        '
        'dui_toe_offset
        '
        resources.ApplyResources(Me.dui_toe_offset, "dui_toe_offset")
        Me.dui_toe_offset.BackColor = System.Drawing.Color.Transparent
        Me.dui_toe_offset.isInfinityDisplayed = False
        Me.dui_toe_offset.IsInputReadOnly = False
        Me.dui_toe_offset.isNaNDisplayed = False
        Me.dui_toe_offset.LeaveSpaceForPushButton = False
        Me.dui_toe_offset.Name = "dui_toe_offset"
        Me.dui_toe_offset.DisplayedDigits = 0
        Me.dui_toe_offset.PushButtonImage = CType(resources.GetObject("dui_toe_offset.PushButtonImage"), System.Drawing.Image)
        Me.dui_toe_offset.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.LeaveEmpty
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
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        '
        'cbo_intersection
        '
        resources.ApplyResources(Me.cbo_intersection, "cbo_intersection")
        Me.cbo_intersection.DisplayMember = "Text"
        Me.cbo_intersection.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_intersection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_intersection.ExcludedEnums = Nothing
        Me.cbo_intersection.FormattingEnabled = True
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
        resources.ApplyResources(Me.cbo_mesh_type, "cbo_mesh_type")
        Me.cbo_mesh_type.DisplayMember = "Text"
        Me.cbo_mesh_type.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_mesh_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_mesh_type.DropDownWidth = 200
        Me.cbo_mesh_type.ExcludedEnums = Nothing
        Me.cbo_mesh_type.FormattingEnabled = True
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
        'textbox_name
        '
        resources.ApplyResources(Me.textbox_name, "textbox_name")
        '
        '
        '
        Me.textbox_name.Border.Class = "TextBoxBorder"
        Me.textbox_name.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_name.ButtonCustom.DisplayPosition = CType(resources.GetObject("textbox_name.ButtonCustom.DisplayPosition"), DevComponents.DotNetBar.eButtonPosition)
        Me.textbox_name.ButtonCustom.Image = CType(resources.GetObject("textbox_name.ButtonCustom.Image"), System.Drawing.Image)
        Me.textbox_name.ButtonCustom.Text = resources.GetString("textbox_name.ButtonCustom.Text")
        Me.textbox_name.ButtonCustom.Tooltip = resources.GetString("textbox_name.ButtonCustom.Tooltip")
        Me.textbox_name.ButtonCustom2.DisplayPosition = CType(resources.GetObject("textbox_name.ButtonCustom2.DisplayPosition"), DevComponents.DotNetBar.eButtonPosition)
        Me.textbox_name.ButtonCustom2.Image = CType(resources.GetObject("textbox_name.ButtonCustom2.Image"), System.Drawing.Image)
        Me.textbox_name.ButtonCustom2.Text = resources.GetString("textbox_name.ButtonCustom2.Text")
        Me.textbox_name.ButtonCustom2.Tooltip = resources.GetString("textbox_name.ButtonCustom2.Tooltip")
        Me.textbox_name.Name = "textbox_name"
        Me.textbox_name.PreventEnterBeep = True
        '
        'panel_group_name
        '
        resources.ApplyResources(Me.panel_group_name, "panel_group_name")
        '
        '
        '
        Me.panel_group_name.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_group_name.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_group_name.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_group_name.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_group_name.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_group_name.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_group_name.Style.GradientAngle = 90
        Me.panel_group_name.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_group_name.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_group_name.Controls.Add(Me.LabelX19)
        Me.panel_group_name.Controls.Add(Me.textbox_name)
        Me.panel_group_name.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_group_name.Name = "panel_group_name"
        Me.panel_group_name.Style.Alignment = System.Drawing.StringAlignment.Center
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
        'panel_extend
        '
        resources.ApplyResources(Me.panel_extend, "panel_extend")
        '
        '
        '
        Me.panel_extend.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_extend.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_extend.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_extend.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_extend.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_extend.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_extend.Style.GradientAngle = 90
        Me.panel_extend.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_extend.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_extend.Controls.Add(Me.lbl_mesh_type)
        Me.panel_extend.Controls.Add(Me.cbo_mesh_type)
        Me.panel_extend.Controls.Add(Me.cbo_intersection)
        Me.panel_extend.Controls.Add(Me.cb_stope_limit)
        Me.panel_extend.Controls.Add(Me.lbl_intersection)
        Me.panel_extend.Controls.Add(Me.lbl_stope_limit)
        Me.panel_extend.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_extend.Name = "panel_extend"
        Me.panel_extend.Style.Alignment = System.Drawing.StringAlignment.Center
        '
        'BridgeRingOutlinesControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panel_extend)
        Me.Controls.Add(Me.panel_main)
        Me.Controls.Add(Me.panel_group_name)
        Me.Name = "BridgeRingOutlinesControl"
        Me.panel_main.ResumeLayout(False)
        Me.panel_main.PerformLayout()
        Me.panel_group_name.ResumeLayout(False)
        Me.panel_group_name.PerformLayout()
        Me.panel_extend.ResumeLayout(False)
        Me.panel_extend.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents panel_main As DevComponents.DotNetBar.PanelEx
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
    Friend WithEvents textbox_name As CalteNor.ThemeEnabledTextBox
    Friend WithEvents panel_group_name As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_extend As DevComponents.DotNetBar.PanelEx
End Class
