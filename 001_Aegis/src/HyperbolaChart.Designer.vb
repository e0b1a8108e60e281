<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class HyperbolaChart
    Inherits System.Windows.Forms.UserControl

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(HyperbolaChart))
        Dim TextAnnotation1 As DataVisualization.Charting.TextAnnotation = New DataVisualization.Charting.TextAnnotation()
        Dim EllipseAnnotation1 As DataVisualization.Charting.EllipseAnnotation = New DataVisualization.Charting.EllipseAnnotation()
        Dim ChartArea1 As DataVisualization.Charting.ChartArea = New DataVisualization.Charting.ChartArea()
        Dim Legend1 As DataVisualization.Charting.Legend = New DataVisualization.Charting.Legend()
        Dim Series1 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series2 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series3 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series4 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series5 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series6 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series7 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series8 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series9 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim DataPoint1 As DataVisualization.Charting.DataPoint = New DataVisualization.Charting.DataPoint(0R, 0R)
        Dim DataPoint2 As DataVisualization.Charting.DataPoint = New DataVisualization.Charting.DataPoint(5.0R, 5.0R)
        Dim Series10 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series11 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Title1 As DataVisualization.Charting.Title = New DataVisualization.Charting.Title()
        Me.Chart1 = New DataVisualization.Charting.Chart()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btn_reset_zoom = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Chart1
        '
        resources.ApplyResources(Me.Chart1, "Chart1")
        TextAnnotation1.Font = New System.Drawing.Font("Segoe UI", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextAnnotation1.Name = "AreaAnnotation1"
        TextAnnotation1.Text = "AreaAnnotation1"
        EllipseAnnotation1.AnchorAlignment = Drawing.ContentAlignment.MiddleCenter
        EllipseAnnotation1.AxisXName = "ChartArea1\AxisX"
        EllipseAnnotation1.BackColor = Drawing.Color.Transparent
        EllipseAnnotation1.ClipToChartArea = "ChartArea1"
        EllipseAnnotation1.ForeColor = Drawing.Color.Transparent
        EllipseAnnotation1.Height = 10.0R
        EllipseAnnotation1.IsSizeAlwaysRelative = False
        EllipseAnnotation1.Name = "BreakExtent"
        EllipseAnnotation1.Text = ""
        EllipseAnnotation1.Width = 10.0R
        EllipseAnnotation1.YAxisName = "ChartArea1\AxisY"
        Me.Chart1.Annotations.Add(TextAnnotation1)
        Me.Chart1.Annotations.Add(EllipseAnnotation1)
        ChartArea1.AxisX.MajorGrid.LineColor = Drawing.Color.Gray
        ChartArea1.AxisX.MinorGrid.Enabled = True
        ChartArea1.AxisX.MinorGrid.LineColor = Drawing.Color.LightGray
        ChartArea1.AxisX.Title = "Burden"
        ChartArea1.AxisX.TitleFont = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.AxisY.MajorGrid.LineColor = Drawing.Color.Gray
        ChartArea1.AxisY.MinorGrid.Enabled = True
        ChartArea1.AxisY.MinorGrid.LineColor = Drawing.Color.Silver
        ChartArea1.AxisY.Title = "Spacing"
        ChartArea1.AxisY.TitleFont = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.CursorX.LineColor = Drawing.Color.CornflowerBlue
        ChartArea1.CursorY.LineColor = Drawing.Color.CornflowerBlue
        ChartArea1.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Legend1.Alignment = Drawing.StringAlignment.Far
        Legend1.BorderColor = Drawing.Color.Black
        Legend1.DockedToChartArea = "ChartArea1"
        Legend1.Docking = DataVisualization.Charting.Docking.Top
        Legend1.Name = "Legend1"
        Legend1.TableStyle = DataVisualization.Charting.LegendTableStyle.Tall
        Legend1.TextWrapThreshold = 0
        Me.Chart1.Legends.Add(Legend1)
        Me.Chart1.Name = "Chart1"
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series1.Legend = "Legend1"
        Series1.Name = "Hyperbola"
        Series2.BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
        Series2.ChartArea = "ChartArea1"
        Series2.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series2.Color = Drawing.Color.Red
        Series2.Legend = "Legend1"
        Series2.LegendText = "Asymptotes"
        Series2.Name = "AsymptoteSeries"
        Series3.BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
        Series3.ChartArea = "ChartArea1"
        Series3.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series3.Color = Drawing.Color.Red
        Series3.IsVisibleInLegend = False
        Series3.Legend = "Legend1"
        Series3.Name = "AsymptoteSeries2"
        Series4.BorderWidth = 2
        Series4.ChartArea = "ChartArea1"
        Series4.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series4.Color = Drawing.Color.LightSlateGray
        Series4.Legend = "Legend1"
        Series4.Name = "LengthSeries"
        Series5.ChartArea = "ChartArea1"
        Series5.ChartType = DataVisualization.Charting.SeriesChartType.Point
        Series5.Legend = "Legend1"
        Series5.MarkerBorderColor = Drawing.Color.Navy
        Series5.MarkerColor = Drawing.Color.Navy
        Series5.MarkerSize = 7
        Series5.MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
        Series5.Name = "FocusPointSeries"
        Series6.ChartArea = "ChartArea1"
        Series6.ChartType = DataVisualization.Charting.SeriesChartType.Point
        Series6.Legend = "Legend1"
        Series6.MarkerBorderColor = Drawing.Color.Green
        Series6.MarkerColor = Drawing.Color.Green
        Series6.MarkerSize = 7
        Series6.MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
        Series6.Name = "BPointSeries"
        Series7.ChartArea = "ChartArea1"
        Series7.ChartType = DataVisualization.Charting.SeriesChartType.Point
        Series7.Legend = "Legend1"
        Series7.MarkerBorderColor = Drawing.Color.Teal
        Series7.MarkerColor = Drawing.Color.Teal
        Series7.MarkerSize = 7
        Series7.MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
        Series7.Name = "Borehole"
        Series8.ChartArea = "ChartArea1"
        Series8.ChartType = DataVisualization.Charting.SeriesChartType.Point
        Series8.Legend = "Legend1"
        Series8.MarkerBorderColor = Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Series8.MarkerColor = Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Series8.MarkerSize = 7
        Series8.MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
        Series8.Name = "APointSeries"
        Series9.ChartArea = "ChartArea1"
        Series9.ChartType = DataVisualization.Charting.SeriesChartType.Point
        Series9.IsVisibleInLegend = False
        Series9.Legend = "Legend1"
        Series9.MarkerBorderWidth = 0
        Series9.MarkerSize = 0
        Series9.Name = "FreeFaceSeries"
        DataPoint1.IsVisibleInLegend = False
        DataPoint1.MarkerBorderWidth = 0
        DataPoint1.MarkerSize = 0
        DataPoint2.MarkerBorderWidth = 0
        DataPoint2.MarkerSize = 0
        Series9.Points.Add(DataPoint1)
        Series9.Points.Add(DataPoint2)
        Series10.BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
        Series10.ChartArea = "ChartArea1"
        Series10.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series10.Color = Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Series10.Legend = "Legend1"
        Series10.Name = "TopAsymptoteSeries"
        Series11.ChartArea = "ChartArea1"
        Series11.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series11.Legend = "Legend1"
        Series11.Name = "BlastRadiusSeries"
        Me.Chart1.Series.Add(Series1)
        Me.Chart1.Series.Add(Series2)
        Me.Chart1.Series.Add(Series3)
        Me.Chart1.Series.Add(Series4)
        Me.Chart1.Series.Add(Series5)
        Me.Chart1.Series.Add(Series6)
        Me.Chart1.Series.Add(Series7)
        Me.Chart1.Series.Add(Series8)
        Me.Chart1.Series.Add(Series9)
        Me.Chart1.Series.Add(Series10)
        Me.Chart1.Series.Add(Series11)
        Title1.Font = New System.Drawing.Font("Segoe UI", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Title1.Name = "Title1"
        Title1.Text = "Title1"
        Me.Chart1.Titles.Add(Title1)
        Me.ToolTip1.SetToolTip(Me.Chart1, resources.GetString("Chart1.ToolTip"))
        '
        'ToolTip1
        '
        Me.ToolTip1.OwnerDraw = True
        '
        'btn_reset_zoom
        '
        resources.ApplyResources(Me.btn_reset_zoom, "btn_reset_zoom")
        Me.btn_reset_zoom.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_reset_zoom.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_reset_zoom.Image = My.Resources.Resources.refresh_update
        Me.btn_reset_zoom.Name = "btn_reset_zoom"
        Me.btn_reset_zoom.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ToolTip1.SetToolTip(Me.btn_reset_zoom, resources.GetString("btn_reset_zoom.ToolTip"))
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.btn_reset_zoom)
        Me.PanelEx1.Controls.Add(Me.Chart1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.ToolTip1.SetToolTip(Me.PanelEx1, resources.GetString("PanelEx1.ToolTip"))
        '
        'HyperbolaChart
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "HyperbolaChart"
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Chart1 As DataVisualization.Charting.Chart
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents btn_reset_zoom As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
End Class
