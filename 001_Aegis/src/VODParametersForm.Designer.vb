Imports System.Windows.Forms.DataVisualization.Charting
Imports DevComponents.DotNetBar.SuperGrid

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VODParametersForm
    Inherits ChildFormSuperClass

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
    Friend WithEvents ButtonCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PackagedProductGrid As ChargeDiametersGrid
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_charge_diameters As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_paste_into_table As SmallPasteCellsTableButtonItem

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VODParametersForm))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.VodChart1 = New Aegis.VODChart()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.panel_charge_diameters = New DevComponents.DotNetBar.PanelEx()
        Me.panel_grid_and_labels = New DevComponents.DotNetBar.PanelEx()
        Me.panel_grid = New DevComponents.DotNetBar.PanelEx()
        Me.PackagedProductGrid = New Aegis.ChargeDiametersGrid()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_copy_values_up = New DevComponents.DotNetBar.ButtonX()
        Me.btn_paste_into_table = New SmallPasteCellsTableButtonItem()
        Me.btn_copy_selected_cells = New SmallCopyCellsTableButtonItem()
        Me.btn_add_row = New SmallAddRowTableButtonItem()
        Me.btn_delete_row = New SmallDeleteRowTableButtonItem()
        Me.btn_clear_selected_cells = New SmallClearCellTableButtonItem()
        Me.lbl_warning_vod = New DevComponents.DotNetBar.LabelX()
        Me.lbl_warning_charge_diameters = New DevComponents.DotNetBar.LabelX()
        Me.panel_drit_ideal = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.dui_critical_velocity = New CalteNor.DoubleUnitInput3()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.dui_ideal_velocity = New CalteNor.DoubleUnitInput3()
        Me.dui_critical_diameter = New CalteNor.DoubleUnitInput3()
        Me.dui_ideal_diameter = New CalteNor.DoubleUnitInput3()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.ParametersGrid = New Aegis.VODParametersGrid()
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
        Me.combobox_vodparameters = New Aegis.VODBestFitCombobox()
        Me.ApplyBestFitButton = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_error = New DevComponents.DotNetBar.LabelX()
        Me.ButtonCancel = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonOK = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx4.SuspendLayout()
        Me.panel_charge_diameters.SuspendLayout()
        Me.panel_grid_and_labels.SuspendLayout()
        Me.panel_grid.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Bar1.SuspendLayout()
        Me.panel_drit_ideal.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx5.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.VodChart1)
        Me.PanelEx1.Controls.Add(Me.PanelEx4)
        Me.PanelEx1.Controls.Add(Me.ButtonCancel)
        Me.PanelEx1.Controls.Add(Me.ButtonOK)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'VodChart1
        '
        resources.ApplyResources(Me.VodChart1, "VodChart1")
        Me.VodChart1.DisplayBaseUnits = False
        Me.VodChart1.Name = "VodChart1"
        Me.VodChart1.ShowBestFit = True
        Me.VodChart1.UsePracticalVOD = False
        '
        'PanelEx4
        '
        resources.ApplyResources(Me.PanelEx4, "PanelEx4")
        Me.PanelEx4.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx4.Controls.Add(Me.panel_charge_diameters)
        Me.PanelEx4.Controls.Add(Me.PanelEx2)
        Me.PanelEx4.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx4.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx4.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx4.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx4.Style.GradientAngle = 90
        '
        'panel_charge_diameters
        '
        Me.panel_charge_diameters.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_charge_diameters.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_charge_diameters.Controls.Add(Me.panel_grid_and_labels)
        Me.panel_charge_diameters.Controls.Add(Me.panel_drit_ideal)
        Me.panel_charge_diameters.Controls.Add(Me.LabelX2)
        Me.panel_charge_diameters.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_charge_diameters, "panel_charge_diameters")
        Me.panel_charge_diameters.Name = "panel_charge_diameters"
        Me.panel_charge_diameters.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_charge_diameters.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_charge_diameters.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_charge_diameters.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_charge_diameters.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_charge_diameters.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_charge_diameters.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_charge_diameters.Style.GradientAngle = 90
        '
        'panel_grid_and_labels
        '
        Me.panel_grid_and_labels.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_grid_and_labels.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_grid_and_labels.Controls.Add(Me.panel_grid)
        Me.panel_grid_and_labels.Controls.Add(Me.lbl_warning_vod)
        Me.panel_grid_and_labels.Controls.Add(Me.lbl_warning_charge_diameters)
        Me.panel_grid_and_labels.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_grid_and_labels, "panel_grid_and_labels")
        Me.panel_grid_and_labels.Name = "panel_grid_and_labels"
        Me.panel_grid_and_labels.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_grid_and_labels.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_grid_and_labels.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_grid_and_labels.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_grid_and_labels.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_grid_and_labels.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_grid_and_labels.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_grid_and_labels.Style.GradientAngle = 90
        '
        'panel_grid
        '
        Me.panel_grid.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_grid.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_grid.Controls.Add(Me.PackagedProductGrid)
        Me.panel_grid.Controls.Add(Me.Bar1)
        Me.panel_grid.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_grid, "panel_grid")
        Me.panel_grid.Name = "panel_grid"
        Me.panel_grid.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_grid.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_grid.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_grid.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_grid.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_grid.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_grid.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_grid.Style.GradientAngle = 90
        '
        'PackagedProductGrid
        '
        Me.PackagedProductGrid.DisplayBaseUnits = False
        Me.PackagedProductGrid.DisplayedDigits = 2
        resources.ApplyResources(Me.PackagedProductGrid, "PackagedProductGrid")
        Me.PackagedProductGrid.MainTitle = ""
        Me.PackagedProductGrid.MaxNumberOfGroups = 4
        Me.PackagedProductGrid.Name = "PackagedProductGrid"
        Me.PackagedProductGrid.PreventNonNumericPaste = False
        Me.PackagedProductGrid.RetainEmptyEntries = False
        Me.PackagedProductGrid.ShowButtonColumn = True
        '
        'Bar1
        '
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar1.AntiAlias = True
        Me.Bar1.BackColor = System.Drawing.Color.Transparent
        Me.Bar1.Controls.Add(Me.btn_copy_values_up)
        Me.Bar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.Bar1.DoubleClickBehavior = DevComponents.DotNetBar.eDoubleClickBarBehavior.Always
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_paste_into_table, Me.btn_copy_selected_cells, Me.btn_add_row, Me.btn_delete_row, Me.btn_clear_selected_cells})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.Bar1.TabStop = False
        '
        'btn_copy_values_up
        '
        Me.btn_copy_values_up.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_copy_values_up.ColorTable = DevComponents.DotNetBar.eButtonColor.Orange
        Me.btn_copy_values_up.Image = My.Resources.document_up_16x16
        resources.ApplyResources(Me.btn_copy_values_up, "btn_copy_values_up")
        Me.btn_copy_values_up.Name = "btn_copy_values_up"
        Me.btn_copy_values_up.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'btn_paste_into_table
        '
        Me.btn_paste_into_table.Name = "btn_paste_into_table"
        '
        'btn_copy_selected_cells
        '
        Me.btn_copy_selected_cells.Name = "btn_copy_selected_cells"
        '
        'btn_add_row
        '
        Me.btn_add_row.Name = "btn_add_row"
        resources.ApplyResources(Me.btn_add_row, "btn_add_row")
        '
        'btn_delete_row
        '
        Me.btn_delete_row.Name = "btn_delete_row"
        '
        'btn_clear_selected_cells
        '
        Me.btn_clear_selected_cells.Name = "btn_clear_selected_cells"
        '
        'lbl_warning_vod
        '
        '
        '
        '
        Me.lbl_warning_vod.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_warning_vod, "lbl_warning_vod")
        Me.lbl_warning_vod.Image = My.Resources.warning_48x48
        Me.lbl_warning_vod.Name = "lbl_warning_vod"
        Me.lbl_warning_vod.WordWrap = True
        '
        'lbl_warning_charge_diameters
        '
        '
        '
        '
        Me.lbl_warning_charge_diameters.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_warning_charge_diameters, "lbl_warning_charge_diameters")
        Me.lbl_warning_charge_diameters.Image = My.Resources.warning_48x48
        Me.lbl_warning_charge_diameters.Name = "lbl_warning_charge_diameters"
        Me.lbl_warning_charge_diameters.WordWrap = True
        '
        'panel_drit_ideal
        '
        Me.panel_drit_ideal.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_drit_ideal.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_drit_ideal.Controls.Add(Me.LabelX1)
        Me.panel_drit_ideal.Controls.Add(Me.dui_critical_velocity)
        Me.panel_drit_ideal.Controls.Add(Me.LabelX7)
        Me.panel_drit_ideal.Controls.Add(Me.dui_ideal_velocity)
        Me.panel_drit_ideal.Controls.Add(Me.dui_critical_diameter)
        Me.panel_drit_ideal.Controls.Add(Me.dui_ideal_diameter)
        Me.panel_drit_ideal.Controls.Add(Me.LabelX5)
        Me.panel_drit_ideal.Controls.Add(Me.LabelX6)
        Me.panel_drit_ideal.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_drit_ideal, "panel_drit_ideal")
        Me.panel_drit_ideal.Name = "panel_drit_ideal"
        Me.panel_drit_ideal.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_drit_ideal.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_drit_ideal.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_drit_ideal.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_drit_ideal.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_drit_ideal.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_drit_ideal.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_drit_ideal.Style.GradientAngle = 90
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'dui_critical_velocity
        '
        Me.dui_critical_velocity.BackColor = System.Drawing.Color.Transparent
        Me.dui_critical_velocity.IntialValueHighlight = True
        Me.dui_critical_velocity.IsInputReadOnly = False
        Me.dui_critical_velocity.isZeroDisplayed = False
        Me.dui_critical_velocity.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_critical_velocity, "dui_critical_velocity")
        Me.dui_critical_velocity.MinBaseValue = 0.0R
        Me.dui_critical_velocity.Name = "dui_critical_velocity"
        Me.dui_critical_velocity.PushButtonImage = CType(resources.GetObject("dui_critical_velocity.PushButtonImage"), System.Drawing.Image)
        Me.dui_critical_velocity.ShowRequiredInputHighlight = True
        Me.dui_critical_velocity.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.AskUserTheState
        '
        'LabelX7
        '
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.Name = "LabelX7"
        '
        'dui_ideal_velocity
        '
        Me.dui_ideal_velocity.BackColor = System.Drawing.Color.Transparent
        Me.dui_ideal_velocity.IntialValueHighlight = True
        Me.dui_ideal_velocity.IsInputReadOnly = False
        Me.dui_ideal_velocity.isZeroDisplayed = False
        Me.dui_ideal_velocity.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_ideal_velocity, "dui_ideal_velocity")
        Me.dui_ideal_velocity.MinBaseValue = 0.0R
        Me.dui_ideal_velocity.Name = "dui_ideal_velocity"
        Me.dui_ideal_velocity.PushButtonImage = CType(resources.GetObject("dui_ideal_velocity.PushButtonImage"), System.Drawing.Image)
        Me.dui_ideal_velocity.ShowRequiredInputHighlight = True
        Me.dui_ideal_velocity.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.AskUserTheState
        '
        'dui_critical_diameter
        '
        Me.dui_critical_diameter.BackColor = System.Drawing.Color.Transparent
        Me.dui_critical_diameter.IntialValueHighlight = True
        Me.dui_critical_diameter.IsInputReadOnly = False
        Me.dui_critical_diameter.isZeroDisplayed = False
        Me.dui_critical_diameter.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_critical_diameter, "dui_critical_diameter")
        Me.dui_critical_diameter.MinBaseValue = 0.0R
        Me.dui_critical_diameter.Name = "dui_critical_diameter"
        Me.dui_critical_diameter.PushButtonImage = CType(resources.GetObject("dui_critical_diameter.PushButtonImage"), System.Drawing.Image)
        Me.dui_critical_diameter.ShowRequiredInputHighlight = True
        Me.dui_critical_diameter.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.AskUserTheState
        '
        'dui_ideal_diameter
        '
        Me.dui_ideal_diameter.BackColor = System.Drawing.Color.Transparent
        Me.dui_ideal_diameter.IntialValueHighlight = True
        Me.dui_ideal_diameter.IsInputReadOnly = False
        Me.dui_ideal_diameter.isZeroDisplayed = False
        Me.dui_ideal_diameter.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_ideal_diameter, "dui_ideal_diameter")
        Me.dui_ideal_diameter.MinBaseValue = 0.0R
        Me.dui_ideal_diameter.Name = "dui_ideal_diameter"
        Me.dui_ideal_diameter.PushButtonImage = CType(resources.GetObject("dui_ideal_diameter.PushButtonImage"), System.Drawing.Image)
        Me.dui_ideal_diameter.ShowRequiredInputHighlight = True
        Me.dui_ideal_diameter.WhenUserEntersEmptyValue = CalteNor.DoubleUnitInput3.EmptyStateValue.AskUserTheState
        '
        'LabelX5
        '
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        Me.LabelX5.Name = "LabelX5"
        '
        'LabelX6
        '
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        Me.LabelX6.Name = "LabelX6"
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.PaddingBottom = 8
        Me.LabelX2.PaddingLeft = 2
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.ParametersGrid)
        Me.PanelEx2.Controls.Add(Me.PanelEx5)
        Me.PanelEx2.Controls.Add(Me.LabelX3)
        Me.PanelEx2.Controls.Add(Me.lbl_error)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'ParametersGrid
        '
        Me.ParametersGrid.DisplayBaseUnits = False
        resources.ApplyResources(Me.ParametersGrid, "ParametersGrid")
        Me.ParametersGrid.MainTitle = ""
        Me.ParametersGrid.MaxNumberOfGroups = 4
        Me.ParametersGrid.Name = "ParametersGrid"
        Me.ParametersGrid.PreventNonNumericPaste = False
        Me.ParametersGrid.RetainEmptyEntries = False
        Me.ParametersGrid.ShowBestFitColumn = True
        Me.ParametersGrid.ShowCriticalAndIdealRows = False
        '
        'PanelEx5
        '
        Me.PanelEx5.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx5.Controls.Add(Me.combobox_vodparameters)
        Me.PanelEx5.Controls.Add(Me.ApplyBestFitButton)
        Me.PanelEx5.Controls.Add(Me.LabelX4)
        Me.PanelEx5.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx5, "PanelEx5")
        Me.PanelEx5.Name = "PanelEx5"
        Me.PanelEx5.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx5.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx5.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx5.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx5.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx5.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx5.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx5.Style.GradientAngle = 90
        '
        'combobox_vodparameters
        '
        Me.combobox_vodparameters.DisplayMember = "vod_parameters_name"
        Me.combobox_vodparameters.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.combobox_vodparameters.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.combobox_vodparameters.FormattingEnabled = True
        resources.ApplyResources(Me.combobox_vodparameters, "combobox_vodparameters")
        Me.combobox_vodparameters.Name = "combobox_vodparameters"
        Me.combobox_vodparameters.ShowEmptyItem = False
        Me.combobox_vodparameters.ShowRequriedInput = False
        Me.combobox_vodparameters.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.combobox_vodparameters.UseCustomBackColor = True
        '
        'ApplyBestFitButton
        '
        Me.ApplyBestFitButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ApplyBestFitButton.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ApplyBestFitButton, "ApplyBestFitButton")
        Me.ApplyBestFitButton.Name = "ApplyBestFitButton"
        Me.ApplyBestFitButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LabelX4
        '
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.PaddingBottom = 5
        Me.LabelX3.PaddingLeft = 2
        '
        'lbl_error
        '
        resources.ApplyResources(Me.lbl_error, "lbl_error")
        '
        '
        '
        Me.lbl_error.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_error.ForeColor = System.Drawing.Color.Red
        Me.lbl_error.Name = "lbl_error"
        Me.lbl_error.PaddingTop = 2
        Me.lbl_error.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.lbl_error.WordWrap = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'ButtonOK
        '
        Me.ButtonOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.ButtonOK, "ButtonOK")
        Me.ButtonOK.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'VODParametersForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "VODParametersForm"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx4.ResumeLayout(False)
        Me.panel_charge_diameters.ResumeLayout(False)
        Me.panel_charge_diameters.PerformLayout()
        Me.panel_grid_and_labels.ResumeLayout(False)
        Me.panel_grid.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Bar1.ResumeLayout(False)
        Me.panel_drit_ideal.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx2.PerformLayout()
        Me.PanelEx5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_copy_selected_cells As SmallCopyCellsTableButtonItem
    Friend WithEvents btn_add_row As SmallAddRowTableButtonItem
    Friend WithEvents btn_delete_row As SmallDeleteRowTableButtonItem
    Friend WithEvents btn_clear_selected_cells As SmallClearCellTableButtonItem
    Friend WithEvents PanelEx5 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ApplyBestFitButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_error As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_grid As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_grid_and_labels As DevComponents.DotNetBar.PanelEx
    Friend WithEvents dui_critical_diameter As CalteNor.DoubleUnitInput3
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents dui_ideal_velocity As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_critical_velocity As CalteNor.DoubleUnitInput3
    Friend WithEvents dui_ideal_diameter As CalteNor.DoubleUnitInput3
    Friend WithEvents btn_copy_values_up As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_warning_charge_diameters As DevComponents.DotNetBar.LabelX
    Friend WithEvents ParametersGrid As VODParametersGrid
    Friend WithEvents VodChart1 As Aegis.VODChart
    Friend WithEvents combobox_vodparameters As VODBestFitCombobox
    Friend WithEvents panel_drit_ideal As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_warning_vod As DevComponents.DotNetBar.LabelX
End Class
