<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BMEvaluateControl
    Inherits BaseGlobalDisplayUnitsControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BMEvaluateControl))
        Me.panel_all = New DevComponents.DotNetBar.PanelEx()
        Me.ringPropertiesPanel = New DevComponents.DotNetBar.PanelEx()
        Me.textbox_name = New CalteNor.ThemeEnabledTextBox()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.EvaluationResultsGrid = New Aegis.BME_ResultsGrid()
        Me.DisplayRingsTree = New Aegis.BlockModelEvaluationTree()
        Me.ringPropertiesLabel = New DevComponents.DotNetBar.LabelX()
        Me.progressBarPanel = New DevComponents.DotNetBar.PanelEx()
        Me.calculationProgressBar = New CalteNor.ProgressBarWithStatus()
        Me.evaluateButtonPanel = New DevComponents.DotNetBar.PanelEx()
        Me.evaluateButton = New DevComponents.DotNetBar.ButtonX()
        Me.evaluateUACPanel = New DevComponents.DotNetBar.PanelEx()
        Me.evaluateUACButton = New DevComponents.DotNetBar.ButtonX()
        Me.attributesPanel = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.AttributesListBox = New System.Windows.Forms.CheckedListBox()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.SelectAllButton = New DevComponents.DotNetBar.ButtonItem()
        Me.SelectNoneButton = New DevComponents.DotNetBar.ButtonItem()
        Me.InvertSelectionButton = New DevComponents.DotNetBar.ButtonItem()
        Me.attributesLabel = New DevComponents.DotNetBar.LabelX()
        Me.defaultDensityParameter = New DevComponents.DotNetBar.PanelEx()
        Me.dui_default_density = New CalteNor.DoubleUnitInput3()
        Me.Label30 = New DevComponents.DotNetBar.LabelX()
        Me.patternParametersPanel = New DevComponents.DotNetBar.PanelEx()
        Me.btn_browse = New DevComponents.DotNetBar.ButtonX()
        Me.textbox_path = New CalteNor.ThemeEnabledTextBox()
        Me.Label33 = New DevComponents.DotNetBar.LabelX()
        Me.patternParametersLabelPanel = New DevComponents.DotNetBar.PanelEx()
        Me.patternParametersLabel = New DevComponents.DotNetBar.LabelX()
        Me.evaluationTypePanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.calculationCombobox = New System.Windows.Forms.ComboBox()
        Me.panel_title = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_title = New DevComponents.DotNetBar.LabelX()
        Me.panel_all.SuspendLayout()
        Me.ringPropertiesPanel.SuspendLayout()
        Me.progressBarPanel.SuspendLayout()
        Me.evaluateButtonPanel.SuspendLayout()
        Me.evaluateUACPanel.SuspendLayout()
        Me.attributesPanel.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.defaultDensityParameter.SuspendLayout()
        Me.patternParametersPanel.SuspendLayout()
        Me.patternParametersLabelPanel.SuspendLayout()
        Me.evaluationTypePanel.SuspendLayout()
        Me.panel_title.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel_all
        '
        resources.ApplyResources(Me.panel_all, "panel_all")
        Me.panel_all.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_all.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_all.Controls.Add(Me.ringPropertiesPanel)
        Me.panel_all.Controls.Add(Me.progressBarPanel)
        Me.panel_all.Controls.Add(Me.evaluateButtonPanel)
        Me.panel_all.Controls.Add(Me.evaluateUACPanel)
        Me.panel_all.Controls.Add(Me.attributesPanel)
        Me.panel_all.Controls.Add(Me.defaultDensityParameter)
        Me.panel_all.Controls.Add(Me.patternParametersPanel)
        Me.panel_all.Controls.Add(Me.patternParametersLabelPanel)
        Me.panel_all.Controls.Add(Me.evaluationTypePanel)
        Me.panel_all.Controls.Add(Me.panel_title)
        Me.panel_all.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_all.Name = "panel_all"
        Me.panel_all.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_all.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_all.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_all.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_all.Style.BorderSide = DevComponents.DotNetBar.eBorderSide.Right
        Me.panel_all.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_all.Style.GradientAngle = 90
        '
        'ringPropertiesPanel
        '
        resources.ApplyResources(Me.ringPropertiesPanel, "ringPropertiesPanel")
        Me.ringPropertiesPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.ringPropertiesPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ringPropertiesPanel.Controls.Add(Me.textbox_name)
        Me.ringPropertiesPanel.Controls.Add(Me.LabelX3)
        Me.ringPropertiesPanel.Controls.Add(Me.EvaluationResultsGrid)
        Me.ringPropertiesPanel.Controls.Add(Me.DisplayRingsTree)
        Me.ringPropertiesPanel.Controls.Add(Me.ringPropertiesLabel)
        Me.ringPropertiesPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.ringPropertiesPanel.Name = "ringPropertiesPanel"
        Me.ringPropertiesPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ringPropertiesPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.ringPropertiesPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.ringPropertiesPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.ringPropertiesPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.ringPropertiesPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ringPropertiesPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ringPropertiesPanel.Style.GradientAngle = 90
        '
        'textbox_name
        '
        resources.ApplyResources(Me.textbox_name, "textbox_name")
        '
        '
        '
        Me.textbox_name.Border.Class = "TextBoxBorder"
        Me.textbox_name.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_name.ButtonCustom.DisplayPosition = resources.GetObject("textbox_name.ButtonCustom.DisplayPosition")
        Me.textbox_name.ButtonCustom.Image = CType(resources.GetObject("textbox_name.ButtonCustom.Image"), System.Drawing.Image)
        Me.textbox_name.ButtonCustom.Text = resources.GetString("textbox_name.ButtonCustom.Text")
        Me.textbox_name.ButtonCustom.Tooltip = resources.GetString("textbox_name.ButtonCustom.Tooltip")
        Me.textbox_name.ButtonCustom2.DisplayPosition = resources.GetObject("textbox_name.ButtonCustom2.DisplayPosition")
        Me.textbox_name.ButtonCustom2.Image = CType(resources.GetObject("textbox_name.ButtonCustom2.Image"), System.Drawing.Image)
        Me.textbox_name.ButtonCustom2.Text = resources.GetString("textbox_name.ButtonCustom2.Text")
        Me.textbox_name.ButtonCustom2.Tooltip = resources.GetString("textbox_name.ButtonCustom2.Tooltip")
        Me.textbox_name.Name = "textbox_name"
        Me.textbox_name.PreventEnterBeep = True
        Me.textbox_name.TabStop = False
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
        'EvaluationResultsGrid
        '
        resources.ApplyResources(Me.EvaluationResultsGrid, "EvaluationResultsGrid")
        Me.EvaluationResultsGrid.DisplayBaseUnits = True
        Me.EvaluationResultsGrid.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.EvaluationResultsGrid.LicenseKey = "C6AA7DD6-0466-466A-8B88-CCF5F0362C5E"
        Me.EvaluationResultsGrid.Name = "EvaluationResultsGrid"
        '
        '
        '
        Me.EvaluationResultsGrid.PrimaryGrid.AllowEdit = False
        CType(Me.EvaluationResultsGrid.PrimaryGrid.Caption, DevComponents.DotNetBar.SuperGrid.GridTextRow).Text = resources.GetString("EvaluationResultsGrid.PrimaryGrid.Caption.Text")
        CType(Me.EvaluationResultsGrid.PrimaryGrid.Footer, DevComponents.DotNetBar.SuperGrid.GridTextRow).Text = resources.GetString("EvaluationResultsGrid.PrimaryGrid.Footer.Text")
        CType(Me.EvaluationResultsGrid.PrimaryGrid.GroupByRow, DevComponents.DotNetBar.SuperGrid.GridTextRow).Text = resources.GetString("EvaluationResultsGrid.PrimaryGrid.GroupByRow.Text")
        CType(Me.EvaluationResultsGrid.PrimaryGrid.Header, DevComponents.DotNetBar.SuperGrid.GridTextRow).Text = resources.GetString("EvaluationResultsGrid.PrimaryGrid.Header.Text")
        Me.EvaluationResultsGrid.PrimaryGrid.NoRowsText = resources.GetString("EvaluationResultsGrid.PrimaryGrid.NoRowsText")
        Me.EvaluationResultsGrid.PrimaryGrid.NullString = resources.GetString("EvaluationResultsGrid.PrimaryGrid.NullString")
        Me.EvaluationResultsGrid.PrimaryGrid.ShowRowHeaders = False
        CType(Me.EvaluationResultsGrid.PrimaryGrid.Title, DevComponents.DotNetBar.SuperGrid.GridTextRow).Text = resources.GetString("EvaluationResultsGrid.PrimaryGrid.Title.Text")
        '
        'DisplayRingsTree
        '
        resources.ApplyResources(Me.DisplayRingsTree, "DisplayRingsTree")
        Me.DisplayRingsTree.Name = "DisplayRingsTree"
        '
        'ringPropertiesLabel
        '
        resources.ApplyResources(Me.ringPropertiesLabel, "ringPropertiesLabel")
        '
        '
        '
        Me.ringPropertiesLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ringPropertiesLabel.Name = "ringPropertiesLabel"
        Me.ringPropertiesLabel.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'progressBarPanel
        '
        resources.ApplyResources(Me.progressBarPanel, "progressBarPanel")
        Me.progressBarPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.progressBarPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.progressBarPanel.Controls.Add(Me.calculationProgressBar)
        Me.progressBarPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.progressBarPanel.Name = "progressBarPanel"
        Me.progressBarPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.progressBarPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.progressBarPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.progressBarPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.progressBarPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.progressBarPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.progressBarPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.progressBarPanel.Style.GradientAngle = 90
        '
        'calculationProgressBar
        '
        resources.ApplyResources(Me.calculationProgressBar, "calculationProgressBar")
        Me.calculationProgressBar.ForeColor = System.Drawing.Color.Black
        Me.calculationProgressBar.Name = "calculationProgressBar"
        Me.calculationProgressBar.StatusText = Nothing
        '
        'evaluateButtonPanel
        '
        resources.ApplyResources(Me.evaluateButtonPanel, "evaluateButtonPanel")
        Me.evaluateButtonPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.evaluateButtonPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.evaluateButtonPanel.Controls.Add(Me.evaluateButton)
        Me.evaluateButtonPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.evaluateButtonPanel.Name = "evaluateButtonPanel"
        Me.evaluateButtonPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.evaluateButtonPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.evaluateButtonPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.evaluateButtonPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.evaluateButtonPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.evaluateButtonPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.evaluateButtonPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.evaluateButtonPanel.Style.GradientAngle = 90
        '
        'evaluateButton
        '
        resources.ApplyResources(Me.evaluateButton, "evaluateButton")
        Me.evaluateButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.evaluateButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.evaluateButton.Name = "evaluateButton"
        Me.evaluateButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'evaluateUACPanel
        '
        resources.ApplyResources(Me.evaluateUACPanel, "evaluateUACPanel")
        Me.evaluateUACPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.evaluateUACPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.evaluateUACPanel.Controls.Add(Me.evaluateUACButton)
        Me.evaluateUACPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.evaluateUACPanel.Name = "evaluateUACPanel"
        Me.evaluateUACPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.evaluateUACPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.evaluateUACPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.evaluateUACPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.evaluateUACPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.evaluateUACPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.evaluateUACPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.evaluateUACPanel.Style.GradientAngle = 90
        '
        'evaluateUACButton
        '
        resources.ApplyResources(Me.evaluateUACButton, "evaluateUACButton")
        Me.evaluateUACButton.Name = "evaluateUACButton"
        '
        'attributesPanel
        '
        resources.ApplyResources(Me.attributesPanel, "attributesPanel")
        Me.attributesPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.attributesPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.attributesPanel.Controls.Add(Me.PanelEx1)
        Me.attributesPanel.Controls.Add(Me.attributesLabel)
        Me.attributesPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.attributesPanel.Name = "attributesPanel"
        Me.attributesPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.attributesPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.attributesPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.attributesPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.attributesPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.attributesPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.attributesPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.attributesPanel.Style.GradientAngle = 90
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.AttributesListBox)
        Me.PanelEx1.Controls.Add(Me.Bar1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx1.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'AttributesListBox
        '
        resources.ApplyResources(Me.AttributesListBox, "AttributesListBox")
        Me.AttributesListBox.CheckOnClick = True
        Me.AttributesListBox.FormattingEnabled = True
        Me.AttributesListBox.Name = "AttributesListBox"
        '
        'Bar1
        '
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.AntiAlias = True
        Me.Bar1.BackColor = System.Drawing.Color.Transparent
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SelectAllButton, Me.SelectNoneButton, Me.InvertSelectionButton})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.PaddingLeft = 0
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabStop = False
        '
        'SelectAllButton
        '
        resources.ApplyResources(Me.SelectAllButton, "SelectAllButton")
        Me.SelectAllButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.SelectAllButton.Enabled = False
        Me.SelectAllButton.Image = My.Resources.select_all_16x16
        Me.SelectAllButton.Name = "SelectAllButton"
        '
        'SelectNoneButton
        '
        resources.ApplyResources(Me.SelectNoneButton, "SelectNoneButton")
        Me.SelectNoneButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.SelectNoneButton.Enabled = False
        Me.SelectNoneButton.Image = My.Resources.select_none_16x16
        Me.SelectNoneButton.Name = "SelectNoneButton"
        '
        'InvertSelectionButton
        '
        resources.ApplyResources(Me.InvertSelectionButton, "InvertSelectionButton")
        Me.InvertSelectionButton.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.InvertSelectionButton.Enabled = False
        Me.InvertSelectionButton.Image = My.Resources.select_invert_16x16
        Me.InvertSelectionButton.Name = "InvertSelectionButton"
        '
        'attributesLabel
        '
        resources.ApplyResources(Me.attributesLabel, "attributesLabel")
        '
        '
        '
        Me.attributesLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.attributesLabel.Name = "attributesLabel"
        Me.attributesLabel.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'defaultDensityParameter
        '
        resources.ApplyResources(Me.defaultDensityParameter, "defaultDensityParameter")
        Me.defaultDensityParameter.CanvasColor = System.Drawing.SystemColors.Control
        Me.defaultDensityParameter.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.defaultDensityParameter.Controls.Add(Me.dui_default_density)
        Me.defaultDensityParameter.Controls.Add(Me.Label30)
        Me.defaultDensityParameter.DisabledBackColor = System.Drawing.Color.Empty
        Me.defaultDensityParameter.Name = "defaultDensityParameter"
        Me.defaultDensityParameter.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.defaultDensityParameter.Style.BackColor1.Alpha = CType(0, Byte)
        Me.defaultDensityParameter.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.defaultDensityParameter.Style.BackColor2.Alpha = CType(0, Byte)
        Me.defaultDensityParameter.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.defaultDensityParameter.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.defaultDensityParameter.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.defaultDensityParameter.Style.GradientAngle = 90
        '
        'dui_default_density
        '
        resources.ApplyResources(Me.dui_default_density, "dui_default_density")
        Me.dui_default_density.BackColor = System.Drawing.Color.Transparent
        Me.dui_default_density.isInfinityDisplayed = False
        Me.dui_default_density.IsInputReadOnly = False
        Me.dui_default_density.isNaNDisplayed = False
        Me.dui_default_density.isZeroDisplayed = False
        Me.dui_default_density.LeaveSpaceForPushButton = False
        Me.dui_default_density.MinBaseValue = 0.0R
        Me.dui_default_density.Name = "dui_default_density"
        Me.dui_default_density.NumberOfSignificantDigits = 0
        Me.dui_default_density.PushButtonChecked = True
        Me.dui_default_density.PushButtonEnabled = True
        Me.dui_default_density.PushButtonImage = CType(resources.GetObject("dui_default_density.PushButtonImage"), System.Drawing.Image)
        Me.dui_default_density.ShowRequiredInputHighlight = True
        Me.dui_default_density.WidthOfUnitSelector = 56
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        '
        '
        '
        Me.Label30.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label30.Name = "Label30"
        '
        'patternParametersPanel
        '
        resources.ApplyResources(Me.patternParametersPanel, "patternParametersPanel")
        Me.patternParametersPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.patternParametersPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.patternParametersPanel.Controls.Add(Me.btn_browse)
        Me.patternParametersPanel.Controls.Add(Me.textbox_path)
        Me.patternParametersPanel.Controls.Add(Me.Label33)
        Me.patternParametersPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.patternParametersPanel.Name = "patternParametersPanel"
        Me.patternParametersPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.patternParametersPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.patternParametersPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.patternParametersPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.patternParametersPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.patternParametersPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.patternParametersPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.patternParametersPanel.Style.GradientAngle = 90
        '
        'btn_browse
        '
        resources.ApplyResources(Me.btn_browse, "btn_browse")
        Me.btn_browse.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_browse.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_browse.Name = "btn_browse"
        Me.btn_browse.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'textbox_path
        '
        resources.ApplyResources(Me.textbox_path, "textbox_path")
        '
        '
        '
        Me.textbox_path.Border.Class = "TextBoxBorder"
        Me.textbox_path.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textbox_path.ButtonCustom.DisplayPosition = resources.GetObject("textbox_path.ButtonCustom.DisplayPosition")
        Me.textbox_path.ButtonCustom.Image = CType(resources.GetObject("textbox_path.ButtonCustom.Image"), System.Drawing.Image)
        Me.textbox_path.ButtonCustom.Text = resources.GetString("textbox_path.ButtonCustom.Text")
        Me.textbox_path.ButtonCustom.Tooltip = resources.GetString("textbox_path.ButtonCustom.Tooltip")
        Me.textbox_path.ButtonCustom2.DisplayPosition = resources.GetObject("textbox_path.ButtonCustom2.DisplayPosition")
        Me.textbox_path.ButtonCustom2.Image = CType(resources.GetObject("textbox_path.ButtonCustom2.Image"), System.Drawing.Image)
        Me.textbox_path.ButtonCustom2.Text = resources.GetString("textbox_path.ButtonCustom2.Text")
        Me.textbox_path.ButtonCustom2.Tooltip = resources.GetString("textbox_path.ButtonCustom2.Tooltip")
        Me.textbox_path.Name = "textbox_path"
        Me.textbox_path.PreventEnterBeep = True
        Me.textbox_path.TabStop = False
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        '
        '
        '
        Me.Label33.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Label33.Name = "Label33"
        '
        'patternParametersLabelPanel
        '
        resources.ApplyResources(Me.patternParametersLabelPanel, "patternParametersLabelPanel")
        Me.patternParametersLabelPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.patternParametersLabelPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.patternParametersLabelPanel.Controls.Add(Me.patternParametersLabel)
        Me.patternParametersLabelPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.patternParametersLabelPanel.Name = "patternParametersLabelPanel"
        Me.patternParametersLabelPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.patternParametersLabelPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.patternParametersLabelPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.patternParametersLabelPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.patternParametersLabelPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.patternParametersLabelPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.patternParametersLabelPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.patternParametersLabelPanel.Style.GradientAngle = 90
        '
        'patternParametersLabel
        '
        resources.ApplyResources(Me.patternParametersLabel, "patternParametersLabel")
        '
        '
        '
        Me.patternParametersLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.patternParametersLabel.Name = "patternParametersLabel"
        Me.patternParametersLabel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.patternParametersLabel.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'evaluationTypePanel
        '
        resources.ApplyResources(Me.evaluationTypePanel, "evaluationTypePanel")
        Me.evaluationTypePanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.evaluationTypePanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.evaluationTypePanel.Controls.Add(Me.LabelX4)
        Me.evaluationTypePanel.Controls.Add(Me.calculationCombobox)
        Me.evaluationTypePanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.evaluationTypePanel.Name = "evaluationTypePanel"
        Me.evaluationTypePanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.evaluationTypePanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.evaluationTypePanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.evaluationTypePanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.evaluationTypePanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.evaluationTypePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.evaluationTypePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.evaluationTypePanel.Style.GradientAngle = 90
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
        'calculationCombobox
        '
        resources.ApplyResources(Me.calculationCombobox, "calculationCombobox")
        Me.calculationCombobox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.calculationCombobox.FormattingEnabled = True
        Me.calculationCombobox.Items.AddRange(New Object() {resources.GetString("calculationCombobox.Items"), resources.GetString("calculationCombobox.Items1"), resources.GetString("calculationCombobox.Items2")})
        Me.calculationCombobox.Name = "calculationCombobox"
        '
        'panel_title
        '
        resources.ApplyResources(Me.panel_title, "panel_title")
        Me.panel_title.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_title.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_title.Controls.Add(Me.lbl_title)
        Me.panel_title.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_title.Name = "panel_title"
        Me.panel_title.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_title.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_title.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_title.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_title.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_title.Style.GradientAngle = 90
        '
        'lbl_title
        '
        resources.ApplyResources(Me.lbl_title, "lbl_title")
        '
        '
        '
        Me.lbl_title.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_title.Name = "lbl_title"
        Me.lbl_title.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.lbl_title.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'BMEvaluateControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panel_all)
        Me.Name = "BMEvaluateControl"
        Me.panel_all.ResumeLayout(False)
        Me.panel_all.PerformLayout()
        Me.ringPropertiesPanel.ResumeLayout(False)
        Me.ringPropertiesPanel.PerformLayout()
        Me.progressBarPanel.ResumeLayout(False)
        Me.evaluateButtonPanel.ResumeLayout(False)
        Me.evaluateUACPanel.ResumeLayout(False)
        Me.attributesPanel.ResumeLayout(False)
        Me.attributesPanel.PerformLayout()
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.defaultDensityParameter.ResumeLayout(False)
        Me.defaultDensityParameter.PerformLayout()
        Me.patternParametersPanel.ResumeLayout(False)
        Me.patternParametersPanel.PerformLayout()
        Me.patternParametersLabelPanel.ResumeLayout(False)
        Me.patternParametersLabelPanel.PerformLayout()
        Me.evaluationTypePanel.ResumeLayout(False)
        Me.panel_title.ResumeLayout(False)
        Me.panel_title.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents calculationProgressBar As CalteNor.ProgressBarWithStatus
    Friend WithEvents evaluateUACButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents AttributesListBox As System.Windows.Forms.CheckedListBox
    Friend WithEvents dui_default_density As CalteNor.DoubleUnitInput3
    Friend WithEvents calculationCombobox As System.Windows.Forms.ComboBox
    Friend WithEvents DisplayRingsTree As Aegis.BlockModelEvaluationTree
    Private WithEvents panel_all As DevComponents.DotNetBar.PanelEx
    Private WithEvents ringPropertiesLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents progressBarPanel As DevComponents.DotNetBar.PanelEx
    Private WithEvents evaluateUACPanel As DevComponents.DotNetBar.PanelEx
    Private WithEvents attributesPanel As DevComponents.DotNetBar.PanelEx
    Private WithEvents attributesLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents defaultDensityParameter As DevComponents.DotNetBar.PanelEx
    Private WithEvents Label30 As DevComponents.DotNetBar.LabelX
    Private WithEvents patternParametersPanel As DevComponents.DotNetBar.PanelEx
    Private WithEvents btn_browse As DevComponents.DotNetBar.ButtonX
    Private WithEvents textbox_path As CalteNor.ThemeEnabledTextBox
    Private WithEvents Label33 As DevComponents.DotNetBar.LabelX
    Private WithEvents evaluationTypePanel As DevComponents.DotNetBar.PanelEx
    Private WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Private WithEvents panel_title As DevComponents.DotNetBar.PanelEx
    Private WithEvents lbl_title As DevComponents.DotNetBar.LabelX
    Private WithEvents ringPropertiesPanel As DevComponents.DotNetBar.PanelEx
    Private WithEvents textbox_name As CalteNor.ThemeEnabledTextBox
    Private WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Private WithEvents EvaluationResultsGrid As Aegis.BME_ResultsGrid
    Friend WithEvents patternParametersLabelPanel As DevComponents.DotNetBar.PanelEx
    Private WithEvents patternParametersLabel As DevComponents.DotNetBar.LabelX
    Private WithEvents evaluateButtonPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents evaluateButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents SelectAllButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SelectNoneButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents InvertSelectionButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
End Class
