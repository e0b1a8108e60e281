<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StopeLayoutGrid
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StopeLayoutGrid))
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_settings = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_trailing_zeros = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_units_metric = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_units_imperial = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_units_project = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_units_columns = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_configure_column_units = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_more_options = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_copy = New Aegis.SmallCopyMenuButtonItem()
        Me.btn_increase_digits = New Aegis.SmallIncreaseDecimalButtonItem()
        Me.btn_decrease_digits = New Aegis.SmallDecreaseDecimalButtonItem()
        Me.btn_help = New Aegis.SmallHelpButtonItem()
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
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_settings, Me.btn_copy, Me.btn_increase_digits, Me.btn_decrease_digits, Me.btn_help})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.Bar1.TabStop = False
        '
        'btn_settings
        '
        Me.btn_settings.AutoExpandOnClick = True
        Me.btn_settings.Image = My.Resources.Resources.settings_options_16x16
        Me.btn_settings.Name = "btn_settings"
        Me.btn_settings.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_trailing_zeros, Me.ButtonItem1, Me.btn_more_options})
        resources.ApplyResources(Me.btn_settings, "btn_settings")
        '
        'btn_trailing_zeros
        '
        Me.btn_trailing_zeros.AutoCheckOnClick = True
        Me.btn_trailing_zeros.Checked = True
        Me.btn_trailing_zeros.Name = "btn_trailing_zeros"
        resources.ApplyResources(Me.btn_trailing_zeros, "btn_trailing_zeros")
        '
        'ButtonItem1
        '
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_units_metric, Me.btn_units_imperial, Me.btn_units_project, Me.btn_units_columns, Me.btn_configure_column_units})
        resources.ApplyResources(Me.ButtonItem1, "ButtonItem1")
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
        Me.btn_units_columns.Name = "btn_units_columns"
        resources.ApplyResources(Me.btn_units_columns, "btn_units_columns")
        '
        'btn_configure_column_units
        '
        Me.btn_configure_column_units.BeginGroup = True
        Me.btn_configure_column_units.Name = "btn_configure_column_units"
        resources.ApplyResources(Me.btn_configure_column_units, "btn_configure_column_units")
        '
        'btn_more_options
        '
        Me.btn_more_options.BeginGroup = True
        Me.btn_more_options.Name = "btn_more_options"
        resources.ApplyResources(Me.btn_more_options, "btn_more_options")
        '
        'btn_copy
        '
        Me.btn_copy.BeginGroup = True
        Me.btn_copy.Name = "btn_copy"
        '
        'btn_increase_digits
        '
        Me.btn_increase_digits.BeginGroup = True
        Me.btn_increase_digits.IconSize = Aegis.SmallIncreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_increase_digits.Name = "btn_increase_digits"
        '
        'btn_decrease_digits
        '
        Me.btn_decrease_digits.IconSize = Aegis.SmallDecreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_decrease_digits.Name = "btn_decrease_digits"
        '
        'btn_help
        '
        Me.btn_help.BeginGroup = True
        Me.btn_help.Name = "btn_help"
        '
        'MainContextMenuBar
        '
        Me.MainContextMenuBar.AntiAlias = True
        resources.ApplyResources(Me.MainContextMenuBar, "MainContextMenuBar")
        Me.MainContextMenuBar.IsMaximized = False
        Me.MainContextMenuBar.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.CellContextMenu})
        Me.MainContextMenuBar.Name = "MainContextMenuBar"
        Me.MainContextMenuBar.Stretch = True
        Me.MainContextMenuBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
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
        Me.SuperGridControl1.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Metric
        '
        'StopeLayoutGrid
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MainContextMenuBar)
        Me.Controls.Add(Me.SuperGridControl1)
        Me.Controls.Add(Me.Bar1)
        Me.Name = "StopeLayoutGrid"
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainContextMenuBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SuperGridControl1 As CalteNor.AwesomeSupergrid
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_trailing_zeros As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_more_options As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_copy As SmallCopyMenuButtonItem
    Friend WithEvents btn_increase_digits As SmallIncreaseDecimalButtonItem
    Friend WithEvents btn_decrease_digits As SmallDecreaseDecimalButtonItem
    Friend WithEvents btn_help As SmallHelpButtonItem
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_units_metric As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_units_imperial As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_units_project As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_units_columns As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_configure_column_units As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents MainContextMenuBar As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents CellContextMenu As DevComponents.DotNetBar.ButtonItem

End Class
