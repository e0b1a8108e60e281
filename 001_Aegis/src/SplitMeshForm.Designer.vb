<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SplitMeshForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SplitMeshForm))
        Me.SelectBMERingsControl = New Aegis.BMESelectRingsControl()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.TreeAndViewportCombo1 = New Aegis.ViewportWithOptions()
        Me.panel_left = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX()
        Me.panel_progress = New DevComponents.DotNetBar.PanelEx()
        Me.btn_cancel_gen = New DevComponents.DotNetBar.ButtonX()
        Me.ProgressBar1 = New CalteNor.ProgressBarWithStatus()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.WireframeComboTree1 = New Aegis.WireframeComboTree()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.textbox_group_name = New CalteNor.ThemeEnabledTextBox()
        Me.panel_info = New DevComponents.DotNetBar.PanelEx()
        Me.panel_title = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_title = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx1.SuspendLayout()
        Me.panel_left.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.panel_progress.SuspendLayout()
        Me.PanelEx4.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.panel_info.SuspendLayout()
        Me.panel_title.SuspendLayout()
        Me.SuspendLayout()
        '
        'SelectBMERingsControl
        '
        resources.ApplyResources(Me.SelectBMERingsControl, "SelectBMERingsControl")
        Me.SelectBMERingsControl.Name = "SelectBMERingsControl"
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.TreeAndViewportCombo1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'TreeAndViewportCombo1
        '
        resources.ApplyResources(Me.TreeAndViewportCombo1, "TreeAndViewportCombo1")
        Me.TreeAndViewportCombo1.Name = "TreeAndViewportCombo1"
        '
        'panel_left
        '
        resources.ApplyResources(Me.panel_left, "panel_left")
        Me.panel_left.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_left.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_left.Controls.Add(Me.PanelEx2)
        Me.panel_left.Controls.Add(Me.panel_progress)
        Me.panel_left.Controls.Add(Me.PanelEx4)
        Me.panel_left.Controls.Add(Me.LabelX4)
        Me.panel_left.Controls.Add(Me.SelectBMERingsControl)
        Me.panel_left.Controls.Add(Me.PanelEx3)
        Me.panel_left.Controls.Add(Me.panel_info)
        Me.panel_left.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_left.Name = "panel_left"
        Me.panel_left.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_left.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_left.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_left.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_left.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Right
        Me.panel_left.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_left.Style.GradientAngle = 90
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.okButton)
        Me.PanelEx2.Controls.Add(Me.btnCancel)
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
        'okButton
        '
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.okButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.okButton.Name = "okButton"
        Me.okButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'panel_progress
        '
        resources.ApplyResources(Me.panel_progress, "panel_progress")
        Me.panel_progress.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_progress.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_progress.Controls.Add(Me.btn_cancel_gen)
        Me.panel_progress.Controls.Add(Me.ProgressBar1)
        Me.panel_progress.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_progress.Name = "panel_progress"
        Me.panel_progress.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_progress.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_progress.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_progress.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_progress.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_progress.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_progress.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_progress.Style.GradientAngle = 90
        '
        'btn_cancel_gen
        '
        resources.ApplyResources(Me.btn_cancel_gen, "btn_cancel_gen")
        Me.btn_cancel_gen.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_cancel_gen.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_cancel_gen.Name = "btn_cancel_gen"
        Me.btn_cancel_gen.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.ForeColor = System.Drawing.Color.Black
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.StatusText = Nothing
        '
        'PanelEx4
        '
        resources.ApplyResources(Me.PanelEx4, "PanelEx4")
        Me.PanelEx4.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx4.Controls.Add(Me.WireframeComboTree1)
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
        'WireframeComboTree1
        '
        resources.ApplyResources(Me.WireframeComboTree1, "WireframeComboTree1")
        Me.WireframeComboTree1.BackColor = System.Drawing.SystemColors.Window
        Me.WireframeComboTree1.BackgroundStyle.Class = "BorderedBoxLight"
        Me.WireframeComboTree1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WireframeComboTree1.ButtonClear.DisplayPosition = CType(resources.GetObject("WireframeComboTree1.ButtonClear.DisplayPosition"), Integer)
        Me.WireframeComboTree1.ButtonClear.Image = CType(resources.GetObject("WireframeComboTree1.ButtonClear.Image"), System.Drawing.Image)
        Me.WireframeComboTree1.ButtonClear.Text = resources.GetString("WireframeComboTree1.ButtonClear.Text")
        Me.WireframeComboTree1.ButtonClear.Tooltip = resources.GetString("WireframeComboTree1.ButtonClear.Tooltip")
        Me.WireframeComboTree1.ButtonCustom.DisplayPosition = CType(resources.GetObject("WireframeComboTree1.ButtonCustom.DisplayPosition"), Integer)
        Me.WireframeComboTree1.ButtonCustom.Image = CType(resources.GetObject("WireframeComboTree1.ButtonCustom.Image"), System.Drawing.Image)
        Me.WireframeComboTree1.ButtonCustom.Text = resources.GetString("WireframeComboTree1.ButtonCustom.Text")
        Me.WireframeComboTree1.ButtonCustom.Tooltip = resources.GetString("WireframeComboTree1.ButtonCustom.Tooltip")
        Me.WireframeComboTree1.ButtonCustom2.DisplayPosition = CType(resources.GetObject("WireframeComboTree1.ButtonCustom2.DisplayPosition"), Integer)
        Me.WireframeComboTree1.ButtonCustom2.Image = CType(resources.GetObject("WireframeComboTree1.ButtonCustom2.Image"), System.Drawing.Image)
        Me.WireframeComboTree1.ButtonCustom2.Text = resources.GetString("WireframeComboTree1.ButtonCustom2.Text")
        Me.WireframeComboTree1.ButtonCustom2.Tooltip = resources.GetString("WireframeComboTree1.ButtonCustom2.Tooltip")
        Me.WireframeComboTree1.ButtonDropDown.DisplayPosition = CType(resources.GetObject("WireframeComboTree1.ButtonDropDown.DisplayPosition"), Integer)
        Me.WireframeComboTree1.ButtonDropDown.Image = CType(resources.GetObject("WireframeComboTree1.ButtonDropDown.Image"), System.Drawing.Image)
        Me.WireframeComboTree1.ButtonDropDown.Text = resources.GetString("WireframeComboTree1.ButtonDropDown.Text")
        Me.WireframeComboTree1.ButtonDropDown.Tooltip = resources.GetString("WireframeComboTree1.ButtonDropDown.Tooltip")
        Me.WireframeComboTree1.ButtonDropDown.Visible = True
        Me.WireframeComboTree1.IsDisplayEmptyCategory = True
        Me.WireframeComboTree1.LicenseKey = "LICENSE-KEY-PLACEHOLDER"
        Me.WireframeComboTree1.Meshes = Nothing
        Me.WireframeComboTree1.Name = "WireframeComboTree1"
        Me.WireframeComboTree1.Polylines = Nothing
        Me.WireframeComboTree1.SelectedMesh = Nothing
        Me.WireframeComboTree1.SelectedPolyline = Nothing
        Me.WireframeComboTree1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.PaddingBottom = 5
        Me.LabelX4.PaddingLeft = 18
        Me.LabelX4.PaddingRight = 20
        Me.LabelX4.PaddingTop = 15
        Me.LabelX4.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'PanelEx3
        '
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx3.Controls.Add(Me.textbox_group_name)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        '
        'textbox_group_name
        '
        resources.ApplyResources(Me.textbox_group_name, "textbox_group_name")
        Me.textbox_group_name.Border.Class = "BorderedBoxLight"
        Me.textbox_group_name.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_group_name.ButtonCustom.DisplayPosition = CType(resources.GetObject("textbox_group_name.ButtonCustom.DisplayPosition"), Integer)
        Me.textbox_group_name.ButtonCustom.Image = CType(resources.GetObject("textbox_group_name.ButtonCustom.Image"), System.Drawing.Image)
        Me.textbox_group_name.ButtonCustom.Text = resources.GetString("textbox_group_name.ButtonCustom.Text")
        Me.textbox_group_name.ButtonCustom.Tooltip = resources.GetString("textbox_group_name.ButtonCustom.Tooltip")
        Me.textbox_group_name.ButtonCustom2.DisplayPosition = CType(resources.GetObject("textbox_group_name.ButtonCustom2.DisplayPosition"), Integer)
        Me.textbox_group_name.ButtonCustom2.Image = CType(resources.GetObject("textbox_group_name.ButtonCustom2.Image"), System.Drawing.Image)
        Me.textbox_group_name.ButtonCustom2.Text = resources.GetString("textbox_group_name.ButtonCustom2.Text")
        Me.textbox_group_name.ButtonCustom2.Tooltip = resources.GetString("textbox_group_name.ButtonCustom2.Tooltip")
        Me.textbox_group_name.Name = "textbox_group_name"
        Me.textbox_group_name.PreventEnterBeep = True
        '
        'panel_info
        '
        resources.ApplyResources(Me.panel_info, "panel_info")
        Me.panel_info.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_info.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_info.Controls.Add(Me.panel_title)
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
        'panel_title
        '
        resources.ApplyResources(Me.panel_title, "panel_title")
        Me.panel_title.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_title.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_title.Controls.Add(Me.lbl_title)
        Me.panel_title.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_title.Name = "panel_title"
        Me.panel_title.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_title.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_title.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_title.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_title.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_title.Style.GradientAngle = 90
        '
        'lbl_title
        '
        resources.ApplyResources(Me.lbl_title, "lbl_title")
        Me.lbl_title.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_title.Name = "lbl_title"
        Me.lbl_title.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.lbl_title.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'SplitMeshForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.panel_left)
        Me.Name = "SplitMeshForm"
        Me.PanelEx1.ResumeLayout(False)
        Me.panel_left.ResumeLayout(False)
        Me.panel_left.PerformLayout()
        Me.PanelEx2.ResumeLayout(False)
        Me.panel_progress.ResumeLayout(False)
        Me.PanelEx4.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        Me.panel_info.ResumeLayout(False)
        Me.panel_title.ResumeLayout(False)
        Me.panel_title.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SelectBMERingsControl As Aegis.BMESelectRingsControl
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TreeAndViewportCombo1 As ViewportWithOptions
    Friend WithEvents panel_left As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents textbox_group_name As CalteNor.ThemeEnabledTextBox
    Friend WithEvents panel_info As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_title As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_title As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents WireframeComboTree1 As Aegis.WireframeComboTree
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_progress As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_cancel_gen As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ProgressBar1 As CalteNor.ProgressBarWithStatus
End Class
