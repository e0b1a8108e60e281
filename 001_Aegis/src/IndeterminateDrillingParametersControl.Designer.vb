<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IndeterminateDrillingParametersControl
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IndeterminateDrillingParametersControl))
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer2 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer3 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer4 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer5 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.parallelHolesCheckBox = New System.Windows.Forms.CheckBox()
        Me.holeDiameterLabel = New System.Windows.Forms.Label()
        Me.ignoreContactsCheckBox = New System.Windows.Forms.CheckBox()
        Me.extendToBreakthroughCheckBox = New System.Windows.Forms.CheckBox()
        Me.DrillingParametersGroupBox = New System.Windows.Forms.GroupBox()
        Me.IntervalCheckedGroupBox = New CalteNor.Common.BindingComponents.CheckedGroupBox(Me.components)
        Me.intervalOffsetUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.offsetLineRadioButton = New System.Windows.Forms.RadioButton()
        Me.explicitOffsetRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.intervalWidthUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.toeSpacingUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.DrillingBehaviourGroupBox = New System.Windows.Forms.GroupBox()
        Me.chkAlignDrillRegionToReferencePoint = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.oddStaggerRadioButton = New System.Windows.Forms.RadioButton()
        Me.evenStaggerRadioButton = New System.Windows.Forms.RadioButton()
        Me.noStaggerRadioButton = New System.Windows.Forms.RadioButton()
        Me.contactOffsetUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.maxHoleLengthUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.rotationUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.minHoleLengthUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.holeDiameterSandComboControl = New CalteNor.ResizableDropDownComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.minCollarSpacingUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.minAngleUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.maxAngleUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.DrillingParametersGroupBox.SuspendLayout()
        Me.IntervalCheckedGroupBox.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DrillingBehaviourGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'parallelHolesCheckBox
        '
        resources.ApplyResources(Me.parallelHolesCheckBox, "parallelHolesCheckBox")
        Me.parallelHolesCheckBox.Name = "parallelHolesCheckBox"
        Me.parallelHolesCheckBox.UseVisualStyleBackColor = True
        '
        'holeDiameterLabel
        '
        resources.ApplyResources(Me.holeDiameterLabel, "holeDiameterLabel")
        Me.holeDiameterLabel.Name = "holeDiameterLabel"
        '
        'ignoreContactsCheckBox
        '
        resources.ApplyResources(Me.ignoreContactsCheckBox, "ignoreContactsCheckBox")
        Me.ignoreContactsCheckBox.Name = "ignoreContactsCheckBox"
        Me.ignoreContactsCheckBox.UseVisualStyleBackColor = True
        '
        'extendToBreakthroughCheckBox
        '
        resources.ApplyResources(Me.extendToBreakthroughCheckBox, "extendToBreakthroughCheckBox")
        Me.extendToBreakthroughCheckBox.Name = "extendToBreakthroughCheckBox"
        Me.extendToBreakthroughCheckBox.UseVisualStyleBackColor = True
        '
        'DrillingParametersGroupBox
        '
        resources.ApplyResources(Me.DrillingParametersGroupBox, "DrillingParametersGroupBox")
        Me.DrillingParametersGroupBox.Controls.Add(Me.IntervalCheckedGroupBox)
        Me.DrillingParametersGroupBox.Controls.Add(Me.toeSpacingUnitNumericDisplayTextbox)
        Me.DrillingParametersGroupBox.Controls.Add(Me.PictureBox1)
        Me.DrillingParametersGroupBox.Controls.Add(Me.DrillingBehaviourGroupBox)
        Me.DrillingParametersGroupBox.Controls.Add(Me.contactOffsetUnitNumericDisplayTextbox)
        Me.DrillingParametersGroupBox.Controls.Add(Me.Label12)
        Me.DrillingParametersGroupBox.Controls.Add(Me.maxHoleLengthUnitNumericDisplayTextbox)
        Me.DrillingParametersGroupBox.Controls.Add(Me.rotationUnitNumericDisplayTextbox)
        Me.DrillingParametersGroupBox.Controls.Add(Me.Label14)
        Me.DrillingParametersGroupBox.Controls.Add(Me.minHoleLengthUnitNumericDisplayTextbox)
        Me.DrillingParametersGroupBox.Controls.Add(Me.holeDiameterLabel)
        Me.DrillingParametersGroupBox.Controls.Add(Me.holeDiameterSandComboControl)
        Me.DrillingParametersGroupBox.Controls.Add(Me.Label15)
        Me.DrillingParametersGroupBox.Controls.Add(Me.minCollarSpacingUnitNumericDisplayTextbox)
        Me.DrillingParametersGroupBox.Controls.Add(Me.Label16)
        Me.DrillingParametersGroupBox.Controls.Add(Me.minAngleUnitNumericDisplayTextbox)
        Me.DrillingParametersGroupBox.Controls.Add(Me.maxAngleUnitNumericDisplayTextbox)
        Me.DrillingParametersGroupBox.Controls.Add(Me.Label17)
        Me.DrillingParametersGroupBox.Controls.Add(Me.Label18)
        Me.DrillingParametersGroupBox.Controls.Add(Me.Label19)
        Me.DrillingParametersGroupBox.Controls.Add(Me.Label20)
        Me.DrillingParametersGroupBox.Controls.Add(Me.Label21)
        Me.DrillingParametersGroupBox.Name = "DrillingParametersGroupBox"
        Me.DrillingParametersGroupBox.TabStop = False
        '
        'IntervalCheckedGroupBox
        '
        resources.ApplyResources(Me.IntervalCheckedGroupBox, "IntervalCheckedGroupBox")
        Me.IntervalCheckedGroupBox.Checked = True
        Me.IntervalCheckedGroupBox.Controls.Add(Me.intervalOffsetUnitNumericDisplayTextbox)
        Me.IntervalCheckedGroupBox.Controls.Add(Me.offsetLineRadioButton)
        Me.IntervalCheckedGroupBox.Controls.Add(Me.explicitOffsetRadioButton)
        Me.IntervalCheckedGroupBox.Controls.Add(Me.Label1)
        Me.IntervalCheckedGroupBox.Controls.Add(Me.intervalWidthUnitNumericDisplayTextbox)
        Me.IntervalCheckedGroupBox.Name = "IntervalCheckedGroupBox"
        Me.IntervalCheckedGroupBox.TabStop = False
        '
        'intervalOffsetUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.intervalOffsetUnitNumericDisplayTextbox, "intervalOffsetUnitNumericDisplayTextbox")
        Me.intervalOffsetUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.intervalOffsetUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.intervalOffsetUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer1.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer1.MinimumValue = -1.7976931348623157E+308R
        Me.intervalOffsetUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer1
        Me.intervalOffsetUnitNumericDisplayTextbox.Name = "intervalOffsetUnitNumericDisplayTextbox"
        Me.intervalOffsetUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.intervalOffsetUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.intervalOffsetUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.intervalOffsetUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.intervalOffsetUnitNumericDisplayTextbox.Units = Nothing
        Me.intervalOffsetUnitNumericDisplayTextbox.Value = 0.0R
        '
        'offsetLineRadioButton
        '
        resources.ApplyResources(Me.offsetLineRadioButton, "offsetLineRadioButton")
        Me.offsetLineRadioButton.Name = "offsetLineRadioButton"
        Me.offsetLineRadioButton.UseVisualStyleBackColor = True
        '
        'explicitOffsetRadioButton
        '
        Me.explicitOffsetRadioButton.Checked = True
        resources.ApplyResources(Me.explicitOffsetRadioButton, "explicitOffsetRadioButton")
        Me.explicitOffsetRadioButton.Name = "explicitOffsetRadioButton"
        Me.explicitOffsetRadioButton.TabStop = True
        Me.explicitOffsetRadioButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'intervalWidthUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.intervalWidthUnitNumericDisplayTextbox, "intervalWidthUnitNumericDisplayTextbox")
        Me.intervalWidthUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.intervalWidthUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.intervalWidthUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer2.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer2.MinimumValue = -1.7976931348623157E+308R
        Me.intervalWidthUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer2
        Me.intervalWidthUnitNumericDisplayTextbox.Name = "intervalWidthUnitNumericDisplayTextbox"
        Me.intervalWidthUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.intervalWidthUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.intervalWidthUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.intervalWidthUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.intervalWidthUnitNumericDisplayTextbox.Units = Nothing
        Me.intervalWidthUnitNumericDisplayTextbox.Value = 0.0R
        '
        'toeSpacingUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.toeSpacingUnitNumericDisplayTextbox, "toeSpacingUnitNumericDisplayTextbox")
        Me.toeSpacingUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.toeSpacingUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.toeSpacingUnitNumericDisplayTextbox.IsEditable = True
        Me.toeSpacingUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.toeSpacingUnitNumericDisplayTextbox.Name = "toeSpacingUnitNumericDisplayTextbox"
        Me.toeSpacingUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.toeSpacingUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.toeSpacingUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.toeSpacingUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.toeSpacingUnitNumericDisplayTextbox.Units = Nothing
        Me.toeSpacingUnitNumericDisplayTextbox.Value = 0.0R
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = My.Resources.drill_database_48x48
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'DrillingBehaviourGroupBox
        '
        resources.ApplyResources(Me.DrillingBehaviourGroupBox, "DrillingBehaviourGroupBox")
        Me.DrillingBehaviourGroupBox.Controls.Add(Me.chkAlignDrillRegionToReferencePoint)
        Me.DrillingBehaviourGroupBox.Controls.Add(Me.Label2)
        Me.DrillingBehaviourGroupBox.Controls.Add(Me.oddStaggerRadioButton)
        Me.DrillingBehaviourGroupBox.Controls.Add(Me.evenStaggerRadioButton)
        Me.DrillingBehaviourGroupBox.Controls.Add(Me.noStaggerRadioButton)
        Me.DrillingBehaviourGroupBox.Controls.Add(Me.parallelHolesCheckBox)
        Me.DrillingBehaviourGroupBox.Controls.Add(Me.extendToBreakthroughCheckBox)
        Me.DrillingBehaviourGroupBox.Controls.Add(Me.ignoreContactsCheckBox)
        Me.DrillingBehaviourGroupBox.Name = "DrillingBehaviourGroupBox"
        Me.DrillingBehaviourGroupBox.TabStop = False
        '
        'chkAlignDrillRegionToReferencePoint
        '
        resources.ApplyResources(Me.chkAlignDrillRegionToReferencePoint, "chkAlignDrillRegionToReferencePoint")
        Me.chkAlignDrillRegionToReferencePoint.Name = "chkAlignDrillRegionToReferencePoint"
        Me.chkAlignDrillRegionToReferencePoint.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'oddStaggerRadioButton
        '
        resources.ApplyResources(Me.oddStaggerRadioButton, "oddStaggerRadioButton")
        Me.oddStaggerRadioButton.Name = "oddStaggerRadioButton"
        Me.oddStaggerRadioButton.TabStop = True
        Me.oddStaggerRadioButton.UseVisualStyleBackColor = True
        '
        'evenStaggerRadioButton
        '
        resources.ApplyResources(Me.evenStaggerRadioButton, "evenStaggerRadioButton")
        Me.evenStaggerRadioButton.Name = "evenStaggerRadioButton"
        Me.evenStaggerRadioButton.TabStop = True
        Me.evenStaggerRadioButton.UseVisualStyleBackColor = True
        '
        'noStaggerRadioButton
        '
        resources.ApplyResources(Me.noStaggerRadioButton, "noStaggerRadioButton")
        Me.noStaggerRadioButton.Name = "noStaggerRadioButton"
        Me.noStaggerRadioButton.TabStop = True
        Me.noStaggerRadioButton.UseVisualStyleBackColor = True
        '
        'contactOffsetUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.contactOffsetUnitNumericDisplayTextbox, "contactOffsetUnitNumericDisplayTextbox")
        Me.contactOffsetUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.contactOffsetUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.contactOffsetUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer3.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer3.MinimumValue = -1.7976931348623157E+308R
        Me.contactOffsetUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer3
        Me.contactOffsetUnitNumericDisplayTextbox.Name = "contactOffsetUnitNumericDisplayTextbox"
        Me.contactOffsetUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.contactOffsetUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.contactOffsetUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.contactOffsetUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.contactOffsetUnitNumericDisplayTextbox.Units = Nothing
        Me.contactOffsetUnitNumericDisplayTextbox.Value = 0.0R
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'maxHoleLengthUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.maxHoleLengthUnitNumericDisplayTextbox, "maxHoleLengthUnitNumericDisplayTextbox")
        Me.maxHoleLengthUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.maxHoleLengthUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.maxHoleLengthUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer4.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer4.MinimumValue = -1.7976931348623157E+308R
        Me.maxHoleLengthUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer4
        Me.maxHoleLengthUnitNumericDisplayTextbox.Name = "maxHoleLengthUnitNumericDisplayTextbox"
        Me.maxHoleLengthUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.maxHoleLengthUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.maxHoleLengthUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.maxHoleLengthUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.maxHoleLengthUnitNumericDisplayTextbox.Units = Nothing
        Me.maxHoleLengthUnitNumericDisplayTextbox.Value = 0.0R
        '
        'rotationUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.rotationUnitNumericDisplayTextbox, "rotationUnitNumericDisplayTextbox")
        Me.rotationUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.rotationUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.rotationUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer5.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer5.MinimumValue = -1.7976931348623157E+308R
        Me.rotationUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer5
        Me.rotationUnitNumericDisplayTextbox.Name = "rotationUnitNumericDisplayTextbox"
        Me.rotationUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.rotationUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.rotationUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.rotationUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.rotationUnitNumericDisplayTextbox.Units = Nothing
        Me.rotationUnitNumericDisplayTextbox.Value = 0.0R
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'minHoleLengthUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.minHoleLengthUnitNumericDisplayTextbox, "minHoleLengthUnitNumericDisplayTextbox")
        Me.minHoleLengthUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.minHoleLengthUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.minHoleLengthUnitNumericDisplayTextbox.IsEditable = True
        Me.minHoleLengthUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.minHoleLengthUnitNumericDisplayTextbox.Name = "minHoleLengthUnitNumericDisplayTextbox"
        Me.minHoleLengthUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.minHoleLengthUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.minHoleLengthUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.minHoleLengthUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.minHoleLengthUnitNumericDisplayTextbox.Units = Nothing
        Me.minHoleLengthUnitNumericDisplayTextbox.Value = 0.0R
        '
        'holeDiameterSandComboControl
        '
        Me.holeDiameterSandComboControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.holeDiameterSandComboControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.holeDiameterSandComboControl.EnableResizableDropDown = False
        resources.ApplyResources(Me.holeDiameterSandComboControl, "holeDiameterSandComboControl")
        Me.holeDiameterSandComboControl.Name = "holeDiameterSandComboControl"
        Me.holeDiameterSandComboControl.PopupCloseButtonVisible = False
        Me.holeDiameterSandComboControl.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'minCollarSpacingUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.minCollarSpacingUnitNumericDisplayTextbox, "minCollarSpacingUnitNumericDisplayTextbox")
        Me.minCollarSpacingUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.minCollarSpacingUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.minCollarSpacingUnitNumericDisplayTextbox.IsEditable = True
        Me.minCollarSpacingUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.minCollarSpacingUnitNumericDisplayTextbox.Name = "minCollarSpacingUnitNumericDisplayTextbox"
        Me.minCollarSpacingUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.minCollarSpacingUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.minCollarSpacingUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.minCollarSpacingUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.minCollarSpacingUnitNumericDisplayTextbox.Units = Nothing
        Me.minCollarSpacingUnitNumericDisplayTextbox.Value = 0.0R
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'minAngleUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.minAngleUnitNumericDisplayTextbox, "minAngleUnitNumericDisplayTextbox")
        Me.minAngleUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.minAngleUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.minAngleUnitNumericDisplayTextbox.IsEditable = True
        Me.minAngleUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.minAngleUnitNumericDisplayTextbox.Name = "minAngleUnitNumericDisplayTextbox"
        Me.minAngleUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.minAngleUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.minAngleUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.minAngleUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.minAngleUnitNumericDisplayTextbox.Units = Nothing
        Me.minAngleUnitNumericDisplayTextbox.Value = 0.0R
        '
        'maxAngleUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.maxAngleUnitNumericDisplayTextbox, "maxAngleUnitNumericDisplayTextbox")
        Me.maxAngleUnitNumericDisplayTextbox.DefaultUnit = "m"
        Me.maxAngleUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.maxAngleUnitNumericDisplayTextbox.IsEditable = True
        Me.maxAngleUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.maxAngleUnitNumericDisplayTextbox.Name = "maxAngleUnitNumericDisplayTextbox"
        Me.maxAngleUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.maxAngleUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.maxAngleUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.maxAngleUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.maxAngleUnitNumericDisplayTextbox.Units = Nothing
        Me.maxAngleUnitNumericDisplayTextbox.Value = 0.0R
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'IndeterminateDrillingParametersControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.DrillingParametersGroupBox)
        resources.ApplyResources(Me, "$this")
        Me.Name = "IndeterminateDrillingParametersControl"
        Me.DrillingParametersGroupBox.ResumeLayout(False)
        Me.DrillingParametersGroupBox.PerformLayout()
        Me.IntervalCheckedGroupBox.ResumeLayout(False)
        Me.IntervalCheckedGroupBox.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.DrillingBehaviourGroupBox.ResumeLayout(False)
        Me.DrillingBehaviourGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents minCollarSpacingUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents minAngleUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents maxAngleUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents parallelHolesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents minHoleLengthUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents holeDiameterSandComboControl As CalteNor.ResizableDropDownComboBox
    Friend WithEvents holeDiameterLabel As System.Windows.Forms.Label
    Friend WithEvents ignoreContactsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents rotationUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents maxHoleLengthUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents extendToBreakthroughCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents contactOffsetUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents DrillingParametersGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents DrillingBehaviourGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents toeSpacingUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents IntervalCheckedGroupBox As CalteNor.Common.BindingComponents.CheckedGroupBox
    Friend WithEvents explicitOffsetRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents offsetLineRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents intervalOffsetUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents intervalWidthUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents oddStaggerRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents evenStaggerRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents noStaggerRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents chkAlignDrillRegionToReferencePoint As System.Windows.Forms.CheckBox
End Class
