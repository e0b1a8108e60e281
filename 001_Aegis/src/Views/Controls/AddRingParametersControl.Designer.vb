Namespace Views.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddRingParametersControl
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AddRingParametersControl))
        Me.ringOrientationPanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.backgroundPanel = New DevComponents.DotNetBar.PanelEx()
        Me.holePlacementPanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.diceCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.lookDirectionPanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.flipLookCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.azimuthPanel = New DevComponents.DotNetBar.PanelEx()
        Me.endAzimuthAngleTextbox = New CalteNor.AngleDisplayTextbox3()
        Me.startAzimuthAngleTextbox = New CalteNor.AngleDisplayTextbox3()
        Me.endAzimuthLabel = New DevComponents.DotNetBar.LabelX()
        Me.startAzimuthLabel = New DevComponents.DotNetBar.LabelX()
        Me.dumpAndAzimuthPanel = New DevComponents.DotNetBar.PanelEx()
        Me.azimuthTypeCombobox = New CalteNor.EnumerationComboBox()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.endDumpTextbox = New CalteNor.AngleDisplayTextbox3()
        Me.startDumpTextbox = New CalteNor.AngleDisplayTextbox3()
        Me.endDumpLabel = New DevComponents.DotNetBar.LabelX()
        Me.startDumpLabel = New DevComponents.DotNetBar.LabelX()
        Me.copyRingPlaneTreePanel = New DevComponents.DotNetBar.PanelEx()
        Me.copyRingPlaneTree = New Aegis.CopyRingPlaneTreeControl()
        Me.maximumRingsPanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.ringLimitDoubleUnitInput = New CalteNor.DoubleUnitInput3()
        Me.patternBurdenPanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.ringLimitCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.offsetFromEndLabel = New DevComponents.DotNetBar.LabelX()
        Me.endOffsetDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.offsetToStartLabel = New DevComponents.DotNetBar.LabelX()
        Me.startOffsetDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.patternBurdenLabel = New DevComponents.DotNetBar.LabelX()
        Me.burdenUnitNumericDisplayTextbox = New CalteNor.DelimitedDoubleUnitInput()
        Me.ringPlacementPanel = New DevComponents.DotNetBar.PanelEx()
        Me.placementTypeCombobox = New CalteNor.EnumerationComboBox()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.ringOrientationPanel.SuspendLayout()
        Me.backgroundPanel.SuspendLayout()
        Me.holePlacementPanel.SuspendLayout()
        Me.lookDirectionPanel.SuspendLayout()
        Me.azimuthPanel.SuspendLayout()
        Me.dumpAndAzimuthPanel.SuspendLayout()
        Me.copyRingPlaneTreePanel.SuspendLayout()
        Me.maximumRingsPanel.SuspendLayout()
        Me.patternBurdenPanel.SuspendLayout()
        Me.ringPlacementPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'ringOrientationPanel
        '
        Me.ringOrientationPanel.CanvasColor = System.Drawing.Color.Transparent
        Me.ringOrientationPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ringOrientationPanel.Controls.Add(Me.LabelX8)
        resources.ApplyResources(Me.ringOrientationPanel, "ringOrientationPanel")
        Me.ringOrientationPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.ringOrientationPanel.Name = "ringOrientationPanel"
        Me.ringOrientationPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ringOrientationPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.ringOrientationPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.ringOrientationPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.ringOrientationPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.ringOrientationPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ringOrientationPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ringOrientationPanel.Style.GradientAngle = 90
        '
        'LabelX8
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        Me.LabelX8.Name = "LabelX8"
        '
        'backgroundPanel
        '
        resources.ApplyResources(Me.backgroundPanel, "backgroundPanel")
        Me.backgroundPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.backgroundPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.backgroundPanel.Controls.Add(Me.holePlacementPanel)
        Me.backgroundPanel.Controls.Add(Me.lookDirectionPanel)
        Me.backgroundPanel.Controls.Add(Me.azimuthPanel)
        Me.backgroundPanel.Controls.Add(Me.dumpAndAzimuthPanel)
        Me.backgroundPanel.Controls.Add(Me.ringOrientationPanel)
        Me.backgroundPanel.Controls.Add(Me.copyRingPlaneTreePanel)
        Me.backgroundPanel.Controls.Add(Me.maximumRingsPanel)
        Me.backgroundPanel.Controls.Add(Me.patternBurdenPanel)
        Me.backgroundPanel.Controls.Add(Me.ringPlacementPanel)
        Me.backgroundPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.backgroundPanel.Name = "backgroundPanel"
        Me.backgroundPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.backgroundPanel.Style.BackColor1.Alpha = CType(150, Byte)
        Me.backgroundPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.backgroundPanel.Style.BackColor2.Alpha = CType(150, Byte)
        Me.backgroundPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.backgroundPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.backgroundPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.backgroundPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.backgroundPanel.Style.GradientAngle = 90
        '
        'holePlacementPanel
        '
        resources.ApplyResources(Me.holePlacementPanel, "holePlacementPanel")
        Me.holePlacementPanel.CanvasColor = System.Drawing.Color.Transparent
        Me.holePlacementPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.holePlacementPanel.Controls.Add(Me.LabelX9)
        Me.holePlacementPanel.Controls.Add(Me.LabelX1)
        Me.holePlacementPanel.Controls.Add(Me.diceCheckBox)
        Me.holePlacementPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.holePlacementPanel.Name = "holePlacementPanel"
        Me.holePlacementPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.holePlacementPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.holePlacementPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.holePlacementPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.holePlacementPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.holePlacementPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.holePlacementPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.holePlacementPanel.Style.GradientAngle = 90
        '
        'LabelX9
        '
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Name = "LabelX9"
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'diceCheckBox
        '
        resources.ApplyResources(Me.diceCheckBox, "diceCheckBox")
        Me.diceCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.diceCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.diceCheckBox.Name = "diceCheckBox"
        '
        'lookDirectionPanel
        '
        resources.ApplyResources(Me.lookDirectionPanel, "lookDirectionPanel")
        Me.lookDirectionPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.lookDirectionPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.lookDirectionPanel.Controls.Add(Me.LabelX2)
        Me.lookDirectionPanel.Controls.Add(Me.flipLookCheckBox)
        Me.lookDirectionPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.lookDirectionPanel.Name = "lookDirectionPanel"
        Me.lookDirectionPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.lookDirectionPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.lookDirectionPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.lookDirectionPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.lookDirectionPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.lookDirectionPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.lookDirectionPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.lookDirectionPanel.Style.GradientAngle = 90
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        '
        'flipLookCheckBox
        '
        Me.flipLookCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.flipLookCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.flipLookCheckBox, "flipLookCheckBox")
        Me.flipLookCheckBox.Name = "flipLookCheckBox"
        '
        'azimuthPanel
        '
        resources.ApplyResources(Me.azimuthPanel, "azimuthPanel")
        Me.azimuthPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.azimuthPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.azimuthPanel.Controls.Add(Me.endAzimuthAngleTextbox)
        Me.azimuthPanel.Controls.Add(Me.startAzimuthAngleTextbox)
        Me.azimuthPanel.Controls.Add(Me.endAzimuthLabel)
        Me.azimuthPanel.Controls.Add(Me.startAzimuthLabel)
        Me.azimuthPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.azimuthPanel.Name = "azimuthPanel"
        Me.azimuthPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.azimuthPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.azimuthPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.azimuthPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.azimuthPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.azimuthPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.azimuthPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.azimuthPanel.Style.GradientAngle = 90
        '
        'endAzimuthAngleTextbox
        '
        resources.ApplyResources(Me.endAzimuthAngleTextbox, "endAzimuthAngleTextbox")
        Me.endAzimuthAngleTextbox.AngularConvention = Nothing
        Me.endAzimuthAngleTextbox.IgnoreAngularConverter = True
        Me.endAzimuthAngleTextbox.IsDumpConvention = False
        Me.endAzimuthAngleTextbox.Name = "endAzimuthAngleTextbox"
        Me.endAzimuthAngleTextbox.RoundingProvider = Nothing
        Me.endAzimuthAngleTextbox.Value = 0.0R
        '
        'startAzimuthAngleTextbox
        '
        resources.ApplyResources(Me.startAzimuthAngleTextbox, "startAzimuthAngleTextbox")
        Me.startAzimuthAngleTextbox.AngularConvention = Nothing
        Me.startAzimuthAngleTextbox.IgnoreAngularConverter = True
        Me.startAzimuthAngleTextbox.IsDumpConvention = False
        Me.startAzimuthAngleTextbox.Name = "startAzimuthAngleTextbox"
        Me.startAzimuthAngleTextbox.RoundingProvider = Nothing
        Me.startAzimuthAngleTextbox.Value = 0.0R
        '
        'endAzimuthLabel
        '
        resources.ApplyResources(Me.endAzimuthLabel, "endAzimuthLabel")
        Me.endAzimuthLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.endAzimuthLabel.Name = "endAzimuthLabel"
        '
        'startAzimuthLabel
        '
        resources.ApplyResources(Me.startAzimuthLabel, "startAzimuthLabel")
        Me.startAzimuthLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.startAzimuthLabel.Name = "startAzimuthLabel"
        '
        'dumpAndAzimuthPanel
        '
        resources.ApplyResources(Me.dumpAndAzimuthPanel, "dumpAndAzimuthPanel")
        Me.dumpAndAzimuthPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.dumpAndAzimuthPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.dumpAndAzimuthPanel.Controls.Add(Me.azimuthTypeCombobox)
        Me.dumpAndAzimuthPanel.Controls.Add(Me.LabelX6)
        Me.dumpAndAzimuthPanel.Controls.Add(Me.endDumpTextbox)
        Me.dumpAndAzimuthPanel.Controls.Add(Me.startDumpTextbox)
        Me.dumpAndAzimuthPanel.Controls.Add(Me.endDumpLabel)
        Me.dumpAndAzimuthPanel.Controls.Add(Me.startDumpLabel)
        Me.dumpAndAzimuthPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.dumpAndAzimuthPanel.Name = "dumpAndAzimuthPanel"
        Me.dumpAndAzimuthPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.dumpAndAzimuthPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.dumpAndAzimuthPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.dumpAndAzimuthPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.dumpAndAzimuthPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.dumpAndAzimuthPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.dumpAndAzimuthPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.dumpAndAzimuthPanel.Style.GradientAngle = 90
        '
        'azimuthTypeCombobox
        '
        resources.ApplyResources(Me.azimuthTypeCombobox, "azimuthTypeCombobox")
        Me.azimuthTypeCombobox.DisplayMember = "Name"
        Me.azimuthTypeCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.azimuthTypeCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.azimuthTypeCombobox.DropDownWidth = 170
        Me.azimuthTypeCombobox.ExcludedEnums = Nothing
        Me.azimuthTypeCombobox.FormattingEnabled = True
        Me.azimuthTypeCombobox.Name = "azimuthTypeCombobox"
        Me.azimuthTypeCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        '
        'endDumpTextbox
        '
        resources.ApplyResources(Me.endDumpTextbox, "endDumpTextbox")
        Me.endDumpTextbox.AngularConvention = Nothing
        Me.endDumpTextbox.IgnoreAngularConverter = False
        Me.endDumpTextbox.IsDumpConvention = True
        Me.endDumpTextbox.Name = "endDumpTextbox"
        Me.endDumpTextbox.RoundingProvider = Nothing
        Me.endDumpTextbox.Value = 0.0R
        '
        'startDumpTextbox
        '
        resources.ApplyResources(Me.startDumpTextbox, "startDumpTextbox")
        Me.startDumpTextbox.AngularConvention = Nothing
        Me.startDumpTextbox.IgnoreAngularConverter = False
        Me.startDumpTextbox.IsDumpConvention = True
        Me.startDumpTextbox.Name = "startDumpTextbox"
        Me.startDumpTextbox.RoundingProvider = Nothing
        Me.startDumpTextbox.Value = 0.0R
        '
        'endDumpLabel
        '
        resources.ApplyResources(Me.endDumpLabel, "endDumpLabel")
        Me.endDumpLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.endDumpLabel.Name = "endDumpLabel"
        '
        'startDumpLabel
        '
        resources.ApplyResources(Me.startDumpLabel, "startDumpLabel")
        Me.startDumpLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.startDumpLabel.Name = "startDumpLabel"
        '
        'copyRingPlaneTreePanel
        '
        resources.ApplyResources(Me.copyRingPlaneTreePanel, "copyRingPlaneTreePanel")
        Me.copyRingPlaneTreePanel.CanvasColor = System.Drawing.Color.Transparent
        Me.copyRingPlaneTreePanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.copyRingPlaneTreePanel.Controls.Add(Me.copyRingPlaneTree)
        Me.copyRingPlaneTreePanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.copyRingPlaneTreePanel.Name = "copyRingPlaneTreePanel"
        Me.copyRingPlaneTreePanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.copyRingPlaneTreePanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.copyRingPlaneTreePanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.copyRingPlaneTreePanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.copyRingPlaneTreePanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.copyRingPlaneTreePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.copyRingPlaneTreePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.copyRingPlaneTreePanel.Style.GradientAngle = 90
        '
        'copyRingPlaneTree
        '
        resources.ApplyResources(Me.copyRingPlaneTree, "copyRingPlaneTree")
        Me.copyRingPlaneTree.CheckBoxes = True
        Me.copyRingPlaneTree.DisplayEmptyRings = True
        Me.copyRingPlaneTree.DisplayHoles = False
        Me.copyRingPlaneTree.Name = "copyRingPlaneTree"
        Me.copyRingPlaneTree.Stopes = Nothing
        '
        'maximumRingsPanel
        '
        resources.ApplyResources(Me.maximumRingsPanel, "maximumRingsPanel")
        Me.maximumRingsPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.maximumRingsPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.maximumRingsPanel.Controls.Add(Me.LabelX5)
        Me.maximumRingsPanel.Controls.Add(Me.ringLimitDoubleUnitInput)
        Me.maximumRingsPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.maximumRingsPanel.Name = "maximumRingsPanel"
        Me.maximumRingsPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.maximumRingsPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.maximumRingsPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.maximumRingsPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.maximumRingsPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.maximumRingsPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.maximumRingsPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.maximumRingsPanel.Style.GradientAngle = 90
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        '
        'ringLimitDoubleUnitInput
        '
        resources.ApplyResources(Me.ringLimitDoubleUnitInput, "ringLimitDoubleUnitInput")
        Me.ringLimitDoubleUnitInput.BackColor = System.Drawing.Color.Transparent
        Me.ringLimitDoubleUnitInput.BaseValue = 3.0R
        Me.ringLimitDoubleUnitInput.DisplayValue = 3.0R
        Me.ringLimitDoubleUnitInput.InitialValue = 3.0R
        Me.ringLimitDoubleUnitInput.IsInputReadOnly = False
        Me.ringLimitDoubleUnitInput.MinBaseValue = 1.0R
        Me.ringLimitDoubleUnitInput.Name = "ringLimitDoubleUnitInput"
        Me.ringLimitDoubleUnitInput.PushButtonImage = CType(resources.GetObject("ringLimitDoubleUnitInput.PushButtonImage"), System.Drawing.Image)
        Me.ringLimitDoubleUnitInput.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.ReturnPreviousValid
        '
        'patternBurdenPanel
        '
        resources.ApplyResources(Me.patternBurdenPanel, "patternBurdenPanel")
        Me.patternBurdenPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.patternBurdenPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.patternBurdenPanel.Controls.Add(Me.LabelX3)
        Me.patternBurdenPanel.Controls.Add(Me.ringLimitCheckBox)
        Me.patternBurdenPanel.Controls.Add(Me.offsetFromEndLabel)
        Me.patternBurdenPanel.Controls.Add(Me.endOffsetDoubleUnitInput3Textbox)
        Me.patternBurdenPanel.Controls.Add(Me.offsetToStartLabel)
        Me.patternBurdenPanel.Controls.Add(Me.startOffsetDoubleUnitInput3Textbox)
        Me.patternBurdenPanel.Controls.Add(Me.patternBurdenLabel)
        Me.patternBurdenPanel.Controls.Add(Me.burdenUnitNumericDisplayTextbox)
        Me.patternBurdenPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.patternBurdenPanel.Name = "patternBurdenPanel"
        Me.patternBurdenPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.patternBurdenPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.patternBurdenPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.patternBurdenPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.patternBurdenPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.patternBurdenPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.patternBurdenPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.patternBurdenPanel.Style.GradientAngle = 90
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        '
        'ringLimitCheckBox
        '
        resources.ApplyResources(Me.ringLimitCheckBox, "ringLimitCheckBox")
        Me.ringLimitCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ringLimitCheckBox.Name = "ringLimitCheckBox"
        '
        'offsetFromEndLabel
        '
        Me.offsetFromEndLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.offsetFromEndLabel, "offsetFromEndLabel")
        Me.offsetFromEndLabel.Name = "offsetFromEndLabel"
        '
        'endOffsetDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.endOffsetDoubleUnitInput3Textbox, "endOffsetDoubleUnitInput3Textbox")
        Me.endOffsetDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.endOffsetDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.endOffsetDoubleUnitInput3Textbox.Name = "endOffsetDoubleUnitInput3Textbox"
        Me.endOffsetDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject("endOffsetDoubleUnitInput3Textbox.PushButtonImage"), System.Drawing.Image)
        Me.endOffsetDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.ReturnPreviousValid
        '
        'offsetToStartLabel
        '
        Me.offsetToStartLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.offsetToStartLabel, "offsetToStartLabel")
        Me.offsetToStartLabel.Name = "offsetToStartLabel"
        '
        'startOffsetDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.startOffsetDoubleUnitInput3Textbox, "startOffsetDoubleUnitInput3Textbox")
        Me.startOffsetDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.startOffsetDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.startOffsetDoubleUnitInput3Textbox.Name = "startOffsetDoubleUnitInput3Textbox"
        Me.startOffsetDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject("startOffsetDoubleUnitInput3Textbox.PushButtonImage"), System.Drawing.Image)
        Me.startOffsetDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.ReturnPreviousValid
        '
        'patternBurdenLabel
        '
        resources.ApplyResources(Me.patternBurdenLabel, "patternBurdenLabel")
        Me.patternBurdenLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.patternBurdenLabel.Name = "patternBurdenLabel"
        '
        'burdenUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.burdenUnitNumericDisplayTextbox, "burdenUnitNumericDisplayTextbox")
        Me.burdenUnitNumericDisplayTextbox.BackColor = System.Drawing.Color.Transparent
        Me.burdenUnitNumericDisplayTextbox.DisplayDigits = 2
        Me.burdenUnitNumericDisplayTextbox.DisplayUnit = UUBase.Common.Math.Units.LengthConverter.IDX_m
        Me.burdenUnitNumericDisplayTextbox.MaxBaseValue = Double.PositiveInfinity
        Me.burdenUnitNumericDisplayTextbox.MinBaseValue = 0.1R
        Me.burdenUnitNumericDisplayTextbox.Name = "burdenUnitNumericDisplayTextbox"
        Me.burdenUnitNumericDisplayTextbox.PushButtonEnabled = True
        Me.burdenUnitNumericDisplayTextbox.PushButtonImage = CType(resources.GetObject("burdenUnitNumericDisplayTextbox.PushButtonImage"), System.Drawing.Image)
        Me.burdenUnitNumericDisplayTextbox.ShowPushButton = True
        Me.burdenUnitNumericDisplayTextbox.ShowTrailingZeros = False
        '
        'ringPlacementPanel
        '
        resources.ApplyResources(Me.ringPlacementPanel, "ringPlacementPanel")
        Me.ringPlacementPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.ringPlacementPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ringPlacementPanel.Controls.Add(Me.placementTypeCombobox)
        Me.ringPlacementPanel.Controls.Add(Me.LabelX7)
        Me.ringPlacementPanel.Controls.Add(Me.LabelX4)
        Me.ringPlacementPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.ringPlacementPanel.Name = "ringPlacementPanel"
        Me.ringPlacementPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ringPlacementPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.ringPlacementPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.ringPlacementPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.ringPlacementPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.ringPlacementPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ringPlacementPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ringPlacementPanel.Style.GradientAngle = 90
        '
        'placementTypeCombobox
        '
        resources.ApplyResources(Me.placementTypeCombobox, "placementTypeCombobox")
        Me.placementTypeCombobox.DisplayMember = "Name"
        Me.placementTypeCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.placementTypeCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.placementTypeCombobox.ExcludedEnums = Nothing
        Me.placementTypeCombobox.FormattingEnabled = True
        Me.placementTypeCombobox.Name = "placementTypeCombobox"
        Me.placementTypeCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX7
        '
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Name = "LabelX7"
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        '
        'AddRingParametersControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.backgroundPanel)
        Me.Name = "AddRingParametersControl"
        Me.ringOrientationPanel.ResumeLayout(False)
        Me.ringOrientationPanel.PerformLayout()
        Me.backgroundPanel.ResumeLayout(False)
        Me.backgroundPanel.PerformLayout()
        Me.holePlacementPanel.ResumeLayout(False)
        Me.holePlacementPanel.PerformLayout()
        Me.lookDirectionPanel.ResumeLayout(False)
        Me.lookDirectionPanel.PerformLayout()
        Me.azimuthPanel.ResumeLayout(False)
        Me.azimuthPanel.PerformLayout()
        Me.dumpAndAzimuthPanel.ResumeLayout(False)
        Me.dumpAndAzimuthPanel.PerformLayout()
        Me.copyRingPlaneTreePanel.ResumeLayout(False)
        Me.maximumRingsPanel.ResumeLayout(False)
        Me.maximumRingsPanel.PerformLayout()
        Me.patternBurdenPanel.ResumeLayout(False)
        Me.patternBurdenPanel.PerformLayout()
        Me.ringPlacementPanel.ResumeLayout(False)
        Me.ringPlacementPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ringOrientationPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents backgroundPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents patternBurdenPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents offsetFromEndLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents endOffsetDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents offsetToStartLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents startOffsetDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents patternBurdenLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents burdenUnitNumericDisplayTextbox As CalteNor.DelimitedDoubleUnitInput
    Friend WithEvents ringPlacementPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents copyRingPlaneTreePanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents copyRingPlaneTree As Aegis.CopyRingPlaneTreeControl
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ringLimitCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lookDirectionPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents flipLookCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents dumpAndAzimuthPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents azimuthTypeCombobox As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents endDumpTextbox As CalteNor.AngleDisplayTextbox3
    Friend WithEvents startDumpTextbox As CalteNor.AngleDisplayTextbox3
    Friend WithEvents endDumpLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents startDumpLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents holePlacementPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents diceCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents azimuthPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents endAzimuthAngleTextbox As CalteNor.AngleDisplayTextbox3
    Friend WithEvents startAzimuthAngleTextbox As CalteNor.AngleDisplayTextbox3
    Friend WithEvents endAzimuthLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents startAzimuthLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents maximumRingsPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ringLimitDoubleUnitInput As CalteNor.DoubleUnitInput3
    Friend WithEvents placementTypeCombobox As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
End Class
End Namespace
