<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MeshFieldForm2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MeshFieldForm2))
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer2 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer3 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.PrintPreviewMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.CopyToClipboardMenuItem = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.abortButton = New DevComponents.DotNetBar.ButtonX()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.bestFitButton = New DevComponents.DotNetBar.ButtonItem()
        Me.PrintButton = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.whiteSlider = New DevComponents.DotNetBar.SliderItem()
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.volumeUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.tonnageUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.isoValueUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.HeatMapScale1 = New CalteNor.HeatMapScale()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.PropertyViewer1 = New Aegis.PropertyViewer()
        Me.WarningLabel1 = New Aegis.NotificationLabel()
        Me.ProgressBar1 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PrintPreviewMenuItem
        '
        Me.PrintPreviewMenuItem.Name = "PrintPreviewMenuItem"
        resources.ApplyResources(Me.PrintPreviewMenuItem, "PrintPreviewMenuItem")
        '
        'CopyToClipboardMenuItem
        '
        Me.CopyToClipboardMenuItem.Name = "CopyToClipboardMenuItem"
        resources.ApplyResources(Me.CopyToClipboardMenuItem, "CopyToClipboardMenuItem")
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.PanelEx1.Controls.Add(Me.abortButton)
        Me.PanelEx1.Controls.Add(Me.okButton)
        Me.PanelEx1.Controls.Add(Me.RibbonBar1)
        Me.PanelEx1.Controls.Add(Me.GroupPanel2)
        Me.PanelEx1.Controls.Add(Me.HeatMapScale1)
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
        Me.abortButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.abortButton.Name = "abortButton"
        Me.abortButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        '
        'okButton
        '
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.okButton.Name = "okButton"
        Me.okButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.DragDropSupport = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.bestFitButton, Me.PrintButton, Me.LabelItem1, Me.whiteSlider})
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleVisible = False
        '
        'bestFitButton
        '
        Me.bestFitButton.Image = CType(resources.GetObject("bestFitButton.Image"), System.Drawing.Image)
        Me.bestFitButton.Name = "bestFitButton"
        Me.bestFitButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.bestFitButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("bestFitButton.SuperTooltip"), resources.GetString("bestFitButton.SuperTooltip1"), resources.GetString("bestFitButton.SuperTooltip2"), CType(resources.GetObject("bestFitButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("bestFitButton.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("bestFitButton.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'PrintButton
        '
        Me.PrintButton.BeginGroup = True
        Me.PrintButton.Image = My.Resources.print_48x48
        Me.PrintButton.ImageFixedSize = New System.Drawing.Size(32, 32)
        Me.PrintButton.Name = "PrintButton"
        Me.PrintButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.PrintPreviewMenuItem, Me.CopyToClipboardMenuItem})
        Me.PrintButton.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.PrintButton, "PrintButton")
        '
        'LabelItem1
        '
        Me.LabelItem1.BeginGroup = True
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.PaddingLeft = 5
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        '
        'whiteSlider
        '
        Me.whiteSlider.LabelVisible = False
        Me.whiteSlider.Name = "whiteSlider"
        Me.whiteSlider.TrackMarker = False
        Me.whiteSlider.Value = 0
        '
        'GroupPanel2
        '
        resources.ApplyResources(Me.GroupPanel2, "GroupPanel2")
        Me.GroupPanel2.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.GroupPanel2.Controls.Add(Me.LabelX3)
        Me.GroupPanel2.Controls.Add(Me.LabelX2)
        Me.GroupPanel2.Controls.Add(Me.LabelX1)
        Me.GroupPanel2.Controls.Add(Me.volumeUnitNumericDisplayTextbox)
        Me.GroupPanel2.Controls.Add(Me.tonnageUnitNumericDisplayTextbox)
        Me.GroupPanel2.Controls.Add(Me.isoValueUnitNumericDisplayTextbox)
        Me.GroupPanel2.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel2.DrawTitleBox = False
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel2.Style.BackColor2 = System.Drawing.Color.Transparent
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
        Me.GroupPanel2.Style.CornerDiameter = 4
        Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'volumeUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.volumeUnitNumericDisplayTextbox, "volumeUnitNumericDisplayTextbox")
        Me.volumeUnitNumericDisplayTextbox.DefaultUnit = ""
        Me.volumeUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.volumeUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer1.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer1.MinimumValue = -1.7976931348623157E+308R
        Me.volumeUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer1
        Me.volumeUnitNumericDisplayTextbox.Name = "volumeUnitNumericDisplayTextbox"
        Me.volumeUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.volumeUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.volumeUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.volumeUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.volumeUnitNumericDisplayTextbox.Units = Nothing
        Me.volumeUnitNumericDisplayTextbox.Value = 0R
        '
        'tonnageUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.tonnageUnitNumericDisplayTextbox, "tonnageUnitNumericDisplayTextbox")
        Me.tonnageUnitNumericDisplayTextbox.DefaultUnit = ""
        Me.tonnageUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.tonnageUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer2.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer2.MinimumValue = -1.7976931348623157E+308R
        Me.tonnageUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer2
        Me.tonnageUnitNumericDisplayTextbox.Name = "tonnageUnitNumericDisplayTextbox"
        Me.tonnageUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.tonnageUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.tonnageUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.tonnageUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.tonnageUnitNumericDisplayTextbox.Units = Nothing
        Me.tonnageUnitNumericDisplayTextbox.Value = 0R
        '
        'isoValueUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.isoValueUnitNumericDisplayTextbox, "isoValueUnitNumericDisplayTextbox")
        Me.isoValueUnitNumericDisplayTextbox.DefaultUnit = ""
        Me.isoValueUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.isoValueUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer3.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer3.MinimumValue = -1.7976931348623157E+308R
        Me.isoValueUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer3
        Me.isoValueUnitNumericDisplayTextbox.Name = "isoValueUnitNumericDisplayTextbox"
        Me.isoValueUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.isoValueUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.isoValueUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.isoValueUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.isoValueUnitNumericDisplayTextbox.Units = Nothing
        Me.isoValueUnitNumericDisplayTextbox.Value = 0R
        '
        'HeatMapScale1
        '
        resources.ApplyResources(Me.HeatMapScale1, "HeatMapScale1")
        Me.HeatMapScale1.BackColor = System.Drawing.Color.Transparent
        Me.HeatMapScale1.MaxValue = 1.0R
        Me.HeatMapScale1.MinValue = 0.0R
        Me.HeatMapScale1.Name = "HeatMapScale1"
        Me.HeatMapScale1.NumberOfLabels = 7
        Me.HeatMapScale1.Value = Double.NaN
        '
        'GroupPanel1
        '
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.GroupPanel1.Controls.Add(Me.PropertyViewer1)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.DrawTitleBox = False
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.Style.BackColor2 = System.Drawing.Color.Transparent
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
        Me.GroupPanel1.Style.CornerDiameter = 4
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'PropertyViewer1
        '
        Me.PropertyViewer1.DisplayBaseUnits = True
        resources.ApplyResources(Me.PropertyViewer1, "PropertyViewer1")
        Me.PropertyViewer1.Name = "PropertyViewer1"
        Me.PropertyViewer1.TabStop = False
        '
        'WarningLabel1
        '
        resources.ApplyResources(Me.WarningLabel1, "WarningLabel1")
        Me.WarningLabel1.BackColor = System.Drawing.Color.Transparent
        Me.WarningLabel1.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.WarningLabel1.Image = Aegis.NotificationLabel.ImageType.Warning
        Me.WarningLabel1.ImageSizing = Aegis.NotificationLabel.ImageSize.Medium
        Me.WarningLabel1.ImageTextSpacing = 10
        Me.WarningLabel1.Name = "WarningLabel1"
        Me.WarningLabel1.TabStop = False
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBar1.FocusCuesEnabled = False
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.ProgressBar1.TabStop = False
        Me.ProgressBar1.TextVisible = True
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'MeshFieldForm2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MeshFieldForm2"
        Me.PanelEx1.ResumeLayout(False)
        Me.GroupPanel2.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents WarningLabel1 As NotificationLabel
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents PropertyViewer1 As PropertyViewer
    Friend WithEvents HeatMapScale1 As CalteNor.HeatMapScale
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents volumeUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents tonnageUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents isoValueUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents ProgressBar1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents bestFitButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PrintButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PrintPreviewMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents CopyToClipboardMenuItem As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents whiteSlider As DevComponents.DotNetBar.SliderItem
    Friend WithEvents abortButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip

End Class
