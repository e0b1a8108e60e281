<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PlaneProperties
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
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(PlaneProperties))
        PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        btn_cancel = New DevComponents.DotNetBar.ButtonX()
        btn_ok = New DevComponents.DotNetBar.ButtonX()
        SuperTabControl = New DevComponents.DotNetBar.SuperTabControl()
        SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
        PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        tags_token_editor = New CalteNor.TagEditor()
        LabelX4 = New DevComponents.DotNetBar.LabelX()
        GroupPanel4 = New DevComponents.DotNetBar.Controls.GroupPanel()
        lbl_created = New DevComponents.DotNetBar.LabelX()
        LabelX1 = New DevComponents.DotNetBar.LabelX()
        LabelX2 = New DevComponents.DotNetBar.LabelX()
        LabelX3 = New DevComponents.DotNetBar.LabelX()
        lbl_source = New DevComponents.DotNetBar.LabelX()
        lbl_eqn = New DevComponents.DotNetBar.LabelX()
        ReflectionImage1 = New DevComponents.DotNetBar.Controls.ReflectionImage()
        txtb_plane_name = New DevComponents.DotNetBar.Controls.TextBoxX()
        SuperTabItem1 = New DevComponents.DotNetBar.SuperTabItem()
        SuperTabControlPanel2 = New DevComponents.DotNetBar.SuperTabControlPanel()
        PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        SwitchButton_Visible = New DevComponents.DotNetBar.Controls.SwitchButton()
        LabelX13 = New DevComponents.DotNetBar.LabelX()
        LabelX7 = New DevComponents.DotNetBar.LabelX()
        SwitchButton_Transparent = New DevComponents.DotNetBar.Controls.SwitchButton()
        colorP_meshColor = New CalteNor.CustomColorPickerButton()
        LabelX12 = New DevComponents.DotNetBar.LabelX()
        SuperTabItem2 = New DevComponents.DotNetBar.SuperTabItem()
        SuperTabControlPanel3 = New DevComponents.DotNetBar.SuperTabControlPanel()
        PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        WireframePropertyViewer = New PropertyViewer()
        SuperTabItem3 = New DevComponents.DotNetBar.SuperTabItem()
        SuperTabControlPanel4 = New DevComponents.DotNetBar.SuperTabControlPanel()
        rtb_comments = New DevComponents.DotNetBar.Controls.RichTextBoxEx()
        SuperTabItem4 = New DevComponents.DotNetBar.SuperTabItem()
        ContextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar()
        SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        PanelEx1.SuspendLayout()
        CType(SuperTabControl, ComponentModel.ISupportInitialize).BeginInit()
        SuperTabControl.SuspendLayout()
        SuperTabControlPanel1.SuspendLayout()
        PanelEx3.SuspendLayout()
        GroupPanel4.SuspendLayout()
        SuperTabControlPanel2.SuspendLayout()
        PanelEx2.SuspendLayout()
        GroupPanel2.SuspendLayout()
        SuperTabControlPanel3.SuspendLayout()
        PanelEx4.SuspendLayout()
        SuperTabControlPanel4.SuspendLayout()
        CType(ContextMenuBar1, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' PanelEx1
        ' 
        PanelEx1.CanvasColor = SystemColors.Control
        PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        PanelEx1.Controls.Add(btn_cancel)
        PanelEx1.Controls.Add(btn_ok)
        PanelEx1.Controls.Add(SuperTabControl)
        PanelEx1.Controls.Add(ContextMenuBar1)
        PanelEx1.DisabledBackColor = Color.Empty
        resources.ApplyResources(PanelEx1, "PanelEx1")
        PanelEx1.Name = "PanelEx1"
        PanelEx1.Style.Alignment = StringAlignment.Center
        PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        PanelEx1.Style.GradientAngle = 90
        ' 
        ' btn_cancel
        ' 
        btn_cancel.AccessibleRole = AccessibleRole.PushButton
        resources.ApplyResources(btn_cancel, "btn_cancel")
        btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        btn_cancel.Name = "btn_cancel"
        btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        ' 
        ' btn_ok
        ' 
        btn_ok.AccessibleRole = AccessibleRole.PushButton
        resources.ApplyResources(btn_ok, "btn_ok")
        btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        btn_ok.Name = "btn_ok"
        btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        ' 
        ' SuperTabControl
        ' 
        resources.ApplyResources(SuperTabControl, "SuperTabControl")
        SuperTabControl.BackColor = Color.White
        ' 
        ' 
        ' 
        SuperTabControl.ControlBox.CloseBox.Name = ""
        ' 
        ' 
        ' 
        SuperTabControl.ControlBox.MenuBox.Name = ""
        SuperTabControl.ControlBox.Name = ""
        SuperTabControl.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {SuperTabControl.ControlBox.MenuBox, SuperTabControl.ControlBox.CloseBox})
        SuperTabControl.ControlBox.Visible = False
        SuperTabControl.Controls.Add(SuperTabControlPanel1)
        SuperTabControl.Controls.Add(SuperTabControlPanel2)
        SuperTabControl.Controls.Add(SuperTabControlPanel3)
        SuperTabControl.Controls.Add(SuperTabControlPanel4)
        SuperTabControl.ForeColor = Color.Black
        SuperTabControl.Name = "SuperTabControl"
        SuperTabControl.ReorderTabsEnabled = True
        SuperTabControl.SelectedTabIndex = 0
        SuperTabControl.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {SuperTabItem1, SuperTabItem2, SuperTabItem3, SuperTabItem4})
        ' 
        ' SuperTabControlPanel1
        ' 
        SuperTabControlPanel1.Controls.Add(PanelEx3)
        resources.ApplyResources(SuperTabControlPanel1, "SuperTabControlPanel1")
        SuperTabControlPanel1.Name = "SuperTabControlPanel1"
        SuperTabControlPanel1.TabItem = SuperTabItem1
        ' 
        ' PanelEx3
        ' 
        PanelEx3.CanvasColor = SystemColors.Control
        PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        PanelEx3.Controls.Add(tags_token_editor)
        PanelEx3.Controls.Add(LabelX4)
        PanelEx3.Controls.Add(GroupPanel4)
        PanelEx3.Controls.Add(ReflectionImage1)
        PanelEx3.Controls.Add(txtb_plane_name)
        PanelEx3.DisabledBackColor = Color.Empty
        resources.ApplyResources(PanelEx3, "PanelEx3")
        PanelEx3.Name = "PanelEx3"
        PanelEx3.Style.Alignment = StringAlignment.Center
        PanelEx3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        PanelEx3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        PanelEx3.Style.GradientAngle = 90
        ' 
        ' tags_token_editor
        ' 
        tags_token_editor.BackgroundStyle.Class = "DateTimeInputBackground"
        tags_token_editor.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        tags_token_editor.IgnoreLeadingSeparatorCharacters = True
        resources.ApplyResources(tags_token_editor, "tags_token_editor")
        tags_token_editor.LowerCaseTokensOnly = False
        tags_token_editor.MaxHeightLines = 7
        tags_token_editor.Name = "tags_token_editor"
        tags_token_editor.TextSeparator = ";"
        ' 
        ' LabelX4
        ' 
        LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(LabelX4, "LabelX4")
        LabelX4.Name = "LabelX4"
        ' 
        ' GroupPanel4
        ' 
        resources.ApplyResources(GroupPanel4, "GroupPanel4")
        GroupPanel4.BackColor = Color.Transparent
        GroupPanel4.CanvasColor = SystemColors.Control
        GroupPanel4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        GroupPanel4.Controls.Add(lbl_created)
        GroupPanel4.Controls.Add(LabelX1)
        GroupPanel4.Controls.Add(LabelX2)
        GroupPanel4.Controls.Add(LabelX3)
        GroupPanel4.Controls.Add(lbl_source)
        GroupPanel4.Controls.Add(lbl_eqn)
        GroupPanel4.DisabledBackColor = Color.Empty
        GroupPanel4.DrawTitleBox = False
        GroupPanel4.Name = "GroupPanel4"
        GroupPanel4.Style.BackColor = Color.FromArgb(CByte(150), CByte(255), CByte(255), CByte(255))
        GroupPanel4.Style.BackColor2 = Color.FromArgb(CByte(150), CByte(255), CByte(255), CByte(255))
        GroupPanel4.Style.BackColorGradientAngle = 90
        GroupPanel4.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        GroupPanel4.Style.BorderBottomWidth = 1
        GroupPanel4.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        GroupPanel4.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        GroupPanel4.Style.BorderLeftWidth = 1
        GroupPanel4.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        GroupPanel4.Style.BorderRightWidth = 1
        GroupPanel4.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        GroupPanel4.Style.BorderTopWidth = 1
        GroupPanel4.Style.CornerDiameter = 1
        GroupPanel4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        GroupPanel4.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        GroupPanel4.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        GroupPanel4.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        GroupPanel4.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ' 
        ' lbl_created
        ' 
        resources.ApplyResources(lbl_created, "lbl_created")
        lbl_created.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        lbl_created.Name = "lbl_created"
        lbl_created.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        ' 
        ' LabelX1
        ' 
        resources.ApplyResources(LabelX1, "LabelX1")
        LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        LabelX1.Name = "LabelX1"
        ' 
        ' LabelX2
        ' 
        LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(LabelX2, "LabelX2")
        LabelX2.Name = "LabelX2"
        ' 
        ' LabelX3
        ' 
        LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(LabelX3, "LabelX3")
        LabelX3.Name = "LabelX3"
        ' 
        ' lbl_source
        ' 
        resources.ApplyResources(lbl_source, "lbl_source")
        lbl_source.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        lbl_source.Name = "lbl_source"
        lbl_source.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        ' 
        ' lbl_eqn
        ' 
        resources.ApplyResources(lbl_eqn, "lbl_eqn")
        lbl_eqn.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        lbl_eqn.Name = "lbl_eqn"
        lbl_eqn.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        SuperTooltip1.SetSuperTooltip(lbl_eqn, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("lbl_eqn.SuperTooltip"), resources.GetString("lbl_eqn.SuperTooltip1"), resources.GetString("lbl_eqn.SuperTooltip2"), CType(resources.GetObject("lbl_eqn.SuperTooltip3"), Image), CType(resources.GetObject("lbl_eqn.SuperTooltip4"), Image), CType(resources.GetObject("lbl_eqn.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CBool(resources.GetObject("lbl_eqn.SuperTooltip6")), CBool(resources.GetObject("lbl_eqn.SuperTooltip7")), CType(resources.GetObject("lbl_eqn.SuperTooltip8"), Size)))
        ' 
        ' ReflectionImage1
        ' 
        ReflectionImage1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ReflectionImage1.BackgroundStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        ReflectionImage1.Image = My.Resources.plane_32x32
        resources.ApplyResources(ReflectionImage1, "ReflectionImage1")
        ReflectionImage1.Name = "ReflectionImage1"
        ' 
        ' txtb_plane_name
        ' 
        resources.ApplyResources(txtb_plane_name, "txtb_plane_name")
        txtb_plane_name.BackColor = Color.White
        txtb_plane_name.Border.Class = "TextBoxBorder"
        txtb_plane_name.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        txtb_plane_name.DisabledBackColor = Color.White
        txtb_plane_name.ForeColor = Color.Black
        txtb_plane_name.Name = "txtb_plane_name"
        txtb_plane_name.PreventEnterBeep = True
        ' 
        ' SuperTabItem1
        ' 
        SuperTabItem1.AttachedControl = SuperTabControlPanel1
        SuperTabItem1.GlobalItem = False
        SuperTabItem1.Name = "SuperTabItem1"
        resources.ApplyResources(SuperTabItem1, "SuperTabItem1")
        ' 
        ' SuperTabControlPanel2
        ' 
        SuperTabControlPanel2.Controls.Add(PanelEx2)
        resources.ApplyResources(SuperTabControlPanel2, "SuperTabControlPanel2")
        SuperTabControlPanel2.Name = "SuperTabControlPanel2"
        SuperTabControlPanel2.TabItem = SuperTabItem2
        ' 
        ' PanelEx2
        ' 
        resources.ApplyResources(PanelEx2, "PanelEx2")
        PanelEx2.CanvasColor = SystemColors.Control
        PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        PanelEx2.Controls.Add(GroupPanel2)
        PanelEx2.DisabledBackColor = Color.Empty
        PanelEx2.Name = "PanelEx2"
        PanelEx2.Style.Alignment = StringAlignment.Center
        PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        PanelEx2.Style.GradientAngle = 90
        ' 
        ' GroupPanel2
        ' 
        resources.ApplyResources(GroupPanel2, "GroupPanel2")
        GroupPanel2.BackColor = Color.Transparent
        GroupPanel2.CanvasColor = SystemColors.Control
        GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        GroupPanel2.Controls.Add(SwitchButton_Visible)
        GroupPanel2.Controls.Add(LabelX13)
        GroupPanel2.Controls.Add(LabelX7)
        GroupPanel2.Controls.Add(SwitchButton_Transparent)
        GroupPanel2.Controls.Add(colorP_meshColor)
        GroupPanel2.Controls.Add(LabelX12)
        GroupPanel2.DisabledBackColor = Color.Empty
        GroupPanel2.DrawTitleBox = False
        GroupPanel2.Name = "GroupPanel2"
        GroupPanel2.Style.BackColor = Color.FromArgb(CByte(150), CByte(255), CByte(255), CByte(255))
        GroupPanel2.Style.BackColor2 = Color.FromArgb(CByte(150), CByte(255), CByte(255), CByte(255))
        GroupPanel2.Style.BackColorGradientAngle = 90
        GroupPanel2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        GroupPanel2.Style.BorderBottomWidth = 1
        GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        GroupPanel2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        GroupPanel2.Style.BorderLeftWidth = 1
        GroupPanel2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        GroupPanel2.Style.BorderRightWidth = 1
        GroupPanel2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        GroupPanel2.Style.BorderTopWidth = 1
        GroupPanel2.Style.CornerDiameter = 1
        GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        GroupPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        GroupPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        ' 
        ' SwitchButton_Visible
        ' 
        SwitchButton_Visible.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(SwitchButton_Visible, "SwitchButton_Visible")
        SwitchButton_Visible.Name = "SwitchButton_Visible"
        SwitchButton_Visible.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        ' 
        ' LabelX13
        ' 
        LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(LabelX13, "LabelX13")
        LabelX13.Name = "LabelX13"
        ' 
        ' LabelX7
        ' 
        LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(LabelX7, "LabelX7")
        LabelX7.Name = "LabelX7"
        ' 
        ' SwitchButton_Transparent
        ' 
        SwitchButton_Transparent.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(SwitchButton_Transparent, "SwitchButton_Transparent")
        SwitchButton_Transparent.Name = "SwitchButton_Transparent"
        SwitchButton_Transparent.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        ' 
        ' colorP_meshColor
        ' 
        colorP_meshColor.AccessibleRole = AccessibleRole.PushButton
        colorP_meshColor.AllowNoColor = False
        colorP_meshColor.AutoExpandOnClick = True
        colorP_meshColor.ColorIndicatorPadding = 2
        colorP_meshColor.ColorTable = DevComponents.DotNetBar.eButtonColor.Office2007WithBackground
        colorP_meshColor.FocusCuesEnabled = False
        colorP_meshColor.Image = CType(resources.GetObject("colorP_meshColor.Image"), Image)
        resources.ApplyResources(colorP_meshColor, "colorP_meshColor")
        colorP_meshColor.Name = "colorP_meshColor"
        colorP_meshColor.SelectedColor = Color.Transparent
        colorP_meshColor.ShowTransparencyOptions = False
        colorP_meshColor.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        ' 
        ' LabelX12
        ' 
        LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(LabelX12, "LabelX12")
        LabelX12.Name = "LabelX12"
        ' 
        ' SuperTabItem2
        ' 
        SuperTabItem2.AttachedControl = SuperTabControlPanel2
        SuperTabItem2.GlobalItem = False
        SuperTabItem2.Name = "SuperTabItem2"
        resources.ApplyResources(SuperTabItem2, "SuperTabItem2")
        ' 
        ' SuperTabControlPanel3
        ' 
        SuperTabControlPanel3.Controls.Add(PanelEx4)
        resources.ApplyResources(SuperTabControlPanel3, "SuperTabControlPanel3")
        SuperTabControlPanel3.Name = "SuperTabControlPanel3"
        SuperTabControlPanel3.TabItem = SuperTabItem3
        ' 
        ' PanelEx4
        ' 
        PanelEx4.CanvasColor = SystemColors.Control
        PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        PanelEx4.Controls.Add(WireframePropertyViewer)
        PanelEx4.DisabledBackColor = Color.Empty
        resources.ApplyResources(PanelEx4, "PanelEx4")
        PanelEx4.Name = "PanelEx4"
        PanelEx4.Style.Alignment = StringAlignment.Center
        PanelEx4.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        PanelEx4.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        PanelEx4.Style.GradientAngle = 90
        ' 
        ' WireframePropertyViewer
        ' 
        WireframePropertyViewer.DisplayBaseUnits = True
        resources.ApplyResources(WireframePropertyViewer, "WireframePropertyViewer")
        WireframePropertyViewer.Name = "WireframePropertyViewer"
        ' 
        ' SuperTabItem3
        ' 
        SuperTabItem3.AttachedControl = SuperTabControlPanel3
        SuperTabItem3.GlobalItem = False
        SuperTabItem3.Name = "SuperTabItem3"
        resources.ApplyResources(SuperTabItem3, "SuperTabItem3")
        ' 
        ' SuperTabControlPanel4
        ' 
        SuperTabControlPanel4.Controls.Add(rtb_comments)
        resources.ApplyResources(SuperTabControlPanel4, "SuperTabControlPanel4")
        SuperTabControlPanel4.Name = "SuperTabControlPanel4"
        SuperTabControlPanel4.TabItem = SuperTabItem4
        ' 
        ' rtb_comments
        ' 
        rtb_comments.BackgroundStyle.Class = "RichTextBoxBackground"
        rtb_comments.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(rtb_comments, "rtb_comments")
        rtb_comments.Name = "rtb_comments"
        rtb_comments.Rtf = resources.GetString("rtb_comments.Rtf")
        ' 
        ' SuperTabItem4
        ' 
        SuperTabItem4.AttachedControl = SuperTabControlPanel4
        SuperTabItem4.GlobalItem = False
        SuperTabItem4.Name = "SuperTabItem4"
        resources.ApplyResources(SuperTabItem4, "SuperTabItem4")
        ' 
        ' ContextMenuBar1
        ' 
        ContextMenuBar1.AntiAlias = True
        ContextMenuBar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        resources.ApplyResources(ContextMenuBar1, "ContextMenuBar1")
        ContextMenuBar1.IsMaximized = False
        ContextMenuBar1.Name = "ContextMenuBar1"
        ContextMenuBar1.Stretch = True
        ContextMenuBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        ContextMenuBar1.TabStop = False
        ' 
        ' SuperTooltip1
        ' 
        resources.ApplyResources(SuperTooltip1, "SuperTooltip1")
        SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        ' 
        ' PlaneProperties
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(PanelEx1)
        FormBorderStyle = FormBorderStyle.FixedSingle
        HelpButton = True
        MaximizeBox = False
        MinimizeBox = False
        Name = "PlaneProperties"
        PanelEx1.ResumeLayout(False)
        CType(SuperTabControl, ComponentModel.ISupportInitialize).EndInit()
        SuperTabControl.ResumeLayout(False)
        SuperTabControlPanel1.ResumeLayout(False)
        PanelEx3.ResumeLayout(False)
        GroupPanel4.ResumeLayout(False)
        GroupPanel4.PerformLayout()
        SuperTabControlPanel2.ResumeLayout(False)
        PanelEx2.ResumeLayout(False)
        GroupPanel2.ResumeLayout(False)
        SuperTabControlPanel3.ResumeLayout(False)
        PanelEx4.ResumeLayout(False)
        SuperTabControlPanel4.ResumeLayout(False)
        CType(ContextMenuBar1, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SuperTabControl As DevComponents.DotNetBar.SuperTabControl
    Friend WithEvents SuperTabControlPanel1 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents GroupPanel4 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents ContextMenuBar1 As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_eqn As DevComponents.DotNetBar.LabelX
    Friend WithEvents SwitchButton_Visible As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ReflectionImage1 As DevComponents.DotNetBar.Controls.ReflectionImage
    Friend WithEvents txtb_plane_name As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents SuperTabItem1 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel2 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents WarningImage As PictureBox
    Friend WithEvents ts_label As CalteNor.CustomTextStylePickerButton
    Friend WithEvents CustomLineStylePickerButton1 As CalteNor.CustomLineStylePickerButton
    Friend WithEvents txt_label_text As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Invisible As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_resetDefault As DevComponents.DotNetBar.LabelX
    Friend WithEvents HatchColorPicker As CalteNor.CustomColorPickerButton
    Friend WithEvents BackgroundColorPicker As CalteNor.CustomColorPickerButton
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents HatchStyleComboBox1 As Aegis.HatchBitmapComboBox
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SwitchButton_Transparent As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents colorP_meshColor As CalteNor.CustomColorPickerButton
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SuperTabItem2 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents SuperTabControlPanel3 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents WireframePropertyViewer As Aegis.PropertyViewer
    Friend WithEvents SuperTabItem3 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents lbl_created As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_source As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SuperTabControlPanel4 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents rtb_comments As DevComponents.DotNetBar.Controls.RichTextBoxEx
    Friend WithEvents SuperTabItem4 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents tags_token_editor As CalteNor.TagEditor
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
End Class
