<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IndeterminateLoadingParametersControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IndeterminateLoadingParametersControl))
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.deckedCheckBox = New System.Windows.Forms.CheckBox()
        Me.staggerDecksCheckBox = New System.Windows.Forms.CheckBox()
        Me.inertDeckLengthUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.maxChargeLengthUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.minCollarLengthUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.loadingDeltaUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.minChargeLengthUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.plugDistanceUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.explosiveSandComboControl = New CalteNor.ResizableDropDownComboBox()
        Me.chargeDiameterUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.coupledRadioButton = New System.Windows.Forms.RadioButton()
        Me.decoupledRadioButton = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'deckedCheckBox
        '
        resources.ApplyResources(Me.deckedCheckBox, "deckedCheckBox")
        Me.deckedCheckBox.Checked = True
        Me.deckedCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.deckedCheckBox.Name = "deckedCheckBox"
        Me.deckedCheckBox.UseVisualStyleBackColor = True
        '
        'staggerDecksCheckBox
        '
        resources.ApplyResources(Me.staggerDecksCheckBox, "staggerDecksCheckBox")
        Me.staggerDecksCheckBox.Name = "staggerDecksCheckBox"
        Me.staggerDecksCheckBox.UseVisualStyleBackColor = True
        '
        'inertDeckLengthUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.inertDeckLengthUnitNumericDisplayTextbox, "inertDeckLengthUnitNumericDisplayTextbox")
        Me.inertDeckLengthUnitNumericDisplayTextbox.DefaultUnit = "Meters_Meter"
        Me.inertDeckLengthUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.inertDeckLengthUnitNumericDisplayTextbox.IsEditable = True
        Me.inertDeckLengthUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.inertDeckLengthUnitNumericDisplayTextbox.Name = "inertDeckLengthUnitNumericDisplayTextbox"
        Me.inertDeckLengthUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.inertDeckLengthUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.inertDeckLengthUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.inertDeckLengthUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.inertDeckLengthUnitNumericDisplayTextbox.Units = Nothing
        Me.inertDeckLengthUnitNumericDisplayTextbox.Value = 0R
        '
        'maxChargeLengthUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.maxChargeLengthUnitNumericDisplayTextbox, "maxChargeLengthUnitNumericDisplayTextbox")
        Me.maxChargeLengthUnitNumericDisplayTextbox.DefaultUnit = "Meters_Meter"
        Me.maxChargeLengthUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.maxChargeLengthUnitNumericDisplayTextbox.IsEditable = True
        Me.maxChargeLengthUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.maxChargeLengthUnitNumericDisplayTextbox.Name = "maxChargeLengthUnitNumericDisplayTextbox"
        Me.maxChargeLengthUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.maxChargeLengthUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.maxChargeLengthUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.maxChargeLengthUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.maxChargeLengthUnitNumericDisplayTextbox.Units = Nothing
        Me.maxChargeLengthUnitNumericDisplayTextbox.Value = 0R
        '
        'minCollarLengthUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.minCollarLengthUnitNumericDisplayTextbox, "minCollarLengthUnitNumericDisplayTextbox")
        Me.minCollarLengthUnitNumericDisplayTextbox.DefaultUnit = "Meters_Meter"
        Me.minCollarLengthUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.minCollarLengthUnitNumericDisplayTextbox.IsEditable = True
        Me.minCollarLengthUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.minCollarLengthUnitNumericDisplayTextbox.Name = "minCollarLengthUnitNumericDisplayTextbox"
        Me.minCollarLengthUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.minCollarLengthUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.minCollarLengthUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.minCollarLengthUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.minCollarLengthUnitNumericDisplayTextbox.Units = Nothing
        Me.minCollarLengthUnitNumericDisplayTextbox.Value = 0R
        '
        'loadingDeltaUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.loadingDeltaUnitNumericDisplayTextbox, "loadingDeltaUnitNumericDisplayTextbox")
        Me.loadingDeltaUnitNumericDisplayTextbox.DefaultUnit = "Meters_Meter"
        Me.loadingDeltaUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.loadingDeltaUnitNumericDisplayTextbox.IsEditable = True
        Me.loadingDeltaUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.loadingDeltaUnitNumericDisplayTextbox.Name = "loadingDeltaUnitNumericDisplayTextbox"
        Me.loadingDeltaUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.loadingDeltaUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.loadingDeltaUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.loadingDeltaUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.loadingDeltaUnitNumericDisplayTextbox.Units = Nothing
        Me.loadingDeltaUnitNumericDisplayTextbox.Value = 0R
        '
        'minChargeLengthUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.minChargeLengthUnitNumericDisplayTextbox, "minChargeLengthUnitNumericDisplayTextbox")
        Me.minChargeLengthUnitNumericDisplayTextbox.DefaultUnit = "Meters_Meter"
        Me.minChargeLengthUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.minChargeLengthUnitNumericDisplayTextbox.IsEditable = True
        Me.minChargeLengthUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.minChargeLengthUnitNumericDisplayTextbox.Name = "minChargeLengthUnitNumericDisplayTextbox"
        Me.minChargeLengthUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.minChargeLengthUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.minChargeLengthUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.minChargeLengthUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.minChargeLengthUnitNumericDisplayTextbox.Units = Nothing
        Me.minChargeLengthUnitNumericDisplayTextbox.Value = 0R
        '
        'plugDistanceUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.plugDistanceUnitNumericDisplayTextbox, "plugDistanceUnitNumericDisplayTextbox")
        Me.plugDistanceUnitNumericDisplayTextbox.DefaultUnit = "Meters_Meter"
        Me.plugDistanceUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.plugDistanceUnitNumericDisplayTextbox.IsEditable = True
        Me.plugDistanceUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.plugDistanceUnitNumericDisplayTextbox.Name = "plugDistanceUnitNumericDisplayTextbox"
        Me.plugDistanceUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.plugDistanceUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.plugDistanceUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.plugDistanceUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.plugDistanceUnitNumericDisplayTextbox.Units = Nothing
        Me.plugDistanceUnitNumericDisplayTextbox.Value = 0R
        '
        'explosiveSandComboControl
        '
        resources.ApplyResources(Me.explosiveSandComboControl, "explosiveSandComboControl")
        Me.explosiveSandComboControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.explosiveSandComboControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.explosiveSandComboControl.EnableResizableDropDown = False
        Me.explosiveSandComboControl.Name = "explosiveSandComboControl"
        Me.explosiveSandComboControl.PopupCloseButtonVisible = False
        Me.explosiveSandComboControl.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'chargeDiameterUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.chargeDiameterUnitNumericDisplayTextbox, "chargeDiameterUnitNumericDisplayTextbox")
        Me.chargeDiameterUnitNumericDisplayTextbox.DefaultUnit = "Meters_Meter"
        Me.chargeDiameterUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.chargeDiameterUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer1.MaximumValue = Double.MaxValue
        DoubleMinMaxComparer1.MinimumValue = Double.MinValue
        Me.chargeDiameterUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer1
        Me.chargeDiameterUnitNumericDisplayTextbox.Name = "chargeDiameterUnitNumericDisplayTextbox"
        Me.chargeDiameterUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.chargeDiameterUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.chargeDiameterUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.chargeDiameterUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.chargeDiameterUnitNumericDisplayTextbox.Units = Nothing
        Me.chargeDiameterUnitNumericDisplayTextbox.Value = 0R
        '
        'coupledRadioButton
        '
        resources.ApplyResources(Me.coupledRadioButton, "coupledRadioButton")
        Me.coupledRadioButton.Checked = True
        Me.coupledRadioButton.Name = "coupledRadioButton"
        Me.coupledRadioButton.TabStop = True
        Me.coupledRadioButton.UseVisualStyleBackColor = True
        '
        'decoupledRadioButton
        '
        resources.ApplyResources(Me.decoupledRadioButton, "decoupledRadioButton")
        Me.decoupledRadioButton.Name = "decoupledRadioButton"
        Me.decoupledRadioButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.chargeDiameterUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.decoupledRadioButton)
        Me.GroupBox1.Controls.Add(Me.staggerDecksCheckBox)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.inertDeckLengthUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.maxChargeLengthUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.coupledRadioButton)
        Me.GroupBox1.Controls.Add(Me.deckedCheckBox)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.explosiveSandComboControl)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.minCollarLengthUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.loadingDeltaUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.minChargeLengthUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.plugDistanceUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = Global.Aegis.My.Resources.Resources.explosive_database_48x48
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'IndeterminateLoadingParametersControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "IndeterminateLoadingParametersControl"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents plugDistanceUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents minChargeLengthUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents loadingDeltaUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents minCollarLengthUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label4 As Label
    Friend WithEvents maxChargeLengthUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents inertDeckLengthUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents deckedCheckBox As CheckBox
    Friend WithEvents staggerDecksCheckBox As CheckBox
    Friend WithEvents explosiveSandComboControl As CalteNor.ResizableDropDownComboBox
    Friend WithEvents chargeDiameterUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents coupledRadioButton As RadioButton
    Friend WithEvents decoupledRadioButton As RadioButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label7 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
End Class
