<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DriftApproximationForm
    Inherits Aegis.ChildFormSuperClass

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DriftApproximationForm))
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer2 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer5 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer6 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.nameStromaTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.abortButton = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.iterationsIntegerTextBox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.Label7 = New System.Windows.Forms.Label()
        Me.resolutionUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.polylineSandComboControl = New Aegis.WireframeComboTree()
        Me.meshSandComboControl = New Aegis.WireframeComboTree()
        Me.aroundObjectRadioButton = New System.Windows.Forms.RadioButton()
        Me.entireMineRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.horizontalUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.aboveUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.belowUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.ProgressBar1 = New CalteNor.ProgressBarWithStatus()
        Me.okButton = New System.Windows.Forms.Button()
        Me.GradientPanel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.Controls.Add(Me.Label8)
        Me.GradientPanel1.Controls.Add(Me.nameStromaTextbox)
        Me.GradientPanel1.Controls.Add(Me.abortButton)
        Me.GradientPanel1.Controls.Add(Me.GroupBox3)
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.Controls.Add(Me.ProgressBar1)
        Me.GradientPanel1.Controls.Add(Me.okButton)
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientAngle = 90!
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Name = "Label8"
        '
        'nameStromaTextbox
        '
        resources.ApplyResources(Me.nameStromaTextbox, "nameStromaTextbox")
        Me.nameStromaTextbox.KeyPressEventHandler = Nothing
        Me.nameStromaTextbox.Name = "nameStromaTextbox"
        Me.nameStromaTextbox.PasteEventHandler = Nothing
        Me.nameStromaTextbox.ValidatingEventHandler = Nothing
        '
        'abortButton
        '
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abortButton.Name = "abortButton"
        Me.abortButton.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.iterationsIntegerTextBox)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.resolutionUnitNumericDisplayTextbox)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'iterationsIntegerTextBox
        '
        resources.ApplyResources(Me.iterationsIntegerTextBox, "iterationsIntegerTextBox")
        Me.iterationsIntegerTextBox.IntegerValue = 0
        Me.iterationsIntegerTextBox.KeyPressEventHandler = Nothing
        Me.iterationsIntegerTextBox.MaximumValue = 2147483647
        Me.iterationsIntegerTextBox.MinimumValue = 0
        Me.iterationsIntegerTextBox.Name = "iterationsIntegerTextBox"
        Me.iterationsIntegerTextBox.PasteEventHandler = Nothing
        Me.iterationsIntegerTextBox.ValidatingEventHandler = Nothing
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Name = "Label7"
        '
        'resolutionUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.resolutionUnitNumericDisplayTextbox, "resolutionUnitNumericDisplayTextbox")
        Me.resolutionUnitNumericDisplayTextbox.BackColor = System.Drawing.Color.Transparent
        Me.resolutionUnitNumericDisplayTextbox.DefaultUnit = My.Resources.UI_Strings.str_meters
        Me.resolutionUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.resolutionUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer1.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer1.MinimumValue = 0.01R
        Me.resolutionUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer1
        Me.resolutionUnitNumericDisplayTextbox.Name = "resolutionUnitNumericDisplayTextbox"
        Me.resolutionUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.resolutionUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.resolutionUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.resolutionUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.resolutionUnitNumericDisplayTextbox.Units = Nothing
        Me.resolutionUnitNumericDisplayTextbox.Value = 0.0R
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Name = "Label6"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.polylineSandComboControl)
        Me.GroupBox1.Controls.Add(Me.meshSandComboControl)
        Me.GroupBox1.Controls.Add(Me.aroundObjectRadioButton)
        Me.GroupBox1.Controls.Add(Me.entireMineRadioButton)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.horizontalUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.aboveUnitNumericDisplayTextbox)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.belowUnitNumericDisplayTextbox)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'polylineSandComboControl
        '
        resources.ApplyResources(Me.polylineSandComboControl, "polylineSandComboControl")
        Me.polylineSandComboControl.BackColor = System.Drawing.SystemColors.Window
        Me.polylineSandComboControl.BackgroundStyle.Class = "TextBoxBorder"
        Me.polylineSandComboControl.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.polylineSandComboControl.ButtonClear.DisplayPosition = CType(resources.GetObject("polylineSandComboControl.ButtonClear.DisplayPosition"), Integer)
        Me.polylineSandComboControl.ButtonClear.Image = CType(resources.GetObject("polylineSandComboControl.ButtonClear.Image"), System.Drawing.Image)
        Me.polylineSandComboControl.ButtonClear.Text = resources.GetString("polylineSandComboControl.ButtonClear.Text")
        Me.polylineSandComboControl.ButtonClear.Tooltip = resources.GetString("polylineSandComboControl.ButtonClear.Tooltip")
        Me.polylineSandComboControl.ButtonCustom.DisplayPosition = CType(resources.GetObject("polylineSandComboControl.ButtonCustom.DisplayPosition"), Integer)
        Me.polylineSandComboControl.ButtonCustom.Image = CType(resources.GetObject("polylineSandComboControl.ButtonCustom.Image"), System.Drawing.Image)
        Me.polylineSandComboControl.ButtonCustom.Text = resources.GetString("polylineSandComboControl.ButtonCustom.Text")
        Me.polylineSandComboControl.ButtonCustom.Tooltip = resources.GetString("polylineSandComboControl.ButtonCustom.Tooltip")
        Me.polylineSandComboControl.ButtonCustom2.DisplayPosition = CType(resources.GetObject("polylineSandComboControl.ButtonCustom2.DisplayPosition"), Integer)
        Me.polylineSandComboControl.ButtonCustom2.Image = CType(resources.GetObject("polylineSandComboControl.ButtonCustom2.Image"), System.Drawing.Image)
        Me.polylineSandComboControl.ButtonCustom2.Text = resources.GetString("polylineSandComboControl.ButtonCustom2.Text")
        Me.polylineSandComboControl.ButtonCustom2.Tooltip = resources.GetString("polylineSandComboControl.ButtonCustom2.Tooltip")
        Me.polylineSandComboControl.ButtonDropDown.DisplayPosition = CType(resources.GetObject("polylineSandComboControl.ButtonDropDown.DisplayPosition"), Integer)
        Me.polylineSandComboControl.ButtonDropDown.Image = CType(resources.GetObject("polylineSandComboControl.ButtonDropDown.Image"), System.Drawing.Image)
        Me.polylineSandComboControl.ButtonDropDown.Text = resources.GetString("polylineSandComboControl.ButtonDropDown.Text")
        Me.polylineSandComboControl.ButtonDropDown.Tooltip = resources.GetString("polylineSandComboControl.ButtonDropDown.Tooltip")
        Me.polylineSandComboControl.ButtonDropDown.Visible = True
        Me.polylineSandComboControl.IsDisplayEmptyCategory = True
        Me.polylineSandComboControl.LicenseKey = "LICENSE_KEY_PLACEHOLDER"
        Me.polylineSandComboControl.Meshes = Nothing
        Me.polylineSandComboControl.Name = "polylineSandComboControl"
        Me.polylineSandComboControl.Polylines = Nothing
        Me.polylineSandComboControl.SelectedMesh = Nothing
        Me.polylineSandComboControl.SelectedPolyline = Nothing
        Me.polylineSandComboControl.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'meshSandComboControl
        '
        resources.ApplyResources(Me.meshSandComboControl, "meshSandComboControl")
        Me.meshSandComboControl.BackColor = System.Drawing.SystemColors.Window
        Me.meshSandComboControl.BackgroundStyle.Class = "TextBoxBorder"
        Me.meshSandComboControl.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.meshSandComboControl.ButtonClear.DisplayPosition = CType(resources.GetObject("meshSandComboControl.ButtonClear.DisplayPosition"), Integer)
        Me.meshSandComboControl.ButtonClear.Image = CType(resources.GetObject("meshSandComboControl.ButtonClear.Image"), System.Drawing.Image)
        Me.meshSandComboControl.ButtonClear.Text = resources.GetString("meshSandComboControl.ButtonClear.Text")
        Me.meshSandComboControl.ButtonClear.Tooltip = resources.GetString("meshSandComboControl.ButtonClear.Tooltip")
        Me.meshSandComboControl.ButtonCustom.DisplayPosition = CType(resources.GetObject("meshSandComboControl.ButtonCustom.DisplayPosition"), Integer)
        Me.meshSandComboControl.ButtonCustom.Image = CType(resources.GetObject("meshSandComboControl.ButtonCustom.Image"), System.Drawing.Image)
        Me.meshSandComboControl.ButtonCustom.Text = resources.GetString("meshSandComboControl.ButtonCustom.Text")
        Me.meshSandComboControl.ButtonCustom.Tooltip = resources.GetString("meshSandComboControl.ButtonCustom.Tooltip")
        Me.meshSandComboControl.ButtonCustom2.DisplayPosition = CType(resources.GetObject("meshSandComboControl.ButtonCustom2.DisplayPosition"), Integer)
        Me.meshSandComboControl.ButtonCustom2.Image = CType(resources.GetObject("meshSandComboControl.ButtonCustom2.Image"), System.Drawing.Image)
        Me.meshSandComboControl.ButtonCustom2.Text = resources.GetString("meshSandComboControl.ButtonCustom2.Text")
        Me.meshSandComboControl.ButtonCustom2.Tooltip = resources.GetString("meshSandComboControl.ButtonCustom2.Tooltip")
        Me.meshSandComboControl.ButtonDropDown.DisplayPosition = CType(resources.GetObject("meshSandComboControl.ButtonDropDown.DisplayPosition"), Integer)
        Me.meshSandComboControl.ButtonDropDown.Image = CType(resources.GetObject("meshSandComboControl.ButtonDropDown.Image"), System.Drawing.Image)
        Me.meshSandComboControl.ButtonDropDown.Text = resources.GetString("meshSandComboControl.ButtonDropDown.Text")
        Me.meshSandComboControl.ButtonDropDown.Tooltip = resources.GetString("meshSandComboControl.ButtonDropDown.Tooltip")
        Me.meshSandComboControl.ButtonDropDown.Visible = True
        Me.meshSandComboControl.IsDisplayEmptyCategory = True
        Me.meshSandComboControl.LicenseKey = "LICENSE_KEY_PLACEHOLDER"
        Me.meshSandComboControl.Meshes = Nothing
        Me.meshSandComboControl.Name = "meshSandComboControl"
        Me.meshSandComboControl.Polylines = Nothing
        Me.meshSandComboControl.SelectedMesh = Nothing
        Me.meshSandComboControl.SelectedPolyline = Nothing
        Me.meshSandComboControl.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'aroundObjectRadioButton
        '
        resources.ApplyResources(Me.aroundObjectRadioButton, "aroundObjectRadioButton")
        Me.aroundObjectRadioButton.Name = "aroundObjectRadioButton"
        Me.aroundObjectRadioButton.UseVisualStyleBackColor = True
        '
        'entireMineRadioButton
        '
        resources.ApplyResources(Me.entireMineRadioButton, "entireMineRadioButton")
        Me.entireMineRadioButton.Checked = True
        Me.entireMineRadioButton.Name = "entireMineRadioButton"
        Me.entireMineRadioButton.TabStop = True
        Me.entireMineRadioButton.UseVisualStyleBackColor = True
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'horizontalUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.horizontalUnitNumericDisplayTextbox, "horizontalUnitNumericDisplayTextbox")
        Me.horizontalUnitNumericDisplayTextbox.BackColor = System.Drawing.Color.Transparent
        Me.horizontalUnitNumericDisplayTextbox.DefaultUnit = My.Resources.UI_Strings.str_meters
        Me.horizontalUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.horizontalUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer2.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer2.MinimumValue = -1.7976931348623157E+308R
        Me.horizontalUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer2
        Me.horizontalUnitNumericDisplayTextbox.Name = "horizontalUnitNumericDisplayTextbox"
        Me.horizontalUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.horizontalUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.horizontalUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.horizontalUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.horizontalUnitNumericDisplayTextbox.Units = Nothing
        Me.horizontalUnitNumericDisplayTextbox.Value = 0.0R
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Name = "Label3"
        '
        'aboveUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.aboveUnitNumericDisplayTextbox, "aboveUnitNumericDisplayTextbox")
        Me.aboveUnitNumericDisplayTextbox.BackColor = System.Drawing.Color.Transparent
        Me.aboveUnitNumericDisplayTextbox.DefaultUnit = My.Resources.UI_Strings.str_meters
        Me.aboveUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.aboveUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer5.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer5.MinimumValue = -1.7976931348623157E+308R
        Me.aboveUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer5
        Me.aboveUnitNumericDisplayTextbox.Name = "aboveUnitNumericDisplayTextbox"
        Me.aboveUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.aboveUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.aboveUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.aboveUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.aboveUnitNumericDisplayTextbox.Units = Nothing
        Me.aboveUnitNumericDisplayTextbox.Value = 0.0R
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Name = "Label2"
        '
        'belowUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.belowUnitNumericDisplayTextbox, "belowUnitNumericDisplayTextbox")
        Me.belowUnitNumericDisplayTextbox.BackColor = System.Drawing.Color.Transparent
        Me.belowUnitNumericDisplayTextbox.DefaultUnit = My.Resources.UI_Strings.str_meters
        Me.belowUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.belowUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer6.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer6.MinimumValue = -1.7976931348623157E+308R
        Me.belowUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer6
        Me.belowUnitNumericDisplayTextbox.Name = "belowUnitNumericDisplayTextbox"
        Me.belowUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.belowUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.belowUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.belowUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.belowUnitNumericDisplayTextbox.Units = Nothing
        Me.belowUnitNumericDisplayTextbox.Value = 0.0R
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.ForeColor = System.Drawing.Color.Black
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.StatusText = Nothing
        '
        'okButton
        '
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.Name = "okButton"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'DriftApproximationForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GradientPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DriftApproximationForm"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents horizontalUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents aboveUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents belowUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents ProgressBar1 As CalteNor.ProgressBarWithStatus
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents resolutionUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents abortButton As System.Windows.Forms.Button
    Friend WithEvents iterationsIntegerTextBox As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents nameStromaTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents aroundObjectRadioButton As RadioButton
    Friend WithEvents entireMineRadioButton As RadioButton
    Friend WithEvents meshSandComboControl As WireframeComboTree
    Friend WithEvents polylineSandComboControl As WireframeComboTree
End Class
