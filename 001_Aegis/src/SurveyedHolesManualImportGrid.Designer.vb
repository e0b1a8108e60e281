<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SurveyedHolesManualImportGrid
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SurveyedHolesManualImportGrid))
        Me.AwesomeSupergrid1 = New CalteNor.AwesomeSupergrid()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_settings = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem2 = New DevComponents.DotNetBar.LabelItem()
        Me.btn_trailing_zeros = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.btn_units_project = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_units_metric = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_units_imperial = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_grid_settings = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_copy = New Aegis.SmallCopyMenuButtonItem()
        Me.btn_increase_digits = New Aegis.SmallIncreaseDecimalButtonItem()
        Me.btn_decrease_digits = New Aegis.SmallDecreaseDecimalButtonItem()
        Me.MainContextMenuBar = New DevComponents.DotNetBar.ContextMenuBar()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MainContextMenuBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AwesomeSupergrid1
        '
        resources.ApplyResources(Me.AwesomeSupergrid1, "AwesomeSupergrid1")
        Me.AwesomeSupergrid1.DisplayedDigits = 2
        Me.AwesomeSupergrid1.DisplayTrailingZeros = True
        Me.AwesomeSupergrid1.FilterExprColors.SysFunction = System.Drawing.Color.DarkRed
        Me.AwesomeSupergrid1.isProjectMetric = True
        Me.AwesomeSupergrid1.LicenseKey = "LICENSE-KEY-PLACEHOLDER"
        Me.AwesomeSupergrid1.Name = "AwesomeSupergrid1"
        Me.AwesomeSupergrid1.PrimaryGrid.Caption.Text = resources.GetString("AwesomeSupergrid1.PrimaryGrid.Caption.Text")
        Me.AwesomeSupergrid1.PrimaryGrid.Footer.Text = resources.GetString("AwesomeSupergrid1.PrimaryGrid.Footer.Text")
        Me.AwesomeSupergrid1.PrimaryGrid.GroupByRow.Text = resources.GetString("AwesomeSupergrid1.PrimaryGrid.GroupByRow.Text")
        Me.AwesomeSupergrid1.PrimaryGrid.Header.Text = resources.GetString("AwesomeSupergrid1.PrimaryGrid.Header.Text")
        Me.AwesomeSupergrid1.PrimaryGrid.NoRowsText = resources.GetString("AwesomeSupergrid1.PrimaryGrid.NoRowsText")
        Me.AwesomeSupergrid1.PrimaryGrid.NullString = resources.GetString("AwesomeSupergrid1.PrimaryGrid.NullString")
        Me.AwesomeSupergrid1.PrimaryGrid.Title.Text = resources.GetString("AwesomeSupergrid1.PrimaryGrid.Title.Text")
        Me.AwesomeSupergrid1.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Project
        '
        'Bar1
        '
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.AntiAlias = True
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_settings, Me.btn_copy, Me.btn_increase_digits, Me.btn_decrease_digits})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabStop = False
        '
        'btn_settings
        '
        resources.ApplyResources(Me.btn_settings, "btn_settings")
        Me.btn_settings.AutoExpandOnClick = True
        Me.btn_settings.Image = My.Resources.Resources.settings_options_16x16
        Me.btn_settings.Name = "btn_settings"
        Me.btn_settings.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LabelItem2, Me.btn_trailing_zeros, Me.LabelItem1, Me.btn_units_project, Me.btn_units_metric, Me.btn_units_imperial, Me.btn_grid_settings})
        '
        'LabelItem2
        '
        Me.LabelItem2.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.LabelItem2.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.LabelItem2.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        resources.ApplyResources(Me.LabelItem2, "LabelItem2")
        Me.LabelItem2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.LabelItem2.Name = "LabelItem2"
        Me.LabelItem2.PaddingBottom = 1
        Me.LabelItem2.PaddingLeft = 10
        Me.LabelItem2.PaddingTop = 1
        Me.LabelItem2.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        '
        'btn_trailing_zeros
        '
        resources.ApplyResources(Me.btn_trailing_zeros, "btn_trailing_zeros")
        Me.btn_trailing_zeros.AutoCheckOnClick = True
        Me.btn_trailing_zeros.Checked = True
        Me.btn_trailing_zeros.Name = "btn_trailing_zeros"
        '
        'LabelItem1
        '
        Me.LabelItem1.BackColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(231, Byte), Integer), CType(CType(238, Byte), Integer))
        Me.LabelItem1.BorderSide = DevComponents.DotNetBar.eBorderSide.Bottom
        Me.LabelItem1.BorderType = DevComponents.DotNetBar.eBorderType.SingleLine
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        Me.LabelItem1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(21, Byte), Integer), CType(CType(110, Byte), Integer))
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.PaddingBottom = 1
        Me.LabelItem1.PaddingLeft = 10
        Me.LabelItem1.PaddingTop = 1
        Me.LabelItem1.SingleLineColor = System.Drawing.Color.FromArgb(CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer), CType(CType(197, Byte), Integer))
        '
        'btn_units_project
        '
        resources.ApplyResources(Me.btn_units_project, "btn_units_project")
        Me.btn_units_project.Checked = True
        Me.btn_units_project.Name = "btn_units_project"
        '
        'btn_units_metric
        '
        resources.ApplyResources(Me.btn_units_metric, "btn_units_metric")
        Me.btn_units_metric.BeginGroup = True
        Me.btn_units_metric.Name = "btn_units_metric"
        '
        'btn_units_imperial
        '
        resources.ApplyResources(Me.btn_units_imperial, "btn_units_imperial")
        Me.btn_units_imperial.Name = "btn_units_imperial"
        '
        'btn_grid_settings
        '
        resources.ApplyResources(Me.btn_grid_settings, "btn_grid_settings")
        Me.btn_grid_settings.BeginGroup = True
        Me.btn_grid_settings.Image = My.Resources.Resources.settings_options_16x16
        Me.btn_grid_settings.Name = "btn_grid_settings"
        '
        'btn_copy
        '
        resources.ApplyResources(Me.btn_copy, "btn_copy")
        Me.btn_copy.BeginGroup = True
        Me.btn_copy.Name = "btn_copy"
        '
        'btn_increase_digits
        '
        resources.ApplyResources(Me.btn_increase_digits, "btn_increase_digits")
        Me.btn_increase_digits.BeginGroup = True
        Me.btn_increase_digits.IconSize = Aegis.SmallIncreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_increase_digits.Name = "btn_increase_digits"
        '
        'btn_decrease_digits
        '
        resources.ApplyResources(Me.btn_decrease_digits, "btn_decrease_digits")
        Me.btn_decrease_digits.IconSize = Aegis.SmallDecreaseDecimalButtonItem.IconSizes.Size16
        Me.btn_decrease_digits.Name = "btn_decrease_digits"
        '
        'MainContextMenuBar
        '
        resources.ApplyResources(Me.MainContextMenuBar, "MainContextMenuBar")
        Me.MainContextMenuBar.AntiAlias = True
        Me.MainContextMenuBar.IsMaximized = False
        Me.MainContextMenuBar.Name = "MainContextMenuBar"
        Me.MainContextMenuBar.Stretch = True
        Me.MainContextMenuBar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.MainContextMenuBar.TabStop = False
        '
        'SurveyedHolesManualImportGrid
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.MainContextMenuBar)
        Me.Controls.Add(Me.AwesomeSupergrid1)
        Me.Controls.Add(Me.Bar1)
        Me.Name = "SurveyedHolesManualImportGrid"
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MainContextMenuBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AwesomeSupergrid1 As CalteNor.AwesomeSupergrid
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem2 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_trailing_zeros As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents btn_units_project As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_units_metric As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_units_imperial As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_grid_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_copy As Aegis.SmallCopyMenuButtonItem
    Friend WithEvents btn_increase_digits As Aegis.SmallIncreaseDecimalButtonItem
    Friend WithEvents btn_decrease_digits As Aegis.SmallDecreaseDecimalButtonItem
    Friend WithEvents MainContextMenuBar As DevComponents.DotNetBar.ContextMenuBar

End Class
