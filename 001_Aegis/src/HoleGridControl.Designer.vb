<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HoleGridControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HoleGridControl))
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_settings = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_trailing_zeros = New DevComponents.DotNetBar.ButtonItem()
        Me.Units = New DevComponents.DotNetBar.LabelItem()
        Me.btn_units_metric = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_units_imperial = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_units_project = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_units_columns = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.btn_more_options = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_copy = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_copy_excell = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_copy_csv = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_increase_digits = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_decrease_digits = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem3 = New DevComponents.DotNetBar.LabelItem()
        Me.btn_view_basic = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_view_all = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_help = New DevComponents.DotNetBar.ButtonItem()
        Me.MainContextMenuBar = New DevComponents.DotNetBar.ContextMenuBar()
        Me.CellContextMenu = New DevComponents.DotNetBar.ButtonItem()
        Me.SuperGridControl1 = New CalteNor.AwesomeSupergrid()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainContextMenuBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_settings, Me.btn_copy, Me.btn_increase_digits, Me.btn_decrease_digits, Me.LabelItem3, Me.btn_view_basic, Me.btn_view_all, Me.btn_help})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabStop = False
        '
        'btn_settings
        '
        Me.btn_settings.AutoExpandOnClick = True
        Me.btn_settings.Image = My.Resources.settings_options_16x16
        Me.btn_settings.Name = "btn_settings"
        Me.btn_settings.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_trailing_zeros, Me.Units, Me.btn_units_metric, Me.btn_units_imperial, Me.btn_units_project, Me.btn_units_columns, Me.LabelItem1, Me.btn_more_options})
        resources.ApplyResources(Me.btn_settings, "btn_settings")
        '
        'btn_trailing_zeros
        '
        Me.btn_trailing_zeros.AutoCheckOnClick = True
        Me.btn_trailing_zeros.Checked = True
        Me.btn_trailing_zeros.Name = "btn_trailing_zeros"
        resources.ApplyResources(Me.btn_trailing_zeros, "btn_trailing_zeros")
        '
        'Units
        '
        Me.Units.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.Units.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.Units.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.Units.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.Units.Name = "Units"
        Me.Units.PaddingBottom = 1
        Me.Units.PaddingLeft = 10
        Me.Units.PaddingTop = 1
        Me.Units.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        resources.ApplyResources(Me.Units, "Units")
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
        'LabelItem1
        '
        Me.LabelItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.LabelItem1.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.LabelItem1.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.LabelItem1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.PaddingBottom = 1
        Me.LabelItem1.PaddingLeft = 10
        Me.LabelItem1.PaddingTop = 1
        Me.LabelItem1.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        '
        'btn_more_options
        '
        Me.btn_more_options.Image = My.Resources.settings_options_16x16
        Me.btn_more_options.Name = "btn_more_options"
        resources.ApplyResources(Me.btn_more_options, "btn_more_options")
        '
        'btn_copy
        '
        Me.btn_copy.Image = My.Resources.clipboard_copy
        Me.btn_copy.Name = "btn_copy"
        Me.btn_copy.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_copy_excell, Me.btn_copy_csv})
        resources.ApplyResources(Me.btn_copy, "btn_copy")
        '
        'btn_copy_excell
        '
        Me.btn_copy_excell.Image = My.Resources.clipboard_copy_tsv_16x16
        Me.btn_copy_excell.Name = "btn_copy_excell"
        resources.ApplyResources(Me.btn_copy_excell, "btn_copy_excell")
        '
        'btn_copy_csv
        '
        Me.btn_copy_csv.Image = My.Resources.clipboard_copy_csv_16x16
        Me.btn_copy_csv.Name = "btn_copy_csv"
        resources.ApplyResources(Me.btn_copy_csv, "btn_copy_csv")
        '
        'btn_increase_digits
        '
        Me.btn_increase_digits.BeginGroup = True
        Me.btn_increase_digits.Image = My.Resources.decimal_increase_16x16
        Me.btn_increase_digits.Name = "btn_increase_digits"
        resources.ApplyResources(Me.btn_increase_digits, "btn_increase_digits")
        '
        'btn_decrease_digits
        '
        Me.btn_decrease_digits.Image = My.Resources.decimal_decrease_16x16
        Me.btn_decrease_digits.Name = "btn_decrease_digits"
        resources.ApplyResources(Me.btn_decrease_digits, "btn_decrease_digits")
        '
        'LabelItem3
        '
        Me.LabelItem3.BeginGroup = True
        Me.LabelItem3.Name = "LabelItem3"
        Me.LabelItem3.PaddingLeft = 5
        Me.LabelItem3.PaddingRight = 5
        resources.ApplyResources(Me.LabelItem3, "LabelItem3")
        '
        'btn_view_basic
        '
        Me.btn_view_basic.Name = "btn_view_basic"
        resources.ApplyResources(Me.btn_view_basic, "btn_view_basic")
        '
        'btn_view_all
        '
        Me.btn_view_all.Name = "btn_view_all"
        resources.ApplyResources(Me.btn_view_all, "btn_view_all")
        '
        'btn_help
        '
        Me.btn_help.BeginGroup = True
        Me.btn_help.Image = My.Resources.help_16x16
        Me.btn_help.Name = "btn_help"
        resources.ApplyResources(Me.btn_help, "btn_help")
        '
        'MainContextMenuBar
        '
        Me.MainContextMenuBar.AntiAlias = True
        resources.ApplyResources(Me.MainContextMenuBar, "MainContextMenuBar")
        Me.MainContextMenuBar.IsMaximized = False
        Me.MainContextMenuBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CellContextMenu})
        Me.MainContextMenuBar.Name = "MainContextMenuBar"
        Me.MainContextMenuBar.Stretch = True
        Me.MainContextMenuBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.MainContextMenuBar.TabStop = False
        '
        'CellContextMenu
        '
        Me.CellContextMenu.AutoExpandOnClick = True
        Me.CellContextMenu.Name = "CellContextMenu"
        resources.ApplyResources(Me.CellContextMenu, "CellContextMenu")
        '
        'SuperGridControl1
        '
        Me.SuperGridControl1.DisplayedDigits = 2
        Me.SuperGridControl1.DisplayTrailingZeros = True
        resources.ApplyResources(Me.SuperGridControl1, "SuperGridControl1")
        Me.SuperGridControl1.isProjectMetric = True
        Me.SuperGridControl1.LicenseKey = "YOUR-SUPERGRID-LICENSE-KEY"
        Me.SuperGridControl1.Name = "SuperGridControl1"
        Me.SuperGridControl1.PrimaryGrid.NullString = resources.GetString("SuperGridControl1.PrimaryGrid.NullString")
        Me.SuperGridControl1.PrimaryGrid.RowWhitespaceClickBehavior = DevComponents.DotNetBar.SuperGrid.RowWhitespaceClickBehavior.SelectRow
        Me.SuperGridControl1.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Metric
        '
        'HoleGridControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MainContextMenuBar)
        Me.Controls.Add(Me.SuperGridControl1)
        Me.Controls.Add(Me.Bar1)
        Me.Name = "HoleGridControl"
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainContextMenuBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SuperGridControl1 As CalteNor.AwesomeSupergrid
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_view_basic As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_view_all As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem3 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents MainContextMenuBar As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents CellContextMenu As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_trailing_zeros As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents Units As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_units_metric As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_units_imperial As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_units_project As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_units_columns As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_more_options As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_copy As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_copy_excell As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_copy_csv As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_increase_digits As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_decrease_digits As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_help As DevComponents.DotNetBar.ButtonItem
End Class
