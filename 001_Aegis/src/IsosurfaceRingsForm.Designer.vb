<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class IsosurfaceRingsForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IsosurfaceRingsForm))
        Dim resources_MinMaxCompare As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim resources_MinMaxCompare1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.abortButton = New DevComponents.DotNetBar.ButtonX()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.gp_meshing = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.UseChargesCheckbox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ColorCombobox1 = New CalteNor.CustomColorPickerButton()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.isoDistanceUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.resolutionUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.WarningLabel = New NotificationLabel()
        Me.ProgressBar1 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.PanelEx1.SuspendLayout()
        Me.gp_meshing.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.abortButton)
        Me.PanelEx1.Controls.Add(Me.okButton)
        Me.PanelEx1.Controls.Add(Me.gp_meshing)
        Me.PanelEx1.Controls.Add(Me.WarningLabel)
        Me.PanelEx1.Controls.Add(Me.ProgressBar1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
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
        Me.abortButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'okButton
        '
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.okButton.Name = "okButton"
        Me.okButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'gp_meshing
        '
        Me.gp_meshing.BackColor = System.Drawing.Color.Transparent
        Me.gp_meshing.CanvasColor = System.Drawing.SystemColors.Control
        Me.gp_meshing.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.gp_meshing.Controls.Add(Me.UseChargesCheckbox)
        Me.gp_meshing.Controls.Add(Me.ColorCombobox1)
        Me.gp_meshing.Controls.Add(Me.LabelX3)
        Me.gp_meshing.Controls.Add(Me.LabelX2)
        Me.gp_meshing.Controls.Add(Me.LabelX1)
        Me.gp_meshing.Controls.Add(Me.isoDistanceUnitNumericDisplayTextbox)
        Me.gp_meshing.Controls.Add(Me.resolutionUnitNumericDisplayTextbox)
        Me.gp_meshing.DisabledBackColor = System.Drawing.Color.Empty
        Me.gp_meshing.DrawTitleBox = False
        resources.ApplyResources(Me.gp_meshing, "gp_meshing")
        Me.gp_meshing.Name = "gp_meshing"
        '
        '
        '
        Me.gp_meshing.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.gp_meshing.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.gp_meshing.Style.BackColorGradientAngle = 90
        Me.gp_meshing.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.gp_meshing.Style.BorderBottomWidth = 1
        Me.gp_meshing.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.gp_meshing.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.gp_meshing.Style.BorderLeftWidth = 1
        Me.gp_meshing.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.gp_meshing.Style.BorderRightWidth = 1
        Me.gp_meshing.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.gp_meshing.Style.BorderTopWidth = 1
        Me.gp_meshing.Style.CornerDiameter = 1
        Me.gp_meshing.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.gp_meshing.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.gp_meshing.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.gp_meshing.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.gp_meshing.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'UseChargesCheckbox
        '
        '
        '
        '
        Me.UseChargesCheckbox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.UseChargesCheckbox, "UseChargesCheckbox")
        Me.UseChargesCheckbox.Name = "UseChargesCheckbox"
        Me.UseChargesCheckbox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ColorCombobox1
        '
        Me.ColorCombobox1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorCombobox1.AllowNoColor = False
        Me.ColorCombobox1.ColorIndicatorPadding = 4
        Me.ColorCombobox1.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ColorCombobox1.FocusCuesEnabled = False
        Me.ColorCombobox1.Image = CType(resources.GetObject("ColorCombobox1.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ColorCombobox1, "ColorCombobox1")
        Me.ColorCombobox1.Name = "ColorCombobox1"
        Me.ColorCombobox1.SelectedColor = System.Drawing.Color.Transparent
        Me.ColorCombobox1.ShowTransparencyOptions = False
        Me.ColorCombobox1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'isoDistanceUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.isoDistanceUnitNumericDisplayTextbox, "isoDistanceUnitNumericDisplayTextbox")
        Me.isoDistanceUnitNumericDisplayTextbox.DefaultUnit = Nothing
        Me.isoDistanceUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.isoDistanceUnitNumericDisplayTextbox.IsEditable = True
        resources_MinMaxCompare.MaximumValue = System.Double.MaxValue
        resources_MinMaxCompare.MinimumValue = System.Double.MinValue
        Me.isoDistanceUnitNumericDisplayTextbox.MinMaxCompare = resources_MinMaxCompare
        Me.isoDistanceUnitNumericDisplayTextbox.Name = "isoDistanceUnitNumericDisplayTextbox"
        Me.isoDistanceUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.isoDistanceUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.isoDistanceUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.isoDistanceUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.isoDistanceUnitNumericDisplayTextbox.Units = Nothing
        Me.isoDistanceUnitNumericDisplayTextbox.Value = 0.0R
        '
        'resolutionUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.resolutionUnitNumericDisplayTextbox, "resolutionUnitNumericDisplayTextbox")
        Me.resolutionUnitNumericDisplayTextbox.DefaultUnit = Nothing
        Me.resolutionUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.resolutionUnitNumericDisplayTextbox.IsEditable = True
        resources_MinMaxCompare1.MaximumValue = System.Double.MaxValue
        resources_MinMaxCompare1.MinimumValue = 0.001R
        Me.resolutionUnitNumericDisplayTextbox.MinMaxCompare = resources_MinMaxCompare1
        Me.resolutionUnitNumericDisplayTextbox.Name = "resolutionUnitNumericDisplayTextbox"
        Me.resolutionUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.resolutionUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.resolutionUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.resolutionUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.resolutionUnitNumericDisplayTextbox.Units = Nothing
        Me.resolutionUnitNumericDisplayTextbox.Value = 0.0R
        '
        'WarningLabel
        '
        Me.WarningLabel.BackColor = System.Drawing.Color.Transparent
        Me.WarningLabel.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.WarningLabel.Image = NotificationLabel.ImageType.Warning
        Me.WarningLabel.ImageSizing = NotificationLabel.ImageSize.Small
        Me.WarningLabel.ImageTextSpacing = 15
        resources.ApplyResources(Me.WarningLabel, "WarningLabel")
        Me.WarningLabel.Name = "WarningLabel"
        '
        'ProgressBar1
        '
        '
        '
        '
        Me.ProgressBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBar1.FocusCuesEnabled = False
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ProgressBar1.TextVisible = True
        '
        'IsosurfaceRingsForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "IsosurfaceRingsForm"
        Me.PanelEx1.ResumeLayout(False)
        Me.gp_meshing.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents resolutionUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents isoDistanceUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents abortButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ProgressBar1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents WarningLabel As NotificationLabel
    Friend WithEvents ColorCombobox1 As CalteNor.CustomColorPickerButton
    Friend WithEvents UseChargesCheckbox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents gp_meshing As DevComponents.DotNetBar.Controls.GroupPanel

End Class
