<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LightTableOptions2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LightTableOptions2))
        Dim LineStyle1 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Dim LineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Dim LineStyle3 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Dim LineStyle4 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Me.okButton = New DevComponents.DotNetBar.ButtonX
        Me.abortButton = New DevComponents.DotNetBar.ButtonX
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.LabelX13 = New DevComponents.DotNetBar.LabelX
        Me.LabelX14 = New DevComponents.DotNetBar.LabelX
        Me.lbl_rings_ahead_charges = New DevComponents.DotNetBar.LabelX
        Me.ls_ahead_charges = New CalteNor.CustomLineStylePickerButton
        Me.ii_ahead_charges = New DevComponents.Editors.IntegerInput
        Me.lbl_rings_ahead = New DevComponents.DotNetBar.LabelX
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX
        Me.ls_ahead = New CalteNor.CustomLineStylePickerButton
        Me.ii_ahead = New DevComponents.Editors.IntegerInput
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        Me.GroupPanel3 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.lbl_rings_behind_charges = New DevComponents.DotNetBar.LabelX
        Me.ii_behind_charges = New DevComponents.Editors.IntegerInput
        Me.ls_behind_charges = New CalteNor.CustomLineStylePickerButton
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX
        Me.lbl_rings_behind = New DevComponents.DotNetBar.LabelX
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX
        Me.Label8 = New DevComponents.DotNetBar.LabelX
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX
        Me.ii_behind = New DevComponents.Editors.IntegerInput
        Me.ls_behind = New CalteNor.CustomLineStylePickerButton
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.sw_show_holes = New DevComponents.DotNetBar.Controls.SwitchButton
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        CType(Me.ii_ahead_charges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ii_ahead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel3.SuspendLayout()
        CType(Me.ii_behind_charges, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ii_behind, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'okButton
        '
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.okButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.okButton.Name = "okButton"
        Me.okButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.okButton, CType(resources.GetObject("okButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'abortButton
        '
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.abortButton.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.abortButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abortButton.Name = "abortButton"
        Me.abortButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.abortButton, CType(resources.GetObject("abortButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.okButton)
        Me.PanelEx1.Controls.Add(Me.abortButton)
        Me.PanelEx1.Controls.Add(Me.GroupPanel1)
        Me.PanelEx1.Controls.Add(Me.GroupPanel3)
        Me.PanelEx1.Controls.Add(Me.GroupPanel2)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx1, CType(resources.GetObject("PanelEx1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'GroupPanel1
        '
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.LabelX13)
        Me.GroupPanel1.Controls.Add(Me.LabelX14)
        Me.GroupPanel1.Controls.Add(Me.lbl_rings_ahead_charges)
        Me.GroupPanel1.Controls.Add(Me.ls_ahead_charges)
        Me.GroupPanel1.Controls.Add(Me.ii_ahead_charges)
        Me.GroupPanel1.Controls.Add(Me.lbl_rings_ahead)
        Me.GroupPanel1.Controls.Add(Me.LabelX7)
        Me.GroupPanel1.Controls.Add(Me.LabelX8)
        Me.GroupPanel1.Controls.Add(Me.LabelX3)
        Me.GroupPanel1.Controls.Add(Me.ls_ahead)
        Me.GroupPanel1.Controls.Add(Me.ii_ahead)
        Me.GroupPanel1.Controls.Add(Me.LabelX2)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel1.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 1
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel1, CType(resources.GetObject("GroupPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX13
        '
        resources.ApplyResources(Me.LabelX13, "LabelX13")
        '
        '
        '
        Me.LabelX13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX13.Name = "LabelX13"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX13, CType(resources.GetObject("LabelX13.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX14
        '
        resources.ApplyResources(Me.LabelX14, "LabelX14")
        '
        '
        '
        Me.LabelX14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX14.Name = "LabelX14"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX14, CType(resources.GetObject("LabelX14.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'lbl_rings_ahead_charges
        '
        resources.ApplyResources(Me.lbl_rings_ahead_charges, "lbl_rings_ahead_charges")
        '
        '
        '
        Me.lbl_rings_ahead_charges.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_rings_ahead_charges.Name = "lbl_rings_ahead_charges"
        Me.SuperTooltip1.SetSuperTooltip(Me.lbl_rings_ahead_charges, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("lbl_rings_ahead_charges.SuperTooltip"), resources.GetString("lbl_rings_ahead_charges.SuperTooltip1"), resources.GetString("lbl_rings_ahead_charges.SuperTooltip2"), CType(resources.GetObject("lbl_rings_ahead_charges.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("lbl_rings_ahead_charges.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("lbl_rings_ahead_charges.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("lbl_rings_ahead_charges.SuperTooltip6"), Boolean), CType(resources.GetObject("lbl_rings_ahead_charges.SuperTooltip7"), Boolean), CType(resources.GetObject("lbl_rings_ahead_charges.SuperTooltip8"), System.Drawing.Size)))
        '
        'ls_ahead_charges
        '
        resources.ApplyResources(Me.ls_ahead_charges, "ls_ahead_charges")
        Me.ls_ahead_charges.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_ahead_charges.AllowNoColor = False
        Me.ls_ahead_charges.ColorIndicatorPadding = 4
        Me.ls_ahead_charges.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ls_ahead_charges.FocusCuesEnabled = False
        Me.ls_ahead_charges.Image = CType(resources.GetObject("ls_ahead_charges.Image"), System.Drawing.Image)
        Me.ls_ahead_charges.Name = "ls_ahead_charges"
        Me.ls_ahead_charges.NoColorText = My.Resources.UI_Strings.LightTableProperty_NoColor
        Me.ls_ahead_charges.SelectedColor = System.Drawing.Color.Blue
        Me.ls_ahead_charges.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle1.Color = System.Drawing.Color.Blue
        LineStyle1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle1.Thickness = 2.0!
        Me.ls_ahead_charges.SelectedLineStyle = LineStyle1
        Me.ls_ahead_charges.SelectedLineThickness = 2.0!
        Me.ls_ahead_charges.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor
        Me.ls_ahead_charges.ShowColorOptions = True
        Me.ls_ahead_charges.ShowLineStyleOptions = True
        Me.ls_ahead_charges.ShowLineWidthOptions = True
        Me.ls_ahead_charges.ShowTransparencyOptions = True
        Me.ls_ahead_charges.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ls_ahead_charges, CType(resources.GetObject("ls_ahead_charges.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ii_ahead_charges
        '
        resources.ApplyResources(Me.ii_ahead_charges, "ii_ahead_charges")
        Me.ii_ahead_charges.AllowEmptyState = False
        '
        '
        '
        Me.ii_ahead_charges.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ii_ahead_charges.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ii_ahead_charges.ButtonCalculator.DisplayPosition = CType(resources.GetObject("ii_ahead_charges.ButtonCalculator.DisplayPosition"), Integer)
        Me.ii_ahead_charges.ButtonCalculator.Image = CType(resources.GetObject("ii_ahead_charges.ButtonCalculator.Image"), System.Drawing.Image)
        Me.ii_ahead_charges.ButtonCalculator.Text = resources.GetString("ii_ahead_charges.ButtonCalculator.Text")
        Me.ii_ahead_charges.ButtonCalculator.Tooltip = resources.GetString("ii_ahead_charges.ButtonCalculator.Tooltip")
        Me.ii_ahead_charges.ButtonClear.DisplayPosition = CType(resources.GetObject("ii_ahead_charges.ButtonClear.DisplayPosition"), Integer)
        Me.ii_ahead_charges.ButtonClear.Image = CType(resources.GetObject("ii_ahead_charges.ButtonClear.Image"), System.Drawing.Image)
        Me.ii_ahead_charges.ButtonClear.Text = resources.GetString("ii_ahead_charges.ButtonClear.Text")
        Me.ii_ahead_charges.ButtonClear.Tooltip = resources.GetString("ii_ahead_charges.ButtonClear.Tooltip")
        Me.ii_ahead_charges.ButtonCustom.DisplayPosition = CType(resources.GetObject("ii_ahead_charges.ButtonCustom.DisplayPosition"), Integer)
        Me.ii_ahead_charges.ButtonCustom.Image = CType(resources.GetObject("ii_ahead_charges.ButtonCustom.Image"), System.Drawing.Image)
        Me.ii_ahead_charges.ButtonCustom.Text = resources.GetString("ii_ahead_charges.ButtonCustom.Text")
        Me.ii_ahead_charges.ButtonCustom.Tooltip = resources.GetString("ii_ahead_charges.ButtonCustom.Tooltip")
        Me.ii_ahead_charges.ButtonCustom2.DisplayPosition = CType(resources.GetObject("ii_ahead_charges.ButtonCustom2.DisplayPosition"), Integer)
        Me.ii_ahead_charges.ButtonCustom2.Image = CType(resources.GetObject("ii_ahead_charges.ButtonCustom2.Image"), System.Drawing.Image)
        Me.ii_ahead_charges.ButtonCustom2.Text = resources.GetString("ii_ahead_charges.ButtonCustom2.Text")
        Me.ii_ahead_charges.ButtonCustom2.Tooltip = resources.GetString("ii_ahead_charges.ButtonCustom2.Tooltip")
        Me.ii_ahead_charges.ButtonDropDown.DisplayPosition = CType(resources.GetObject("ii_ahead_charges.ButtonDropDown.DisplayPosition"), Integer)
        Me.ii_ahead_charges.ButtonDropDown.Image = CType(resources.GetObject("ii_ahead_charges.ButtonDropDown.Image"), System.Drawing.Image)
        Me.ii_ahead_charges.ButtonDropDown.Text = resources.GetString("ii_ahead_charges.ButtonDropDown.Text")
        Me.ii_ahead_charges.ButtonDropDown.Tooltip = resources.GetString("ii_ahead_charges.ButtonDropDown.Tooltip")
        Me.ii_ahead_charges.ButtonFreeText.DisplayPosition = CType(resources.GetObject("ii_ahead_charges.ButtonFreeText.DisplayPosition"), Integer)
        Me.ii_ahead_charges.ButtonFreeText.Image = CType(resources.GetObject("ii_ahead_charges.ButtonFreeText.Image"), System.Drawing.Image)
        Me.ii_ahead_charges.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.ii_ahead_charges.ButtonFreeText.Text = resources.GetString("ii_ahead_charges.ButtonFreeText.Text")
        Me.ii_ahead_charges.ButtonFreeText.Tooltip = resources.GetString("ii_ahead_charges.ButtonFreeText.Tooltip")
        Me.ii_ahead_charges.MaxValue = 100
        Me.ii_ahead_charges.MinValue = 0
        Me.ii_ahead_charges.Name = "ii_ahead_charges"
        Me.ii_ahead_charges.ShowUpDown = True
        Me.SuperTooltip1.SetSuperTooltip(Me.ii_ahead_charges, CType(resources.GetObject("ii_ahead_charges.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'lbl_rings_ahead
        '
        resources.ApplyResources(Me.lbl_rings_ahead, "lbl_rings_ahead")
        '
        '
        '
        Me.lbl_rings_ahead.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_rings_ahead.Name = "lbl_rings_ahead"
        Me.SuperTooltip1.SetSuperTooltip(Me.lbl_rings_ahead, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("lbl_rings_ahead.SuperTooltip"), resources.GetString("lbl_rings_ahead.SuperTooltip1"), resources.GetString("lbl_rings_ahead.SuperTooltip2"), CType(resources.GetObject("lbl_rings_ahead.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("lbl_rings_ahead.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("lbl_rings_ahead.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("lbl_rings_ahead.SuperTooltip6"), Boolean), CType(resources.GetObject("lbl_rings_ahead.SuperTooltip7"), Boolean), CType(resources.GetObject("lbl_rings_ahead.SuperTooltip8"), System.Drawing.Size)))
        '
        'LabelX7
        '
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Name = "LabelX7"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX7, CType(resources.GetObject("LabelX7.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.LabelX7.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX7.WordWrap = True
        '
        'LabelX8
        '
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Name = "LabelX8"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX8, CType(resources.GetObject("LabelX8.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX3, CType(resources.GetObject("LabelX3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ls_ahead
        '
        resources.ApplyResources(Me.ls_ahead, "ls_ahead")
        Me.ls_ahead.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_ahead.AllowNoColor = False
        Me.ls_ahead.ColorIndicatorPadding = 4
        Me.ls_ahead.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ls_ahead.FocusCuesEnabled = False
        Me.ls_ahead.Image = CType(resources.GetObject("ls_ahead.Image"), System.Drawing.Image)
        Me.ls_ahead.Name = "ls_ahead"
        Me.ls_ahead.NoColorText = My.Resources.UI_Strings.LightTableProperty_NoColor
        Me.ls_ahead.SelectedColor = System.Drawing.Color.Blue
        Me.ls_ahead.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle2.Color = System.Drawing.Color.Blue
        LineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle2.Thickness = 2.0!
        Me.ls_ahead.SelectedLineStyle = LineStyle2
        Me.ls_ahead.SelectedLineThickness = 2.0!
        Me.ls_ahead.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor
        Me.ls_ahead.ShowColorOptions = True
        Me.ls_ahead.ShowLineStyleOptions = True
        Me.ls_ahead.ShowLineWidthOptions = True
        Me.ls_ahead.ShowTransparencyOptions = True
        Me.ls_ahead.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ls_ahead, CType(resources.GetObject("ls_ahead.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ii_ahead
        '
        resources.ApplyResources(Me.ii_ahead, "ii_ahead")
        Me.ii_ahead.AllowEmptyState = False
        '
        '
        '
        Me.ii_ahead.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ii_ahead.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ii_ahead.ButtonCalculator.DisplayPosition = CType(resources.GetObject("ii_ahead.ButtonCalculator.DisplayPosition"), Integer)
        Me.ii_ahead.ButtonCalculator.Image = CType(resources.GetObject("ii_ahead.ButtonCalculator.Image"), System.Drawing.Image)
        Me.ii_ahead.ButtonCalculator.Text = resources.GetString("ii_ahead.ButtonCalculator.Text")
        Me.ii_ahead.ButtonCalculator.Tooltip = resources.GetString("ii_ahead.ButtonCalculator.Tooltip")
        Me.ii_ahead.ButtonClear.DisplayPosition = CType(resources.GetObject("ii_ahead.ButtonClear.DisplayPosition"), Integer)
        Me.ii_ahead.ButtonClear.Image = CType(resources.GetObject("ii_ahead.ButtonClear.Image"), System.Drawing.Image)
        Me.ii_ahead.ButtonClear.Text = resources.GetString("ii_ahead.ButtonClear.Text")
        Me.ii_ahead.ButtonClear.Tooltip = resources.GetString("ii_ahead.ButtonClear.Tooltip")
        Me.ii_ahead.ButtonCustom.DisplayPosition = CType(resources.GetObject("ii_ahead.ButtonCustom.DisplayPosition"), Integer)
        Me.ii_ahead.ButtonCustom.Image = CType(resources.GetObject("ii_ahead.ButtonCustom.Image"), System.Drawing.Image)
        Me.ii_ahead.ButtonCustom.Text = resources.GetString("ii_ahead.ButtonCustom.Text")
        Me.ii_ahead.ButtonCustom.Tooltip = resources.GetString("ii_ahead.ButtonCustom.Tooltip")
        Me.ii_ahead.ButtonCustom2.DisplayPosition = CType(resources.GetObject("ii_ahead.ButtonCustom2.DisplayPosition"), Integer)
        Me.ii_ahead.ButtonCustom2.Image = CType(resources.GetObject("ii_ahead.ButtonCustom2.Image"), System.Drawing.Image)
        Me.ii_ahead.ButtonCustom2.Text = resources.GetString("ii_ahead.ButtonCustom2.Text")
        Me.ii_ahead.ButtonCustom2.Tooltip = resources.GetString("ii_ahead.ButtonCustom2.Tooltip")
        Me.ii_ahead.ButtonDropDown.DisplayPosition = CType(resources.GetObject("ii_ahead.ButtonDropDown.DisplayPosition"), Integer)
        Me.ii_ahead.ButtonDropDown.Image = CType(resources.GetObject("ii_ahead.ButtonDropDown.Image"), System.Drawing.Image)
        Me.ii_ahead.ButtonDropDown.Text = resources.GetString("ii_ahead.ButtonDropDown.Text")
        Me.ii_ahead.ButtonDropDown.Tooltip = resources.GetString("ii_ahead.ButtonDropDown.Tooltip")
        Me.ii_ahead.ButtonFreeText.DisplayPosition = CType(resources.GetObject("ii_ahead.ButtonFreeText.DisplayPosition"), Integer)
        Me.ii_ahead.ButtonFreeText.Image = CType(resources.GetObject("ii_ahead.ButtonFreeText.Image"), System.Drawing.Image)
        Me.ii_ahead.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.ii_ahead.ButtonFreeText.Text = resources.GetString("ii_ahead.ButtonFreeText.Text")
        Me.ii_ahead.ButtonFreeText.Tooltip = resources.GetString("ii_ahead.ButtonFreeText.Tooltip")
        Me.ii_ahead.MaxValue = 100
        Me.ii_ahead.MinValue = 0
        Me.ii_ahead.Name = "ii_ahead"
        Me.ii_ahead.ShowUpDown = True
        Me.SuperTooltip1.SetSuperTooltip(Me.ii_ahead, CType(resources.GetObject("ii_ahead.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX2, CType(resources.GetObject("LabelX2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'GroupPanel3
        '
        resources.ApplyResources(Me.GroupPanel3, "GroupPanel3")
        Me.GroupPanel3.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel3.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel3.Controls.Add(Me.lbl_rings_behind_charges)
        Me.GroupPanel3.Controls.Add(Me.ii_behind_charges)
        Me.GroupPanel3.Controls.Add(Me.ls_behind_charges)
        Me.GroupPanel3.Controls.Add(Me.LabelX10)
        Me.GroupPanel3.Controls.Add(Me.LabelX9)
        Me.GroupPanel3.Controls.Add(Me.lbl_rings_behind)
        Me.GroupPanel3.Controls.Add(Me.LabelX6)
        Me.GroupPanel3.Controls.Add(Me.LabelX5)
        Me.GroupPanel3.Controls.Add(Me.Label8)
        Me.GroupPanel3.Controls.Add(Me.LabelX1)
        Me.GroupPanel3.Controls.Add(Me.ii_behind)
        Me.GroupPanel3.Controls.Add(Me.ls_behind)
        Me.GroupPanel3.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel3.DrawTitleBox = False
        Me.GroupPanel3.Name = "GroupPanel3"
        Me.GroupPanel3.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel3.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel3.Style.BackColorGradientAngle = 90
        Me.GroupPanel3.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderBottomWidth = 1
        Me.GroupPanel3.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel3.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderLeftWidth = 1
        Me.GroupPanel3.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderRightWidth = 1
        Me.GroupPanel3.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderTopWidth = 1
        Me.GroupPanel3.Style.CornerDiameter = 1
        Me.GroupPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel3.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel3, CType(resources.GetObject("GroupPanel3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'lbl_rings_behind_charges
        '
        resources.ApplyResources(Me.lbl_rings_behind_charges, "lbl_rings_behind_charges")
        '
        '
        '
        Me.lbl_rings_behind_charges.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_rings_behind_charges.Name = "lbl_rings_behind_charges"
        Me.SuperTooltip1.SetSuperTooltip(Me.lbl_rings_behind_charges, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("lbl_rings_behind_charges.SuperTooltip"), resources.GetString("lbl_rings_behind_charges.SuperTooltip1"), resources.GetString("lbl_rings_behind_charges.SuperTooltip2"), CType(resources.GetObject("lbl_rings_behind_charges.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("lbl_rings_behind_charges.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("lbl_rings_behind_charges.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("lbl_rings_behind_charges.SuperTooltip6"), Boolean), CType(resources.GetObject("lbl_rings_behind_charges.SuperTooltip7"), Boolean), CType(resources.GetObject("lbl_rings_behind_charges.SuperTooltip8"), System.Drawing.Size)))
        '
        'ii_behind_charges
        '
        resources.ApplyResources(Me.ii_behind_charges, "ii_behind_charges")
        Me.ii_behind_charges.AllowEmptyState = False
        '
        '
        '
        Me.ii_behind_charges.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ii_behind_charges.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ii_behind_charges.ButtonCalculator.DisplayPosition = CType(resources.GetObject("ii_behind_charges.ButtonCalculator.DisplayPosition"), Integer)
        Me.ii_behind_charges.ButtonCalculator.Image = CType(resources.GetObject("ii_behind_charges.ButtonCalculator.Image"), System.Drawing.Image)
        Me.ii_behind_charges.ButtonCalculator.Text = resources.GetString("ii_behind_charges.ButtonCalculator.Text")
        Me.ii_behind_charges.ButtonCalculator.Tooltip = resources.GetString("ii_behind_charges.ButtonCalculator.Tooltip")
        Me.ii_behind_charges.ButtonClear.DisplayPosition = CType(resources.GetObject("ii_behind_charges.ButtonClear.DisplayPosition"), Integer)
        Me.ii_behind_charges.ButtonClear.Image = CType(resources.GetObject("ii_behind_charges.ButtonClear.Image"), System.Drawing.Image)
        Me.ii_behind_charges.ButtonClear.Text = resources.GetString("ii_behind_charges.ButtonClear.Text")
        Me.ii_behind_charges.ButtonClear.Tooltip = resources.GetString("ii_behind_charges.ButtonClear.Tooltip")
        Me.ii_behind_charges.ButtonCustom.DisplayPosition = CType(resources.GetObject("ii_behind_charges.ButtonCustom.DisplayPosition"), Integer)
        Me.ii_behind_charges.ButtonCustom.Image = CType(resources.GetObject("ii_behind_charges.ButtonCustom.Image"), System.Drawing.Image)
        Me.ii_behind_charges.ButtonCustom.Text = resources.GetString("ii_behind_charges.ButtonCustom.Text")
        Me.ii_behind_charges.ButtonCustom.Tooltip = resources.GetString("ii_behind_charges.ButtonCustom.Tooltip")
        Me.ii_behind_charges.ButtonCustom2.DisplayPosition = CType(resources.GetObject("ii_behind_charges.ButtonCustom2.DisplayPosition"), Integer)
        Me.ii_behind_charges.ButtonCustom2.Image = CType(resources.GetObject("ii_behind_charges.ButtonCustom2.Image"), System.Drawing.Image)
        Me.ii_behind_charges.ButtonCustom2.Text = resources.GetString("ii_behind_charges.ButtonCustom2.Text")
        Me.ii_behind_charges.ButtonCustom2.Tooltip = resources.GetString("ii_behind_charges.ButtonCustom2.Tooltip")
        Me.ii_behind_charges.ButtonDropDown.DisplayPosition = CType(resources.GetObject("ii_behind_charges.ButtonDropDown.DisplayPosition"), Integer)
        Me.ii_behind_charges.ButtonDropDown.Image = CType(resources.GetObject("ii_behind_charges.ButtonDropDown.Image"), System.Drawing.Image)
        Me.ii_behind_charges.ButtonDropDown.Text = resources.GetString("ii_behind_charges.ButtonDropDown.Text")
        Me.ii_behind_charges.ButtonDropDown.Tooltip = resources.GetString("ii_behind_charges.ButtonDropDown.Tooltip")
        Me.ii_behind_charges.ButtonFreeText.DisplayPosition = CType(resources.GetObject("ii_behind_charges.ButtonFreeText.DisplayPosition"), Integer)
        Me.ii_behind_charges.ButtonFreeText.Image = CType(resources.GetObject("ii_behind_charges.ButtonFreeText.Image"), System.Drawing.Image)
        Me.ii_behind_charges.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.ii_behind_charges.ButtonFreeText.Text = resources.GetString("ii_behind_charges.ButtonFreeText.Text")
        Me.ii_behind_charges.ButtonFreeText.Tooltip = resources.GetString("ii_behind_charges.ButtonFreeText.Tooltip")
        Me.ii_behind_charges.MaxValue = 100
        Me.ii_behind_charges.MinValue = 0
        Me.ii_behind_charges.Name = "ii_behind_charges"
        Me.ii_behind_charges.ShowUpDown = True
        Me.SuperTooltip1.SetSuperTooltip(Me.ii_behind_charges, CType(resources.GetObject("ii_behind_charges.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ls_behind_charges
        '
        resources.ApplyResources(Me.ls_behind_charges, "ls_behind_charges")
        Me.ls_behind_charges.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_behind_charges.AllowNoColor = False
        Me.ls_behind_charges.BackColor = System.Drawing.Color.Transparent
        Me.ls_behind_charges.ColorIndicatorPadding = 4
        Me.ls_behind_charges.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ls_behind_charges.FocusCuesEnabled = False
        Me.ls_behind_charges.Image = CType(resources.GetObject("ls_behind_charges.Image"), System.Drawing.Image)
        Me.ls_behind_charges.Name = "ls_behind_charges"
        Me.ls_behind_charges.NoColorText = My.Resources.UI_Strings.LightTableProperty_NoColor
        Me.ls_behind_charges.SelectedColor = System.Drawing.Color.Blue
        Me.ls_behind_charges.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle3.Color = System.Drawing.Color.Blue
        LineStyle3.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle3.Thickness = 2.0!
        Me.ls_behind_charges.SelectedLineStyle = LineStyle3
        Me.ls_behind_charges.SelectedLineThickness = 2.0!
        Me.ls_behind_charges.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor
        Me.ls_behind_charges.ShowColorOptions = True
        Me.ls_behind_charges.ShowLineStyleOptions = True
        Me.ls_behind_charges.ShowLineWidthOptions = True
        Me.ls_behind_charges.ShowTransparencyOptions = True
        Me.ls_behind_charges.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ls_behind_charges, CType(resources.GetObject("ls_behind_charges.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX10
        '
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Name = "LabelX10"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX10, CType(resources.GetObject("LabelX10.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX9
        '
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Name = "LabelX9"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX9, CType(resources.GetObject("LabelX9.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'lbl_rings_behind
        '
        resources.ApplyResources(Me.lbl_rings_behind, "lbl_rings_behind")
        '
        '
        '
        Me.lbl_rings_behind.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_rings_behind.Name = "lbl_rings_behind"
        Me.SuperTooltip1.SetSuperTooltip(Me.lbl_rings_behind, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("lbl_rings_behind.SuperTooltip"), resources.GetString("lbl_rings_behind.SuperTooltip1"), resources.GetString("lbl_rings_behind.SuperTooltip2"), CType(resources.GetObject("lbl_rings_behind.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("lbl_rings_behind.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("lbl_rings_behind.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("lbl_rings_behind.SuperTooltip6"), Boolean), CType(resources.GetObject("lbl_rings_behind.SuperTooltip7"), Boolean), CType(resources.GetObject("lbl_rings_behind.SuperTooltip8"), System.Drawing.Size)))
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX6, CType(resources.GetObject("LabelX6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.LabelX6.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.LabelX6.WordWrap = True
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX5, CType(resources.GetObject("LabelX5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        '
        '
        '
        Me.Label8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label8.Name = "Label8"
        Me.SuperTooltip1.SetSuperTooltip(Me.Label8, CType(resources.GetObject("Label8.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX1, CType(resources.GetObject("LabelX1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ii_behind
        '
        resources.ApplyResources(Me.ii_behind, "ii_behind")
        Me.ii_behind.AllowEmptyState = False
        '
        '
        '
        Me.ii_behind.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.ii_behind.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ii_behind.ButtonCalculator.DisplayPosition = CType(resources.GetObject("ii_behind.ButtonCalculator.DisplayPosition"), Integer)
        Me.ii_behind.ButtonCalculator.Image = CType(resources.GetObject("ii_behind.ButtonCalculator.Image"), System.Drawing.Image)
        Me.ii_behind.ButtonCalculator.Text = resources.GetString("ii_behind.ButtonCalculator.Text")
        Me.ii_behind.ButtonCalculator.Tooltip = resources.GetString("ii_behind.ButtonCalculator.Tooltip")
        Me.ii_behind.ButtonClear.DisplayPosition = CType(resources.GetObject("ii_behind.ButtonClear.DisplayPosition"), Integer)
        Me.ii_behind.ButtonClear.Image = CType(resources.GetObject("ii_behind.ButtonClear.Image"), System.Drawing.Image)
        Me.ii_behind.ButtonClear.Text = resources.GetString("ii_behind.ButtonClear.Text")
        Me.ii_behind.ButtonClear.Tooltip = resources.GetString("ii_behind.ButtonClear.Tooltip")
        Me.ii_behind.ButtonCustom.DisplayPosition = CType(resources.GetObject("ii_behind.ButtonCustom.DisplayPosition"), Integer)
        Me.ii_behind.ButtonCustom.Image = CType(resources.GetObject("ii_behind.ButtonCustom.Image"), System.Drawing.Image)
        Me.ii_behind.ButtonCustom.Text = resources.GetString("ii_behind.ButtonCustom.Text")
        Me.ii_behind.ButtonCustom.Tooltip = resources.GetString("ii_behind.ButtonCustom.Tooltip")
        Me.ii_behind.ButtonCustom2.DisplayPosition = CType(resources.GetObject("ii_behind.ButtonCustom2.DisplayPosition"), Integer)
        Me.ii_behind.ButtonCustom2.Image = CType(resources.GetObject("ii_behind.ButtonCustom2.Image"), System.Drawing.Image)
        Me.ii_behind.ButtonCustom2.Text = resources.GetString("ii_behind.ButtonCustom2.Text")
        Me.ii_behind.ButtonCustom2.Tooltip = resources.GetString("ii_behind.ButtonCustom2.Tooltip")
        Me.ii_behind.ButtonDropDown.DisplayPosition = CType(resources.GetObject("ii_behind.ButtonDropDown.DisplayPosition"), Integer)
        Me.ii_behind.ButtonDropDown.Image = CType(resources.GetObject("ii_behind.ButtonDropDown.Image"), System.Drawing.Image)
        Me.ii_behind.ButtonDropDown.Text = resources.GetString("ii_behind.ButtonDropDown.Text")
        Me.ii_behind.ButtonDropDown.Tooltip = resources.GetString("ii_behind.ButtonDropDown.Tooltip")
        Me.ii_behind.ButtonFreeText.DisplayPosition = CType(resources.GetObject("ii_behind.ButtonFreeText.DisplayPosition"), Integer)
        Me.ii_behind.ButtonFreeText.Image = CType(resources.GetObject("ii_behind.ButtonFreeText.Image"), System.Drawing.Image)
        Me.ii_behind.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.ii_behind.ButtonFreeText.Text = resources.GetString("ii_behind.ButtonFreeText.Text")
        Me.ii_behind.ButtonFreeText.Tooltip = resources.GetString("ii_behind.ButtonFreeText.Tooltip")
        Me.ii_behind.MaxValue = 100
        Me.ii_behind.MinValue = 0
        Me.ii_behind.Name = "ii_behind"
        Me.ii_behind.ShowUpDown = True
        Me.SuperTooltip1.SetSuperTooltip(Me.ii_behind, CType(resources.GetObject("ii_behind.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ls_behind
        '
        resources.ApplyResources(Me.ls_behind, "ls_behind")
        Me.ls_behind.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_behind.AllowNoColor = False
        Me.ls_behind.BackColor = System.Drawing.Color.Transparent
        Me.ls_behind.ColorIndicatorPadding = 4
        Me.ls_behind.ColorTable = DevComponents.DotNetBar.eButtonColor.Flat
        Me.ls_behind.FocusCuesEnabled = False
        Me.ls_behind.Image = CType(resources.GetObject("ls_behind.Image"), System.Drawing.Image)
        Me.ls_behind.Name = "ls_behind"
        Me.ls_behind.NoColorText = My.Resources.UI_Strings.LightTableProperty_NoColor
        Me.ls_behind.SelectedColor = System.Drawing.Color.Blue
        Me.ls_behind.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle4.Color = System.Drawing.Color.Blue
        LineStyle4.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle4.Thickness = 2.0!
        Me.ls_behind.SelectedLineStyle = LineStyle4
        Me.ls_behind.SelectedLineThickness = 2.0!
        Me.ls_behind.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor
        Me.ls_behind.ShowColorOptions = True
        Me.ls_behind.ShowLineStyleOptions = True
        Me.ls_behind.ShowLineWidthOptions = True
        Me.ls_behind.ShowTransparencyOptions = True
        Me.ls_behind.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.ls_behind, CType(resources.GetObject("ls_behind.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'GroupPanel2
        '
        resources.ApplyResources(Me.GroupPanel2, "GroupPanel2")
        Me.GroupPanel2.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel2.Controls.Add(Me.sw_show_holes)
        Me.GroupPanel2.Controls.Add(Me.LabelX4)
        Me.GroupPanel2.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel2.DrawTitleBox = False
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel2.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GroupPanel2.Style.BackColorGradientAngle = 90
        Me.GroupPanel2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderBottomWidth = 1
        Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderLeftWidth = 1
        Me.GroupPanel2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderRightWidth = 1
        Me.GroupPanel2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderTopWidth = 1
        Me.GroupPanel2.Style.CornerDiameter = 1
        Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.GroupPanel2, CType(resources.GetObject("GroupPanel2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'sw_show_holes
        '
        resources.ApplyResources(Me.sw_show_holes, "sw_show_holes")
        '
        '
        '
        Me.sw_show_holes.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.sw_show_holes.Name = "sw_show_holes"
        Me.sw_show_holes.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.sw_show_holes, CType(resources.GetObject("sw_show_holes.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX4, CType(resources.GetObject("LabelX4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'LightTableOptions2
        '
        Me.AcceptButton = Me.okButton
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.abortButton
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LightTableOptions2"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PanelEx1.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        Me.GroupPanel1.PerformLayout()
        CType(Me.ii_ahead_charges, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ii_ahead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel3.ResumeLayout(False)
        Me.GroupPanel3.PerformLayout()
        CType(Me.ii_behind_charges, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ii_behind, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPanel2.ResumeLayout(False)
        Me.GroupPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents abortButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_ahead As CalteNor.CustomLineStylePickerButton
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_behind As CalteNor.CustomLineStylePickerButton
    Friend WithEvents ii_ahead As DevComponents.Editors.IntegerInput
    Friend WithEvents ii_behind As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents sw_show_holes As DevComponents.DotNetBar.Controls.SwitchButton
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents GroupPanel3 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_rings_ahead As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_rings_behind As DevComponents.DotNetBar.LabelX
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents LabelX13 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_rings_ahead_charges As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_ahead_charges As CalteNor.CustomLineStylePickerButton
    Friend WithEvents ii_ahead_charges As DevComponents.Editors.IntegerInput
    Friend WithEvents lbl_rings_behind_charges As DevComponents.DotNetBar.LabelX
    Friend WithEvents ii_behind_charges As DevComponents.Editors.IntegerInput
    Friend WithEvents ls_behind_charges As CalteNor.CustomLineStylePickerButton
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
End Class
