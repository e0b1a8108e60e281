<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrimingPointGrid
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrimingPointGrid))
        Me.bar_top = New DevComponents.DotNetBar.Bar()
        Me.btn_settings = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_trailing_zeros = New DevComponents.DotNetBar.ButtonItem()
        Me.lbl_units = New DevComponents.DotNetBar.LabelItem()
        Me.btn_units_metric = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_units_imperial = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_units_project = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_units_columns = New DevComponents.DotNetBar.ButtonItem()
        Me.lbl_table_settings = New DevComponents.DotNetBar.LabelItem()
        Me.btn_more_options = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_copy = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_copy_excel = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_copy_csv = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_increase_digits = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_decrease_digits = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_primer_database = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_detonator_database = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_help = New DevComponents.DotNetBar.ButtonItem()
        Me.grid_priming_points = New CalteNor.AwesomeSupergrid()
        Me.cmb_main_context_menu = New DevComponents.DotNetBar.ContextMenuBar()
        Me.cm_cell = New DevComponents.DotNetBar.ButtonItem()
        CType(Me.bar_top, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmb_main_context_menu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bar_top
        '
        Me.bar_top.AntiAlias = True
        resources.ApplyResources(Me.bar_top, "bar_top")
        Me.bar_top.IsMaximized = False
        Me.bar_top.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_settings, Me.btn_copy, Me.btn_increase_digits, Me.btn_decrease_digits, Me.btn_detonator_database, Me.btn_primer_database, Me.btn_help})
        Me.bar_top.Name = "bar_top"
        Me.bar_top.RoundCorners = False
        Me.bar_top.Stretch = True
        Me.bar_top.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.bar_top.TabStop = False
        '
        'btn_settings
        '
        Me.btn_settings.AutoExpandOnClick = True
        Me.btn_settings.Image = Global.Aegis.My.Resources.settings_options_16x16
        Me.btn_settings.Name = "btn_settings"
        Me.btn_settings.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_trailing_zeros, Me.lbl_units, Me.btn_units_metric, Me.btn_units_imperial, Me.btn_units_project, Me.btn_units_columns, Me.lbl_table_settings, Me.btn_more_options})
        resources.ApplyResources(Me.btn_settings, "btn_settings")
        '
        'btn_trailing_zeros
        '
        Me.btn_trailing_zeros.AutoCheckOnClick = True
        Me.btn_trailing_zeros.Checked = True
        Me.btn_trailing_zeros.Name = "btn_trailing_zeros"
        resources.ApplyResources(Me.btn_trailing_zeros, "btn_trailing_zeros")
        '
        'lbl_units
        '
        Me.lbl_units.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.lbl_units.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.lbl_units.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.lbl_units.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.lbl_units.Name = "lbl_units"
        Me.lbl_units.PaddingBottom = 1
        Me.lbl_units.PaddingLeft = 10
        Me.lbl_units.PaddingTop = 1
        Me.lbl_units.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        resources.ApplyResources(Me.lbl_units, "lbl_units")
        '
        'btn_units_metric
        '
        Me.btn_units_metric.Name = "btn_units_metric"
        resources.ApplyResources(Me.btn_units_metric, "btn_units_metric")
        '
        'btn_units_imperial
        '
        Me.btn_units_imperial.Name = "btn_units_imperial"
        resources.ApplyResources(Me.btn_units_imperial, "btn_units_imperial")
        '
        'btn_units_project
        '
        Me.btn_units_project.Checked = True
        Me.btn_units_project.Name = "btn_units_project"
        resources.ApplyResources(Me.btn_units_project, "btn_units_project")
        '
        'btn_units_columns
        '
        Me.btn_units_columns.BeginGroup = True
        Me.btn_units_columns.Name = "btn_units_columns"
        resources.ApplyResources(Me.btn_units_columns, "btn_units_columns")
        '
        'lbl_table_settings
        '
        Me.lbl_table_settings.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.lbl_table_settings.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.lbl_table_settings.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.lbl_table_settings.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.lbl_table_settings.Name = "lbl_table_settings"
        Me.lbl_table_settings.PaddingBottom = 1
        Me.lbl_table_settings.PaddingLeft = 10
        Me.lbl_table_settings.PaddingTop = 1
        Me.lbl_table_settings.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        resources.ApplyResources(Me.lbl_table_settings, "lbl_table_settings")
        '
        'btn_more_options
        '
        Me.btn_more_options.Image = Global.Aegis.My.Resources.settings_options_16x16
        Me.btn_more_options.Name = "btn_more_options"
        resources.ApplyResources(Me.btn_more_options, "btn_more_options")
        '
        'btn_copy
        '
        Me.btn_copy.BeginGroup = True
        Me.btn_copy.Image = Global.Aegis.My.Resources.clipboard_copy
        Me.btn_copy.Name = "btn_copy"
        Me.btn_copy.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_copy_excel, Me.btn_copy_csv})
        resources.ApplyResources(Me.btn_copy, "btn_copy")
        '
        'btn_copy_excel
        '
        Me.btn_copy_excel.Image = Global.Aegis.My.Resources.clipboard_copy_tsv_16x16
        Me.btn_copy_excel.Name = "btn_copy_excel"
        resources.ApplyResources(Me.btn_copy_excel, "btn_copy_excel")
        '
        'btn_copy_csv
        '
        Me.btn_copy_csv.BeginGroup = True
        Me.btn_copy_csv.Image = Global.Aegis.My.Resources.clipboard_copy_csv_16x16
        Me.btn_copy_csv.Name = "btn_copy_csv"
        resources.ApplyResources(Me.btn_copy_csv, "btn_copy_csv")
        '
        'btn_increase_digits
        '
        Me.btn_increase_digits.BeginGroup = True
        Me.btn_increase_digits.Image = Global.Aegis.My.Resources.decimal_increase_16x16
        Me.btn_increase_digits.Name = "btn_increase_digits"
        resources.ApplyResources(Me.btn_increase_digits, "btn_increase_digits")
        '
        'btn_decrease_digits
        '
        Me.btn_decrease_digits.Image = Global.Aegis.My.Resources.decimal_decrease_16x16
        Me.btn_decrease_digits.Name = "btn_decrease_digits"
        resources.ApplyResources(Me.btn_decrease_digits, "btn_decrease_digits")
        '
        'btn_primer_database
        '
        Me.btn_primer_database.Image = Global.Aegis.My.Resources.primer_database_open_16x16
        Me.btn_primer_database.Name = "btn_primer_database"
        resources.ApplyResources(Me.btn_primer_database, "btn_primer_database")
        '
        'btn_detonator_database
        '
        Me.btn_detonator_database.BeginGroup = True
        Me.btn_detonator_database.Image = Global.Aegis.My.Resources.detonator_database_open_16x16
        Me.btn_detonator_database.Name = "btn_detonator_database"
        resources.ApplyResources(Me.btn_detonator_database, "btn_detonator_database")
        '
        'btn_help
        '
        Me.btn_help.BeginGroup = True
        Me.btn_help.Image = Global.Aegis.My.Resources.help_16x16
        Me.btn_help.Name = "btn_help"
        resources.ApplyResources(Me.btn_help, "btn_help")
        '
        'grid_priming_points
        '
        Me.grid_priming_points.DisplayedDigits = 2
        Me.grid_priming_points.DisplayTrailingZeros = True
        resources.ApplyResources(Me.grid_priming_points, "grid_priming_points")
        Me.grid_priming_points.isProjectMetric = True
        Me.grid_priming_points.LicenseKey = "<DOTNETBAR-LICENSE-KEY>"
        Me.grid_priming_points.Name = "grid_priming_points"
        Me.grid_priming_points.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Project
        '
        'cmb_main_context_menu
        '
        Me.cmb_main_context_menu.AntiAlias = True
        resources.ApplyResources(Me.cmb_main_context_menu, "cmb_main_context_menu")
        Me.cmb_main_context_menu.IsMaximized = False
        Me.cmb_main_context_menu.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.cm_cell})
        Me.cmb_main_context_menu.Name = "cmb_main_context_menu"
        Me.cmb_main_context_menu.Stretch = True
        Me.cmb_main_context_menu.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.cmb_main_context_menu.TabStop = False
        '
        'cm_cell
        '
        Me.cm_cell.AutoExpandOnClick = True
        Me.cm_cell.Name = "cm_cell"
        resources.ApplyResources(Me.cm_cell, "cm_cell")
        '
        'PrimingPointGrid
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cmb_main_context_menu)
        Me.Controls.Add(Me.grid_priming_points)
        Me.Controls.Add(Me.bar_top)
        Me.Name = "PrimingPointGrid"
        CType(Me.bar_top, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmb_main_context_menu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grid_priming_points As CalteNor.AwesomeSupergrid
    Friend WithEvents bar_top As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_trailing_zeros As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_more_options As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_copy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_increase_digits As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_decrease_digits As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_help As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_units_metric As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_units_imperial As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_units_project As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_units_columns As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents lbl_units As DevComponents.DotNetBar.LabelItem
    Friend WithEvents lbl_table_settings As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_copy_csv As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_copy_excel As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents cmb_main_context_menu As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents cm_cell As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_primer_database As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_detonator_database As DevComponents.DotNetBar.ButtonItem
End Class
