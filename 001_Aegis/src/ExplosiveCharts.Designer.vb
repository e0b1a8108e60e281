<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExplosiveCharts
    Inherits System.Windows.Forms.UserControl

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExplosiveCharts))
        Me.lbl_warning_energy = New DevComponents.DotNetBar.LabelX()
        Me.panel_no_data_2 = New DevComponents.DotNetBar.PanelEx()
        Me.table_panel_no_data = New System.Windows.Forms.TableLayoutPanel()
        Me.panel_no_data_1 = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_warning_vod = New DevComponents.DotNetBar.LabelX()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.VodChart1 = New Aegis.VODChart()
        Me.EnergyCurveChart1 = New Aegis.EnergyCurveChart()
        Me.panel_no_data_2.SuspendLayout()
        Me.table_panel_no_data.SuspendLayout()
        Me.panel_no_data_1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl_warning_energy
        '
        resources.ApplyResources(Me.lbl_warning_energy, "lbl_warning_energy")
        Me.lbl_warning_energy.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_warning_energy.Image = My.Resources.Resources.warning_48x48
        Me.lbl_warning_energy.Name = "lbl_warning_energy"
        '
        'panel_no_data_2
        '
        Me.panel_no_data_2.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_no_data_2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_no_data_2.Controls.Add(Me.lbl_warning_energy)
        Me.panel_no_data_2.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_no_data_2, "panel_no_data_2")
        Me.panel_no_data_2.Name = "panel_no_data_2"
        Me.panel_no_data_2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_no_data_2.Style.BackColor1.Color = System.Drawing.Color.White
        Me.panel_no_data_2.Style.BackColor2.Color = System.Drawing.Color.White
        Me.panel_no_data_2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.panel_no_data_2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_no_data_2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_no_data_2.Style.GradientAngle = 90
        '
        'table_panel_no_data
        '
        resources.ApplyResources(Me.table_panel_no_data, "table_panel_no_data")
        Me.table_panel_no_data.Controls.Add(Me.panel_no_data_1, 0, 0)
        Me.table_panel_no_data.Controls.Add(Me.panel_no_data_2, 0, 1)
        Me.table_panel_no_data.Name = "table_panel_no_data"
        '
        'panel_no_data_1
        '
        Me.panel_no_data_1.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_no_data_1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_no_data_1.Controls.Add(Me.lbl_warning_vod)
        Me.panel_no_data_1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_no_data_1, "panel_no_data_1")
        Me.panel_no_data_1.Name = "panel_no_data_1"
        Me.panel_no_data_1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_no_data_1.Style.BackColor1.Color = System.Drawing.Color.White
        Me.panel_no_data_1.Style.BackColor2.Color = System.Drawing.Color.White
        Me.panel_no_data_1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.panel_no_data_1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_no_data_1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_no_data_1.Style.GradientAngle = 90
        '
        'lbl_warning_vod
        '
        resources.ApplyResources(Me.lbl_warning_vod, "lbl_warning_vod")
        Me.lbl_warning_vod.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_warning_vod.Image = My.Resources.Resources.warning_48x48
        Me.lbl_warning_vod.Name = "lbl_warning_vod"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.VodChart1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.EnergyCurveChart1, 0, 1)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'VodChart1
        '
        Me.VodChart1.DisplayBaseUnits = False
        resources.ApplyResources(Me.VodChart1, "VodChart1")
        Me.VodChart1.Name = "VodChart1"
        '
        'EnergyCurveChart1
        '
        Me.EnergyCurveChart1.DisplayBaseUnits = False
        resources.ApplyResources(Me.EnergyCurveChart1, "EnergyCurveChart1")
        Me.EnergyCurveChart1.Name = "EnergyCurveChart1"
        '
        'ExplosiveCharts
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.table_panel_no_data)
        Me.Name = "ExplosiveCharts"
        Me.panel_no_data_2.ResumeLayout(False)
        Me.table_panel_no_data.ResumeLayout(False)
        Me.panel_no_data_1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lbl_warning_energy As DevComponents.DotNetBar.LabelX
    Friend WithEvents panel_no_data_2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents table_panel_no_data As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents panel_no_data_1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_warning_vod As DevComponents.DotNetBar.LabelX
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents VodChart1 As VODChart
    Friend WithEvents EnergyCurveChart1 As EnergyCurveChart
End Class
