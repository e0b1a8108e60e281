<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CreateFieldForm2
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CreateFieldForm2))
        Dim DoubleMinMaxComparer4 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer5 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer3 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.abortButton = New DevComponents.DotNetBar.ButtonX()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.GroupPanel3 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.holmbergGridControl = New CalteNor.StromaGrid()
        Me.liuRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.holmbergRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.kleinRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.b2NumericTextBox = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.c1NumericTextBox = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.c2NumericTextBox = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.b1NumericTextBox = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.a1NumericTextBox = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.a2NumericTextBox = New CalteNor.Common.BindingComponents.NumericTextBox(Me.components)
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.resolutionUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.marginUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel()
        Me.whiteValueSandSlider = New DevComponents.DotNetBar.Controls.Slider()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.whiteUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.HeatMapScale1 = New CalteNor.HeatMapScale()
        Me.WarningLabel1 = New Aegis.NotificationLabel()
        Me.ProgressBar1 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.PanelEx1.SuspendLayout()
        Me.GroupPanel3.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.abortButton)
        Me.PanelEx1.Controls.Add(Me.okButton)
        Me.PanelEx1.Controls.Add(Me.GroupPanel3)
        Me.PanelEx1.Controls.Add(Me.GroupPanel2)
        Me.PanelEx1.Controls.Add(Me.GroupPanel1)
        Me.PanelEx1.Controls.Add(Me.HeatMapScale1)
        Me.PanelEx1.Controls.Add(Me.WarningLabel1)
        Me.PanelEx1.Controls.Add(Me.ProgressBar1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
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
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.abortButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.abortButton.Name = "abortButton"
        Me.abortButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'okButton
        '
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.okButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.okButton.Name = "okButton"
        Me.okButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'GroupPanel3
        '
        resources.ApplyResources(Me.GroupPanel3, "GroupPanel3")
        Me.GroupPanel3.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel3.Controls.Add(Me.LabelX8)
        Me.GroupPanel3.Controls.Add(Me.LabelX9)
        Me.GroupPanel3.Controls.Add(Me.LabelX6)
        Me.GroupPanel3.Controls.Add(Me.LabelX7)
        Me.GroupPanel3.Controls.Add(Me.LabelX4)
        Me.GroupPanel3.Controls.Add(Me.LabelX3)
        Me.GroupPanel3.Controls.Add(Me.holmbergGridControl)
        Me.GroupPanel3.Controls.Add(Me.liuRadioButton)
        Me.GroupPanel3.Controls.Add(Me.holmbergRadioButton)
        Me.GroupPanel3.Controls.Add(Me.kleinRadioButton)
        Me.GroupPanel3.Controls.Add(Me.b2NumericTextBox)
        Me.GroupPanel3.Controls.Add(Me.c1NumericTextBox)
        Me.GroupPanel3.Controls.Add(Me.c2NumericTextBox)
        Me.GroupPanel3.Controls.Add(Me.b1NumericTextBox)
        Me.GroupPanel3.Controls.Add(Me.a1NumericTextBox)
        Me.GroupPanel3.Controls.Add(Me.a2NumericTextBox)
        Me.GroupPanel3.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel3.DrawTitleBox = False
        Me.GroupPanel3.Name = "GroupPanel3"
        Me.GroupPanel3.Style.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel3.Style.BackColor2 = System.Drawing.Color.Transparent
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
        Me.GroupPanel3.Style.CornerDiameter = 4
        Me.GroupPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel3.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        Me.GroupPanel3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'LabelX8
        '
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LabelX8.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX9
        '
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Name = "LabelX9"
        Me.LabelX9.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LabelX9.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LabelX6.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX7
        '
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LabelX7.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LabelX4.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LabelX3.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'holmbergGridControl
        '
        resources.ApplyResources(Me.holmbergGridControl, "holmbergGridControl")
        Me.holmbergGridControl.DisplayBaseUnits = False
        Me.holmbergGridControl.MainTitle = ""
        Me.holmbergGridControl.MaxNumberOfGroups = 4
        Me.holmbergGridControl.Name = "holmbergGridControl"
        Me.holmbergGridControl.PreventNonNumericPaste = False
        Me.holmbergGridControl.RetainEmptyEntries = False
        Me.holmbergGridControl.TabStop = False
        '
        'liuRadioButton
        '
        resources.ApplyResources(Me.liuRadioButton, "liuRadioButton")
        '
        '
        '
        Me.liuRadioButton.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.liuRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.liuRadioButton.Name = "liuRadioButton"
        Me.liuRadioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'holmbergRadioButton
        '
        resources.ApplyResources(Me.holmbergRadioButton, "holmbergRadioButton")
        '
        '
        '
        Me.holmbergRadioButton.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.holmbergRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.holmbergRadioButton.Name = "holmbergRadioButton"
        Me.holmbergRadioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'kleinRadioButton
        '
        resources.ApplyResources(Me.kleinRadioButton, "kleinRadioButton")
        '
        '
        '
        Me.kleinRadioButton.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.kleinRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.kleinRadioButton.Checked = True
        Me.kleinRadioButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.kleinRadioButton.CheckValue = "Y"
        Me.kleinRadioButton.Name = "kleinRadioButton"
        Me.kleinRadioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'b2NumericTextBox
        '
        resources.ApplyResources(Me.b2NumericTextBox, "b2NumericTextBox")
        Me.b2NumericTextBox.Value = 0R
        Me.b2NumericTextBox.Name = "b2NumericTextBox"
        Me.b2NumericTextBox.RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.BestGuess, 1.0E-05R)
        '
        'c1NumericTextBox
        '
        resources.ApplyResources(Me.c1NumericTextBox, "c1NumericTextBox")
        Me.c1NumericTextBox.Value = 0R
        Me.c1NumericTextBox.Name = "c1NumericTextBox"
        Me.c1NumericTextBox.RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.BestGuess, 1.0E-05R)
        '
        'c2NumericTextBox
        '
        resources.ApplyResources(Me.c2NumericTextBox, "c2NumericTextBox")
        Me.c2NumericTextBox.Value = 0R
        Me.c2NumericTextBox.Name = "c2NumericTextBox"
        Me.c2NumericTextBox.RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.BestGuess, 1.0E-05R)
        '
        'b1NumericTextBox
        '
        resources.ApplyResources(Me.b1NumericTextBox, "b1NumericTextBox")
        Me.b1NumericTextBox.Value = 0R
        Me.b1NumericTextBox.Name = "b1NumericTextBox"
        Me.b1NumericTextBox.RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.BestGuess, 1.0E-05R)
        '
        'a1NumericTextBox
        '
        resources.ApplyResources(Me.a1NumericTextBox, "a1NumericTextBox")
        Me.a1NumericTextBox.Value = 0R
        Me.a1NumericTextBox.Name = "a1NumericTextBox"
        Me.a1NumericTextBox.RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.BestGuess, 1.0E-05R)
        '
        'a2NumericTextBox
        '
        resources.ApplyResources(Me.a2NumericTextBox, "a2NumericTextBox")
        Me.a2NumericTextBox.Value = 0R
        Me.a2NumericTextBox.Name = "a2NumericTextBox"
        Me.a2NumericTextBox.RoundingProvider = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.BestGuess, 1.0E-05R)
        '
        'GroupPanel2
        '
        resources.ApplyResources(Me.GroupPanel2, "GroupPanel2")
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel2.Controls.Add(Me.LabelX2)
        Me.GroupPanel2.Controls.Add(Me.LabelX1)
        Me.GroupPanel2.Controls.Add(Me.resolutionUnitNumericDisplayTextbox)
        Me.GroupPanel2.Controls.Add(Me.marginUnitNumericDisplayTextbox)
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
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LabelX2.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'resolutionUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.resolutionUnitNumericDisplayTextbox, "resolutionUnitNumericDisplayTextbox")
        Me.resolutionUnitNumericDisplayTextbox.DefaultUnit = "in"
        Me.resolutionUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.resolutionUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer4.MaximumValue = 10000.0R
        DoubleMinMaxComparer4.MinimumValue = 0.01R
        Me.resolutionUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer4
        Me.resolutionUnitNumericDisplayTextbox.Name = "resolutionUnitNumericDisplayTextbox"
        Me.resolutionUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.resolutionUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.resolutionUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.resolutionUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.resolutionUnitNumericDisplayTextbox.Units = Nothing
        Me.resolutionUnitNumericDisplayTextbox.Value = 0R
        '
        'marginUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.marginUnitNumericDisplayTextbox, "marginUnitNumericDisplayTextbox")
        Me.marginUnitNumericDisplayTextbox.DefaultUnit = "in"
        Me.marginUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.marginUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer5.MaximumValue = Double.MaxValue
        DoubleMinMaxComparer5.MinimumValue = 0R
        Me.marginUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer5
        Me.marginUnitNumericDisplayTextbox.Name = "marginUnitNumericDisplayTextbox"
        Me.marginUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.marginUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.marginUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.marginUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.marginUnitNumericDisplayTextbox.Units = Nothing
        Me.marginUnitNumericDisplayTextbox.Value = 0R
        '
        'GroupPanel1
        '
        resources.ApplyResources(Me.GroupPanel1, "GroupPanel1")
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.whiteValueSandSlider)
        Me.GroupPanel1.Controls.Add(Me.LabelX5)
        Me.GroupPanel1.Controls.Add(Me.whiteUnitNumericDisplayTextbox)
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
        'whiteValueSandSlider
        '
        resources.ApplyResources(Me.whiteValueSandSlider, "whiteValueSandSlider")
        '
        '
        '
        Me.whiteValueSandSlider.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.whiteValueSandSlider.FocusCuesEnabled = False
        Me.whiteValueSandSlider.LabelVisible = False
        Me.whiteValueSandSlider.Name = "whiteValueSandSlider"
        Me.whiteValueSandSlider.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.whiteValueSandSlider.Value = 0
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.LabelX5.TextAlignment = System.Drawing.StringAlignment.Far
        '
        'whiteUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.whiteUnitNumericDisplayTextbox, "whiteUnitNumericDisplayTextbox")
        Me.whiteUnitNumericDisplayTextbox.DefaultUnit = ""
        Me.whiteUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.whiteUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer3.MaximumValue = Double.MaxValue
        DoubleMinMaxComparer3.MinimumValue = Double.MinValue
        Me.whiteUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer3
        Me.whiteUnitNumericDisplayTextbox.Name = "whiteUnitNumericDisplayTextbox"
        Me.whiteUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.whiteUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.whiteUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.whiteUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.whiteUnitNumericDisplayTextbox.Units = Nothing
        Me.whiteUnitNumericDisplayTextbox.Value = 0R
        '
        'HeatMapScale1
        '
        resources.ApplyResources(Me.HeatMapScale1, "HeatMapScale1")
        Me.HeatMapScale1.BackColor = System.Drawing.Color.Transparent
        Me.HeatMapScale1.MaxValue = 1.0R
        Me.HeatMapScale1.MinValue = 0R
        Me.HeatMapScale1.Name = "HeatMapScale1"
        Me.HeatMapScale1.NumberOfLabels = 7
        Me.HeatMapScale1.TabStop = False
        Me.HeatMapScale1.Value = System.Double.NaN
        '
        'WarningLabel1
        '
        resources.ApplyResources(Me.WarningLabel1, "WarningLabel1")
        Me.WarningLabel1.BackColor = System.Drawing.Color.Transparent
        Me.WarningLabel1.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.WarningLabel1.Image = Aegis.NotificationLabel.ImageType.Warning
        Me.WarningLabel1.ImageSizing = Aegis.NotificationLabel.ImageSize.Medium
        Me.WarningLabel1.ImageTextSpacing = 5
        Me.WarningLabel1.Message = resources.GetString("WarningLabel1.Message")
        Me.WarningLabel1.Name = "WarningLabel1"
        Me.WarningLabel1.TabStop = False
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        '
        '
        '
        Me.ProgressBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBar1.FocusCuesEnabled = False
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ProgressBar1.TabStop = False
        Me.ProgressBar1.TextVisible = True
        '
        'CreateFieldForm2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CreateFieldForm2"
        Me.PanelEx1.ResumeLayout(False)
        Me.GroupPanel3.ResumeLayout(False)
        Me.GroupPanel3.PerformLayout()
        Me.GroupPanel2.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents resolutionUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents marginUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents HeatMapScale1 As CalteNor.HeatMapScale
    Friend WithEvents whiteUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents a1NumericTextBox As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents c2NumericTextBox As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents b2NumericTextBox As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents a2NumericTextBox As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents c1NumericTextBox As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents b1NumericTextBox As CalteNor.Common.BindingComponents.NumericTextBox
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents abortButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ProgressBar1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents GroupPanel3 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents holmbergGridControl As CalteNor.StromaGrid
    Friend WithEvents liuRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents holmbergRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents kleinRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents GroupPanel2 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents GroupPanel1 As DevComponents.DotNetBar.Controls.GroupPanel
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents whiteValueSandSlider As DevComponents.DotNetBar.Controls.Slider
    Friend WithEvents WarningLabel1 As Aegis.NotificationLabel

End Class
