<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BestFitForm2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BestFitForm2))
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.abortButton = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.dui_best_fit = New CalteNor.DoubleUnitInput3()
        Me.NewUnitGraphingControl1 = New Aegis.NewUnitGraphingControl()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.blastComboTree = New DevComponents.DotNetBar.Controls.ComboTree()
        Me.drawingMeshComboTree = New DevComponents.DotNetBar.Controls.ComboTree()
        Me.pickButton = New DevComponents.DotNetBar.ButtonX()
        Me.fromBlastRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.fromDrawingRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.WarningLabel1 = New Aegis.NotificationLabel()
        Me.ProgressBar1 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ElementStyle1
        '
        Me.ElementStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221,Byte),Integer), CType(CType(230,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.ElementStyle1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(138,Byte),Integer), CType(CType(168,Byte),Integer), CType(CType(228,Byte),Integer))
        Me.ElementStyle1.BackColorGradientAngle = 90
        Me.ElementStyle1.BorderBottom = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.ElementStyle1.BorderBottomWidth = 1
        Me.ElementStyle1.BorderColor = System.Drawing.Color.DarkGray
        Me.ElementStyle1.BorderLeft = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.ElementStyle1.BorderLeftWidth = 1
        Me.ElementStyle1.BorderRight = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.ElementStyle1.BorderRightWidth = 1
        Me.ElementStyle1.BorderTop = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.ElementStyle1.BorderTopWidth = 1
        Me.ElementStyle1.CornerDiameter = 4
        Me.ElementStyle1.CornerType = CType(1,DevComponents.DotNetBar.eCornerType)
        Me.ElementStyle1.Description = "FancyStyle"
        Me.ElementStyle1.Name = "FancyStyle"
        Me.ElementStyle1.PaddingBottom = 1
        Me.ElementStyle1.PaddingLeft = 1
        Me.ElementStyle1.PaddingRight = 1
        Me.ElementStyle1.PaddingTop = 1
        Me.ElementStyle1.TextColor = System.Drawing.Color.Black
        '
        'ElementStyle2
        '
        Me.ElementStyle2.BackColor = System.Drawing.Color.FromArgb(CType(CType(221,Byte),Integer), CType(CType(230,Byte),Integer), CType(CType(247,Byte),Integer))
        Me.ElementStyle2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(138,Byte),Integer), CType(CType(168,Byte),Integer), CType(CType(228,Byte),Integer))
        Me.ElementStyle2.BackColorGradientAngle = 90
        Me.ElementStyle2.BorderBottom = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.ElementStyle2.BorderBottomWidth = 1
        Me.ElementStyle2.BorderColor = System.Drawing.Color.DarkGray
        Me.ElementStyle2.BorderLeft = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.ElementStyle2.BorderLeftWidth = 1
        Me.ElementStyle2.BorderRight = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.ElementStyle2.BorderRightWidth = 1
        Me.ElementStyle2.BorderTop = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.ElementStyle2.BorderTopWidth = 1
        Me.ElementStyle2.CornerDiameter = 4
        Me.ElementStyle2.CornerType = CType(1,DevComponents.DotNetBar.eCornerType)
        Me.ElementStyle2.Description = "FancyStyle"
        Me.ElementStyle2.Name = "FancyStyle"
        Me.ElementStyle2.PaddingBottom = 1
        Me.ElementStyle2.PaddingLeft = 1
        Me.ElementStyle2.PaddingRight = 1
        Me.ElementStyle2.PaddingTop = 1
        Me.ElementStyle2.TextColor = System.Drawing.Color.Black
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = CType(9,DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelEx1.Controls.Add(Me.abortButton)
        Me.PanelEx1.Controls.Add(Me.GroupPanel2)
        Me.PanelEx1.Controls.Add(Me.okButton)
        Me.PanelEx1.Controls.Add(Me.GroupPanel1)
        Me.PanelEx1.Controls.Add(Me.WarningLabel1)
        Me.PanelEx1.Controls.Add(Me.ProgressBar1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'abortButton
        '
        Me.abortButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.ColorTable = CType(3,DevComponents.DotNetBar.eButtonColor)
        Me.abortButton.Name = "abortButton"
        Me.abortButton.Style = CType(9,DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'GroupPanel2
        '
        resources.ApplyResources(Me.GroupPanel2, "GroupPanel2")
        '
        '
        '
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = CType(9,DevComponents.DotNetBar.eDotNetBarStyle)
        Me.GroupPanel2.Controls.Add(Me.dui_best_fit)
        Me.GroupPanel2.Controls.Add(Me.NewUnitGraphingControl1)
        Me.GroupPanel2.Controls.Add(Me.LabelX1)
        Me.GroupPanel2.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel2.DrawTitleBox = False
        Me.GroupPanel2.Name = "GroupPanel2"
        '
        '
        '
        Me.GroupPanel2.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel2.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupPanel2.Style.BackColorGradientAngle = 90
        Me.GroupPanel2.Style.BorderBottom = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.GroupPanel2.Style.BorderBottomWidth = 1
        Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel2.Style.BorderLeft = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.GroupPanel2.Style.BorderLeftWidth = 1
        Me.GroupPanel2.Style.BorderRight = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.GroupPanel2.Style.BorderRightWidth = 1
        Me.GroupPanel2.Style.BorderTop = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.GroupPanel2.Style.BorderTopWidth = 1
        Me.GroupPanel2.Style.CornerDiameter = 4
        Me.GroupPanel2.Style.CornerType = CType(2,DevComponents.DotNetBar.eCornerType)
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel2.StyleMouseDown.CornerType = CType(1,DevComponents.DotNetBar.eCornerType)
        '
        '
        '
        Me.GroupPanel2.StyleMouseOver.CornerType = CType(1,DevComponents.DotNetBar.eCornerType)
        '
        'dui_best_fit
        '
        Me.dui_best_fit.BackColor = System.Drawing.Color.Transparent
        Me.dui_best_fit.IsInputReadOnly = True
        Me.dui_best_fit.isNaNDisplayed = False
        Me.dui_best_fit.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_best_fit, "dui_best_fit")
        Me.dui_best_fit.Name = "dui_best_fit"
        Me.dui_best_fit.PushButtonImage = CType(resources.GetObject("dui_best_fit.PushButtonImage"),System.Drawing.Image)
        '
        'NewUnitGraphingControl1
        '
        resources.ApplyResources(Me.NewUnitGraphingControl1, "NewUnitGraphingControl1")
        Me.NewUnitGraphingControl1.DisplayBaseUnits = True
        Me.NewUnitGraphingControl1.HideTooltipTitle = False
        Me.NewUnitGraphingControl1.LegendAlignment = System.Drawing.StringAlignment.Near
        Me.NewUnitGraphingControl1.LegendDocking = System.Windows.Forms.DataVisualization.Charting.Docking.Right
        Me.NewUnitGraphingControl1.LegendInsideChartAreas = False
        Me.NewUnitGraphingControl1.LockToolTipToData = True
        Me.NewUnitGraphingControl1.Name = "NewUnitGraphingControl1"
        Me.NewUnitGraphingControl1.ShowLegend = True
        Me.NewUnitGraphingControl1.ShowTooltip = True
        Me.NewUnitGraphingControl1.ShowUnits = True
        Me.NewUnitGraphingControl1.XMax = 100R
        Me.NewUnitGraphingControl1.XMin = 1R
        Me.NewUnitGraphingControl1.YMax = 100R
        Me.NewUnitGraphingControl1.YMin = 1R
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = CType(1,DevComponents.DotNetBar.eCornerType)
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = CType(9,DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'okButton
        '
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.ColorTable = CType(3,DevComponents.DotNetBar.eButtonColor)
        Me.okButton.Name = "okButton"
        Me.okButton.Style = CType(9,DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'GroupPanel1
        '
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        '
        '
        '
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = CType(9,DevComponents.DotNetBar.eDotNetBarStyle)
        Me.GroupPanel1.Controls.Add(Me.blastComboTree)
        Me.GroupPanel1.Controls.Add(Me.drawingMeshComboTree)
        Me.GroupPanel1.Controls.Add(Me.pickButton)
        Me.GroupPanel1.Controls.Add(Me.fromBlastRadioButton)
        Me.GroupPanel1.Controls.Add(Me.fromDrawingRadioButton)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Name = "GroupPanel1"
        '
        '
        '
        Me.GroupPanel1.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BorderBottom = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeft = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = CType(1,DevComponents.DotNetBar.eStyleBorderType)
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 4
        Me.GroupPanel1.Style.CornerType = CType(2,DevComponents.DotNetBar.eCornerType)
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel1.StyleMouseDown.CornerType = CType(1,DevComponents.DotNetBar.eCornerType)
        '
        '
        '
        Me.GroupPanel1.StyleMouseOver.CornerType = CType(1,DevComponents.DotNetBar.eCornerType)
        '
        'blastComboTree
        '
        resources.ApplyResources(Me.blastComboTree, "blastComboTree")
        Me.blastComboTree.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.blastComboTree.BackgroundStyle.Class = ""
        Me.blastComboTree.BackgroundStyle.CornerType = CType(1,DevComponents.DotNetBar.eCornerType)
        Me.blastComboTree.ButtonDropDown.Visible = True
        Me.blastComboTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.blastComboTree.Name = "blastComboTree"
        Me.blastComboTree.Style = CType(9,DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'drawingMeshComboTree
        '
        resources.ApplyResources(Me.drawingMeshComboTree, "drawingMeshComboTree")
        Me.drawingMeshComboTree.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.drawingMeshComboTree.BackgroundStyle.Class = ""
        Me.drawingMeshComboTree.BackgroundStyle.CornerType = CType(1,DevComponents.DotNetBar.eCornerType)
        Me.drawingMeshComboTree.ButtonDropDown.Visible = True
        Me.drawingMeshComboTree.ColumnsVisible = False
        Me.drawingMeshComboTree.GroupNodeStyle = Me.ElementStyle1
        Me.drawingMeshComboTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.drawingMeshComboTree.Name = "drawingMeshComboTree"
        Me.drawingMeshComboTree.Style = CType(9,DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'pickButton
        '
        resources.ApplyResources(Me.pickButton, "pickButton")
        Me.pickButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.pickButton.ColorTable = CType(8,DevComponents.DotNetBar.eButtonColor)
        Me.pickButton.Image = CType(resources.GetObject("pickButton.Image"),System.Drawing.Image)
        Me.pickButton.Name = "pickButton"
        Me.pickButton.Style = CType(9,DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'fromBlastRadioButton
        '
        Me.fromBlastRadioButton.BackgroundStyle.CornerType = CType(1,DevComponents.DotNetBar.eCornerType)
        Me.fromBlastRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.fromBlastRadioButton.FocusCuesEnabled = False
        resources.ApplyResources(Me.fromBlastRadioButton, "fromBlastRadioButton")
        Me.fromBlastRadioButton.Name = "fromBlastRadioButton"
        Me.fromBlastRadioButton.Style = CType(9,DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'fromDrawingRadioButton
        '
        Me.fromDrawingRadioButton.BackgroundStyle.CornerType = CType(1,DevComponents.DotNetBar.eCornerType)
        Me.fromDrawingRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        resources.ApplyResources(Me.fromDrawingRadioButton, "fromDrawingRadioButton")
        Me.fromDrawingRadioButton.FocusCuesEnabled = False
        Me.fromDrawingRadioButton.Name = "fromDrawingRadioButton"
        Me.fromDrawingRadioButton.Style = CType(9,DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'WarningLabel1
        '
        resources.ApplyResources(Me.WarningLabel1, "WarningLabel1")
        Me.WarningLabel1.BackColor = System.Drawing.Color.Transparent
        Me.WarningLabel1.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.WarningLabel1.Image = Aegis.NotificationLabel.ImageType.Warning
        Me.WarningLabel1.ImageSizing = Aegis.NotificationLabel.ImageSize.Small
        Me.WarningLabel1.ImageTextSpacing = 10
        Me.WarningLabel1.Name = "WarningLabel1"
        Me.WarningLabel1.TabStop = False
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        '
        '
        '
        Me.ProgressBar1.BackgroundStyle.CornerType = CType(1,DevComponents.DotNetBar.eCornerType)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Style = CType(9,DevComponents.DotNetBar.eDotNetBarStyle)
        Me.ProgressBar1.TabStop = False
        Me.ProgressBar1.TextVisible = True
        '
        'BestFitForm2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = true
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "BestFitForm2"
        Me.PanelEx1.ResumeLayout(false)
        Me.GroupPanel2.ResumeLayout(false)
        Me.GroupPanel1.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ProgressBar1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents pickButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents fromBlastRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents fromDrawingRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents abortButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents WarningLabel1 As Aegis.NotificationLabel
    Friend WithEvents drawingMeshComboTree As DevComponents.DotNetBar.Controls.ComboTree
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents blastComboTree As DevComponents.DotNetBar.Controls.ComboTree
    Friend WithEvents NewUnitGraphingControl1 As Aegis.NewUnitGraphingControl
    Friend WithEvents dui_best_fit As CalteNor.DoubleUnitInput3

End Class
