Namespace Views.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PrimersAndDetonatorsControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrimersAndDetonatorsControl))
        Me.mainPrimersAndDetonatorsPanel = New DevComponents.DotNetBar.PanelEx()
        Me.notFractionalSpacingPanel = New DevComponents.DotNetBar.PanelEx()
        Me.distanceToEndOfChargeLabel = New DevComponents.DotNetBar.LabelX()
        Me.offsetFromBreakthroughTextbox = New CalteNor.DoubleUnitInput3()
        Me.distanceToEndOfChargeTextbox = New CalteNor.DoubleUnitInput3()
        Me.primerSpacingTextbox = New CalteNor.DoubleUnitInput3()
        Me.offsetFromBreakthroughLabel = New DevComponents.DotNetBar.LabelX()
        Me.primerSpacingLabel = New DevComponents.DotNetBar.LabelX()
        Me.fractionalSpacingPanel = New DevComponents.DotNetBar.PanelEx()
        Me.fractionalSpacingTextbox = New CalteNor.DelimitedDoubleUnitInput()
        Me.fractionalSpacing = New DevComponents.DotNetBar.LabelX()
        Me.productsTopPanel = New DevComponents.DotNetBar.PanelEx()
        Me.openDetonatorDatabaseButton = New OpenDetonatorDatabaseButton()
        Me.openPrimerDatabaseItemButton = New OpenPrimerDatabaseButton()
        Me.placementSpecificationCombobox = New CalteNor.EnumerationComboBox()
        Me.placementSpecificationLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.chargeParametersLabel = New DevComponents.DotNetBar.LabelX()
        Me.primerLabel = New DevComponents.DotNetBar.LabelX()
        Me.detonatorLabel = New DevComponents.DotNetBar.LabelX()
        Me.detonatorsCombobox = New CalteNor.DetonatorComboBox()
        Me.primerCombobox = New CalteNor.PrimerComboBox()
        Me.mainPrimersAndDetonatorsPanel.SuspendLayout()
        Me.notFractionalSpacingPanel.SuspendLayout()
        Me.fractionalSpacingPanel.SuspendLayout()
        Me.productsTopPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'mainPrimersAndDetonatorsPanel
        '
        resources.ApplyResources(Me.mainPrimersAndDetonatorsPanel, "mainPrimersAndDetonatorsPanel")
        Me.mainPrimersAndDetonatorsPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.mainPrimersAndDetonatorsPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.mainPrimersAndDetonatorsPanel.Controls.Add(Me.notFractionalSpacingPanel)
        Me.mainPrimersAndDetonatorsPanel.Controls.Add(Me.fractionalSpacingPanel)
        Me.mainPrimersAndDetonatorsPanel.Controls.Add(Me.productsTopPanel)
        Me.mainPrimersAndDetonatorsPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.mainPrimersAndDetonatorsPanel.Name = "mainPrimersAndDetonatorsPanel"
        Me.mainPrimersAndDetonatorsPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.mainPrimersAndDetonatorsPanel.Style.BackColor1.Alpha = CType(150, Byte)
        Me.mainPrimersAndDetonatorsPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.mainPrimersAndDetonatorsPanel.Style.BackColor2.Alpha = CType(150, Byte)
        Me.mainPrimersAndDetonatorsPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.mainPrimersAndDetonatorsPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.mainPrimersAndDetonatorsPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.mainPrimersAndDetonatorsPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.mainPrimersAndDetonatorsPanel.Style.GradientAngle = 90
        '
        'notFractionalSpacingPanel
        '
        Me.notFractionalSpacingPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.notFractionalSpacingPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.notFractionalSpacingPanel.Controls.Add(Me.distanceToEndOfChargeLabel)
        Me.notFractionalSpacingPanel.Controls.Add(Me.offsetFromBreakthroughTextbox)
        Me.notFractionalSpacingPanel.Controls.Add(Me.distanceToEndOfChargeTextbox)
        Me.notFractionalSpacingPanel.Controls.Add(Me.primerSpacingTextbox)
        Me.notFractionalSpacingPanel.Controls.Add(Me.offsetFromBreakthroughLabel)
        Me.notFractionalSpacingPanel.Controls.Add(Me.primerSpacingLabel)
        Me.notFractionalSpacingPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.notFractionalSpacingPanel, "notFractionalSpacingPanel")
        Me.notFractionalSpacingPanel.Name = "notFractionalSpacingPanel"
        Me.notFractionalSpacingPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.notFractionalSpacingPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.notFractionalSpacingPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.notFractionalSpacingPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.notFractionalSpacingPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.notFractionalSpacingPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.notFractionalSpacingPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.notFractionalSpacingPanel.Style.GradientAngle = 90
        '
        'distanceToEndOfChargeLabel
        '
        resources.ApplyResources(Me.distanceToEndOfChargeLabel, "distanceToEndOfChargeLabel")
        Me.distanceToEndOfChargeLabel.BackColor = System.Drawing.Color.Transparent
        Me.distanceToEndOfChargeLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.distanceToEndOfChargeLabel.Name = "distanceToEndOfChargeLabel"
        '
        'offsetFromBreakthroughTextbox
        '
        resources.ApplyResources(Me.offsetFromBreakthroughTextbox, "offsetFromBreakthroughTextbox")
        Me.offsetFromBreakthroughTextbox.BackColor = System.Drawing.Color.Transparent
        Me.offsetFromBreakthroughTextbox.InitialValue = 0R
        Me.offsetFromBreakthroughTextbox.IsInputReadOnly = False
        Me.offsetFromBreakthroughTextbox.isNaNDisplayed = False
        Me.offsetFromBreakthroughTextbox.Name = "offsetFromBreakthroughTextbox"
        Me.offsetFromBreakthroughTextbox.PushButtonImage = CType(resources.GetObject("offsetFromBreakthroughTextbox.PushButtonImage"), System.Drawing.Image)
        Me.offsetFromBreakthroughTextbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.avoid_empty_state
        '
        'distanceToEndOfChargeTextbox
        '
        resources.ApplyResources(Me.distanceToEndOfChargeTextbox, "distanceToEndOfChargeTextbox")
        Me.distanceToEndOfChargeTextbox.BackColor = System.Drawing.Color.Transparent
        Me.distanceToEndOfChargeTextbox.InitialValue = 0R
        Me.distanceToEndOfChargeTextbox.IsInputReadOnly = False
        Me.distanceToEndOfChargeTextbox.isNaNDisplayed = False
        Me.distanceToEndOfChargeTextbox.Name = "distanceToEndOfChargeTextbox"
        Me.distanceToEndOfChargeTextbox.PushButtonImage = CType(resources.GetObject("distanceToEndOfChargeTextbox.PushButtonImage"), System.Drawing.Image)
        Me.distanceToEndOfChargeTextbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.avoid_empty_state
        '
        'primerSpacingTextbox
        '
        resources.ApplyResources(Me.primerSpacingTextbox, "primerSpacingTextbox")
        Me.primerSpacingTextbox.BackColor = System.Drawing.Color.Transparent
        Me.primerSpacingTextbox.InitialValue = 0R
        Me.primerSpacingTextbox.IsInputReadOnly = False
        Me.primerSpacingTextbox.isNaNDisplayed = False
        Me.primerSpacingTextbox.Name = "primerSpacingTextbox"
        Me.primerSpacingTextbox.PushButtonImage = CType(resources.GetObject("primerSpacingTextbox.PushButtonImage"), System.Drawing.Image)
        Me.primerSpacingTextbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.avoid_empty_state
        '
        'offsetFromBreakthroughLabel
        '
        resources.ApplyResources(Me.offsetFromBreakthroughLabel, "offsetFromBreakthroughLabel")
        Me.offsetFromBreakthroughLabel.BackColor = System.Drawing.Color.Transparent
        Me.offsetFromBreakthroughLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.offsetFromBreakthroughLabel.Name = "offsetFromBreakthroughLabel"
        '
        'primerSpacingLabel
        '
        resources.ApplyResources(Me.primerSpacingLabel, "primerSpacingLabel")
        Me.primerSpacingLabel.BackColor = System.Drawing.Color.Transparent
        Me.primerSpacingLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.primerSpacingLabel.Name = "primerSpacingLabel"
        '
        'fractionalSpacingPanel
        '
        Me.fractionalSpacingPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.fractionalSpacingPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.fractionalSpacingPanel.Controls.Add(Me.fractionalSpacingTextbox)
        Me.fractionalSpacingPanel.Controls.Add(Me.fractionalSpacing)
        Me.fractionalSpacingPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.fractionalSpacingPanel, "fractionalSpacingPanel")
        Me.fractionalSpacingPanel.Name = "fractionalSpacingPanel"
        Me.fractionalSpacingPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.fractionalSpacingPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.fractionalSpacingPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.fractionalSpacingPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.fractionalSpacingPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.fractionalSpacingPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.fractionalSpacingPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.fractionalSpacingPanel.Style.GradientAngle = 90
        '
        'fractionalSpacingTextbox
        '
        resources.ApplyResources(Me.fractionalSpacingTextbox, "fractionalSpacingTextbox")
        Me.fractionalSpacingTextbox.BackColor = System.Drawing.Color.Transparent
        Me.fractionalSpacingTextbox.DisplayDigits = 2
        Me.fractionalSpacingTextbox.DisplayUnit = 0
        Me.fractionalSpacingTextbox.MaxBaseValue = Double.PositiveInfinity
        Me.fractionalSpacingTextbox.MinBaseValue = Double.NegativeInfinity
        Me.fractionalSpacingTextbox.Name = "fractionalSpacingTextbox"
        Me.fractionalSpacingTextbox.PushButtonEnabled = True
        Me.fractionalSpacingTextbox.PushButtonImage = CType(resources.GetObject("fractionalSpacingTextbox.PushButtonImage"), System.Drawing.Image)
        Me.fractionalSpacingTextbox.ShowPushButton = True
        Me.fractionalSpacingTextbox.ShowTrailingZeros = False
        '
        'fractionalSpacing
        '
        resources.ApplyResources(Me.fractionalSpacing, "fractionalSpacing")
        Me.fractionalSpacing.BackColor = System.Drawing.Color.Transparent
        Me.fractionalSpacing.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.fractionalSpacing.Name = "fractionalSpacing"
        '
        'productsTopPanel
        '
        Me.productsTopPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.productsTopPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.productsTopPanel.Controls.Add(Me.openDetonatorDatabaseButton)
        Me.productsTopPanel.Controls.Add(Me.openPrimerDatabaseItemButton)
        Me.productsTopPanel.Controls.Add(Me.placementSpecificationCombobox)
        Me.productsTopPanel.Controls.Add(Me.placementSpecificationLabel)
        Me.productsTopPanel.Controls.Add(Me.LabelX3)
        Me.productsTopPanel.Controls.Add(Me.chargeParametersLabel)
        Me.productsTopPanel.Controls.Add(Me.primerLabel)
        Me.productsTopPanel.Controls.Add(Me.detonatorLabel)
        Me.productsTopPanel.Controls.Add(Me.detonatorsCombobox)
        Me.productsTopPanel.Controls.Add(Me.primerCombobox)
        Me.productsTopPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.productsTopPanel, "productsTopPanel")
        Me.productsTopPanel.Name = "productsTopPanel"
        Me.productsTopPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.productsTopPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.productsTopPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.productsTopPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.productsTopPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.productsTopPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.productsTopPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.productsTopPanel.Style.GradientAngle = 90
        '
        'openDetonatorDatabaseButton
        '
        resources.ApplyResources(Me.openDetonatorDatabaseButton, "openDetonatorDatabaseButton")
        Me.openDetonatorDatabaseButton.Name = "openDetonatorDatabaseButton"
        Me.openDetonatorDatabaseButton.TabStop = False
        '
        'openPrimerDatabaseItemButton
        '
        resources.ApplyResources(Me.openPrimerDatabaseItemButton, "openPrimerDatabaseItemButton")
        Me.openPrimerDatabaseItemButton.Name = "openPrimerDatabaseItemButton"
        Me.openPrimerDatabaseItemButton.TabStop = False
        '
        'placementSpecificationCombobox
        '
        resources.ApplyResources(Me.placementSpecificationCombobox, "placementSpecificationCombobox")
        Me.placementSpecificationCombobox.DisplayMember = "Text"
        Me.placementSpecificationCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.placementSpecificationCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.placementSpecificationCombobox.DropDownWidth = 210
        Me.placementSpecificationCombobox.ExcludedEnums = Nothing
        Me.placementSpecificationCombobox.FormattingEnabled = True
        Me.placementSpecificationCombobox.Name = "placementSpecificationCombobox"
        Me.placementSpecificationCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'placementSpecificationLabel
        '
        resources.ApplyResources(Me.placementSpecificationLabel, "placementSpecificationLabel")
        Me.placementSpecificationLabel.BackColor = System.Drawing.Color.Transparent
        Me.placementSpecificationLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.placementSpecificationLabel.Name = "placementSpecificationLabel"
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        '
        'chargeParametersLabel
        '
        resources.ApplyResources(Me.chargeParametersLabel, "chargeParametersLabel")
        Me.chargeParametersLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chargeParametersLabel.Name = "chargeParametersLabel"
        '
        'primerLabel
        '
        resources.ApplyResources(Me.primerLabel, "primerLabel")
        Me.primerLabel.BackColor = System.Drawing.Color.Transparent
        Me.primerLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.primerLabel.Name = "primerLabel"
        '
        'detonatorLabel
        '
        resources.ApplyResources(Me.detonatorLabel, "detonatorLabel")
        Me.detonatorLabel.BackColor = System.Drawing.Color.Transparent
        Me.detonatorLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.detonatorLabel.Name = "detonatorLabel"
        '
        'detonatorsCombobox
        '
        resources.ApplyResources(Me.detonatorsCombobox, "detonatorsCombobox")
        Me.detonatorsCombobox.DisplayMember = "Text"
        Me.detonatorsCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.detonatorsCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.detonatorsCombobox.EmptyItemText = "---"
        Me.detonatorsCombobox.FormattingEnabled = True
        Me.detonatorsCombobox.Name = "detonatorsCombobox"
        Me.detonatorsCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.detonatorsCombobox.UseCustomBackColor = True
        '
        'primerCombobox
        '
        resources.ApplyResources(Me.primerCombobox, "primerCombobox")
        Me.primerCombobox.DisplayMember = "Text"
        Me.primerCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.primerCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.primerCombobox.DropDownWidth = 150
        Me.primerCombobox.EmptyItemText = "---"
        Me.primerCombobox.FormattingEnabled = True
        Me.primerCombobox.Name = "primerCombobox"
        Me.primerCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.primerCombobox.UseCustomBackColor = True
        '
        'PrimersAndDetonatorsControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.mainPrimersAndDetonatorsPanel)
        Me.Name = "PrimersAndDetonatorsControl"
        Me.mainPrimersAndDetonatorsPanel.ResumeLayout(False)
        Me.notFractionalSpacingPanel.ResumeLayout(False)
        Me.notFractionalSpacingPanel.PerformLayout()
        Me.fractionalSpacingPanel.ResumeLayout(False)
        Me.fractionalSpacingPanel.PerformLayout()
        Me.productsTopPanel.ResumeLayout(False)
        Me.productsTopPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents mainPrimersAndDetonatorsPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents productsTopPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents chargeParametersLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents primerLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents detonatorLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents detonatorsCombobox As CalteNor.DetonatorComboBox
    Friend WithEvents primerCombobox As CalteNor.PrimerComboBox
    Friend WithEvents placementSpecificationCombobox As CalteNor.EnumerationComboBox
    Friend WithEvents placementSpecificationLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents fractionalSpacingPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents fractionalSpacing As DevComponents.DotNetBar.LabelX
    Friend WithEvents fractionalSpacingTextbox As CalteNor.DelimitedDoubleUnitInput
    Friend WithEvents notFractionalSpacingPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents distanceToEndOfChargeLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents offsetFromBreakthroughTextbox As CalteNor.DoubleUnitInput3
    Friend WithEvents distanceToEndOfChargeTextbox As CalteNor.DoubleUnitInput3
    Friend WithEvents primerSpacingTextbox As CalteNor.DoubleUnitInput3
    Friend WithEvents offsetFromBreakthroughLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents primerSpacingLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents openPrimerDatabaseItemButton As OpenPrimerDatabaseButton
    Friend WithEvents openDetonatorDatabaseButton As OpenDetonatorDatabaseButton
End Class
End Namespace
