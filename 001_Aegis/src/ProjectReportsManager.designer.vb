<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectReportsManager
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProjectReportsManager))
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.grid_reports = New CalteNor.StromaGrid()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_select_all = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_deselect_all = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_delete = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_export = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_recover = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_export_table = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_export_hole_table = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_help = New Aegis.SmallHelpButtonItem()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_close = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx3.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx3
        '
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx3.Controls.Add(Me.grid_reports)
        Me.PanelEx3.Controls.Add(Me.Bar1)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        Me.PanelEx3.Style.MarginBottom = 4
        Me.PanelEx3.Style.MarginLeft = 4
        Me.PanelEx3.Style.MarginRight = 4
        Me.PanelEx3.Style.MarginTop = 4
        '
        'grid_reports
        '
        resources.ApplyResources(Me.grid_reports, "grid_reports")
        Me.grid_reports.DisplayBaseUnits = False
        Me.grid_reports.MainTitle = ""
        Me.grid_reports.MaxNumberOfGroups = 4
        Me.grid_reports.Name = "grid_reports"
        Me.grid_reports.PreventNonNumericPaste = False
        Me.grid_reports.RetainEmptyEntries = False
        '
        'Bar1
        '
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar1.AntiAlias = True
        Me.Bar1.BackColor = System.Drawing.Color.Transparent
        Me.Bar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_select_all, Me.btn_deselect_all, Me.btn_delete, Me.btn_export, Me.btn_help})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.PaddingBottom = 0
        Me.Bar1.PaddingLeft = 8
        Me.Bar1.PaddingRight = 0
        Me.Bar1.PaddingTop = 8
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabStop = False
        '
        'btn_select_all
        '
        resources.ApplyResources(Me.btn_select_all, "btn_select_all")
        Me.btn_select_all.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_select_all.Image = Global.Aegis.My.Resources.Resources.select_all_16x16
        Me.btn_select_all.Name = "btn_select_all"
        '
        'btn_deselect_all
        '
        resources.ApplyResources(Me.btn_deselect_all, "btn_deselect_all")
        Me.btn_deselect_all.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_deselect_all.Image = Global.Aegis.My.Resources.Resources.select_none_16x16
        Me.btn_deselect_all.Name = "btn_deselect_all"
        '
        'btn_delete
        '
        resources.ApplyResources(Me.btn_delete, "btn_delete")
        Me.btn_delete.BeginGroup = True
        Me.btn_delete.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_delete.Image = Global.Aegis.My.Resources.Resources.trash_bin_16x16
        Me.btn_delete.Name = "btn_delete"
        '
        'btn_export
        '
        resources.ApplyResources(Me.btn_export, "btn_export")
        Me.btn_export.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_export.Image = Global.Aegis.My.Resources.Resources.export_tab_16x16
        Me.btn_export.Name = "btn_export"
        Me.btn_export.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_recover, Me.btn_export_table, Me.btn_export_hole_table})
        Me.btn_export.Visible = False
        '
        'btn_recover
        '
        resources.ApplyResources(Me.btn_recover, "btn_recover")
        Me.btn_recover.Name = "btn_recover"
        '
        'btn_export_table
        '
        resources.ApplyResources(Me.btn_export_table, "btn_export_table")
        Me.btn_export_table.Name = "btn_export_table"
        '
        'btn_export_hole_table
        '
        resources.ApplyResources(Me.btn_export_hole_table, "btn_export_hole_table")
        Me.btn_export_hole_table.Name = "btn_export_hole_table"
        '
        'btn_help
        '
        resources.ApplyResources(Me.btn_help, "btn_help")
        Me.btn_help.BeginGroup = True
        Me.btn_help.Name = "btn_help"
        Me.btn_help.Visible = False
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.btn_close)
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
        Me.PanelEx1.Style.MarginBottom = 4
        Me.PanelEx1.Style.MarginLeft = 4
        Me.PanelEx1.Style.MarginRight = 4
        Me.PanelEx1.Style.MarginTop = 4
        '
        'btn_close
        '
        resources.ApplyResources(Me.btn_close, "btn_close")
        Me.btn_close.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_close.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.PanelEx3)
        Me.PanelEx2.Controls.Add(Me.PanelEx1)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'ProjectReportsManager
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx2)
        Me.Name = "ProjectReportsManager"
        Me.PanelEx3.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx

    Friend WithEvents grid_reports As CalteNor.StromaGrid 

    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar

    Friend WithEvents btn_select_all As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents btn_deselect_all As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents btn_delete As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents btn_export As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents btn_recover As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents btn_export_table As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents btn_export_hole_table As DevComponents.DotNetBar.ButtonItem

    Friend WithEvents btn_help As Aegis.SmallHelpButtonItem

    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx

    Friend WithEvents btn_close As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
End Class
