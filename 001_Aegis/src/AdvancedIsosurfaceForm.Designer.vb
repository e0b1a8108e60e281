Imports DevComponents.DotNetBar
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AdvancedIsosurfaceForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdvancedIsosurfaceForm))
        Dim minmaxcomparer2 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.abortButton = New DevComponents.DotNetBar.ButtonX()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanel2Good = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.ColorCombobox1 = New CalteNor.CustomColorPickerButton()
        Me.IsoDistanceGridControl = New CalteNor.StromaGrid()
        Me.LabelX4Good = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5Good = New DevComponents.DotNetBar.LabelX()
        Me.resolutionUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.WarningLabel = New NotificationLabel()
        Me.ProgressBar1 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.PanelEx2.SuspendLayout()
        Me.GroupPanel2Good.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.abortButton)
        Me.PanelEx2.Controls.Add(Me.okButton)
        Me.PanelEx2.Controls.Add(Me.GroupPanel2Good)
        Me.PanelEx2.Controls.Add(Me.WarningLabel)
        Me.PanelEx2.Controls.Add(Me.ProgressBar1)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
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
        'GroupPanel2Good
        '
        Me.GroupPanel2Good.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2Good.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.GroupPanel2Good.Controls.Add(Me.ColorCombobox1)
        Me.GroupPanel2Good.Controls.Add(Me.IsoDistanceGridControl)
        Me.GroupPanel2Good.Controls.Add(Me.LabelX4Good)
        Me.GroupPanel2Good.Controls.Add(Me.LabelX5Good)
        Me.GroupPanel2Good.Controls.Add(Me.resolutionUnitNumericDisplayTextbox)
        Me.GroupPanel2Good.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel2Good.DrawTitleBox = False
        resources.ApplyResources(Me.GroupPanel2Good, "GroupPanel2Good")
        Me.GroupPanel2Good.Name = "GroupPanel2Good"
        Me.GroupPanel2Good.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel2Good.Style.BackColor2 = System.Drawing.Color.Transparent
        Me.GroupPanel2Good.Style.BackColorGradientAngle = 90
        Me.GroupPanel2Good.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2Good.Style.BorderBottomWidth = 1
        Me.GroupPanel2Good.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel2Good.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2Good.Style.BorderLeftWidth = 1
        Me.GroupPanel2Good.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2Good.Style.BorderRightWidth = 1
        Me.GroupPanel2Good.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2Good.Style.BorderTopWidth = 1
        Me.GroupPanel2Good.Style.CornerDiameter = 4
        Me.GroupPanel2Good.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel2Good.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2Good.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel2Good.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel2Good.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ColorCombobox1
        '
        Me.ColorCombobox1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ColorCombobox1.AllowNoColor = False
        Me.ColorCombobox1.AutoExpandOnClick = True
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
        'IsoDistanceGridControl
        '
        Me.IsoDistanceGridControl.DisplayBaseUnits = False
        resources.ApplyResources(Me.IsoDistanceGridControl, "IsoDistanceGridControl")
        Me.IsoDistanceGridControl.MainTitle = ""
        Me.IsoDistanceGridControl.MaxNumberOfGroups = 4
        Me.IsoDistanceGridControl.Name = "IsoDistanceGridControl"
        Me.IsoDistanceGridControl.PreventNonNumericPaste = False
        Me.IsoDistanceGridControl.RetainEmptyEntries = False
        Me.IsoDistanceGridControl.TabStop = False
        '
        'LabelX4Good
        '
        Me.LabelX4Good.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4Good, "LabelX4Good")
        Me.LabelX4Good.Name = "LabelX4Good"
        Me.LabelX4Good.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX4Good.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX5Good
        '
        Me.LabelX5Good.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX5Good, "LabelX5Good")
        Me.LabelX5Good.Name = "LabelX5Good"
        Me.LabelX5Good.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LabelX5Good.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'resolutionUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.resolutionUnitNumericDisplayTextbox, "resolutionUnitNumericDisplayTextbox")
        Me.resolutionUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.resolutionUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.resolutionUnitNumericDisplayTextbox.IsEditable = True
        minmaxcomparer2.MaximumValue = 1.7976931348623157E+308R
        minmaxcomparer2.MinimumValue = 0.001R
        Me.resolutionUnitNumericDisplayTextbox.MinMaxCompare = minmaxcomparer2
        Me.resolutionUnitNumericDisplayTextbox.Name = "resolutionUnitNumericDisplayTextbox"
        Me.resolutionUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.resolutionUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.resolutionUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.resolutionUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.resolutionUnitNumericDisplayTextbox.Units = Nothing
        Me.resolutionUnitNumericDisplayTextbox.Value = 0R
        '
        'WarningLabel
        '
        Me.WarningLabel.BackColor = System.Drawing.Color.Transparent
        Me.WarningLabel.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.WarningLabel.Image = NotificationLabel.ImageType.Warning
        Me.WarningLabel.ImageSizing = NotificationLabel.ImageSize.Small
        Me.WarningLabel.ImageTextSpacing = 10
        resources.ApplyResources(Me.WarningLabel, "WarningLabel")
        Me.WarningLabel.Name = "WarningLabel"
        Me.WarningLabel.TabStop = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBar1.FocusCuesEnabled = False
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ProgressBar1.TabStop = False
        Me.ProgressBar1.TextVisible = True
        '
        'AdvancedIsosurfaceForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AdvancedIsosurfaceForm"
        Me.PanelEx2.ResumeLayout(False)
        Me.GroupPanel2Good.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents WarningLabel As NotificationLabel
    Friend WithEvents abortButton As ButtonX
    Friend WithEvents okButton As ButtonX
    Friend WithEvents GroupPanel2Good As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX4Good As LabelX
    Friend WithEvents LabelX5Good As DevComponents.DotNetBar.LabelX
    Friend WithEvents resolutionUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents ProgressBar1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents IsoDistanceGridControl As CalteNor.StromaGrid
    Friend WithEvents ColorCombobox1 As CalteNor.CustomColorPickerButton
End Class
