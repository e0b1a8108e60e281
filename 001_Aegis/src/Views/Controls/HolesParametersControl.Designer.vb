Namespace Views.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HolesParametersControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HolesParametersControl))
        Me.holesParametersControlPanel = New DevComponents.DotNetBar.PanelEx()
        Me.fixedPivotPanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX12 = New DevComponents.DotNetBar.LabelX()
        Me.cmbFixedPivotOrigin = New CalteNor.EnumerationComboBox()
        Me.btnFixedPivot = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.offsetPanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.intervalOffsetDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.offsetWidthPanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.intervalWidthDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.holesParametersPanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX10 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.Label18 = New DevComponents.DotNetBar.LabelX()
        Me.Label19 = New DevComponents.DotNetBar.LabelX()
        Me.Label17 = New DevComponents.DotNetBar.LabelX()
        Me.Label16 = New DevComponents.DotNetBar.LabelX()
        Me.oreContactOffsetLabel = New DevComponents.DotNetBar.LabelX()
        Me.oreContactOffsetInput = New CalteNor.DoubleUnitInput3()
        Me.extendToBreakthroughCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ignoreContactsCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.parallelHolesCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.offsetTypeCombobox = New CalteNor.EnumerationComboBox()
        Me.Label15 = New DevComponents.DotNetBar.LabelX()
        Me.minCollarSpacingDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.holeDiameterLabel = New DevComponents.DotNetBar.LabelX()
        Me.minHoleLengthDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.minAngleDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.Label14 = New DevComponents.DotNetBar.LabelX()
        Me.maxAngleDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.rotationDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.maxHoleLengthDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.Label20 = New DevComponents.DotNetBar.LabelX()
        Me.Label21 = New DevComponents.DotNetBar.LabelX()
        Me.toeSpacingDoubleUnitInput3Textbox = New CalteNor.DoubleUnitInput3()
        Me.holeDiameterCombobox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.holesParametersControlPanel.SuspendLayout()
        Me.fixedPivotPanel.SuspendLayout()
        Me.offsetPanel.SuspendLayout()
        Me.offsetWidthPanel.SuspendLayout()
        Me.holesParametersPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'holesParametersControlPanel
        '
        resources.ApplyResources(Me.holesParametersControlPanel, "holesParametersControlPanel")
        Me.holesParametersControlPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.holesParametersControlPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.holesParametersControlPanel.Controls.Add(Me.fixedPivotPanel)
        Me.holesParametersControlPanel.Controls.Add(Me.offsetPanel)
        Me.holesParametersControlPanel.Controls.Add(Me.offsetWidthPanel)
        Me.holesParametersControlPanel.Controls.Add(Me.holesParametersPanel)
        Me.holesParametersControlPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.holesParametersControlPanel.Name = "holesParametersControlPanel"
        Me.holesParametersControlPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.holesParametersControlPanel.Style.BackColor1.Alpha = CType(150, Byte)
        Me.holesParametersControlPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.holesParametersControlPanel.Style.BackColor2.Alpha = CType(150, Byte)
        Me.holesParametersControlPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.holesParametersControlPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.holesParametersControlPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.holesParametersControlPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.holesParametersControlPanel.Style.GradientAngle = 90
        '
        'fixedPivotPanel
        '
        Me.fixedPivotPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.fixedPivotPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.fixedPivotPanel.Controls.Add(Me.LabelX12)
        Me.fixedPivotPanel.Controls.Add(Me.cmbFixedPivotOrigin)
        Me.fixedPivotPanel.Controls.Add(Me.btnFixedPivot)
        Me.fixedPivotPanel.Controls.Add(Me.LabelX5)
        Me.fixedPivotPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.fixedPivotPanel, "fixedPivotPanel")
        Me.fixedPivotPanel.Name = "fixedPivotPanel"
        Me.fixedPivotPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.fixedPivotPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.fixedPivotPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.fixedPivotPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.fixedPivotPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.fixedPivotPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.fixedPivotPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.fixedPivotPanel.Style.GradientAngle = 90
        '
        'LabelX12
        '
        resources.ApplyResources(Me.LabelX12, "LabelX12")
        '
        '
        '
        Me.LabelX12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX12.Name = "LabelX12"
        '
        'cmbFixedPivotOrigin
        '
        resources.ApplyResources(Me.cmbFixedPivotOrigin, "cmbFixedPivotOrigin")
        Me.cmbFixedPivotOrigin.DisplayMember = "Text"
        Me.cmbFixedPivotOrigin.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbFixedPivotOrigin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFixedPivotOrigin.DropDownWidth = 215
        Me.cmbFixedPivotOrigin.ExcludedEnums = Nothing
        Me.cmbFixedPivotOrigin.FormattingEnabled = True
        Me.cmbFixedPivotOrigin.Name = "cmbFixedPivotOrigin"
        Me.cmbFixedPivotOrigin.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'btnFixedPivot
        '
        Me.btnFixedPivot.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnFixedPivot.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btnFixedPivot.Image = My.Resources.Resources.fixed_pivots_16x16
        resources.ApplyResources(Me.btnFixedPivot, "btnFixedPivot")
        Me.btnFixedPivot.Name = "btnFixedPivot"
        Me.btnFixedPivot.Shape = New DevComponents.DotNetBar.RoundRectangleShapeDescriptor()
        Me.btnFixedPivot.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        '
        'offsetPanel
        '
        Me.offsetPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.offsetPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.offsetPanel.Controls.Add(Me.LabelX6)
        Me.offsetPanel.Controls.Add(Me.intervalOffsetDoubleUnitInput3Textbox)
        Me.offsetPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.offsetPanel, "offsetPanel")
        Me.offsetPanel.Name = "offsetPanel"
        Me.offsetPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.offsetPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.offsetPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.offsetPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.offsetPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.offsetPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.offsetPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.offsetPanel.Style.GradientAngle = 90
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        '
        'intervalOffsetDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.intervalOffsetDoubleUnitInput3Textbox, "intervalOffsetDoubleUnitInput3Textbox")
        Me.intervalOffsetDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.intervalOffsetDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.intervalOffsetDoubleUnitInput3Textbox.Name = "intervalOffsetDoubleUnitInput3Textbox"
        Me.intervalOffsetDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject("intervalOffsetDoubleUnitInput3Textbox.PushButtonImage"), System.Drawing.Image)
        Me.intervalOffsetDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.SetToFirstAppropriateUnit
        '
        'offsetWidthPanel
        '
        Me.offsetWidthPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.offsetWidthPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.offsetWidthPanel.Controls.Add(Me.LabelX1)
        Me.offsetWidthPanel.Controls.Add(Me.intervalWidthDoubleUnitInput3Textbox)
        Me.offsetWidthPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.offsetWidthPanel, "offsetWidthPanel")
        Me.offsetWidthPanel.Name = "offsetWidthPanel"
        Me.offsetWidthPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.offsetWidthPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.offsetWidthPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.offsetWidthPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.offsetWidthPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.offsetWidthPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.offsetWidthPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.offsetWidthPanel.Style.GradientAngle = 90
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'intervalWidthDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.intervalWidthDoubleUnitInput3Textbox, "intervalWidthDoubleUnitInput3Textbox")
        Me.intervalWidthDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.intervalWidthDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.intervalWidthDoubleUnitInput3Textbox.Name = "intervalWidthDoubleUnitInput3Textbox"
        Me.intervalWidthDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject("intervalWidthDoubleUnitInput3Textbox.PushButtonImage"), System.Drawing.Image)
        Me.intervalWidthDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.SetToFirstAppropriateUnit
        '
        'holesParametersPanel
        '
        Me.holesParametersPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.holesParametersPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.holesParametersPanel.Controls.Add(Me.LabelX10)
        Me.holesParametersPanel.Controls.Add(Me.LabelX9)
        Me.holesParametersPanel.Controls.Add(Me.LabelX7)
        Me.holesParametersPanel.Controls.Add(Me.Label18)
        Me.holesParametersPanel.Controls.Add(Me.Label19)
        Me.holesParametersPanel.Controls.Add(Me.Label17)
        Me.holesParametersPanel.Controls.Add(Me.Label16)
        Me.holesParametersPanel.Controls.Add(Me.oreContactOffsetLabel)
        Me.holesParametersPanel.Controls.Add(Me.oreContactOffsetInput)
        Me.holesParametersPanel.Controls.Add(Me.extendToBreakthroughCheckBox)
        Me.holesParametersPanel.Controls.Add(Me.ignoreContactsCheckBox)
        Me.holesParametersPanel.Controls.Add(Me.LabelX8)
        Me.holesParametersPanel.Controls.Add(Me.LabelX3)
        Me.holesParametersPanel.Controls.Add(Me.parallelHolesCheckBox)
        Me.holesParametersPanel.Controls.Add(Me.offsetTypeCombobox)
        Me.holesParametersPanel.Controls.Add(Me.Label15)
        Me.holesParametersPanel.Controls.Add(Me.minCollarSpacingDoubleUnitInput3Textbox)
        Me.holesParametersPanel.Controls.Add(Me.holeDiameterLabel)
        Me.holesParametersPanel.Controls.Add(Me.minHoleLengthDoubleUnitInput3Textbox)
        Me.holesParametersPanel.Controls.Add(Me.minAngleDoubleUnitInput3Textbox)
        Me.holesParametersPanel.Controls.Add(Me.Label14)
        Me.holesParametersPanel.Controls.Add(Me.maxAngleDoubleUnitInput3Textbox)
        Me.holesParametersPanel.Controls.Add(Me.rotationDoubleUnitInput3Textbox)
        Me.holesParametersPanel.Controls.Add(Me.maxHoleLengthDoubleUnitInput3Textbox)
        Me.holesParametersPanel.Controls.Add(Me.Label20)
        Me.holesParametersPanel.Controls.Add(Me.Label21)
        Me.holesParametersPanel.Controls.Add(Me.toeSpacingDoubleUnitInput3Textbox)
        Me.holesParametersPanel.Controls.Add(Me.holeDiameterCombobox)
        Me.holesParametersPanel.Controls.Add(Me.LabelX2)
        Me.holesParametersPanel.Controls.Add(Me.LabelX11)
        Me.holesParametersPanel.Controls.Add(Me.LabelX4)
        Me.holesParametersPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.holesParametersPanel, "holesParametersPanel")
        Me.holesParametersPanel.Name = "holesParametersPanel"
        Me.holesParametersPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.holesParametersPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.holesParametersPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.holesParametersPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.holesParametersPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.holesParametersPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.holesParametersPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.holesParametersPanel.Style.GradientAngle = 90
        '
        'LabelX10
        '
        resources.ApplyResources(Me.LabelX10, "LabelX10")
        '
        '
        '
        Me.LabelX10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX10.Name = "LabelX10"
        '
        'LabelX9
        '
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX9.Name = "LabelX9"
        '
        'LabelX7
        '
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Name = "LabelX7"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        '
        '
        '
        Me.Label18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label18.Name = "Label18"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        '
        '
        '
        Me.Label19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label19.Name = "Label19"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        '
        '
        '
        Me.Label17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label17.Name = "Label17"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        '
        '
        '
        Me.Label16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label16.Name = "Label16"
        '
        'oreContactOffsetLabel
        '
        resources.ApplyResources(Me.oreContactOffsetLabel, "oreContactOffsetLabel")
        '
        '
        '
        Me.oreContactOffsetLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.oreContactOffsetLabel.Name = "oreContactOffsetLabel"
        '
        'oreContactOffsetInput
        '
        resources.ApplyResources(Me.oreContactOffsetInput, "oreContactOffsetInput")
        Me.oreContactOffsetInput.BackColor = System.Drawing.Color.Transparent
        Me.oreContactOffsetInput.IsInputReadOnly = False
        Me.oreContactOffsetInput.Name = "oreContactOffsetInput"
        Me.oreContactOffsetInput.PushButtonImage = CType(resources.GetObject("oreContactOffsetInput.PushButtonImage"), System.Drawing.Image)
        Me.oreContactOffsetInput.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.SetToFirstAppropriateUnit
        '
        'extendToBreakthroughCheckBox
        '
        resources.ApplyResources(Me.extendToBreakthroughCheckBox, "extendToBreakthroughCheckBox")
        '
        '
        '
        Me.extendToBreakthroughCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.extendToBreakthroughCheckBox.Name = "extendToBreakthroughCheckBox"
        '
        'ignoreContactsCheckBox
        '
        resources.ApplyResources(Me.ignoreContactsCheckBox, "ignoreContactsCheckBox")
        '
        '
        '
        Me.ignoreContactsCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ignoreContactsCheckBox.Name = "ignoreContactsCheckBox"
        '
        'LabelX8
        '
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Name = "LabelX8"
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        '
        'parallelHolesCheckBox
        '
        resources.ApplyResources(Me.parallelHolesCheckBox, "parallelHolesCheckBox")
        '
        '
        '
        Me.parallelHolesCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.parallelHolesCheckBox.Name = "parallelHolesCheckBox"
        '
        'offsetTypeCombobox
        '
        resources.ApplyResources(Me.offsetTypeCombobox, "offsetTypeCombobox")
        Me.offsetTypeCombobox.DisplayMember = "Text"
        Me.offsetTypeCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.offsetTypeCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.offsetTypeCombobox.ExcludedEnums = Nothing
        Me.offsetTypeCombobox.FormattingEnabled = True
        Me.offsetTypeCombobox.Name = "offsetTypeCombobox"
        Me.offsetTypeCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        '
        '
        '
        Me.Label15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label15.Name = "Label15"
        '
        'minCollarSpacingDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.minCollarSpacingDoubleUnitInput3Textbox, "minCollarSpacingDoubleUnitInput3Textbox")
        Me.minCollarSpacingDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.minCollarSpacingDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.minCollarSpacingDoubleUnitInput3Textbox.Name = "minCollarSpacingDoubleUnitInput3Textbox"
        Me.minCollarSpacingDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject("minCollarSpacingDoubleUnitInput3Textbox.PushButtonImage"), System.Drawing.Image)
        Me.minCollarSpacingDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.SetToFirstAppropriateUnit
        '
        'holeDiameterLabel
        '
        resources.ApplyResources(Me.holeDiameterLabel, "holeDiameterLabel")
        '
        '
        '
        Me.holeDiameterLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.holeDiameterLabel.Name = "holeDiameterLabel"
        '
        'minHoleLengthDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.minHoleLengthDoubleUnitInput3Textbox, "minHoleLengthDoubleUnitInput3Textbox")
        Me.minHoleLengthDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.minHoleLengthDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.minHoleLengthDoubleUnitInput3Textbox.Name = "minHoleLengthDoubleUnitInput3Textbox"
        Me.minHoleLengthDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject("minHoleLengthDoubleUnitInput3Textbox.PushButtonImage"), System.Drawing.Image)
        Me.minHoleLengthDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.SetToFirstAppropriateUnit
        '
        'minAngleDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.minAngleDoubleUnitInput3Textbox, "minAngleDoubleUnitInput3Textbox")
        Me.minAngleDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.minAngleDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.minAngleDoubleUnitInput3Textbox.Name = "minAngleDoubleUnitInput3Textbox"
        Me.minAngleDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject("minAngleDoubleUnitInput3Textbox.PushButtonImage"), System.Drawing.Image)
        Me.minAngleDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.SetToFirstAppropriateUnit
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        '
        '
        '
        Me.Label14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label14.Name = "Label14"
        '
        'maxAngleDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.maxAngleDoubleUnitInput3Textbox, "maxAngleDoubleUnitInput3Textbox")
        Me.maxAngleDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.maxAngleDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.maxAngleDoubleUnitInput3Textbox.Name = "maxAngleDoubleUnitInput3Textbox"
        Me.maxAngleDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject("maxAngleDoubleUnitInput3Textbox.PushButtonImage"), System.Drawing.Image)
        Me.maxAngleDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.SetToFirstAppropriateUnit
        '
        'rotationDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.rotationDoubleUnitInput3Textbox, "rotationDoubleUnitInput3Textbox")
        Me.rotationDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.rotationDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.rotationDoubleUnitInput3Textbox.Name = "rotationDoubleUnitInput3Textbox"
        Me.rotationDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject("rotationDoubleUnitInput3Textbox.PushButtonImage"), System.Drawing.Image)
        Me.rotationDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.SetToFirstAppropriateUnit
        '
        'maxHoleLengthDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.maxHoleLengthDoubleUnitInput3Textbox, "maxHoleLengthDoubleUnitInput3Textbox")
        Me.maxHoleLengthDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.maxHoleLengthDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.maxHoleLengthDoubleUnitInput3Textbox.Name = "maxHoleLengthDoubleUnitInput3Textbox"
        Me.maxHoleLengthDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject("maxHoleLengthDoubleUnitInput3Textbox.PushButtonImage"), System.Drawing.Image)
        Me.maxHoleLengthDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.SetToFirstAppropriateUnit
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        '
        '
        '
        Me.Label20.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label20.Name = "Label20"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        '
        '
        '
        Me.Label21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label21.Name = "Label21"
        '
        'toeSpacingDoubleUnitInput3Textbox
        '
        resources.ApplyResources(Me.toeSpacingDoubleUnitInput3Textbox, "toeSpacingDoubleUnitInput3Textbox")
        Me.toeSpacingDoubleUnitInput3Textbox.BackColor = System.Drawing.Color.Transparent
        Me.toeSpacingDoubleUnitInput3Textbox.IsInputReadOnly = False
        Me.toeSpacingDoubleUnitInput3Textbox.Name = "toeSpacingDoubleUnitInput3Textbox"
        Me.toeSpacingDoubleUnitInput3Textbox.PushButtonImage = CType(resources.GetObject("toeSpacingDoubleUnitInput3Textbox.PushButtonImage"), System.Drawing.Image)
        Me.toeSpacingDoubleUnitInput3Textbox.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.SetToFirstAppropriateUnit
        '
        'holeDiameterCombobox
        '
        resources.ApplyResources(Me.holeDiameterCombobox, "holeDiameterCombobox")
        Me.holeDiameterCombobox.DisplayMember = "Text"
        Me.holeDiameterCombobox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.holeDiameterCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.holeDiameterCombobox.FormattingEnabled = True
        Me.holeDiameterCombobox.Name = "holeDiameterCombobox"
        Me.holeDiameterCombobox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        '
        'LabelX11
        '
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Name = "LabelX11"
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        '
        'HolesParametersControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.holesParametersControlPanel)
        Me.Name = "HolesParametersControl"
        Me.holesParametersControlPanel.ResumeLayout(False)
        Me.fixedPivotPanel.ResumeLayout(False)
        Me.fixedPivotPanel.PerformLayout()
        Me.offsetPanel.ResumeLayout(False)
        Me.offsetPanel.PerformLayout()
        Me.offsetWidthPanel.ResumeLayout(False)
        Me.offsetWidthPanel.PerformLayout()
        Me.holesParametersPanel.ResumeLayout(False)
        Me.holesParametersPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents holesParametersControlPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents holesParametersPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents offsetTypeCombobox As CalteNor.EnumerationComboBox
    Friend WithEvents Label15 As DevComponents.DotNetBar.LabelX
    Friend WithEvents minCollarSpacingDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents Label16 As DevComponents.DotNetBar.LabelX
    Friend WithEvents holeDiameterLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents minHoleLengthDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents minAngleDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents Label14 As DevComponents.DotNetBar.LabelX
    Friend WithEvents maxAngleDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents rotationDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents Label17 As DevComponents.DotNetBar.LabelX
    Friend WithEvents maxHoleLengthDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents Label18 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label19 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label20 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Label21 As DevComponents.DotNetBar.LabelX
    Friend WithEvents toeSpacingDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents holeDiameterCombobox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents intervalWidthDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents offsetWidthPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents intervalOffsetDoubleUnitInput3Textbox As CalteNor.DoubleUnitInput3
    Friend WithEvents offsetPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ignoreContactsCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents extendToBreakthroughCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents parallelHolesCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX10 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents oreContactOffsetInput As CalteNor.DoubleUnitInput3
    Friend WithEvents oreContactOffsetLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents fixedPivotPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents btnFixedPivot As DevComponents.DotNetBar.ButtonX
    Friend WithEvents cmbFixedPivotOrigin As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX12 As DevComponents.DotNetBar.LabelX
End Class
End Namespace
