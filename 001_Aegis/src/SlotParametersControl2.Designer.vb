<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SlotParametersControl2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SlotParametersControl2))
        Dim Configure As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.ignoreContactsCheckBox = New System.Windows.Forms.CheckBox()
        Me.maxLengthCheckBox = New System.Windows.Forms.CheckBox()
        Me.addIntertDecksCheckBox = New System.Windows.Forms.CheckBox()
        Me.extendToBreakthroughCheckBox = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.OreContactOffsetUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.plugDistanceUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.maxLengthUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.inertDeckLengthUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.explosiveSandComboControl = New CalteNor.ResizableDropDownComboBox()
        Me.maxChargeLengthUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.minCollarLengthUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.minChargeLengthUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ignoreContactsCheckBox
        '
        resources.ApplyResources(Me.ignoreContactsCheckBox, "ignoreContactsCheckBox")
        Me.ignoreContactsCheckBox.Name = "ignoreContactsCheckBox"
        Me.ignoreContactsCheckBox.UseVisualStyleBackColor = True
        '
        'maxLengthCheckBox
        '
        resources.ApplyResources(Me.maxLengthCheckBox, "maxLengthCheckBox")
        Me.maxLengthCheckBox.Checked = True
        Me.maxLengthCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.maxLengthCheckBox.Name = "maxLengthCheckBox"
        Me.maxLengthCheckBox.UseVisualStyleBackColor = True
        '
        'addIntertDecksCheckBox
        '
        resources.ApplyResources(Me.addIntertDecksCheckBox, "addIntertDecksCheckBox")
        Me.addIntertDecksCheckBox.Checked = True
        Me.addIntertDecksCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.addIntertDecksCheckBox.Name = "addIntertDecksCheckBox"
        Me.addIntertDecksCheckBox.UseVisualStyleBackColor = True
        '
        'extendToBreakthroughCheckBox
        '
        resources.ApplyResources(Me.extendToBreakthroughCheckBox, "extendToBreakthroughCheckBox")
        Me.extendToBreakthroughCheckBox.Name = "extendToBreakthroughCheckBox"
        Me.extendToBreakthroughCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.OreContactOffsetUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.plugDistanceUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        Me.GroupBox1.Controls.Add(Me.extendToBreakthroughCheckBox)
        Me.GroupBox1.Controls.Add(Me.maxLengthUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.maxLengthCheckBox)
        Me.GroupBox1.Controls.Add(Me.addIntertDecksCheckBox)
        Me.GroupBox1.Controls.Add(Me.ignoreContactsCheckBox)
        Me.GroupBox1.Controls.Add(Me.inertDeckLengthUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.explosiveSandComboControl)
        Me.GroupBox1.Controls.Add(Me.maxChargeLengthUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.minCollarLengthUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.minChargeLengthUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'OreContactOffsetUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.OreContactOffsetUnitNumericDisplayTextbox, "OreContactOffsetUnitNumericDisplayTextbox")
        Me.OreContactOffsetUnitNumericDisplayTextbox.DefaultUnit = "Meter"
        Me.OreContactOffsetUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.OreContactOffsetUnitNumericDisplayTextbox.IsEditable = True
        Me.OreContactOffsetUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.OreContactOffsetUnitNumericDisplayTextbox.Name = "OreContactOffsetUnitNumericDisplayTextbox"
        Me.OreContactOffsetUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.OreContactOffsetUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.OreContactOffsetUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.OreContactOffsetUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.OreContactOffsetUnitNumericDisplayTextbox.Units = Nothing
        Me.OreContactOffsetUnitNumericDisplayTextbox.Value = 0.0R
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'plugDistanceUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.plugDistanceUnitNumericDisplayTextbox, "plugDistanceUnitNumericDisplayTextbox")
        Me.plugDistanceUnitNumericDisplayTextbox.DefaultUnit = "Meter"
        Me.plugDistanceUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.plugDistanceUnitNumericDisplayTextbox.IsEditable = True
        Configure.MaximumValue = 1.7976931348623157E+308R
        Configure.MinimumValue = -1.7976931348623157E+308R
        Me.plugDistanceUnitNumericDisplayTextbox.MinMaxCompare = Configure
        Me.plugDistanceUnitNumericDisplayTextbox.Name = "plugDistanceUnitNumericDisplayTextbox"
        Me.plugDistanceUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.plugDistanceUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.plugDistanceUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.plugDistanceUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.plugDistanceUnitNumericDisplayTextbox.Units = Nothing
        Me.plugDistanceUnitNumericDisplayTextbox.Value = 0.0R
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = Global.Aegis.My.Resources.Resources.slot_pattern_48x48
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'maxLengthUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.maxLengthUnitNumericDisplayTextbox, "maxLengthUnitNumericDisplayTextbox")
        Me.maxLengthUnitNumericDisplayTextbox.DefaultUnit = "Meter"
        Me.maxLengthUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.maxLengthUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer1.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer1.MinimumValue = -1.7976931348623157E+308R
        Me.maxLengthUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer1
        Me.maxLengthUnitNumericDisplayTextbox.Name = "maxLengthUnitNumericDisplayTextbox"
        Me.maxLengthUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.maxLengthUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.maxLengthUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.maxLengthUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.maxLengthUnitNumericDisplayTextbox.Units = Nothing
        Me.maxLengthUnitNumericDisplayTextbox.Value = 0.0R
        '
        'inertDeckLengthUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.inertDeckLengthUnitNumericDisplayTextbox, "inertDeckLengthUnitNumericDisplayTextbox")
        Me.inertDeckLengthUnitNumericDisplayTextbox.DefaultUnit = "Meter"
        Me.inertDeckLengthUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.inertDeckLengthUnitNumericDisplayTextbox.IsEditable = True
        Me.inertDeckLengthUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.inertDeckLengthUnitNumericDisplayTextbox.Name = "inertDeckLengthUnitNumericDisplayTextbox"
        Me.inertDeckLengthUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.inertDeckLengthUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.inertDeckLengthUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.inertDeckLengthUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.inertDeckLengthUnitNumericDisplayTextbox.Units = Nothing
        Me.inertDeckLengthUnitNumericDisplayTextbox.Value = 0.0R
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'explosiveSandComboControl
        '
        Me.explosiveSandComboControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.explosiveSandComboControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.explosiveSandComboControl.EnableResizableDropDown = False
        resources.ApplyResources(Me.explosiveSandComboControl, "explosiveSandComboControl")
        Me.explosiveSandComboControl.Name = "explosiveSandComboControl"
        Me.explosiveSandComboControl.PopupCloseButtonVisible = False
        Me.explosiveSandComboControl.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'maxChargeLengthUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.maxChargeLengthUnitNumericDisplayTextbox, "maxChargeLengthUnitNumericDisplayTextbox")
        Me.maxChargeLengthUnitNumericDisplayTextbox.DefaultUnit = "Meter"
        Me.maxChargeLengthUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.maxChargeLengthUnitNumericDisplayTextbox.IsEditable = True
        Me.maxChargeLengthUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.maxChargeLengthUnitNumericDisplayTextbox.Name = "maxChargeLengthUnitNumericDisplayTextbox"
        Me.maxChargeLengthUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.maxChargeLengthUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.maxChargeLengthUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.maxChargeLengthUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.maxChargeLengthUnitNumericDisplayTextbox.Units = Nothing
        Me.maxChargeLengthUnitNumericDisplayTextbox.Value = 0.0R
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'minCollarLengthUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.minCollarLengthUnitNumericDisplayTextbox, "minCollarLengthUnitNumericDisplayTextbox")
        Me.minCollarLengthUnitNumericDisplayTextbox.DefaultUnit = "Meter"
        Me.minCollarLengthUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.minCollarLengthUnitNumericDisplayTextbox.IsEditable = True
        Me.minCollarLengthUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.minCollarLengthUnitNumericDisplayTextbox.Name = "minCollarLengthUnitNumericDisplayTextbox"
        Me.minCollarLengthUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.minCollarLengthUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.minCollarLengthUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.minCollarLengthUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.minCollarLengthUnitNumericDisplayTextbox.Units = Nothing
        Me.minCollarLengthUnitNumericDisplayTextbox.Value = 0.0R
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'minChargeLengthUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.minChargeLengthUnitNumericDisplayTextbox, "minChargeLengthUnitNumericDisplayTextbox")
        Me.minChargeLengthUnitNumericDisplayTextbox.DefaultUnit = "Meter"
        Me.minChargeLengthUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.minChargeLengthUnitNumericDisplayTextbox.IsEditable = True
        Me.minChargeLengthUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.minChargeLengthUnitNumericDisplayTextbox.Name = "minChargeLengthUnitNumericDisplayTextbox"
        Me.minChargeLengthUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.minChargeLengthUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.minChargeLengthUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.minChargeLengthUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.minChargeLengthUnitNumericDisplayTextbox.Units = Nothing
        Me.minChargeLengthUnitNumericDisplayTextbox.Value = 0.0R
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'SlotParametersControl2
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me, "$this")
        Me.Name = "SlotParametersControl2"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents minChargeLengthUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents minCollarLengthUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents maxChargeLengthUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents inertDeckLengthUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents explosiveSandComboControl As CalteNor.ResizableDropDownComboBox
    Friend WithEvents ignoreContactsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents maxLengthCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents addIntertDecksCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents maxLengthUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents extendToBreakthroughCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents plugDistanceUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents OreContactOffsetUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
