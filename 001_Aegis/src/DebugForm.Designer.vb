Partial Class DebugForm
    Inherits ChildFormSuperClass

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DoubleDelimitedMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleDelimitedMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleDelimitedMinMaxComparer
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.TestLicensingButton = New DevComponents.DotNetBar.ButtonX
        Me.btn_view_grid_settings = New DevComponents.DotNetBar.ButtonX
        Me.btn_ring_view_grid_settings = New DevComponents.DotNetBar.ButtonItem
        Me.btn_plan_view_grid_settings = New DevComponents.DotNetBar.ButtonItem
        Me.btn_auto_reload_settings = New DevComponents.DotNetBar.ButtonItem
        Me.btn_calculate = New DevComponents.DotNetBar.ButtonX
        Me.btn_hole_angles = New DevComponents.DotNetBar.ButtonItem
        Me.btn_drifting = New DevComponents.DotNetBar.ButtonX
        Me.btn_drift_shape_editor = New DevComponents.DotNetBar.ButtonItem
        Me.btn_testing_drift_objects = New DevComponents.DotNetBar.ButtonItem
        Me.btn_drift_pattern_editor = New DevComponents.DotNetBar.ButtonItem
        Me.btn_test_forms = New DevComponents.DotNetBar.ButtonX
        Me.UnitConversionTestButton = New DevComponents.DotNetBar.ButtonItem
        Me.btn_costing = New DevComponents.DotNetBar.ButtonX
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem
        Me.btn_costmanager = New DevComponents.DotNetBar.ButtonItem
        Me.CopyHoles2Button = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonBulkOp = New DevComponents.DotNetBar.ButtonItem
        Me.ButtonX9 = New DevComponents.DotNetBar.ButtonX
        Me.btn_dist_polylines = New DevComponents.DotNetBar.ButtonItem
        Me.btn_new_project_form = New DevComponents.DotNetBar.ButtonX
        Me.GroupPanel7 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.CheckBoxX1 = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.NumericDelimitedTextBox_Label = New DevComponents.DotNetBar.LabelX
        Me.NumericDelimitedTextBox1 = New CalteNor.Common.BindingComponents.UnitNumericDisplayDelimitedTextbox
        Me.GroupPanel6 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.ReportSizesButton = New DevComponents.DotNetBar.ButtonX
        Me.ReportPageSizesButton = New DevComponents.DotNetBar.ButtonItem
        Me.ReportSizesFormButton = New DevComponents.DotNetBar.ButtonItem
        Me.BinaryReportButton = New DevComponents.DotNetBar.ButtonItem
        Me.WeldMeshButton = New DevComponents.DotNetBar.ButtonX
        Me.ButtonRepairNormals = New DevComponents.DotNetBar.ButtonX
        Me.ButtonX4 = New DevComponents.DotNetBar.ButtonX
        Me.btn_active_properties = New DevComponents.DotNetBar.ButtonItem
        Me.BMEButton = New DevComponents.DotNetBar.ButtonX
        Me.SplitMeshSubButton = New DevComponents.DotNetBar.ButtonItem
        Me.GetClosersButton = New DevComponents.DotNetBar.ButtonItem
        Me.SplitMeshNotBMESubButton = New DevComponents.DotNetBar.ButtonItem
        Me.SelectedMeshProperties = New DevComponents.DotNetBar.ButtonX
        Me.RandomizeColorsButton = New DevComponents.DotNetBar.ButtonX
        Me.BooleanGridVoxelizeButton = New DevComponents.DotNetBar.ButtonX
        Me.btn_new_voxelize = New DevComponents.DotNetBar.ButtonItem
        Me.btn_old_voxelize = New DevComponents.DotNetBar.ButtonItem
        Me.WireframeBlockModel = New DevComponents.DotNetBar.ButtonX
        Me.backFaceCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.btn_mesh_display_settings = New DevComponents.DotNetBar.ButtonX
        Me.CreateBoundariesButton = New DevComponents.DotNetBar.ButtonX
        Me.surfaceCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX
        Me.ButtonX3 = New DevComponents.DotNetBar.ButtonX
        Me.Button6 = New DevComponents.DotNetBar.ButtonX
        Me.ButtonX2 = New DevComponents.DotNetBar.ButtonX
        Me.Button10 = New DevComponents.DotNetBar.ButtonX
        Me.ButtonX1 = New DevComponents.DotNetBar.ButtonX
        Me.Button7 = New DevComponents.DotNetBar.ButtonX
        Me.Button8 = New DevComponents.DotNetBar.ButtonX
        Me.Button3 = New DevComponents.DotNetBar.ButtonX
        Me.Button4 = New DevComponents.DotNetBar.ButtonX
        Me.GroupPanel5 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.Button19 = New DevComponents.DotNetBar.ButtonX
        Me.Button18 = New DevComponents.DotNetBar.ButtonX
        Me.GroupPanel4 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.CopyRingsButton = New DevComponents.DotNetBar.ButtonX
        Me.LaunchBuildLines = New DevComponents.DotNetBar.ButtonX
        Me.ButtonExEx = New DevComponents.DotNetBar.ButtonX
        Me.RingAdjacencyMatrix = New DevComponents.DotNetBar.ButtonX
        Me.ExtractSlotPattButton = New DevComponents.DotNetBar.ButtonX
        Me.ButtonX8 = New DevComponents.DotNetBar.ButtonX
        Me.ButtonX6 = New DevComponents.DotNetBar.ButtonX
        Me.CADScreenshotButton = New DevComponents.DotNetBar.ButtonX
        Me.Button13 = New DevComponents.DotNetBar.ButtonX
        Me.Button11 = New DevComponents.DotNetBar.ButtonX
        Me.ReferenceLinePropertiesButton = New DevComponents.DotNetBar.ButtonX
        Me.ButtonX5 = New DevComponents.DotNetBar.ButtonX
        Me.Button2 = New DevComponents.DotNetBar.ButtonX
        Me.GroupPanel3 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.Button15 = New DevComponents.DotNetBar.ButtonX
        Me.Button14 = New DevComponents.DotNetBar.ButtonX
        Me.GroupPanel2 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.Button12 = New DevComponents.DotNetBar.ButtonX
        Me.Button9 = New DevComponents.DotNetBar.ButtonX
        Me.GroupPanel1 = New DevComponents.DotNetBar.Controls.GroupPanel
        Me.ExportIREDESButton = New DevComponents.DotNetBar.ButtonX
        Me.btn_export_all_reports = New DevComponents.DotNetBar.ButtonX
        Me.ButtonX10 = New DevComponents.DotNetBar.ButtonX
        Me.ExportToDmFormatButton = New DevComponents.DotNetBar.ButtonX
        Me.ImportRingsButton = New DevComponents.DotNetBar.ButtonX
        Me.ImportScenarioButton = New DevComponents.DotNetBar.ButtonX
        Me.ExportScenarioButton = New DevComponents.DotNetBar.ButtonX
        Me.BtnExportBlockModel = New DevComponents.DotNetBar.ButtonX
        Me.Button16 = New DevComponents.DotNetBar.ButtonX
        Me.Button1 = New DevComponents.DotNetBar.ButtonX
        Me.Button5 = New DevComponents.DotNetBar.ButtonX
        Me.btn_surveys = New DevComponents.DotNetBar.ButtonX
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem
        Me.btn_survey_xml_exact = New DevComponents.DotNetBar.ButtonItem
        Me.btn_export_survey_csv_exact = New DevComponents.DotNetBar.ButtonItem
        Me.ExportIREDES_DRPQual = New DevComponents.DotNetBar.ButtonItem
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem
        Me.btn_export_survey_random = New DevComponents.DotNetBar.ButtonItem
        Me.btn_export_survey_csv_random = New DevComponents.DotNetBar.ButtonItem
        Me.ImportDXFButton = New DevComponents.DotNetBar.ButtonX
        Me.ringsButton = New DevComponents.DotNetBar.ButtonX
        Me.OutputTextbox = New System.Windows.Forms.TextBox
        Me.okButton = New DevComponents.DotNetBar.ButtonX
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip
        Me.GradientPanel1.SuspendLayout()
        Me.GroupPanel7.SuspendLayout()
        Me.GroupPanel6.SuspendLayout()
        Me.GroupPanel5.SuspendLayout()
        Me.GroupPanel4.SuspendLayout()
        Me.GroupPanel3.SuspendLayout()
        Me.GroupPanel2.SuspendLayout()
        Me.GroupPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.Controls.Add(Me.TestLicensingButton)
        Me.GradientPanel1.Controls.Add(Me.btn_view_grid_settings)
        Me.GradientPanel1.Controls.Add(Me.btn_calculate)
        Me.GradientPanel1.Controls.Add(Me.btn_drifting)
        Me.GradientPanel1.Controls.Add(Me.btn_test_forms)
        Me.GradientPanel1.Controls.Add(Me.btn_costing)
        Me.GradientPanel1.Controls.Add(Me.ButtonX9)
        Me.GradientPanel1.Controls.Add(Me.btn_new_project_form)
        Me.GradientPanel1.Controls.Add(Me.GroupPanel7)
        Me.GradientPanel1.Controls.Add(Me.GroupPanel6)
        Me.GradientPanel1.Controls.Add(Me.GroupPanel5)
        Me.GradientPanel1.Controls.Add(Me.GroupPanel4)
        Me.GradientPanel1.Controls.Add(Me.GroupPanel3)
        Me.GradientPanel1.Controls.Add(Me.GroupPanel2)
        Me.GradientPanel1.Controls.Add(Me.GroupPanel1)
        Me.GradientPanel1.Controls.Add(Me.OutputTextbox)
        Me.GradientPanel1.Controls.Add(Me.okButton)
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientAngle = 90.0!
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.Size = New System.Drawing.Size(798, 645)
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.TabIndex = 5
        '
        'TestLicensingButton
        '
        Me.TestLicensingButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.TestLicensingButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.TestLicensingButton.Location = New System.Drawing.Point(0, 0)
        Me.TestLicensingButton.Name = "TestLicensingButton"
        Me.TestLicensingButton.Size = New System.Drawing.Size(0, 0)
        Me.TestLicensingButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.TestLicensingButton.TabIndex = 0
        '
        'btn_view_grid_settings
        '
        Me.btn_view_grid_settings.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_view_grid_settings.AutoExpandOnClick = True
        Me.btn_view_grid_settings.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_view_grid_settings.Location = New System.Drawing.Point(648, 395)
        Me.btn_view_grid_settings.Name = "btn_view_grid_settings"
        Me.btn_view_grid_settings.Size = New System.Drawing.Size(137, 23)
        Me.btn_view_grid_settings.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_view_grid_settings.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_ring_view_grid_settings, Me.btn_plan_view_grid_settings, Me.btn_auto_reload_settings})
        Me.btn_view_grid_settings.TabIndex = 57
        Me.btn_view_grid_settings.Text = "View Grid Settings <octicon_gear:22,1><font size=""16""><octicon_triangle_down:8,-2 " & _
            "></octicon_triangle_down></font></octicon_gear>"
        '
        'btn_ring_view_grid_settings
        '
        Me.btn_ring_view_grid_settings.GlobalItem = False
        Me.btn_ring_view_grid_settings.Name = "btn_ring_view_grid_settings"
        Me.btn_ring_view_grid_settings.Text = "Ring View Grid Settings"
        '
        'btn_plan_view_grid_settings
        '
        Me.btn_plan_view_grid_settings.GlobalItem = False
        Me.btn_plan_view_grid_settings.Name = "btn_plan_view_grid_settings"
        Me.btn_plan_view_grid_settings.Text = "Plan View Grid Settings"
        '
        'btn_auto_reload_settings
        '
        Me.btn_auto_reload_settings.GlobalItem = False
        Me.btn_auto_reload_settings.Name = "btn_auto_reload_settings"
        Me.btn_auto_reload_settings.Text = "Auto-Reload Settings"
        '
        'btn_calculate
        '
        Me.btn_calculate.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_calculate.AutoExpandOnClick = True
        Me.btn_calculate.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_calculate.Location = New System.Drawing.Point(648, 366)
        Me.btn_calculate.Name = "btn_calculate"
        Me.btn_calculate.Size = New System.Drawing.Size(137, 23)
        Me.btn_calculate.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_calculate.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_hole_angles})
        Me.btn_calculate.TabIndex = 56
        Me.btn_calculate.Text = "Calculate<font size=""16""><octicon_triangle_down:8,-2 ></octicon_triangle_down></" & _
            "font>"
        '
        'btn_hole_angles
        '
        Me.btn_hole_angles.GlobalItem = False
        Me.btn_hole_angles.Name = "btn_hole_angles"
        Me.btn_hole_angles.Text = "Hole Angles"
        '
        'btn_drifting
        '
        Me.btn_drifting.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_drifting.AutoExpandOnClick = True
        Me.btn_drifting.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_drifting.Location = New System.Drawing.Point(148, 434)
        Me.btn_drifting.Name = "btn_drifting"
        Me.btn_drifting.Size = New System.Drawing.Size(116, 23)
        Me.btn_drifting.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_drifting.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_drift_shape_editor, Me.btn_testing_drift_objects, Me.btn_drift_pattern_editor})
        Me.btn_drifting.TabIndex = 54
        Me.btn_drifting.Text = ""
        '
        'btn_drift_shape_editor
        '
        Me.btn_drift_shape_editor.GlobalItem = False
        Me.btn_drift_shape_editor.Name = "btn_drift_shape_editor"
        Me.btn_drift_shape_editor.Text = ""
        '
        'btn_testing_drift_objects
        '
        Me.btn_testing_drift_objects.GlobalItem = False
        Me.btn_testing_drift_objects.Name = "btn_testing_drift_objects"
        Me.btn_testing_drift_objects.Text = ""
        '
        'btn_drift_pattern_editor
        '
        Me.btn_drift_pattern_editor.GlobalItem = False
        Me.btn_drift_pattern_editor.Name = "btn_drift_pattern_editor"
        Me.btn_drift_pattern_editor.Text = ""
        '
        'btn_test_forms
        '
        Me.btn_test_forms.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_test_forms.AutoExpandOnClick = True
        Me.btn_test_forms.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_test_forms.Location = New System.Drawing.Point(648, 337)
        Me.btn_test_forms.Name = "btn_test_forms"
        Me.btn_test_forms.Size = New System.Drawing.Size(137, 23)
        Me.btn_test_forms.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_test_forms.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.UnitConversionTestButton})
        Me.btn_test_forms.TabIndex = 53
        Me.btn_test_forms.Text = ""
        '
        'UnitConversionTestButton
        '
        Me.UnitConversionTestButton.GlobalItem = False
        Me.UnitConversionTestButton.Name = "UnitConversionTestButton"
        Me.UnitConversionTestButton.Text = ""
        '
        'btn_costing
        '
        Me.btn_costing.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_costing.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_costing.Location = New System.Drawing.Point(648, 308)
        Me.btn_costing.Name = "btn_costing"
        Me.btn_costing.Size = New System.Drawing.Size(137, 23)
        Me.btn_costing.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_costing.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem1, Me.btn_costmanager, Me.CopyHoles2Button, Me.ButtonBulkOp})
        Me.btn_costing.TabIndex = 51
        Me.btn_costing.Text = ""
        '
        'ButtonItem1
        '
        Me.ButtonItem1.GlobalItem = False
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.Text = ""
        '
        'btn_costmanager
        '
        Me.btn_costmanager.GlobalItem = False
        Me.btn_costmanager.Name = "btn_costmanager"
        Me.btn_costmanager.Text = ""
        '
        'CopyHoles2Button
        '
        Me.CopyHoles2Button.GlobalItem = False
        Me.CopyHoles2Button.Name = "CopyHoles2Button"
        Me.CopyHoles2Button.Text = ""
        '
        'ButtonBulkOp
        '
        Me.ButtonBulkOp.Name = "ButtonBulkOp"
        '
        'ButtonX9
        '
        Me.ButtonX9.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX9.AutoExpandOnClick = True
        Me.ButtonX9.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX9.Location = New System.Drawing.Point(648, 278)
        Me.ButtonX9.Name = "ButtonX9"
        Me.ButtonX9.Size = New System.Drawing.Size(137, 23)
        Me.ButtonX9.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX9.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_dist_polylines})
        Me.ButtonX9.TabIndex = 50
        Me.ButtonX9.Text = "Export Distance Polylines <font size=""16""><octicon_triangle_down:8,-2 ></octicon_" & _
            "triangle_down></font>"
        '
        'btn_dist_polylines
        '
        Me.btn_dist_polylines.GlobalItem = False
        Me.btn_dist_polylines.Name = "btn_dist_polylines"
        Me.btn_dist_polylines.Text = "Extract Distance Polylines"
        '
        'btn_new_project_form
        '
        Me.btn_new_project_form.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_new_project_form.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_new_project_form.Location = New System.Drawing.Point(12, 434)
        Me.btn_new_project_form.Name = "btn_new_project_form"
        Me.btn_new_project_form.Size = New System.Drawing.Size(130, 23)
        Me.btn_new_project_form.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_new_project_form.TabIndex = 48
        Me.btn_new_project_form.Text = ""
        '
        'GroupPanel7
        '
        Me.GroupPanel7.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel7.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel7.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel7.Controls.Add(Me.CheckBoxX1)
        Me.GroupPanel7.Controls.Add(Me.NumericDelimitedTextBox_Label)
        Me.GroupPanel7.Controls.Add(Me.NumericDelimitedTextBox1)
        Me.GroupPanel7.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel7.Location = New System.Drawing.Point(12, 369)
        Me.GroupPanel7.Name = "GroupPanel7"
        Me.GroupPanel7.Size = New System.Drawing.Size(278, 52)
        '
        '
        '
        Me.GroupPanel7.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel7.Style.BackColorGradientAngle = 90
        Me.GroupPanel7.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel7.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel7.Style.BorderBottomWidth = 1
        Me.GroupPanel7.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel7.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel7.Style.BorderLeftWidth = 1
        Me.GroupPanel7.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel7.Style.BorderRightWidth = 1
        Me.GroupPanel7.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel7.Style.BorderTopWidth = 1
        Me.GroupPanel7.Style.CornerDiameter = 4
        Me.GroupPanel7.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel7.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel7.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel7.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel7.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel7.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel7.TabIndex = 47
        Me.GroupPanel7.Text = "Filters"
        '
        'CheckBoxX1
        '
        Me.CheckBoxX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CheckBoxX1.Location = New System.Drawing.Point(169, 9)
        Me.CheckBoxX1.Name = "CheckBoxX1"
        Me.CheckBoxX1.Size = New System.Drawing.Size(100, 14)
        Me.CheckBoxX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CheckBoxX1.TabIndex = 48
        Me.CheckBoxX1.Text = "Apply Filters"
        '
        'NumericDelimitedTextBox_Label
        '
        Me.NumericDelimitedTextBox_Label.BackgroundStyle.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.NumericDelimitedTextBox_Label.BackgroundStyle.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.NumericDelimitedTextBox_Label.BackgroundStyle.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.NumericDelimitedTextBox_Label.BackgroundStyle.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.NumericDelimitedTextBox_Label.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.NumericDelimitedTextBox_Label.Location = New System.Drawing.Point(153, 3)
        Me.NumericDelimitedTextBox_Label.Name = "NumericDelimitedTextBox_Label"
        Me.NumericDelimitedTextBox_Label.Size = New System.Drawing.Size(116, 20)
        Me.NumericDelimitedTextBox_Label.TabIndex = 47
        '
        'NumericDelimitedTextBox1
        '
        Me.NumericDelimitedTextBox1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.NumericDelimitedTextBox1.DefaultUnit = "ft"
        Me.NumericDelimitedTextBox1.DisplayBaseUnits = True
        Me.NumericDelimitedTextBox1.IsEditable = True
        Me.NumericDelimitedTextBox1.Location = New System.Drawing.Point(3, 3)
        DoubleDelimitedMinMaxComparer1.MaximumValue = System.Double.MaxValue
        DoubleDelimitedMinMaxComparer1.MinimumValue = System.Double.MinValue
        Me.NumericDelimitedTextBox1.MinMaxCompare = DoubleDelimitedMinMaxComparer1
        Me.NumericDelimitedTextBox1.Name = "NumericDelimitedTextBox1"
        Me.NumericDelimitedTextBox1.NumericTextBoxWidth = 115
        Me.NumericDelimitedTextBox1.RoundingProvider = Nothing
        Me.NumericDelimitedTextBox1.Size = New System.Drawing.Size(144, 20)
        Me.NumericDelimitedTextBox1.TabIndex = 46
        Me.NumericDelimitedTextBox1.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.NumericDelimitedTextBox1.Units = Nothing
        Me.NumericDelimitedTextBox1.Values = Nothing
        '
        'GroupPanel6
        '
        Me.GroupPanel6.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel6.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel6.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel6.Controls.Add(Me.ReportSizesButton)
        Me.GroupPanel6.Controls.Add(Me.WeldMeshButton)
        Me.GroupPanel6.Controls.Add(Me.ButtonRepairNormals)
        Me.GroupPanel6.Controls.Add(Me.ButtonX4)
        Me.GroupPanel6.Controls.Add(Me.BMEButton)
        Me.GroupPanel6.Controls.Add(Me.SelectedMeshProperties)
        Me.GroupPanel6.Controls.Add(Me.RandomizeColorsButton)
        Me.GroupPanel6.Controls.Add(Me.BooleanGridVoxelizeButton)
        Me.GroupPanel6.Controls.Add(Me.WireframeBlockModel)
        Me.GroupPanel6.Controls.Add(Me.backFaceCheckBox)
        Me.GroupPanel6.Controls.Add(Me.btn_mesh_display_settings)
        Me.GroupPanel6.Controls.Add(Me.CreateBoundariesButton)
        Me.GroupPanel6.Controls.Add(Me.surfaceCheckBox)
        Me.GroupPanel6.Controls.Add(Me.ButtonX3)
        Me.GroupPanel6.Controls.Add(Me.Button6)
        Me.GroupPanel6.Controls.Add(Me.ButtonX2)
        Me.GroupPanel6.Controls.Add(Me.Button10)
        Me.GroupPanel6.Controls.Add(Me.ButtonX1)
        Me.GroupPanel6.Controls.Add(Me.Button7)
        Me.GroupPanel6.Controls.Add(Me.Button8)
        Me.GroupPanel6.Controls.Add(Me.Button3)
        Me.GroupPanel6.Controls.Add(Me.Button4)
        Me.GroupPanel6.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel6.Location = New System.Drawing.Point(12, 12)
        Me.GroupPanel6.Name = "GroupPanel6"
        Me.GroupPanel6.Size = New System.Drawing.Size(278, 351)
        '
        '
        '
        Me.GroupPanel6.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel6.Style.BackColorGradientAngle = 90
        Me.GroupPanel6.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel6.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderBottomWidth = 1
        Me.GroupPanel6.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel6.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderLeftWidth = 1
        Me.GroupPanel6.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderRightWidth = 1
        Me.GroupPanel6.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel6.Style.BorderTopWidth = 1
        Me.GroupPanel6.Style.CornerDiameter = 4
        Me.GroupPanel6.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel6.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel6.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel6.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel6.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel6.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel6.TabIndex = 45
        Me.GroupPanel6.Text = "Base"
        '
        'ReportSizesButton
        '
        Me.ReportSizesButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ReportSizesButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ReportSizesButton.Location = New System.Drawing.Point(154, 264)
        Me.ReportSizesButton.Name = "ReportSizesButton"
        Me.ReportSizesButton.Size = New System.Drawing.Size(116, 23)
        Me.ReportSizesButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ReportSizesButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ReportPageSizesButton, Me.ReportSizesFormButton, Me.BinaryReportButton})
        Me.ReportSizesButton.TabIndex = 53
        Me.ReportSizesButton.Text = "Material Reports"
        '
        'ReportPageSizesButton
        '
        Me.ReportPageSizesButton.GlobalItem = False
        Me.ReportPageSizesButton.Name = "ReportPageSizesButton"
        Me.ReportPageSizesButton.Text = ""
        '
        'ReportSizesFormButton
        '
        Me.ReportSizesFormButton.GlobalItem = False
        Me.ReportSizesFormButton.Name = "ReportSizesFormButton"
        Me.ReportSizesFormButton.Text = ""
        '
        'BinaryReportButton
        '
        Me.BinaryReportButton.GlobalItem = False
        Me.BinaryReportButton.Name = "BinaryReportButton"
        Me.BinaryReportButton.Text = "Weld Report"
        '
        'WeldMeshButton
        '
        Me.WeldMeshButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.WeldMeshButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.WeldMeshButton.Location = New System.Drawing.Point(154, 293)
        Me.WeldMeshButton.Name = "WeldMeshButton"
        Me.WeldMeshButton.Size = New System.Drawing.Size(116, 23)
        Me.WeldMeshButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.WeldMeshButton.TabIndex = 52
        Me.WeldMeshButton.Text = "Weld Mesh"
        '
        'ButtonRepairNormals
        '
        Me.ButtonRepairNormals.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonRepairNormals.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonRepairNormals.Location = New System.Drawing.Point(153, 235)
        Me.ButtonRepairNormals.Name = "ButtonRepairNormals"
        Me.ButtonRepairNormals.Size = New System.Drawing.Size(116, 23)
        Me.ButtonRepairNormals.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonRepairNormals.TabIndex = 51
        Me.ButtonRepairNormals.Text = ""
        '
        'ButtonX4
        '
        Me.ButtonX4.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX4.AutoExpandOnClick = True
        Me.ButtonX4.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX4.Location = New System.Drawing.Point(153, 206)
        Me.ButtonX4.Name = "ButtonX4"
        Me.ButtonX4.Size = New System.Drawing.Size(117, 23)
        Me.ButtonX4.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX4.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_active_properties})
        Me.ButtonX4.TabIndex = 50
        Me.ButtonX4.Text = ""
        '
        'btn_active_properties
        '
        Me.btn_active_properties.GlobalItem = False
        Me.btn_active_properties.Name = "btn_active_properties"
        Me.btn_active_properties.Text = ""
        '
        'BMEButton
        '
        Me.BMEButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BMEButton.AutoExpandOnClick = True
        Me.BMEButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.BMEButton.Location = New System.Drawing.Point(5, 235)
        Me.BMEButton.Name = "BMEButton"
        Me.BMEButton.Size = New System.Drawing.Size(130, 23)
        Me.BMEButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BMEButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SplitMeshSubButton, Me.GetClosersButton, Me.SplitMeshNotBMESubButton})
        Me.BMEButton.TabIndex = 49
        Me.BMEButton.Text = "Results Grid"
        '
        'SplitMeshSubButton
        '
        Me.SplitMeshSubButton.Name = "SplitMeshSubButton"
        Me.SplitMeshSubButton.Text = ""
        '
        'GetClosersButton
        '
        Me.GetClosersButton.Name = "GetClosersButton"
        Me.GetClosersButton.Text = ""
        '
        'SplitMeshNotBMESubButton
        '
        Me.SplitMeshNotBMESubButton.GlobalItem = False
        Me.SplitMeshNotBMESubButton.Name = "SplitMeshNotBMESubButton"
        Me.SplitMeshNotBMESubButton.Text = ""
        '
        'SelectedMeshProperties
        '
        Me.SelectedMeshProperties.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.SelectedMeshProperties.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.SelectedMeshProperties.Location = New System.Drawing.Point(5, 293)
        Me.SelectedMeshProperties.Name = "SelectedMeshProperties"
        Me.SelectedMeshProperties.Size = New System.Drawing.Size(130, 23)
        Me.SelectedMeshProperties.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SelectedMeshProperties.TabIndex = 48
        Me.SelectedMeshProperties.Text = "Mesh Properties"
        '
        'RandomizeColorsButton
        '
        Me.RandomizeColorsButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.RandomizeColorsButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.RandomizeColorsButton.Location = New System.Drawing.Point(153, 148)
        Me.RandomizeColorsButton.Name = "RandomizeColorsButton"
        Me.RandomizeColorsButton.Size = New System.Drawing.Size(116, 23)
        Me.RandomizeColorsButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RandomizeColorsButton.TabIndex = 47
        Me.RandomizeColorsButton.Text = "IntervalGroup"
        '
        'BooleanGridVoxelizeButton
        '
        Me.BooleanGridVoxelizeButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BooleanGridVoxelizeButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.BooleanGridVoxelizeButton.Location = New System.Drawing.Point(153, 177)
        Me.BooleanGridVoxelizeButton.Name = "BooleanGridVoxelizeButton"
        Me.BooleanGridVoxelizeButton.Size = New System.Drawing.Size(117, 23)
        Me.BooleanGridVoxelizeButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BooleanGridVoxelizeButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_new_voxelize, Me.btn_old_voxelize})
        Me.BooleanGridVoxelizeButton.TabIndex = 46
        Me.BooleanGridVoxelizeButton.Text = "Block Model"
        '
        'btn_new_voxelize
        '
        Me.btn_new_voxelize.GlobalItem = False
        Me.btn_new_voxelize.Name = "btn_new_voxelize"
        Me.btn_new_voxelize.Text = ""
        '
        'btn_old_voxelize
        '
        Me.btn_old_voxelize.GlobalItem = False
        Me.btn_old_voxelize.Name = "btn_old_voxelize"
        Me.btn_old_voxelize.Text = ""
        '
        'WireframeBlockModel
        '
        Me.WireframeBlockModel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.WireframeBlockModel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.WireframeBlockModel.Location = New System.Drawing.Point(3, 206)
        Me.WireframeBlockModel.Name = "WireframeBlockModel"
        Me.WireframeBlockModel.Size = New System.Drawing.Size(132, 23)
        Me.WireframeBlockModel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.WireframeBlockModel.TabIndex = 46
        Me.WireframeBlockModel.Text = "Display Settings"
        '
        'backFaceCheckBox
        '
        Me.backFaceCheckBox.AutoSize = True
        Me.backFaceCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.backFaceCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.backFaceCheckBox.Location = New System.Drawing.Point(3, 6)
        Me.backFaceCheckBox.Name = "backFaceCheckBox"
        Me.backFaceCheckBox.Size = New System.Drawing.Size(101, 15)
        Me.backFaceCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.backFaceCheckBox.TabIndex = 9
        Me.backFaceCheckBox.Text = "Show Back Face"
        '
        'btn_mesh_display_settings
        '
        Me.btn_mesh_display_settings.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_mesh_display_settings.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_mesh_display_settings.Location = New System.Drawing.Point(5, 264)
        Me.btn_mesh_display_settings.Name = "btn_mesh_display_settings"
        Me.btn_mesh_display_settings.Size = New System.Drawing.Size(130, 23)
        Me.btn_mesh_display_settings.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_mesh_display_settings.TabIndex = 49
        Me.btn_mesh_display_settings.Text = ""
        '
        'CreateBoundariesButton
        '
        Me.CreateBoundariesButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CreateBoundariesButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.CreateBoundariesButton.Location = New System.Drawing.Point(153, 119)
        Me.CreateBoundariesButton.Name = "CreateBoundariesButton"
        Me.CreateBoundariesButton.Size = New System.Drawing.Size(116, 23)
        Me.CreateBoundariesButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CreateBoundariesButton.TabIndex = 27
        Me.CreateBoundariesButton.Text = "UG Boundaries"
        '
        'surfaceCheckBox
        '
        Me.surfaceCheckBox.AutoSize = True
        Me.surfaceCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.surfaceCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.surfaceCheckBox.Location = New System.Drawing.Point(3, 27)
        Me.surfaceCheckBox.Name = "surfaceCheckBox"
        Me.surfaceCheckBox.Size = New System.Drawing.Size(89, 15)
        Me.surfaceCheckBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.surfaceCheckBox.TabIndex = 8
        Me.surfaceCheckBox.Text = "Surface Blocks"
        '
        'ButtonX3
        '
        Me.ButtonX3.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX3.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX3.Location = New System.Drawing.Point(3, 177)
        Me.ButtonX3.Name = "ButtonX3"
        Me.ButtonX3.Size = New System.Drawing.Size(132, 23)
        Me.ButtonX3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX3.TabIndex = 26
        Me.ButtonX3.Text = "Variable Depth"
        '
        'Button6
        '
        Me.Button6.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button6.Location = New System.Drawing.Point(153, 3)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(116, 23)
        Me.Button6.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button6.TabIndex = 14
        Me.Button6.Text = "Inventory"
        '
        'ButtonX2
        '
        Me.ButtonX2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX2.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX2.Location = New System.Drawing.Point(3, 90)
        Me.ButtonX2.Name = "ButtonX2"
        Me.ButtonX2.Size = New System.Drawing.Size(132, 23)
        Me.ButtonX2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX2.TabIndex = 25
        Me.ButtonX2.Text = "Pack Weights"
        '
        'Button10
        '
        Me.Button10.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button10.Location = New System.Drawing.Point(3, 61)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(132, 23)
        Me.Button10.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button10.TabIndex = 23
        Me.Button10.Text = "Widths"
        '
        'ButtonX1
        '
        Me.ButtonX1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX1.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX1.Location = New System.Drawing.Point(3, 148)
        Me.ButtonX1.Name = "ButtonX1"
        Me.ButtonX1.Size = New System.Drawing.Size(132, 23)
        Me.ButtonX1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX1.TabIndex = 24
        Me.ButtonX1.Text = "Long Walls"
        '
        'Button7
        '
        Me.Button7.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button7.Location = New System.Drawing.Point(153, 90)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(116, 23)
        Me.Button7.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button7.TabIndex = 15
        Me.Button7.Text = "Place Rings"
        '
        'Button8
        '
        Me.Button8.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button8.Location = New System.Drawing.Point(3, 119)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(132, 23)
        Me.Button8.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button8.TabIndex = 16
        Me.Button8.Text = "Depths"
        '
        'Button3
        '
        Me.Button3.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button3.Location = New System.Drawing.Point(153, 61)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(116, 23)
        Me.Button3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Fix Compounds"
        '
        'Button4
        '
        Me.Button4.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button4.Location = New System.Drawing.Point(153, 32)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(116, 23)
        Me.Button4.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button4.TabIndex = 6
        Me.Button4.Text = "Perpendicular Area"
        '
        'GroupPanel5
        '
        Me.GroupPanel5.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel5.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel5.Controls.Add(Me.Button19)
        Me.GroupPanel5.Controls.Add(Me.Button18)
        Me.GroupPanel5.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel5.Location = New System.Drawing.Point(637, 188)
        Me.GroupPanel5.Name = "GroupPanel5"
        Me.GroupPanel5.Size = New System.Drawing.Size(154, 84)
        '
        '
        '
        Me.GroupPanel5.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel5.Style.BackColorGradientAngle = 90
        Me.GroupPanel5.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel5.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderBottomWidth = 1
        Me.GroupPanel5.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel5.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderLeftWidth = 1
        Me.GroupPanel5.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderRightWidth = 1
        Me.GroupPanel5.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel5.Style.BorderTopWidth = 1
        Me.GroupPanel5.Style.CornerDiameter = 4
        Me.GroupPanel5.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel5.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel5.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel5.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel5.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel5.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel5.TabIndex = 45
        Me.GroupPanel5.Text = "Connector"
        '
        'Button19
        '
        Me.Button19.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button19.Location = New System.Drawing.Point(8, 8)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(137, 23)
        Me.Button19.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button19.TabIndex = 38
        Me.Button19.Text = "Fix Boundary Joins"
        '
        'Button18
        '
        Me.Button18.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button18.Location = New System.Drawing.Point(8, 37)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(137, 23)
        Me.Button18.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button18.TabIndex = 37
        Me.Button18.Text = "Block Model"
        '
        'GroupPanel4
        '
        Me.GroupPanel4.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel4.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel4.Controls.Add(Me.CopyRingsButton)
        Me.GroupPanel4.Controls.Add(Me.LaunchBuildLines)
        Me.GroupPanel4.Controls.Add(Me.ButtonExEx)
        Me.GroupPanel4.Controls.Add(Me.RingAdjacencyMatrix)
        Me.GroupPanel4.Controls.Add(Me.ExtractSlotPattButton)
        Me.GroupPanel4.Controls.Add(Me.ButtonX8)
        Me.GroupPanel4.Controls.Add(Me.ButtonX6)
        Me.GroupPanel4.Controls.Add(Me.CADScreenshotButton)
        Me.GroupPanel4.Controls.Add(Me.Button13)
        Me.GroupPanel4.Controls.Add(Me.Button11)
        Me.GroupPanel4.Controls.Add(Me.ReferenceLinePropertiesButton)
        Me.GroupPanel4.Controls.Add(Me.ButtonX5)
        Me.GroupPanel4.Controls.Add(Me.Button2)
        Me.GroupPanel4.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel4.Location = New System.Drawing.Point(296, 12)
        Me.GroupPanel4.Name = "GroupPanel4"
        Me.GroupPanel4.Size = New System.Drawing.Size(197, 409)
        '
        '
        '
        Me.GroupPanel4.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel4.Style.BackColorGradientAngle = 90
        Me.GroupPanel4.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel4.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderBottomWidth = 1
        Me.GroupPanel4.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel4.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderLeftWidth = 1
        Me.GroupPanel4.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderRightWidth = 1
        Me.GroupPanel4.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel4.Style.BorderTopWidth = 1
        Me.GroupPanel4.Style.CornerDiameter = 4
        Me.GroupPanel4.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel4.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel4.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel4.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel4.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel4.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel4.TabIndex = 44
        Me.GroupPanel4.Text = "Review"
        '
        'CopyRingsButton
        '
        Me.CopyRingsButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CopyRingsButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.CopyRingsButton.Location = New System.Drawing.Point(8, 332)
        Me.CopyRingsButton.Name = "CopyRingsButton"
        Me.CopyRingsButton.Size = New System.Drawing.Size(174, 23)
        Me.CopyRingsButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CopyRingsButton.TabIndex = 46
        Me.CopyRingsButton.Text = "Review Mines..."
        '
        'LaunchBuildLines
        '
        Me.LaunchBuildLines.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.LaunchBuildLines.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.LaunchBuildLines.Location = New System.Drawing.Point(8, 248)
        Me.LaunchBuildLines.Name = "LaunchBuildLines"
        Me.LaunchBuildLines.Size = New System.Drawing.Size(174, 23)
        Me.LaunchBuildLines.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.LaunchBuildLines.TabIndex = 44
        Me.LaunchBuildLines.Text = "Launch BuildLines"
        '
        'ButtonExEx
        '
        Me.ButtonExEx.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonExEx.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonExEx.Location = New System.Drawing.Point(8, 306)
        Me.ButtonExEx.Name = "ButtonExEx"
        Me.ButtonExEx.Size = New System.Drawing.Size(174, 20)
        Me.ButtonExEx.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonExEx.TabIndex = 0
        Me.ButtonExEx.Text = ""
        '
        'RingAdjacencyMatrix
        '
        Me.RingAdjacencyMatrix.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.RingAdjacencyMatrix.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.RingAdjacencyMatrix.Location = New System.Drawing.Point(8, 361)
        Me.RingAdjacencyMatrix.Name = "RingAdjacencyMatrix"
        Me.RingAdjacencyMatrix.Size = New System.Drawing.Size(174, 23)
        Me.RingAdjacencyMatrix.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RingAdjacencyMatrix.TabIndex = 45
        Me.RingAdjacencyMatrix.Text = "Mineable Stacks"
        '
        'ExtractSlotPattButton
        '
        Me.ExtractSlotPattButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ExtractSlotPattButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ExtractSlotPattButton.Location = New System.Drawing.Point(8, 278)
        Me.ExtractSlotPattButton.Name = "ExtractSlotPattButton"
        Me.ExtractSlotPattButton.Size = New System.Drawing.Size(174, 23)
        Me.ExtractSlotPattButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ExtractSlotPattButton.TabIndex = 44
        Me.ExtractSlotPattButton.Text = "Extract Slot Patterns"
        '
        'ButtonX8
        '
        Me.ButtonX8.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX8.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX8.Location = New System.Drawing.Point(8, 219)
        Me.ButtonX8.Name = "ButtonX8"
        Me.ButtonX8.Size = New System.Drawing.Size(174, 23)
        Me.ButtonX8.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX8.TabIndex = 43
        Me.ButtonX8.Text = "Calculate Dilution..."
        '
        'ButtonX6
        '
        Me.ButtonX6.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX6.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX6.Location = New System.Drawing.Point(8, 189)
        Me.ButtonX6.Name = "ButtonX6"
        Me.ButtonX6.Size = New System.Drawing.Size(174, 23)
        Me.ButtonX6.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX6.TabIndex = 41
        Me.ButtonX6.Text = "Analyze Workplan..."
        '
        'CADScreenshotButton
        '
        Me.CADScreenshotButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CADScreenshotButton.Location = New System.Drawing.Point(8, 6)
        Me.CADScreenshotButton.Name = "CADScreenshotButton"
        Me.CADScreenshotButton.Size = New System.Drawing.Size(174, 23)
        Me.CADScreenshotButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.CADScreenshotButton.TabIndex = 28
        Me.CADScreenshotButton.Text = "Create Standard Stope Slot"
        '
        'Button13
        '
        Me.Button13.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button13.Location = New System.Drawing.Point(8, 32)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(174, 23)
        Me.Button13.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button13.TabIndex = 33
        Me.Button13.Text = "Create Ring Telescopes"
        '
        'Button11
        '
        Me.Button11.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button11.Location = New System.Drawing.Point(8, 61)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(174, 23)
        Me.Button11.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button11.TabIndex = 24
        Me.Button11.Text = "Create Saddle Levels"
        '
        'ReferenceLinePropertiesButton
        '
        Me.ReferenceLinePropertiesButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ReferenceLinePropertiesButton.Location = New System.Drawing.Point(8, 90)
        Me.ReferenceLinePropertiesButton.Name = "ReferenceLinePropertiesButton"
        Me.ReferenceLinePropertiesButton.Size = New System.Drawing.Size(174, 23)
        Me.ReferenceLinePropertiesButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ReferenceLinePropertiesButton.TabIndex = 27
        Me.ReferenceLinePropertiesButton.Text = "Modeling Issue.."
        '
        'ButtonX5
        '
        Me.ButtonX5.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX5.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX5.Location = New System.Drawing.Point(8, 160)
        Me.ButtonX5.Name = "ButtonX5"
        Me.ButtonX5.Size = New System.Drawing.Size(174, 23)
        Me.ButtonX5.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX5.TabIndex = 40
        Me.ButtonX5.Text = "Workplans..."
        '
        'Button2
        '
        Me.Button2.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button2.Location = New System.Drawing.Point(8, 119)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(174, 35)
        Me.Button2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button2.TabIndex = 25
        Me.Button2.Text = "Create Exploration Levels"
        '
        'GroupPanel3
        '
        Me.GroupPanel3.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel3.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel3.Controls.Add(Me.Button15)
        Me.GroupPanel3.Controls.Add(Me.Button14)
        Me.GroupPanel3.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel3.Location = New System.Drawing.Point(637, 101)
        Me.GroupPanel3.Name = "GroupPanel3"
        Me.GroupPanel3.Size = New System.Drawing.Size(154, 81)
        '
        '
        '
        Me.GroupPanel3.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel3.Style.BackColorGradientAngle = 90
        Me.GroupPanel3.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel3.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderBottomWidth = 1
        Me.GroupPanel3.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel3.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderLeftWidth = 1
        Me.GroupPanel3.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderRightWidth = 1
        Me.GroupPanel3.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel3.Style.BorderTopWidth = 1
        Me.GroupPanel3.Style.CornerDiameter = 4
        Me.GroupPanel3.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel3.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel3.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel3.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel3.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel3.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel3.TabIndex = 43
        Me.GroupPanel3.Text = "Operations"
        '
        'Button15
        '
        Me.Button15.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button15.Location = New System.Drawing.Point(4, 33)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(141, 23)
        Me.Button15.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button15.TabIndex = 35
        Me.Button15.Text = "Perform Yield Transfer.."
        '
        'Button14
        '
        Me.Button14.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button14.Location = New System.Drawing.Point(5, 4)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(140, 23)
        Me.Button14.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button14.TabIndex = 34
        Me.Button14.Text = "Perform Mine Design"
        '
        'GroupPanel2
        '
        Me.GroupPanel2.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel2.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel2.Controls.Add(Me.Button12)
        Me.GroupPanel2.Controls.Add(Me.Button9)
        Me.GroupPanel2.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel2.Location = New System.Drawing.Point(637, 12)
        Me.GroupPanel2.Name = "GroupPanel2"
        Me.GroupPanel2.Size = New System.Drawing.Size(154, 83)
        '
        '
        '
        Me.GroupPanel2.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel2.Style.BackColorGradientAngle = 90
        Me.GroupPanel2.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel2.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderBottomWidth = 1
        Me.GroupPanel2.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel2.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderLeftWidth = 1
        Me.GroupPanel2.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderRightWidth = 1
        Me.GroupPanel2.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel2.Style.BorderTopWidth = 1
        Me.GroupPanel2.Style.CornerDiameter = 4
        Me.GroupPanel2.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel2.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel2.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel2.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel2.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel2.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel2.TabIndex = 42
        Me.GroupPanel2.Text = "Create"
        '
        'Button12
        '
        Me.Button12.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button12.Location = New System.Drawing.Point(7, 34)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(138, 23)
        Me.Button12.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button12.TabIndex = 30
        Me.Button12.Text = "Create Pump Inlets"
        '
        'Button9
        '
        Me.Button9.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button9.Location = New System.Drawing.Point(7, 5)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(138, 23)
        Me.Button9.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button9.TabIndex = 29
        Me.Button9.Text = "Create Pontoons"
        '
        'GroupPanel1
        '
        Me.GroupPanel1.BackColor = System.Drawing.Color.Transparent
        Me.GroupPanel1.CanvasColor = System.Drawing.SystemColors.Control
        Me.GroupPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.GroupPanel1.Controls.Add(Me.ExportIREDESButton)
        Me.GroupPanel1.Controls.Add(Me.btn_export_all_reports)
        Me.GroupPanel1.Controls.Add(Me.ButtonX10)
        Me.GroupPanel1.Controls.Add(Me.ExportToDmFormatButton)
        Me.GroupPanel1.Controls.Add(Me.ImportRingsButton)
        Me.GroupPanel1.Controls.Add(Me.ImportScenarioButton)
        Me.GroupPanel1.Controls.Add(Me.ExportScenarioButton)
        Me.GroupPanel1.Controls.Add(Me.BtnExportBlockModel)
        Me.GroupPanel1.Controls.Add(Me.Button16)
        Me.GroupPanel1.Controls.Add(Me.Button1)
        Me.GroupPanel1.Controls.Add(Me.Button5)
        Me.GroupPanel1.Controls.Add(Me.btn_surveys)
        Me.GroupPanel1.Controls.Add(Me.ImportDXFButton)
        Me.GroupPanel1.Controls.Add(Me.ringsButton)
        Me.GroupPanel1.DisabledBackColor = System.Drawing.Color.Empty
        Me.GroupPanel1.Location = New System.Drawing.Point(499, 12)
        Me.GroupPanel1.Name = "GroupPanel1"
        Me.GroupPanel1.Size = New System.Drawing.Size(132, 409)
        '
        '
        '
        Me.GroupPanel1.Style.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.GroupPanel1.Style.BackColorGradientAngle = 90
        Me.GroupPanel1.Style.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.GroupPanel1.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderBottomWidth = 1
        Me.GroupPanel1.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.GroupPanel1.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderLeftWidth = 1
        Me.GroupPanel1.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderRightWidth = 1
        Me.GroupPanel1.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
        Me.GroupPanel1.Style.BorderTopWidth = 1
        Me.GroupPanel1.Style.CornerDiameter = 4
        Me.GroupPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
        Me.GroupPanel1.Style.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.GroupPanel1.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.GroupPanel1.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
        '
        '
        '
        Me.GroupPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.GroupPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.GroupPanel1.TabIndex = 41
        Me.GroupPanel1.Text = "Report Options"
        '
        'ExportIREDESButton
        '
        Me.ExportIREDESButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ExportIREDESButton.Location = New System.Drawing.Point(0, 0)
        Me.ExportIREDESButton.Name = "ExportIREDESButton"
        Me.ExportIREDESButton.Size = New System.Drawing.Size(0, 0)
        Me.ExportIREDESButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ExportIREDESButton.TabIndex = 0
        '
        'btn_export_all_reports
        '
        Me.btn_export_all_reports.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_export_all_reports.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_export_all_reports.Location = New System.Drawing.Point(3, 356)
        Me.btn_export_all_reports.Name = "btn_export_all_reports"
        Me.btn_export_all_reports.Size = New System.Drawing.Size(119, 23)
        Me.btn_export_all_reports.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_export_all_reports.TabIndex = 52
        Me.btn_export_all_reports.Text = "Export All Reports"
        '
        'ButtonX10
        '
        Me.ButtonX10.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ButtonX10.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonX10.Location = New System.Drawing.Point(2, 327)
        Me.ButtonX10.Name = "ButtonX10"
        Me.ButtonX10.Size = New System.Drawing.Size(120, 23)
        Me.ButtonX10.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonX10.TabIndex = 51
        Me.ButtonX10.Text = "Export Reports..."
        '
        'ExportToDmFormatButton
        '
        Me.ExportToDmFormatButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ExportToDmFormatButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ExportToDmFormatButton.Location = New System.Drawing.Point(2, 298)
        Me.ExportToDmFormatButton.Name = "ExportToDmFormatButton"
        Me.ExportToDmFormatButton.Size = New System.Drawing.Size(120, 23)
        Me.ExportToDmFormatButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ExportToDmFormatButton.TabIndex = 49
        Me.ExportToDmFormatButton.Text = "Export To Specific Format.."
        '
        'ImportRingsButton
        '
        Me.ImportRingsButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ImportRingsButton.Location = New System.Drawing.Point(2, 238)
        Me.ImportRingsButton.Name = "ImportRingsButton"
        Me.ImportRingsButton.Size = New System.Drawing.Size(120, 25)
        Me.ImportRingsButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ImportRingsButton.TabIndex = 50
        Me.ImportRingsButton.Text = "Import Rings"
        '
        'ImportScenarioButton
        '
        Me.ImportScenarioButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ImportScenarioButton.Location = New System.Drawing.Point(2, 209)
        Me.ImportScenarioButton.Name = "ImportScenarioButton"
        Me.ImportScenarioButton.Size = New System.Drawing.Size(120, 25)
        Me.ImportScenarioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ImportScenarioButton.TabIndex = 49
        Me.ImportScenarioButton.Text = "Import Scenario"
        '
        'ExportScenarioButton
        '
        Me.ExportScenarioButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ExportScenarioButton.Location = New System.Drawing.Point(2, 180)
        Me.ExportScenarioButton.Name = "ExportScenarioButton"
        Me.ExportScenarioButton.Size = New System.Drawing.Size(120, 25)
        Me.ExportScenarioButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ExportScenarioButton.TabIndex = 48
        Me.ExportScenarioButton.Text = "Export Scenario"
        '
        'BtnExportBlockModel
        '
        Me.BtnExportBlockModel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.BtnExportBlockModel.Location = New System.Drawing.Point(2, 151)
        Me.BtnExportBlockModel.Name = "BtnExportBlockModel"
        Me.BtnExportBlockModel.Size = New System.Drawing.Size(120, 25)
        Me.BtnExportBlockModel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.BtnExportBlockModel.TabIndex = 46
        Me.BtnExportBlockModel.Text = "Export To CAD..."
        '
        'Button16
        '
        Me.Button16.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button16.Location = New System.Drawing.Point(2, 122)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(120, 25)
        Me.Button16.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button16.TabIndex = 27
        Me.Button16.Text = "Export Point Cloud..."
        '
        'Button1
        '
        Me.Button1.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button1.Location = New System.Drawing.Point(2, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 25)
        Me.Button1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Section Block Model"
        '
        'Button5
        '
        Me.Button5.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Button5.Location = New System.Drawing.Point(2, 93)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(120, 25)
        Me.Button5.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Button5.TabIndex = 12
        Me.Button5.Text = "Export Ring Data..."
        '
        'btn_surveys
        '
        Me.btn_surveys.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_surveys.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_surveys.Location = New System.Drawing.Point(2, 267)
        Me.btn_surveys.Name = "btn_surveys"
        Me.btn_surveys.Size = New System.Drawing.Size(120, 25)
        Me.btn_surveys.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.btn_surveys.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem1, Me.btn_survey_xml_exact, Me.btn_export_survey_csv_exact, Me.ExportIREDES_DRPQual, Me.LabelItem2, Me.btn_export_survey_random, Me.btn_export_survey_csv_random})
        Me.btn_surveys.TabIndex = 42
        Me.btn_surveys.Text = "Surveys<font size=""16""><octicon_triangle_down:8,-2 ></octicon_triangle_down></fo" & _
            "nt>"
        '
        'LabelItem1
        '
        Me.LabelItem1.BackColor = System.Drawing.Color.LightGray
        Me.LabelItem1.GlobalItem = False
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.Text = "Transfer to CAD"
        '
        'btn_survey_xml_exact
        '
        Me.btn_survey_xml_exact.GlobalItem = False
        Me.btn_survey_xml_exact.Name = "btn_survey_xml_exact"
        Me.btn_survey_xml_exact.Text = "Export Exact Surveys - MMB Format"
        '
        'btn_export_survey_csv_exact
        '
        Me.btn_export_survey_csv_exact.GlobalItem = False
        Me.btn_export_survey_csv_exact.Name = "btn_export_survey_csv_exact"
        Me.btn_export_survey_csv_exact.Text = "Export Exact Surveys - csv Format"
        '
        'ExportIREDES_DRPQual
        '
        Me.ExportIREDES_DRPQual.GlobalItem = False
        Me.ExportIREDES_DRPQual.Name = "ExportIREDES_DRPQual"
        Me.ExportIREDES_DRPQual.Text = "Export To IREDES.."
        '
        'LabelItem2
        '
        Me.LabelItem2.BackColor = System.Drawing.Color.LightGray
        Me.LabelItem2.GlobalItem = False
        Me.LabelItem2.Name = "LabelItem2"
        Me.LabelItem2.Text = "Synthetic"
        '
        'btn_export_survey_random
        '
        Me.btn_export_survey_random.GlobalItem = False
        Me.btn_export_survey_random.Name = "btn_export_survey_random"
        Me.btn_export_survey_random.Text = "Export Exact Surveys - MMB Format"
        '
        'btn_export_survey_csv_random
        '
        Me.btn_export_survey_csv_random.GlobalItem = False
        Me.btn_export_survey_csv_random.Name = "btn_export_survey_csv_random"
        Me.btn_export_survey_csv_random.Text = "Export Random Surveys - csv Format"
        '
        'ImportDXFButton
        '
        Me.ImportDXFButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ImportDXFButton.Location = New System.Drawing.Point(2, 64)
        Me.ImportDXFButton.Name = "ImportDXFButton"
        Me.ImportDXFButton.Size = New System.Drawing.Size(120, 25)
        Me.ImportDXFButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ImportDXFButton.TabIndex = 26
        Me.ImportDXFButton.Text = "Import Reserves..."
        '
        'ringsButton
        '
        Me.ringsButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ringsButton.Location = New System.Drawing.Point(2, 35)
        Me.ringsButton.Name = "ringsButton"
        Me.ringsButton.Size = New System.Drawing.Size(120, 25)
        Me.ringsButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ringsButton.TabIndex = 11
        Me.ringsButton.Text = "Export Rings..."
        '
        'OutputTextbox
        '
        Me.OutputTextbox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OutputTextbox.BackColor = System.Drawing.Color.Black
        Me.OutputTextbox.Font = New System.Drawing.Font("Courier New", 9.75!)
        Me.OutputTextbox.ForeColor = System.Drawing.Color.Lime
        Me.OutputTextbox.Location = New System.Drawing.Point(12, 466)
        Me.OutputTextbox.Multiline = True
        Me.OutputTextbox.Name = "OutputTextbox"
        Me.OutputTextbox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.OutputTextbox.Size = New System.Drawing.Size(780, 138)
        Me.OutputTextbox.TabIndex = 4
        Me.OutputTextbox.WordWrap = False
        '
        'okButton
        '
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.okButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.okButton.Location = New System.Drawing.Point(362, 610)
        Me.okButton.Name = "okButton"
        Me.okButton.Size = New System.Drawing.Size(75, 23)
        Me.okButton.TabIndex = 1
        Me.okButton.Text = "OK"
        '
        'SuperTooltip1
        '
        Me.SuperTooltip1.DefaultTooltipSettings = New DevComponents.DotNetBar.SuperTooltipInfo("", "", "", Nothing, Nothing, DevComponents.DotNetBar.eTooltipColor.Gray)
        Me.SuperTooltip1.LicenseKey = "<DOTNETBAR-LICENSE-KEY>"
        '
        'DebugForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(798, 645)
        Me.Controls.Add(Me.GradientPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(540, 535)
        Me.Name = "DebugForm"
        Me.Text = "DebugForm"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GradientPanel1.PerformLayout()
        Me.GroupPanel7.ResumeLayout(False)
        Me.GroupPanel6.ResumeLayout(False)
        Me.GroupPanel6.PerformLayout()
        Me.GroupPanel5.ResumeLayout(False)
        Me.GroupPanel4.ResumeLayout(False)
        Me.GroupPanel3.ResumeLayout(False)
        Me.GroupPanel2.ResumeLayout(False)
        Me.GroupPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
