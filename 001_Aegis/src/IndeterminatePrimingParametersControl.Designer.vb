<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class IndeterminatePrimingParametersControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(IndeterminatePrimingParametersControl))
        Me.toeRadioButton = New System.Windows.Forms.RadioButton()
        Me.collarRadioButton = New System.Windows.Forms.RadioButton()
        Me.centerRadioButton = New System.Windows.Forms.RadioButton()
        Me.evenRadioButton = New System.Windows.Forms.RadioButton()
        Me.primerSandComboControl = New CalteNor.ResizableDropDownComboBox()
        Me.detonatorSandComboControl = New CalteNor.ResizableDropDownComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.FractionalSpacingTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.FractionalSpacingRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.DistanceToEndOfChargeLabel = New System.Windows.Forms.Label()
        Me.breakthroughDistanceUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.distanceToEndOfChargeUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.maxPrimerSpacingUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.OffsetFromBreakthroughLabel = New System.Windows.Forms.Label()
        Me.PrimerSpacingLabel = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toeRadioButton
        '
        resources.ApplyResources(Me.toeRadioButton, "toeRadioButton")
        Me.toeRadioButton.Checked = True
        Me.toeRadioButton.Name = "toeRadioButton"
        Me.toeRadioButton.TabStop = True
        Me.toeRadioButton.UseVisualStyleBackColor = True
        '
        'collarRadioButton
        '
        resources.ApplyResources(Me.collarRadioButton, "collarRadioButton")
        Me.collarRadioButton.Name = "collarRadioButton"
        Me.collarRadioButton.UseVisualStyleBackColor = True
        '
        'centerRadioButton
        '
        resources.ApplyResources(Me.centerRadioButton, "centerRadioButton")
        Me.centerRadioButton.Name = "centerRadioButton"
        Me.centerRadioButton.UseVisualStyleBackColor = True
        '
        'evenRadioButton
        '
        resources.ApplyResources(Me.evenRadioButton, "evenRadioButton")
        Me.evenRadioButton.Name = "evenRadioButton"
        Me.evenRadioButton.UseVisualStyleBackColor = True
        '
        'primerSandComboControl
        '
        resources.ApplyResources(Me.primerSandComboControl, "primerSandComboControl")
        Me.primerSandComboControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.primerSandComboControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.primerSandComboControl.EnableResizableDropDown = False

        Me.primerSandComboControl.Name = "primerSandComboControl"
        Me.primerSandComboControl.PopupCloseButtonVisible = False
        Me.primerSandComboControl.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'detonatorSandComboControl
        '
        resources.ApplyResources(Me.detonatorSandComboControl, "detonatorSandComboControl")
        Me.detonatorSandComboControl.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.detonatorSandComboControl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.detonatorSandComboControl.EnableResizableDropDown = False

        Me.detonatorSandComboControl.Name = "detonatorSandComboControl"
        Me.detonatorSandComboControl.PopupCloseButtonVisible = False
        Me.detonatorSandComboControl.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.FractionalSpacingTextbox)
        Me.GroupBox1.Controls.Add(Me.FractionalSpacingRadioButton)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.primerSandComboControl)
        Me.GroupBox1.Controls.Add(Me.detonatorSandComboControl)
        Me.GroupBox1.Controls.Add(Me.collarRadioButton)
        Me.GroupBox1.Controls.Add(Me.centerRadioButton)
        Me.GroupBox1.Controls.Add(Me.evenRadioButton)
        Me.GroupBox1.Controls.Add(Me.PictureBox2)
        Me.GroupBox1.Controls.Add(Me.toeRadioButton)
        Me.GroupBox1.Controls.Add(Me.DistanceToEndOfChargeLabel)
        Me.GroupBox1.Controls.Add(Me.breakthroughDistanceUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.distanceToEndOfChargeUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.maxPrimerSpacingUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.OffsetFromBreakthroughLabel)
        Me.GroupBox1.Controls.Add(Me.PrimerSpacingLabel)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'FractionalSpacingTextbox
        '
        resources.ApplyResources(Me.FractionalSpacingTextbox, "FractionalSpacingTextbox")
        Me.FractionalSpacingTextbox.KeyPressEventHandler = Nothing
        Me.FractionalSpacingTextbox.Name = "FractionalSpacingTextbox"
        Me.FractionalSpacingTextbox.PasteEventHandler = Nothing
        Me.FractionalSpacingTextbox.ValidatingEventHandler = Nothing
        '
        'FractionalSpacingRadioButton
        '
        resources.ApplyResources(Me.FractionalSpacingRadioButton, "FractionalSpacingRadioButton")
        Me.FractionalSpacingRadioButton.Name = "FractionalSpacingRadioButton"
        Me.FractionalSpacingRadioButton.UseVisualStyleBackColor = True
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.PictureBox2.Image = Global.Aegis.My.Resources.Resources.detonator_database_48x48
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.TabStop = False
        '
        'DistanceToEndOfChargeLabel
        '
        resources.ApplyResources(Me.DistanceToEndOfChargeLabel, "DistanceToEndOfChargeLabel")
        Me.DistanceToEndOfChargeLabel.Name = "DistanceToEndOfChargeLabel"
        '
        'breakthroughDistanceUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.breakthroughDistanceUnitNumericDisplayTextbox, "breakthroughDistanceUnitNumericDisplayTextbox")
        Me.breakthroughDistanceUnitNumericDisplayTextbox.DefaultUnit = "ft"
        Me.breakthroughDistanceUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.breakthroughDistanceUnitNumericDisplayTextbox.IsEditable = True
        Me.breakthroughDistanceUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.breakthroughDistanceUnitNumericDisplayTextbox.Name = "breakthroughDistanceUnitNumericDisplayTextbox"
        Me.breakthroughDistanceUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.breakthroughDistanceUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.breakthroughDistanceUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.breakthroughDistanceUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.breakthroughDistanceUnitNumericDisplayTextbox.Units = Nothing
        Me.breakthroughDistanceUnitNumericDisplayTextbox.Value = 0.0R
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = Global.Aegis.My.Resources.Resources.primers_48x48
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'distanceToEndOfChargeUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.distanceToEndOfChargeUnitNumericDisplayTextbox, "distanceToEndOfChargeUnitNumericDisplayTextbox")
        Me.distanceToEndOfChargeUnitNumericDisplayTextbox.DefaultUnit = "ft"
        Me.distanceToEndOfChargeUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.distanceToEndOfChargeUnitNumericDisplayTextbox.IsEditable = True
        Me.distanceToEndOfChargeUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.distanceToEndOfChargeUnitNumericDisplayTextbox.Name = "distanceToEndOfChargeUnitNumericDisplayTextbox"
        Me.distanceToEndOfChargeUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.distanceToEndOfChargeUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.distanceToEndOfChargeUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.distanceToEndOfChargeUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.distanceToEndOfChargeUnitNumericDisplayTextbox.Units = Nothing
        Me.distanceToEndOfChargeUnitNumericDisplayTextbox.Value = 0.0R
        '
        'maxPrimerSpacingUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.maxPrimerSpacingUnitNumericDisplayTextbox, "maxPrimerSpacingUnitNumericDisplayTextbox")
        Me.maxPrimerSpacingUnitNumericDisplayTextbox.DefaultUnit = "ft"
        Me.maxPrimerSpacingUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.maxPrimerSpacingUnitNumericDisplayTextbox.IsEditable = True
        Me.maxPrimerSpacingUnitNumericDisplayTextbox.MinMaxCompare = Nothing
        Me.maxPrimerSpacingUnitNumericDisplayTextbox.Name = "maxPrimerSpacingUnitNumericDisplayTextbox"
        Me.maxPrimerSpacingUnitNumericDisplayTextbox.NumericTextBoxWidth = 49
        Me.maxPrimerSpacingUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.maxPrimerSpacingUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.maxPrimerSpacingUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.maxPrimerSpacingUnitNumericDisplayTextbox.Units = Nothing
        Me.maxPrimerSpacingUnitNumericDisplayTextbox.Value = 0.0R
        '
        'OffsetFromBreakthroughLabel
        '
        resources.ApplyResources(Me.OffsetFromBreakthroughLabel, "OffsetFromBreakthroughLabel")
        Me.OffsetFromBreakthroughLabel.Name = "OffsetFromBreakthroughLabel"
        '
        'PrimerSpacingLabel
        '
        resources.ApplyResources(Me.PrimerSpacingLabel, "PrimerSpacingLabel")
        Me.PrimerSpacingLabel.Name = "PrimerSpacingLabel"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'IndeterminatePrimingParametersControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "IndeterminatePrimingParametersControl"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents maxPrimerSpacingUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents distanceToEndOfChargeUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents toeRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents collarRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents centerRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents evenRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents primerSandComboControl As CalteNor.ResizableDropDownComboBox
    Friend WithEvents detonatorSandComboControl As CalteNor.ResizableDropDownComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents DistanceToEndOfChargeLabel As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents OffsetFromBreakthroughLabel As System.Windows.Forms.Label
    Friend WithEvents PrimerSpacingLabel As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents FractionalSpacingRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents FractionalSpacingTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents breakthroughDistanceUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
End Class
