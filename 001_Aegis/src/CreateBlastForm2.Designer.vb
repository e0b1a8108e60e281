<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CreateBlastForm2
    Inherits Aegis.ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CreateBlastForm2))
        Dim SequencingParameters1 As UUBase.RingGeneration.SequencingParameters = New UUBase.RingGeneration.SequencingParameters()
        Dim TimingParameters1 As UUBase.RingGeneration.TimingParameters = New UUBase.RingGeneration.TimingParameters()
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer2 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer3 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer4 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer5 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.okButton = New System.Windows.Forms.Button()
        Me.abortButton = New System.Windows.Forms.Button()
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GradientPanel2 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.userDefinedNumberOfChargesCheckBox = New System.Windows.Forms.RadioButton()
        Me.userDefinedNumberOfChargesField = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
        Me.twoDecksAtOnceRadioButton = New System.Windows.Forms.RadioButton()
        Me.singleDekRadioButton = New System.Windows.Forms.RadioButton()
        Me.BlastSequenceControl1 = New Aegis.BlastSequenceControl()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.collarToToeRadioButton = New System.Windows.Forms.RadioButton()
        Me.toeToCollarButton = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.longestBreakthroughRadioButton = New System.Windows.Forms.RadioButton()
        Me.middleHoleWeightRadioButton = New System.Windows.Forms.RadioButton()
        Me.middleHoleNumericallyRadioButton = New System.Windows.Forms.RadioButton()
        Me.longestHoleRadioButton = New System.Windows.Forms.RadioButton()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GradientPanel3 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.BlastTimingControl1 = New Aegis.BlastTimingControl()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.startAtEndRadioButton = New System.Windows.Forms.RadioButton()
        Me.startAtBeginningRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.delayBetweenPrimersField = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.delayBetweenDecksField = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.delayBetweenHolesField = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.startingDelayField = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.delayBetweenRowsField = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.calculatePrimerDelayCheckbox = New System.Windows.Forms.CheckBox()
        Me.automaticTimingCheckbox = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.idStromaTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.GradientPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GradientPanel2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.BlastSequenceControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GradientPanel3.SuspendLayout()
        CType(Me.BlastTimingControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'okButton
        '
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.Name = "okButton"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'abortButton
        '
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abortButton.Name = "abortButton"
        Me.abortButton.UseVisualStyleBackColor = True
        '
        'GradientPanel1
        '
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.Controls.Add(Me.TabControl1)
        Me.GradientPanel1.Controls.Add(Me.Label1)
        Me.GradientPanel1.Controls.Add(Me.idStromaTextbox)
        Me.GradientPanel1.Controls.Add(Me.abortButton)
        Me.GradientPanel1.Controls.Add(Me.okButton)
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientAngle = 90.0!
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage3
        '
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Controls.Add(Me.GradientPanel2)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GradientPanel2
        '
        resources.ApplyResources(Me.GradientPanel2, "GradientPanel2")
        Me.GradientPanel2.Controls.Add(Me.GroupBox3)
        Me.GradientPanel2.Controls.Add(Me.BlastSequenceControl1)
        Me.GradientPanel2.Controls.Add(Me.GroupBox4)
        Me.GradientPanel2.Controls.Add(Me.GroupBox2)
        Me.GradientPanel2.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel2.GradientAngle = 90.0!
        Me.GradientPanel2.Name = "GradientPanel2"
        Me.GradientPanel2.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.userDefinedNumberOfChargesCheckBox)
        Me.GroupBox3.Controls.Add(Me.userDefinedNumberOfChargesField)
        Me.GroupBox3.Controls.Add(Me.twoDecksAtOnceRadioButton)
        Me.GroupBox3.Controls.Add(Me.singleDekRadioButton)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'userDefinedNumberOfChargesCheckBox
        '
        resources.ApplyResources(Me.userDefinedNumberOfChargesCheckBox, "userDefinedNumberOfChargesCheckBox")
        Me.userDefinedNumberOfChargesCheckBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.userDefinedNumberOfChargesCheckBox.Name = "userDefinedNumberOfChargesCheckBox"
        Me.userDefinedNumberOfChargesCheckBox.TabStop = True
        Me.userDefinedNumberOfChargesCheckBox.UseVisualStyleBackColor = True
        '
        'userDefinedNumberOfChargesField
        '
        resources.ApplyResources(Me.userDefinedNumberOfChargesField, "userDefinedNumberOfChargesField")
        Me.userDefinedNumberOfChargesField.IntegerValue = 0
        Me.userDefinedNumberOfChargesField.KeyPressEventHandler = Nothing
        Me.userDefinedNumberOfChargesField.MaximumValue = 2147483647
        Me.userDefinedNumberOfChargesField.MinimumValue = -2147483648
        Me.userDefinedNumberOfChargesField.Name = "userDefinedNumberOfChargesField"
        Me.userDefinedNumberOfChargesField.PasteEventHandler = Nothing
        Me.userDefinedNumberOfChargesField.ReadOnly = True
        Me.userDefinedNumberOfChargesField.ValidatingEventHandler = Nothing
        '
        'twoDecksAtOnceRadioButton
        '
        resources.ApplyResources(Me.twoDecksAtOnceRadioButton, "twoDecksAtOnceRadioButton")
        Me.twoDecksAtOnceRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.twoDecksAtOnceRadioButton.Name = "twoDecksAtOnceRadioButton"
        Me.twoDecksAtOnceRadioButton.TabStop = True
        Me.twoDecksAtOnceRadioButton.UseVisualStyleBackColor = True
        '
        'singleDekRadioButton
        '
        resources.ApplyResources(Me.singleDekRadioButton, "singleDekRadioButton")
        Me.singleDekRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.singleDekRadioButton.Name = "singleDekRadioButton"
        Me.singleDekRadioButton.TabStop = True
        Me.singleDekRadioButton.UseVisualStyleBackColor = True
        '
        'BlastSequenceControl1
        '
        resources.ApplyResources(Me.BlastSequenceControl1, "BlastSequenceControl1")
        Me.BlastSequenceControl1.AllowUserToResizeColumns = False
        Me.BlastSequenceControl1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BlastSequenceControl1.CADMeshes = Nothing
        Me.BlastSequenceControl1.DisplayBaseUnits = False
        Me.BlastSequenceControl1.DragDropEnabled = False
        Me.BlastSequenceControl1.ExpandButtonType = DevComponents.AdvTree.eExpandButtonType.Triangle
        Me.BlastSequenceControl1.FullRowSelect = False
        Me.BlastSequenceControl1.HotTracking = True
        Me.BlastSequenceControl1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.BlastSequenceControl1.Name = "BlastSequenceControl1"
        Me.BlastSequenceControl1.PathSeparator = ";"
        Me.BlastSequenceControl1.Scenario = Nothing
        Me.BlastSequenceControl1.SelectedRingSet = Nothing
        Me.BlastSequenceControl1.SelectionPerCell = True
        Me.BlastSequenceControl1.SequencingAndTimingModule = Nothing
        SequencingParameters1.DeckOrder = 0
        SequencingParameters1.FirstHole = 0
        SequencingParameters1.MaximumWeightPerDelay = 0.0R
        SequencingParameters1.NumberOfHolesAtOnce = 0
        SequencingParameters1.NumberOfUserDefinedCharges = 3
        SequencingParameters1.RingOrder = 0
        SequencingParameters1.UsePreselectedRing = False
        Me.BlastSequenceControl1.SequencingParameters = SequencingParameters1
        TimingParameters1.CalculateChargeDelay = False
        TimingParameters1.CalculateHoleDelay = False
        TimingParameters1.CalculatePrimerDelay = False
        TimingParameters1.InsuranceDelayTime = 0.0R
        TimingParameters1.InterdeckDelay = 0.005R
        TimingParameters1.InterholeDelay = 0.015R
        TimingParameters1.InterrowDelay = 0.045R
        TimingParameters1.StartDelay = 0.0R
        TimingParameters1.TimeAtBeginningOfPreviousRing = False
        Me.BlastSequenceControl1.TimingParameters = TimingParameters1
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.collarToToeRadioButton)
        Me.GroupBox4.Controls.Add(Me.toeToCollarButton)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'collarToToeRadioButton
        '
        resources.ApplyResources(Me.collarToToeRadioButton, "collarToToeRadioButton")
        Me.collarToToeRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.collarToToeRadioButton.Name = "collarToToeRadioButton"
        Me.collarToToeRadioButton.TabStop = True
        Me.collarToToeRadioButton.UseVisualStyleBackColor = True
        '
        'toeToCollarButton
        '
        resources.ApplyResources(Me.toeToCollarButton, "toeToCollarButton")
        Me.toeToCollarButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.toeToCollarButton.Name = "toeToCollarButton"
        Me.toeToCollarButton.TabStop = True
        Me.toeToCollarButton.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.longestBreakthroughRadioButton)
        Me.GroupBox2.Controls.Add(Me.middleHoleWeightRadioButton)
        Me.GroupBox2.Controls.Add(Me.middleHoleNumericallyRadioButton)
        Me.GroupBox2.Controls.Add(Me.longestHoleRadioButton)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'longestBreakthroughRadioButton
        '
        resources.ApplyResources(Me.longestBreakthroughRadioButton, "longestBreakthroughRadioButton")
        Me.longestBreakthroughRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.longestBreakthroughRadioButton.Name = "longestBreakthroughRadioButton"
        Me.longestBreakthroughRadioButton.TabStop = True
        Me.longestBreakthroughRadioButton.UseVisualStyleBackColor = True
        '
        'middleHoleWeightRadioButton
        '
        resources.ApplyResources(Me.middleHoleWeightRadioButton, "middleHoleWeightRadioButton")
        Me.middleHoleWeightRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.middleHoleWeightRadioButton.Name = "middleHoleWeightRadioButton"
        Me.middleHoleWeightRadioButton.TabStop = True
        Me.middleHoleWeightRadioButton.UseVisualStyleBackColor = True
        '
        'middleHoleNumericallyRadioButton
        '
        resources.ApplyResources(Me.middleHoleNumericallyRadioButton, "middleHoleNumericallyRadioButton")
        Me.middleHoleNumericallyRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.middleHoleNumericallyRadioButton.Name = "middleHoleNumericallyRadioButton"
        Me.middleHoleNumericallyRadioButton.TabStop = True
        Me.middleHoleNumericallyRadioButton.UseVisualStyleBackColor = True
        '
        'longestHoleRadioButton
        '
        resources.ApplyResources(Me.longestHoleRadioButton, "longestHoleRadioButton")
        Me.longestHoleRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.longestHoleRadioButton.Name = "longestHoleRadioButton"
        Me.longestHoleRadioButton.TabStop = True
        Me.longestHoleRadioButton.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Controls.Add(Me.GradientPanel3)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GradientPanel3
        '
        resources.ApplyResources(Me.GradientPanel3, "GradientPanel3")
        Me.GradientPanel3.Controls.Add(Me.BlastTimingControl1)
        Me.GradientPanel3.Controls.Add(Me.GroupBox5)
        Me.GradientPanel3.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel3.GradientAngle = 90.0!
        Me.GradientPanel3.Name = "GradientPanel3"
        Me.GradientPanel3.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'BlastTimingControl1
        '
        resources.ApplyResources(Me.BlastTimingControl1, "BlastTimingControl1")
        Me.BlastTimingControl1.AllowUserToResizeColumns = False
        Me.BlastTimingControl1.AlternateRowColor = System.Drawing.Color.FromArgb(CType(CType(243, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.BlastTimingControl1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BlastTimingControl1.Blast = Nothing
        Me.BlastTimingControl1.BlastId = 0
        Me.BlastTimingControl1.CADMeshes = Nothing
        Me.BlastTimingControl1.DisplayBaseUnits = False
        Me.BlastTimingControl1.DragDropEnabled = False
        Me.BlastTimingControl1.ExpandButtonType = DevComponents.AdvTree.eExpandButtonType.Triangle
        Me.BlastTimingControl1.HotTracking = True
        Me.BlastTimingControl1.HScrollBarVisible = False
        Me.BlastTimingControl1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.BlastTimingControl1.Name = "BlastTimingControl1"
        Me.BlastTimingControl1.PathSeparator = ";"
        Me.BlastTimingControl1.Scenario = Nothing
        Me.BlastTimingControl1.SelectedRingSet = Nothing
        Me.BlastTimingControl1.SelectionBoxStyle = DevComponents.AdvTree.eSelectionStyle.FullRowSelect
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox5.Controls.Add(Me.startAtEndRadioButton)
        Me.GroupBox5.Controls.Add(Me.startAtBeginningRadioButton)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Controls.Add(Me.delayBetweenPrimersField)
        Me.GroupBox5.Controls.Add(Me.delayBetweenDecksField)
        Me.GroupBox5.Controls.Add(Me.delayBetweenHolesField)
        Me.GroupBox5.Controls.Add(Me.startingDelayField)
        Me.GroupBox5.Controls.Add(Me.delayBetweenRowsField)
        Me.GroupBox5.Controls.Add(Me.calculatePrimerDelayCheckbox)
        Me.GroupBox5.Controls.Add(Me.automaticTimingCheckbox)
        Me.GroupBox5.Controls.Add(Me.Label2)
        Me.GroupBox5.Controls.Add(Me.Label8)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'startAtEndRadioButton
        '
        resources.ApplyResources(Me.startAtEndRadioButton, "startAtEndRadioButton")
        Me.startAtEndRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.startAtEndRadioButton.Name = "startAtEndRadioButton"
        Me.startAtEndRadioButton.TabStop = True
        Me.startAtEndRadioButton.UseVisualStyleBackColor = True
        '
        'startAtBeginningRadioButton
        '
        resources.ApplyResources(Me.startAtBeginningRadioButton, "startAtBeginningRadioButton")
        Me.startAtBeginningRadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.startAtBeginningRadioButton.Name = "startAtBeginningRadioButton"
        Me.startAtBeginningRadioButton.TabStop = True
        Me.startAtBeginningRadioButton.UseVisualStyleBackColor = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Name = "Label7"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Name = "Label9"
        '
        'delayBetweenPrimersField
        '
        resources.ApplyResources(Me.delayBetweenPrimersField, "delayBetweenPrimersField")
        Me.delayBetweenPrimersField.DefaultUnit = CType(resources.GetObject("delayBetweenPrimersField.DefaultUnit"), String)
        Me.delayBetweenPrimersField.DisplayBaseUnits = True
        Me.delayBetweenPrimersField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.delayBetweenPrimersField.IsEditable = True
        DoubleMinMaxComparer1.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer1.MinimumValue = 0.0R
        Me.delayBetweenPrimersField.MinMaxCompare = DoubleMinMaxComparer1
        Me.delayBetweenPrimersField.Name = "delayBetweenPrimersField"
        Me.delayBetweenPrimersField.NumericTextBoxWidth = 55
        Me.delayBetweenPrimersField.RoundingProvider = Nothing
        Me.delayBetweenPrimersField.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.delayBetweenPrimersField.TextboxEnabled = True
        Me.delayBetweenPrimersField.Units = Nothing
        Me.delayBetweenPrimersField.Value = 0.0R
        '
        'delayBetweenDecksField
        '
        resources.ApplyResources(Me.delayBetweenDecksField, "delayBetweenDecksField")
        Me.delayBetweenDecksField.DefaultUnit = CType(resources.GetObject("delayBetweenDecksField.DefaultUnit"), String)
        Me.delayBetweenDecksField.DisplayBaseUnits = True
        Me.delayBetweenDecksField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.delayBetweenDecksField.IsEditable = True
        DoubleMinMaxComparer2.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer2.MinimumValue = 0.0R
        Me.delayBetweenDecksField.MinMaxCompare = DoubleMinMaxComparer2
        Me.delayBetweenDecksField.Name = "delayBetweenDecksField"
        Me.delayBetweenDecksField.NumericTextBoxWidth = 55
        Me.delayBetweenDecksField.RoundingProvider = Nothing
        Me.delayBetweenDecksField.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.delayBetweenDecksField.TextboxEnabled = True
        Me.delayBetweenDecksField.Units = Nothing
        Me.delayBetweenDecksField.Value = 0.0R
        '
        'delayBetweenHolesField
        '
        resources.ApplyResources(Me.delayBetweenHolesField, "delayBetweenHolesField")
        Me.delayBetweenHolesField.DefaultUnit = CType(resources.GetObject("delayBetweenHolesField.DefaultUnit"), String)
        Me.delayBetweenHolesField.DisplayBaseUnits = True
        Me.delayBetweenHolesField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.delayBetweenHolesField.IsEditable = True
        DoubleMinMaxComparer3.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer3.MinimumValue = 0.0R
        Me.delayBetweenHolesField.MinMaxCompare = DoubleMinMaxComparer3
        Me.delayBetweenHolesField.Name = "delayBetweenHolesField"
        Me.delayBetweenHolesField.NumericTextBoxWidth = 55
        Me.delayBetweenHolesField.RoundingProvider = Nothing
        Me.delayBetweenHolesField.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.delayBetweenHolesField.TextboxEnabled = True
        Me.delayBetweenHolesField.Units = Nothing
        Me.delayBetweenHolesField.Value = 0.0R
        '
        'startingDelayField
        '
        resources.ApplyResources(Me.startingDelayField, "startingDelayField")
        Me.startingDelayField.DefaultUnit = CType(resources.GetObject("startingDelayField.DefaultUnit"), String)
        Me.startingDelayField.DisplayBaseUnits = True
        Me.startingDelayField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.startingDelayField.IsEditable = True
        DoubleMinMaxComparer4.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer4.MinimumValue = 0.0R
        Me.startingDelayField.MinMaxCompare = DoubleMinMaxComparer4
        Me.startingDelayField.Name = "startingDelayField"
        Me.startingDelayField.NumericTextBoxWidth = 55
        Me.startingDelayField.RoundingProvider = Nothing
        Me.startingDelayField.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.startingDelayField.TextboxEnabled = True
        Me.startingDelayField.Units = Nothing
        Me.startingDelayField.Value = 0.0R
        '
        'delayBetweenRowsField
        '
        resources.ApplyResources(Me.delayBetweenRowsField, "delayBetweenRowsField")
        Me.delayBetweenRowsField.DefaultUnit = CType(resources.GetObject("delayBetweenRowsField.DefaultUnit"), String)
        Me.delayBetweenRowsField.DisplayBaseUnits = True
        Me.delayBetweenRowsField.ForeColor = System.Drawing.SystemColors.ControlText
        Me.delayBetweenRowsField.IsEditable = True
        DoubleMinMaxComparer5.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer5.MinimumValue = 0.0R
        Me.delayBetweenRowsField.MinMaxCompare = DoubleMinMaxComparer5
        Me.delayBetweenRowsField.Name = "delayBetweenRowsField"
        Me.delayBetweenRowsField.NumericTextBoxWidth = 55
        Me.delayBetweenRowsField.RoundingProvider = Nothing
        Me.delayBetweenRowsField.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.delayBetweenRowsField.TextboxEnabled = True
        Me.delayBetweenRowsField.Units = Nothing
        Me.delayBetweenRowsField.Value = 0.0R
        '
        'calculatePrimerDelayCheckbox
        '
        resources.ApplyResources(Me.calculatePrimerDelayCheckbox, "calculatePrimerDelayCheckbox")
        Me.calculatePrimerDelayCheckbox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.calculatePrimerDelayCheckbox.Name = "calculatePrimerDelayCheckbox"
        Me.calculatePrimerDelayCheckbox.UseVisualStyleBackColor = True
        '
        'automaticTimingCheckbox
        '
        resources.ApplyResources(Me.automaticTimingCheckbox, "automaticTimingCheckbox")
        Me.automaticTimingCheckbox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.automaticTimingCheckbox.Name = "automaticTimingCheckbox"
        Me.automaticTimingCheckbox.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Name = "Label2"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Name = "Label8"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Name = "Label10"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Name = "Label1"
        '
        'idStromaTextbox
        '
        resources.ApplyResources(Me.idStromaTextbox, "idStromaTextbox")
        Me.idStromaTextbox.KeyPressEventHandler = Nothing
        Me.idStromaTextbox.Name = "idStromaTextbox"
        Me.idStromaTextbox.PasteEventHandler = Nothing
        Me.idStromaTextbox.ValidatingEventHandler = Nothing
        '
        'CreateBlastForm2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GradientPanel1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CreateBlastForm2"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GradientPanel2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.BlastSequenceControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GradientPanel3.ResumeLayout(False)
        CType(Me.BlastTimingControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents abortButton As System.Windows.Forms.Button
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents idStromaTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents BlastSequenceControl1 As BlastSequenceControl
    Friend WithEvents BlastTimingControl1 As BlastTimingControl
    Friend WithEvents calculatePrimerDelayCheckbox As System.Windows.Forms.CheckBox
    Friend WithEvents automaticTimingCheckbox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents collarToToeRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents toeToCollarButton As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents userDefinedNumberOfChargesField As CalteNor.Common.BindingComponents.IntegerTextBox
    Friend WithEvents twoDecksAtOnceRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents singleDekRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents longestBreakthroughRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents middleHoleWeightRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents middleHoleNumericallyRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents longestHoleRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents userDefinedNumberOfChargesCheckBox As System.Windows.Forms.RadioButton
    Friend WithEvents delayBetweenHolesField As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents delayBetweenRowsField As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents delayBetweenPrimersField As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents delayBetweenDecksField As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents startAtEndRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents startAtBeginningRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GradientPanel2 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents GradientPanel3 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents startingDelayField As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label2 As Label
End Class
