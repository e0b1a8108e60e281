<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Preferences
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Preferences))
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer3 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer4 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer5 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer6 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer7 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Dim DoubleMinMaxComparer2 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.okButton = New System.Windows.Forms.Button()
        Me.abortButton = New System.Windows.Forms.Button()
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GradientPanel2 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.imperialRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.metricRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.DescriptionTextbox = New System.Windows.Forms.TextBox()
        Me.UserNameTextbox = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GradientPanel3 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.damageAlphaUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.damageBetaUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.heelanAUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.heelanBUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.heelanNUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.scalingBetaUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.vrdDeltaUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.themeTabPage = New System.Windows.Forms.TabPage()
        Me.GradientPanel4 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.classicPresetButton = New System.Windows.Forms.Button()
        Me.themePropertyGrid = New Aegis.StromaPropertyGrid(Me.components)
        Me.silverPresetButton = New System.Windows.Forms.Button()
        Me.lunaBluePresetButton = New System.Windows.Forms.Button()
        Me.darkPresetButton = New System.Windows.Forms.Button()
        Me.LanguageTabPage = New System.Windows.Forms.TabPage()
        Me.GradientPanel5 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.zhRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ruRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.esRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.enRadioButton = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LanguageChangedLabel = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GradientPanel6 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.DefaultFolderLocationTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.btn_browse = New DevComponents.DotNetBar.ButtonX()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GradientPanel7 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.LaunchSurpacOptionsLabel = New DevComponents.DotNetBar.LabelX()
        Me.GradientPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GradientPanel2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GradientPanel3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.themeTabPage.SuspendLayout()
        Me.GradientPanel4.SuspendLayout()
        CType(Me.themePropertyGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.LanguageTabPage.SuspendLayout()
        Me.GradientPanel5.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GradientPanel6.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GradientPanel7.SuspendLayout()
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
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.themeTabPage)
        Me.TabControl1.Controls.Add(Me.LanguageTabPage)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.GradientPanel2)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GradientPanel2
        '
        resources.ApplyResources(Me.GradientPanel2, "GradientPanel2")
        Me.GradientPanel2.Controls.Add(Me.imperialRadioButton)
        Me.GradientPanel2.Controls.Add(Me.metricRadioButton)
        Me.GradientPanel2.Controls.Add(Me.Label8)
        Me.GradientPanel2.Controls.Add(Me.Label10)
        Me.GradientPanel2.Controls.Add(Me.DescriptionTextbox)
        Me.GradientPanel2.Controls.Add(Me.UserNameTextbox)
        Me.GradientPanel2.Controls.Add(Me.Label9)
        Me.GradientPanel2.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel2.GradientAngle = 90.0!
        Me.GradientPanel2.Name = "GradientPanel2"
        Me.GradientPanel2.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'imperialRadioButton
        '
        resources.ApplyResources(Me.imperialRadioButton, "imperialRadioButton")
        '
        '
        '
        Me.imperialRadioButton.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.imperialRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.imperialRadioButton.Name = "imperialRadioButton"
        Me.imperialRadioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'metricRadioButton
        '
        resources.ApplyResources(Me.metricRadioButton, "metricRadioButton")
        '
        '
        '
        Me.metricRadioButton.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.metricRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.metricRadioButton.Checked = True
        Me.metricRadioButton.CheckState = System.Windows.Forms.CheckState.Checked
        Me.metricRadioButton.CheckValue = "Y"
        Me.metricRadioButton.Name = "metricRadioButton"
        Me.metricRadioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'DescriptionTextbox
        '
        resources.ApplyResources(Me.DescriptionTextbox, "DescriptionTextbox")
        Me.DescriptionTextbox.Name = "DescriptionTextbox"
        '
        'UserNameTextbox
        '
        resources.ApplyResources(Me.UserNameTextbox, "UserNameTextbox")
        Me.UserNameTextbox.Name = "UserNameTextbox"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Controls.Add(Me.GradientPanel3)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GradientPanel3
        '
        resources.ApplyResources(Me.GradientPanel3, "GradientPanel3")
        Me.GradientPanel3.Controls.Add(Me.Label1)
        Me.GradientPanel3.Controls.Add(Me.GroupBox2)
        Me.GradientPanel3.Controls.Add(Me.vrdDeltaUnitNumericDisplayTextbox)
        Me.GradientPanel3.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel3.GradientAngle = 90.0!
        Me.GradientPanel3.Name = "GradientPanel3"
        Me.GradientPanel3.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.damageAlphaUnitNumericDisplayTextbox)
        Me.GroupBox2.Controls.Add(Me.damageBetaUnitNumericDisplayTextbox)
        Me.GroupBox2.Controls.Add(Me.heelanAUnitNumericDisplayTextbox)
        Me.GroupBox2.Controls.Add(Me.heelanBUnitNumericDisplayTextbox)
        Me.GroupBox2.Controls.Add(Me.heelanNUnitNumericDisplayTextbox)
        Me.GroupBox2.Controls.Add(Me.scalingBetaUnitNumericDisplayTextbox)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'damageAlphaUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.damageAlphaUnitNumericDisplayTextbox, "damageAlphaUnitNumericDisplayTextbox")
        Me.damageAlphaUnitNumericDisplayTextbox.DefaultUnit = ""
        Me.damageAlphaUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.damageAlphaUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer1.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer1.MinimumValue = -1.7976931348623157E+308R
        Me.damageAlphaUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer1
        Me.damageAlphaUnitNumericDisplayTextbox.Name = "damageAlphaUnitNumericDisplayTextbox"
        Me.damageAlphaUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.damageAlphaUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.damageAlphaUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.damageAlphaUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.damageAlphaUnitNumericDisplayTextbox.Units = Nothing
        Me.damageAlphaUnitNumericDisplayTextbox.Value = 0.0R
        '
        'damageBetaUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.damageBetaUnitNumericDisplayTextbox, "damageBetaUnitNumericDisplayTextbox")
        Me.damageBetaUnitNumericDisplayTextbox.DefaultUnit = ""
        Me.damageBetaUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.damageBetaUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer3.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer3.MinimumValue = -1.7976931348623157E+308R
        Me.damageBetaUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer3
        Me.damageBetaUnitNumericDisplayTextbox.Name = "damageBetaUnitNumericDisplayTextbox"
        Me.damageBetaUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.damageBetaUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.damageBetaUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.damageBetaUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.damageBetaUnitNumericDisplayTextbox.Units = Nothing
        Me.damageBetaUnitNumericDisplayTextbox.Value = 0.0R
        '
        'heelanAUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.heelanAUnitNumericDisplayTextbox, "heelanAUnitNumericDisplayTextbox")
        Me.heelanAUnitNumericDisplayTextbox.DefaultUnit = ""
        Me.heelanAUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.heelanAUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer4.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer4.MinimumValue = -1.7976931348623157E+308R
        Me.heelanAUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer4
        Me.heelanAUnitNumericDisplayTextbox.Name = "heelanAUnitNumericDisplayTextbox"
        Me.heelanAUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.heelanAUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.heelanAUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.heelanAUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.heelanAUnitNumericDisplayTextbox.Units = Nothing
        Me.heelanAUnitNumericDisplayTextbox.Value = 0.0R
        '
        'heelanBUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.heelanBUnitNumericDisplayTextbox, "heelanBUnitNumericDisplayTextbox")
        Me.heelanBUnitNumericDisplayTextbox.DefaultUnit = ""
        Me.heelanBUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.heelanBUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer5.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer5.MinimumValue = -1.7976931348623157E+308R
        Me.heelanBUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer5
        Me.heelanBUnitNumericDisplayTextbox.Name = "heelanBUnitNumericDisplayTextbox"
        Me.heelanBUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.heelanBUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.heelanBUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.heelanBUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.heelanBUnitNumericDisplayTextbox.Units = Nothing
        Me.heelanBUnitNumericDisplayTextbox.Value = 0.0R
        '
        'heelanNUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.heelanNUnitNumericDisplayTextbox, "heelanNUnitNumericDisplayTextbox")
        Me.heelanNUnitNumericDisplayTextbox.DefaultUnit = ""
        Me.heelanNUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.heelanNUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer6.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer6.MinimumValue = -1.7976931348623157E+308R
        Me.heelanNUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer6
        Me.heelanNUnitNumericDisplayTextbox.Name = "heelanNUnitNumericDisplayTextbox"
        Me.heelanNUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.heelanNUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.heelanNUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.heelanNUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.heelanNUnitNumericDisplayTextbox.Units = Nothing
        Me.heelanNUnitNumericDisplayTextbox.Value = 0.0R
        '
        'scalingBetaUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.scalingBetaUnitNumericDisplayTextbox, "scalingBetaUnitNumericDisplayTextbox")
        Me.scalingBetaUnitNumericDisplayTextbox.DefaultUnit = ""
        Me.scalingBetaUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.scalingBetaUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer7.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer7.MinimumValue = -1.7976931348623157E+308R
        Me.scalingBetaUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer7
        Me.scalingBetaUnitNumericDisplayTextbox.Name = "scalingBetaUnitNumericDisplayTextbox"
        Me.scalingBetaUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.scalingBetaUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.scalingBetaUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.scalingBetaUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.scalingBetaUnitNumericDisplayTextbox.Units = Nothing
        Me.scalingBetaUnitNumericDisplayTextbox.Value = 0.0R
        '
        'vrdDeltaUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.vrdDeltaUnitNumericDisplayTextbox, "vrdDeltaUnitNumericDisplayTextbox")
        Me.vrdDeltaUnitNumericDisplayTextbox.DefaultUnit = "U_L_DIST"
        Me.vrdDeltaUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.vrdDeltaUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer2.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer2.MinimumValue = -1.7976931348623157E+308R
        Me.vrdDeltaUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer2
        Me.vrdDeltaUnitNumericDisplayTextbox.Name = "vrdDeltaUnitNumericDisplayTextbox"
        Me.vrdDeltaUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.vrdDeltaUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.vrdDeltaUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.vrdDeltaUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.vrdDeltaUnitNumericDisplayTextbox.Units = Nothing
        Me.vrdDeltaUnitNumericDisplayTextbox.Value = 0.0R
        '
        'themeTabPage
        '
        resources.ApplyResources(Me.themeTabPage, "themeTabPage")
        Me.themeTabPage.Controls.Add(Me.GradientPanel4)
        Me.themeTabPage.Name = "themeTabPage"
        Me.themeTabPage.UseVisualStyleBackColor = True
        '
        'GradientPanel4
        '
        resources.ApplyResources(Me.GradientPanel4, "GradientPanel4")
        Me.GradientPanel4.Controls.Add(Me.classicPresetButton)
        Me.GradientPanel4.Controls.Add(Me.themePropertyGrid)
        Me.GradientPanel4.Controls.Add(Me.silverPresetButton)
        Me.GradientPanel4.Controls.Add(Me.lunaBluePresetButton)
        Me.GradientPanel4.Controls.Add(Me.darkPresetButton)
        Me.GradientPanel4.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel4.GradientAngle = 90.0!
        Me.GradientPanel4.Name = "GradientPanel4"
        Me.GradientPanel4.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'classicPresetButton
        '
        resources.ApplyResources(Me.classicPresetButton, "classicPresetButton")
        Me.classicPresetButton.Name = "classicPresetButton"
        Me.classicPresetButton.UseVisualStyleBackColor = True
        '
        'themePropertyGrid
        '
        resources.ApplyResources(Me.themePropertyGrid, "themePropertyGrid")
        Me.themePropertyGrid.GridLinesColor = System.Drawing.Color.WhiteSmoke
        Me.themePropertyGrid.Name = "themePropertyGrid"
        '
        '
        '
        Me.themePropertyGrid.SystemText.AlphabeticalToolbarTooltip = resources.GetString("themePropertyGrid.SystemText.AlphabeticalToolbarTooltip")
        Me.themePropertyGrid.SystemText.CategorizeToolbarTooltip = resources.GetString("themePropertyGrid.SystemText.CategorizeToolbarTooltip")
        Me.themePropertyGrid.SystemText.ErrorSettingPropertyValueTooltip = resources.GetString("themePropertyGrid.SystemText.ErrorSettingPropertyValueTooltip")
        Me.themePropertyGrid.SystemText.SearchBoxWatermarkText = resources.GetString("themePropertyGrid.SystemText.SearchBoxWatermarkText")
        Me.themePropertyGrid.ToolbarVisible = False
        '
        'silverPresetButton
        '
        resources.ApplyResources(Me.silverPresetButton, "silverPresetButton")
        Me.silverPresetButton.Name = "silverPresetButton"
        Me.silverPresetButton.UseVisualStyleBackColor = True
        '
        'lunaBluePresetButton
        '
        resources.ApplyResources(Me.lunaBluePresetButton, "lunaBluePresetButton")
        Me.lunaBluePresetButton.Name = "lunaBluePresetButton"
        Me.lunaBluePresetButton.UseVisualStyleBackColor = True
        '
        'darkPresetButton
        '
        resources.ApplyResources(Me.darkPresetButton, "darkPresetButton")
        Me.darkPresetButton.Name = "darkPresetButton"
        Me.darkPresetButton.UseVisualStyleBackColor = True
        '
        'LanguageTabPage
        '
        resources.ApplyResources(Me.LanguageTabPage, "LanguageTabPage")
        Me.LanguageTabPage.Controls.Add(Me.GradientPanel5)
        Me.LanguageTabPage.Name = "LanguageTabPage"
        Me.LanguageTabPage.UseVisualStyleBackColor = True
        '
        'GradientPanel5
        '
        resources.ApplyResources(Me.GradientPanel5, "GradientPanel5")
        Me.GradientPanel5.Controls.Add(Me.zhRadioButton)
        Me.GradientPanel5.Controls.Add(Me.ruRadioButton)
        Me.GradientPanel5.Controls.Add(Me.esRadioButton)
        Me.GradientPanel5.Controls.Add(Me.enRadioButton)
        Me.GradientPanel5.Controls.Add(Me.LanguageChangedLabel)
        Me.GradientPanel5.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel5.GradientAngle = 90.0!
        Me.GradientPanel5.Name = "GradientPanel5"
        Me.GradientPanel5.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'zhRadioButton
        '
        resources.ApplyResources(Me.zhRadioButton, "zhRadioButton")
        '
        '
        '
        Me.zhRadioButton.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.zhRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.zhRadioButton.Name = "zhRadioButton"
        Me.zhRadioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'ruRadioButton
        '
        resources.ApplyResources(Me.ruRadioButton, "ruRadioButton")
        '
        '
        '
        Me.ruRadioButton.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ruRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.ruRadioButton.Name = "ruRadioButton"
        Me.ruRadioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'esRadioButton
        '
        resources.ApplyResources(Me.esRadioButton, "esRadioButton")
        '
        '
        '
        Me.esRadioButton.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.esRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.esRadioButton.Name = "esRadioButton"
        Me.esRadioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'enRadioButton
        '
        resources.ApplyResources(Me.enRadioButton, "enRadioButton")
        '
        '
        '
        Me.enRadioButton.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.enRadioButton.CheckBoxStyle = DevComponents.DotNetBar.eCheckBoxStyle.RadioButton
        Me.enRadioButton.Name = "enRadioButton"
        Me.enRadioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LanguageChangedLabel
        '
        resources.ApplyResources(Me.LanguageChangedLabel, "LanguageChangedLabel")
        Me.LanguageChangedLabel.Name = "LanguageChangedLabel"
        Me.LanguageChangedLabel.Tag = ""
        '
        'TabPage3
        '
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Controls.Add(Me.GradientPanel6)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GradientPanel6
        '
        resources.ApplyResources(Me.GradientPanel6, "GradientPanel6")
        Me.GradientPanel6.Controls.Add(Me.DefaultFolderLocationTextbox)
        Me.GradientPanel6.Controls.Add(Me.LabelX1)
        Me.GradientPanel6.Controls.Add(Me.btn_browse)
        Me.GradientPanel6.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel6.GradientAngle = 90.0!
        Me.GradientPanel6.Name = "GradientPanel6"
        Me.GradientPanel6.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'DefaultFolderLocationTextbox
        '
        resources.ApplyResources(Me.DefaultFolderLocationTextbox, "DefaultFolderLocationTextbox")
        '
        '
        '
        Me.DefaultFolderLocationTextbox.Border.Class = "TextBoxBorder"
        Me.DefaultFolderLocationTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DefaultFolderLocationTextbox.ButtonCustom.DisplayPosition = CType(resources.GetObject("DefaultFolderLocationTextbox.ButtonCustom.DisplayPosition"), Integer)
        Me.DefaultFolderLocationTextbox.ButtonCustom.Image = CType(resources.GetObject("DefaultFolderLocationTextbox.ButtonCustom.Image"), System.Drawing.Image)
        Me.DefaultFolderLocationTextbox.ButtonCustom.Text = resources.GetString("DefaultFolderLocationTextbox.ButtonCustom.Text")
        Me.DefaultFolderLocationTextbox.ButtonCustom.Tooltip = resources.GetString("DefaultFolderLocationTextbox.ButtonCustom.Tooltip")
        Me.DefaultFolderLocationTextbox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("DefaultFolderLocationTextbox.ButtonCustom2.DisplayPosition"), Integer)
        Me.DefaultFolderLocationTextbox.ButtonCustom2.Image = CType(resources.GetObject("DefaultFolderLocationTextbox.ButtonCustom2.Image"), System.Drawing.Image)
        Me.DefaultFolderLocationTextbox.ButtonCustom2.Text = resources.GetString("DefaultFolderLocationTextbox.ButtonCustom2.Text")
        Me.DefaultFolderLocationTextbox.ButtonCustom2.Tooltip = resources.GetString("DefaultFolderLocationTextbox.ButtonCustom2.Tooltip")
        Me.DefaultFolderLocationTextbox.Name = "DefaultFolderLocationTextbox"
        Me.DefaultFolderLocationTextbox.PreventEnterBeep = True
        Me.DefaultFolderLocationTextbox.ReadOnly = True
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
        'btn_browse
        '
        resources.ApplyResources(Me.btn_browse, "btn_browse")
        Me.btn_browse.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_browse.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'TabPage4
        '
        resources.ApplyResources(Me.TabPage4, "TabPage4")
        Me.TabPage4.Controls.Add(Me.GradientPanel7)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GradientPanel7
        '
        resources.ApplyResources(Me.GradientPanel7, "GradientPanel7")
        Me.GradientPanel7.Controls.Add(Me.LaunchSurpacOptionsLabel)
        Me.GradientPanel7.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel7.GradientAngle = 90.0!
        Me.GradientPanel7.Name = "GradientPanel7"
        Me.GradientPanel7.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'LaunchSurpacOptionsLabel
        '
        resources.ApplyResources(Me.LaunchSurpacOptionsLabel, "LaunchSurpacOptionsLabel")
        '
        '
        '
        Me.LaunchSurpacOptionsLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LaunchSurpacOptionsLabel.Name = "LaunchSurpacOptionsLabel"
        Me.LaunchSurpacOptionsLabel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'Preferences
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GradientPanel1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Preferences"
        Me.GradientPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GradientPanel2.ResumeLayout(False)
        Me.GradientPanel2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GradientPanel3.ResumeLayout(False)
        Me.GradientPanel3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.themeTabPage.ResumeLayout(False)
        Me.GradientPanel4.ResumeLayout(False)
        CType(Me.themePropertyGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.LanguageTabPage.ResumeLayout(False)
        Me.GradientPanel5.ResumeLayout(False)
        Me.GradientPanel5.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GradientPanel6.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GradientPanel7.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents abortButton As Button
    Friend WithEvents okButton As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents vrdDeltaUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents damageAlphaUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents damageBetaUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents heelanAUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents heelanBUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents heelanNUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents scalingBetaUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents DescriptionTextbox As TextBox
    Friend WithEvents UserNameTextbox As TextBox
    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents themeTabPage As TabPage
    Friend WithEvents themePropertyGrid As StromaPropertyGrid
    Friend WithEvents silverPresetButton As Button
    Friend WithEvents darkPresetButton As Button
    Friend WithEvents lunaBluePresetButton As Button
    Friend WithEvents GradientPanel2 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents GradientPanel3 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents GradientPanel4 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents classicPresetButton As Button
    Friend WithEvents LanguageTabPage As TabPage
    Friend WithEvents GradientPanel5 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents LanguageChangedLabel As Label
    Friend WithEvents ruRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents esRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents enRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents imperialRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents metricRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents GradientPanel6 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents DefaultFolderLocationTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Private WithEvents btn_browse As DevComponents.DotNetBar.ButtonX
    Friend WithEvents TabPage4 As TabPage
    Friend WithEvents GradientPanel7 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents LaunchSurpacOptionsLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents zhRadioButton As DevComponents.DotNetBar.Controls.CheckBoxX
End Class
