Namespace Views.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChargesParametersControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides Dispose to clean up the component list.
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

    'The System.ComponentModel.IContainer object is required by the Windows Form Designer.
    Private components As System.ComponentModel.IContainer

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChargesParametersControl))
        Me.deckingParametersLabel = New DevComponents.DotNetBar.LabelX()
        Me.staggerDecksCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.maximumChargeLengthLabel = New DevComponents.DotNetBar.LabelX()
        Me.deckedCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.inertDeckLengthLabel = New DevComponents.DotNetBar.LabelX()
        Me.minimumChargeLengthLabel = New DevComponents.DotNetBar.LabelX()
        Me.plugDistanceLabel = New DevComponents.DotNetBar.LabelX()
        Me.minimumCollarLengthLabel = New DevComponents.DotNetBar.LabelX()
        Me.loadingDeltaLabel = New DevComponents.DotNetBar.LabelX()
        Me.explosiveLabel = New DevComponents.DotNetBar.LabelX()
        Me.chargeParametersLabel = New DevComponents.DotNetBar.LabelX()
        Me.backgroundPanel = New DevComponents.DotNetBar.PanelEx()
        Me.maximumChargeLengthPanel = New DevComponents.DotNetBar.PanelEx()
        Me.inertDeckLengthDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.maxChargeLengthDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.minimumChargeLengthPanel = New DevComponents.DotNetBar.PanelEx()
        Me.minChargeLengthDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.staggerDecksPanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.deckingParametersPanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.distancePanel = New DevComponents.DotNetBar.PanelEx()
        Me.minCollarLengthDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.loadingDeltaDoubleUnitDisplay3Textbox = New CalteNor.DoubleUnitInput3()
        Me.plugDistanceDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.chargeDiameterPanel = New DevComponents.DotNetBar.PanelEx()
        Me.chargeDiameterLabel = New DevComponents.DotNetBar.LabelX()
        Me.chargeDiameterDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.chargeParametersPanel = New DevComponents.DotNetBar.PanelEx()
        Me.explosiveDatabaseProductButton = New OpenExplosiveDatabaseButton()
        Me.explosivesCombobox = New CalteNor.ExplosiveComboBox()
        Me.chargeCouplingCombobox = New CalteNor.EnumerationComboBox()
        Me.chargeCouplingLabel = New DevComponents.DotNetBar.LabelX()
        Me.backgroundPanel.SuspendLayout()
        Me.maximumChargeLengthPanel.SuspendLayout()
        Me.minimumChargeLengthPanel.SuspendLayout()
        Me.staggerDecksPanel.SuspendLayout()
        Me.deckingParametersPanel.SuspendLayout()
        Me.distancePanel.SuspendLayout()
        Me.chargeDiameterPanel.SuspendLayout()
        Me.chargeParametersPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'deckingParametersLabel
        '
        resources.ApplyResources(Me.deckingParametersLabel, "")
        Me.deckingParametersLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.deckingParametersLabel.Name = ""
        '
        'staggerDecksCheckBox
        '
        Me.staggerDecksCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.staggerDecksCheckBox, "")
        Me.staggerDecksCheckBox.Name = ""
        '
        'maximumChargeLengthLabel
        '
        resources.ApplyResources(Me.maximumChargeLengthLabel, "")
        Me.maximumChargeLengthLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.maximumChargeLengthLabel.Name = ""
        '
        'deckedCheckBox
        '
        resources.ApplyResources(Me.deckedCheckBox, "")
        Me.deckedCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.deckedCheckBox.Checked = True
        Me.deckedCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.deckedCheckBox.CheckValue = ""
        Me.deckedCheckBox.Name = ""
        '
        'inertDeckLengthLabel
        '
        resources.ApplyResources(Me.inertDeckLengthLabel, "")
        Me.inertDeckLengthLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.inertDeckLengthLabel.Name = ""
        '
        'minimumChargeLengthLabel
        '
        resources.ApplyResources(Me.minimumChargeLengthLabel, "")
        Me.minimumChargeLengthLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.minimumChargeLengthLabel.Name = ""
        '
        'plugDistanceLabel
        '
        resources.ApplyResources(Me.plugDistanceLabel, "")
        Me.plugDistanceLabel.BackColor = System.Drawing.Color.Transparent
        Me.plugDistanceLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.plugDistanceLabel.Name = ""
        '
        'minimumCollarLengthLabel
        '
        resources.ApplyResources(Me.minimumCollarLengthLabel, "")
        Me.minimumCollarLengthLabel.BackColor = System.Drawing.Color.Transparent
        Me.minimumCollarLengthLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.minimumCollarLengthLabel.Name = ""
        '
        'loadingDeltaLabel
        '
        resources.ApplyResources(Me.loadingDeltaLabel, "")
        Me.loadingDeltaLabel.BackColor = System.Drawing.Color.Transparent
        Me.loadingDeltaLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.loadingDeltaLabel.Name = ""
        '
        'explosiveLabel
        '
        resources.ApplyResources(Me.explosiveLabel, "")
        Me.explosiveLabel.BackColor = System.Drawing.Color.Transparent
        Me.explosiveLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.explosiveLabel.Name = ""
        '
        'chargeParametersLabel
        '
        resources.ApplyResources(Me.chargeParametersLabel, "")
        Me.chargeParametersLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chargeParametersLabel.Name = ""
        '
        'backgroundPanel
        '
        resources.ApplyResources(Me.backgroundPanel, "")
        Me.backgroundPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.backgroundPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.backgroundPanel.Controls.Add(Me.maximumChargeLengthPanel)
        Me.backgroundPanel.Controls.Add(Me.minimumChargeLengthPanel)
        Me.backgroundPanel.Controls.Add(Me.staggerDecksPanel)
        Me.backgroundPanel.Controls.Add(Me.deckingParametersPanel)
        Me.backgroundPanel.Controls.Add(Me.distancePanel)
        Me.backgroundPanel.Controls.Add(Me.chargeDiameterPanel)
        Me.backgroundPanel.Controls.Add(Me.chargeParametersPanel)
        Me.backgroundPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.backgroundPanel.Name = ""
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
        'maximumChargeLengthPanel
        '
        Me.maximumChargeLengthPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.maximumChargeLengthPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.maximumChargeLengthPanel.Controls.Add(Me.maximumChargeLengthLabel)
        Me.maximumChargeLengthPanel.Controls.Add(Me.inertDeckLengthDoubleUnitInput3Textbox)
        Me.maximumChargeLengthPanel.Controls.Add(Me.maxChargeLengthDoubleUnitInput3Textbox)
        Me.maximumChargeLengthPanel.Controls.Add(Me.inertDeckLengthLabel)
        Me.maximumChargeLengthPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.maximumChargeLengthPanel, "")
        Me.maximumChargeLengthPanel.Name = ""
        Me.maximumChargeLengthPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.maximumChargeLengthPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.maximumChargeLengthPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.maximumChargeLengthPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.maximumChargeLengthPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.maximumChargeLengthPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.maximumChargeLengthPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.maximumChargeLengthPanel.Style.GradientAngle = 90
        '
        'inertDeckLengthDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.inertDeckLengthDoubleUnitInput3Textbox, "")
        Me.inertDeckLengthDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.inertDeckLengthDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.inertDeckLengthDoubleUnitInput3Textbox.Name = ""
        Me.inertDeckLengthDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject(""), System.Drawing.Image)
        Me.inertDeckLengthDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        '
        'maxChargeLengthDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.maxChargeLengthDoubleUnitInput3Textbox, "")
        Me.maxChargeLengthDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.maxChargeLengthDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.maxChargeLengthDoubleUnitInput3Textbox.Name = ""
        Me.maxChargeLengthDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject(""), System.Drawing.Image)
        Me.maxChargeLengthDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        '
        'minimumChargeLengthPanel
        '
        Me.minimumChargeLengthPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.minimumChargeLengthPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.minimumChargeLengthPanel.Controls.Add(Me.minimumChargeLengthLabel)
        Me.minimumChargeLengthPanel.Controls.Add(Me.minChargeLengthDoubleUnitInput3Textbox)
        Me.minimumChargeLengthPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.minimumChargeLengthPanel, "")
        Me.minimumChargeLengthPanel.Name = ""
        Me.minimumChargeLengthPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.minimumChargeLengthPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.minimumChargeLengthPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.minimumChargeLengthPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.minimumChargeLengthPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.minimumChargeLengthPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.minimumChargeLengthPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.minimumChargeLengthPanel.Style.GradientAngle = 90
        '
        'minChargeLengthDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.minChargeLengthDoubleUnitInput3Textbox, "")
        Me.minChargeLengthDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.minChargeLengthDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.minChargeLengthDoubleUnitInput3Textbox.Name = ""
        Me.minChargeLengthDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject(""), System.Drawing.Image)
        Me.minChargeLengthDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        '
        'staggerDecksPanel
        '
        Me.staggerDecksPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.staggerDecksPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.staggerDecksPanel.Controls.Add(Me.LabelX2)
        Me.staggerDecksPanel.Controls.Add(Me.staggerDecksCheckBox)
        Me.staggerDecksPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.staggerDecksPanel, "")
        Me.staggerDecksPanel.Name = ""
        Me.staggerDecksPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.staggerDecksPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.staggerDecksPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.staggerDecksPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.staggerDecksPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.staggerDecksPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.staggerDecksPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.staggerDecksPanel.Style.GradientAngle = 90
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "")
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = ""
        '
        'deckingParametersPanel
        '
        Me.deckingParametersPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.deckingParametersPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.deckingParametersPanel.Controls.Add(Me.deckingParametersLabel)
        Me.deckingParametersPanel.Controls.Add(Me.deckedCheckBox)
        Me.deckingParametersPanel.Controls.Add(Me.LabelX1)
        Me.deckingParametersPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.deckingParametersPanel, "")
        Me.deckingParametersPanel.Name = ""
        Me.deckingParametersPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.deckingParametersPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.deckingParametersPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.deckingParametersPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.deckingParametersPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.deckingParametersPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.deckingParametersPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.deckingParametersPanel.Style.GradientAngle = 90
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = ""
        '
        'distancePanel
        '
        Me.distancePanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.distancePanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.distancePanel.Controls.Add(Me.plugDistanceLabel)
        Me.distancePanel.Controls.Add(Me.minCollarLengthDoubleUnitInput3Textbox)
        Me.distancePanel.Controls.Add(Me.loadingDeltaDoubleUnitDisplay3Textbox)
        Me.distancePanel.Controls.Add(Me.loadingDeltaLabel)
        Me.distancePanel.Controls.Add(Me.plugDistanceDoubleUnitInput3Textbox)
        Me.distancePanel.Controls.Add(Me.minimumCollarLengthLabel)
        Me.distancePanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.distancePanel, "")
        Me.distancePanel.Name = ""
        Me.distancePanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.distancePanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.distancePanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.distancePanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.distancePanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.distancePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.distancePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.distancePanel.Style.GradientAngle = 90
        '
        'minCollarLengthDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.minCollarLengthDoubleUnitInput3Textbox, "")
        Me.minCollarLengthDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.minCollarLengthDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.minCollarLengthDoubleUnitInput3Textbox.Name = ""
        Me.minCollarLengthDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject(""), System.Drawing.Image)
        Me.minCollarLengthDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        '
        'loadingDeltaDoubleUnitDisplay3Textbox
        '
        resources.ApplyResources(Me.loadingDeltaDoubleUnitDisplay3Textbox, "")
        Me.loadingDeltaDoubleUnitDisplay3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.loadingDeltaDoubleUnitDisplay3Textbox.IsInputReadOnly = False
        Me.loadingDeltaDoubleUnitDisplay3Textbox.Name = ""
        Me.loadingDeltaDoubleUnitDisplay3Textbox.PushButtonImage = CType(resources.GetObject(""), System.Drawing.Image)
        Me.loadingDeltaDoubleUnitDisplay3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        '
        'plugDistanceDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.plugDistanceDoubleUnitInput3Textbox, "")
        Me.plugDistanceDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.plugDistanceDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.plugDistanceDoubleUnitInput3Textbox.Name = ""
        Me.plugDistanceDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject(""), System.Drawing.Image)
        Me.plugDistanceDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        '
        'chargeDiameterPanel
        '
        Me.chargeDiameterPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.chargeDiameterPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.chargeDiameterPanel.Controls.Add(Me.chargeDiameterLabel)
        Me.chargeDiameterPanel.Controls.Add(Me.chargeDiameterDoubleUnitInput3Textbox)
        Me.chargeDiameterPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.chargeDiameterPanel, "")
        Me.chargeDiameterPanel.Name = ""
        Me.chargeDiameterPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.chargeDiameterPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.chargeDiameterPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.chargeDiameterPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.chargeDiameterPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.chargeDiameterPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.chargeDiameterPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.chargeDiameterPanel.Style.GradientAngle = 90
        '
        'chargeDiameterLabel
        '
        resources.ApplyResources(Me.chargeDiameterLabel, "")
        Me.chargeDiameterLabel.BackColor = System.Drawing.Color.Transparent
        Me.chargeDiameterLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chargeDiameterLabel.Name = ""
        '
        'chargeDiameterDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.chargeDiameterDoubleUnitInput3Textbox, "")
        Me.chargeDiameterDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.chargeDiameterDoubleUnitInput3Textbox.BaseValue = Double.NaN
        Me.chargeDiameterDoubleUnitInput3Textbox.DisplayValue = Double.NaN
        Me.chargeDiameterDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.chargeDiameterDoubleUnitInput3Textbox.isNaNDisplayed = False
        Me.chargeDiameterDoubleUnitInput3Textbox.Name = ""
        Me.chargeDiameterDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject(""), System.Drawing.Image)
        Me.chargeDiameterDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.NaN
        '
        'chargeParametersPanel
        '
        Me.chargeParametersPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.chargeParametersPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.chargeParametersPanel.Controls.Add(Me.explosiveDatabaseProductButton)
        Me.chargeParametersPanel.Controls.Add(Me.chargeParametersLabel)
        Me.chargeParametersPanel.Controls.Add(Me.explosivesCombobox)
        Me.chargeParametersPanel.Controls.Add(Me.chargeCouplingCombobox)
        Me.chargeParametersPanel.Controls.Add(Me.chargeCouplingLabel)
        Me.chargeParametersPanel.Controls.Add(Me.explosiveLabel)
        Me.chargeParametersPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.chargeParametersPanel, "")
        Me.chargeParametersPanel.Name = ""
        Me.chargeParametersPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.chargeParametersPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.chargeParametersPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.chargeParametersPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.chargeParametersPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.chargeParametersPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.chargeParametersPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.chargeParametersPanel.Style.GradientAngle = 90
        '
        'explosiveDatabaseProductButton
        '
        resources.ApplyResources(Me.explosiveDatabaseProductButton, "")
        Me.explosiveDatabaseProductButton.Name = ""
        Me.explosiveDatabaseProductButton.TabStop = False
        '
        'explosivesCombobox
        '
        resources.ApplyResources(Me.explosivesCombobox, "")
        Me.explosivesCombobox.DisplayBaseUnits = True
        Me.explosivesCombobox.DisplayMember = ""
        Me.explosivesCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.explosivesCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.explosivesCombobox.EmptyItemText = ""
        Me.explosivesCombobox.FormattingEnabled = True
        Me.explosivesCombobox.Name = ""
        Me.explosivesCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.explosivesCombobox.UseCustomBackColor = True
        '
        'chargeCouplingCombobox
        '
        resources.ApplyResources(Me.chargeCouplingCombobox, "")
        Me.chargeCouplingCombobox.DisplayMember = ""
        Me.chargeCouplingCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.chargeCouplingCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.chargeCouplingCombobox.ExcludedEnums = Nothing
        Me.chargeCouplingCombobox.FormattingEnabled = True
        Me.chargeCouplingCombobox.Name = ""
        Me.chargeCouplingCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chargeCouplingLabel
        '
        resources.ApplyResources(Me.chargeCouplingLabel, "")
        Me.chargeCouplingLabel.BackColor = System.Drawing.Color.Transparent
        Me.chargeCouplingLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chargeCouplingLabel.Name = ""
        '
        'ChargesParametersControl
        '
        resources.ApplyResources(Me, "")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.backgroundPanel)
        Me.Name = ""
        Me.backgroundPanel.ResumeLayout(False)
        Me.maximumChargeLengthPanel.ResumeLayout(False)
        Me.maximumChargeLengthPanel.PerformLayout()
        Me.minimumChargeLengthPanel.ResumeLayout(False)
        Me.minimumChargeLengthPanel.PerformLayout()
        Me.staggerDecksPanel.ResumeLayout(False)
        Me.staggerDecksPanel.PerformLayout()
        Me.deckingParametersPanel.ResumeLayout(False)
        Me.deckingParametersPanel.PerformLayout()
        Me.distancePanel.ResumeLayout(False)
        Me.distancePanel.PerformLayout()
        Me.chargeDiameterPanel.ResumeLayout(False)
        Me.chargeDiameterPanel.PerformLayout()
        Me.chargeParametersPanel.ResumeLayout(False)
        Me.chargeParametersPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents explosivesCombobox As CalteNor.ExplosiveComboBox
    Friend WithEvents deckingParametersLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents staggerDecksCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents maximumChargeLengthLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents inertDeckLengthDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents maxChargeLengthDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents deckedCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents minChargeLengthDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents inertDeckLengthLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents minimumChargeLengthLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents chargeDiameterDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents plugDistanceLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents minCollarLengthDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents loadingDeltaDoubleUnitDisplay3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents plugDistanceDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents minimumCollarLengthLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents loadingDeltaLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents explosiveLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents chargeParametersLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents backgroundPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents chargeCouplingCombobox As CalteNor.EnumerationComboBox
    Friend WithEvents chargeCouplingLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents chargeDiameterLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chargeDiameterPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents chargeParametersPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents distancePanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents deckingParametersPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents staggerDecksPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents minimumChargeLengthPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents maximumChargeLengthPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents explosiveDatabaseProductButton As OpenExplosiveDatabaseButton
End Class
End Namespace
