<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class NewUnitGraphingControl
    Inherits System.Windows.Forms.UserControl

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim VerticalLineAnnotation1 As System.Windows.Forms.DataVisualization.Charting.VerticalLineAnnotation = New System.Windows.Forms.DataVisualization.Charting.VerticalLineAnnotation()
        Dim HorizontalLineAnnotation1 As System.Windows.Forms.DataVisualization.Charting.HorizontalLineAnnotation = New System.Windows.Forms.DataVisualization.Charting.HorizontalLineAnnotation()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint1 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(5.0R, 5.0R)
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint2 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(1.0R, 1.0R)
        Dim DataPoint3 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(2.0R, 2.0R)
        Dim DataPoint4 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(3.0R, 5.0R)
        Dim DataPoint5 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(4.0R, 2.0R)
        Dim DataPoint6 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(5.0R, 1.0R)
        Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Chart1
        '
        VerticalLineAnnotation1.AxisXName = My.Resources.sXAxis_Name
        VerticalLineAnnotation1.ClipToChartArea = My.Resources.XY_Axis_Name
        VerticalLineAnnotation1.IsInfinitive = True
        VerticalLineAnnotation1.Name = My.Resources.sVerticalLine_Name
        VerticalLineAnnotation1.Width = 2.0R
        VerticalLineAnnotation1.X = 100.0R
        VerticalLineAnnotation1.Y = 0.0R
        VerticalLineAnnotation1.YAxisName = My.Resources.YAxisName
        HorizontalLineAnnotation1.AxisXName = My.Resources.sXAxis_Name
        HorizontalLineAnnotation1.ClipToChartArea = My.Resources.XY_Axis_Name
        HorizontalLineAnnotation1.Height = 2.0R
        HorizontalLineAnnotation1.IsInfinitive = True
        HorizontalLineAnnotation1.Name = My.Resources.sHorizontalLine_Name
        HorizontalLineAnnotation1.Y = 100.0R
        HorizontalLineAnnotation1.YAxisName = My.Resources.YAxisName
        Me.Chart1.Annotations.Add(VerticalLineAnnotation1)
        Me.Chart1.Annotations.Add(HorizontalLineAnnotation1)
        ChartArea1.AxisX.IsLogarithmic = True
        ChartArea1.AxisX.MajorGrid.Interval = 1.0R
        ChartArea1.AxisX.MajorGrid.LineColor = System.Drawing.Color.DimGray
        ChartArea1.AxisX.MajorTickMark.Interval = 1.0R
        ChartArea1.AxisX.MajorTickMark.LineColor = System.Drawing.Color.DimGray
        ChartArea1.AxisX.MajorTickMark.Size = 2.0!
        ChartArea1.AxisX.MajorTickMark.TickMarkStyle = System.Windows.Forms.DataVisualization.Charting.TickMarkStyle.AcrossAxis
        ChartArea1.AxisX.Maximum = 100.0R
        ChartArea1.AxisX.Minimum = 1.0R
        ChartArea1.AxisX.MinorGrid.Enabled = True
        ChartArea1.AxisX.MinorGrid.Interval = 1.0R
        ChartArea1.AxisX.MinorGrid.LineColor = System.Drawing.Color.LightGray
        ChartArea1.AxisX.MinorTickMark.Enabled = True
        ChartArea1.AxisX.MinorTickMark.Interval = 1.0R
        ChartArea1.AxisX.MinorTickMark.LineColor = System.Drawing.Color.LightGray
        ChartArea1.AxisX.MinorTickMark.Size = 0.5!
        ChartArea1.AxisX.MinorTickMark.TickMarkStyle = System.Windows.Forms.DataVisualization.Charting.TickMarkStyle.AcrossAxis
        ChartArea1.AxisX.ScaleView.Zoomable = False
        ChartArea1.AxisX.ScrollBar.Enabled = False
        ChartArea1.AxisX.Title = My.Resources.sXAxis_Title
        ChartArea1.AxisX.TitleFont = New System.Drawing.Font(My.Resources.DefaultFontName, 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.AxisY.IsLogarithmic = True
        ChartArea1.AxisY.MajorGrid.Interval = 1.0R
        ChartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.DimGray
        ChartArea1.AxisY.MajorTickMark.Interval = 1.0R
        ChartArea1.AxisY.MajorTickMark.LineColor = System.Drawing.Color.DimGray
        ChartArea1.AxisY.MajorTickMark.Size = 2.0!
        ChartArea1.AxisY.MajorTickMark.TickMarkStyle = System.Windows.Forms.DataVisualization.Charting.TickMarkStyle.AcrossAxis
        ChartArea1.AxisY.Maximum = 100.0R
        ChartArea1.AxisY.Minimum = 1.0R
        ChartArea1.AxisY.MinorGrid.Enabled = True
        ChartArea1.AxisY.MinorGrid.Interval = 1.0R
        ChartArea1.AxisY.MinorGrid.LineColor = System.Drawing.Color.LightGray
        ChartArea1.AxisY.MinorTickMark.Enabled = True
        ChartArea1.AxisY.MinorTickMark.Interval = 1.0R
        ChartArea1.AxisY.MinorTickMark.LineColor = System.Drawing.Color.LightGray
        ChartArea1.AxisY.MinorTickMark.Size = 0.5!
        ChartArea1.AxisY.MinorTickMark.TickMarkStyle = System.Windows.Forms.DataVisualization.Charting.TickMarkStyle.AcrossAxis
        ChartArea1.AxisY.ScaleView.Zoomable = False
        ChartArea1.AxisY.ScrollBar.Enabled = False
        ChartArea1.AxisY.Title = My.Resources.sYAxis_Name
        ChartArea1.AxisY.TitleFont = New System.Drawing.Font(My.Resources.DefaultFontName, 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartArea1.CursorX.Interval = 0.001R
        ChartArea1.CursorX.LineColor = System.Drawing.Color.CornflowerBlue
        ChartArea1.CursorY.Interval = 0.001R
        ChartArea1.CursorY.LineColor = System.Drawing.Color.CornflowerBlue
        ChartArea1.Name = My.Resources.XY_Axis_Name
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Me.Chart1.Dock = System.Windows.Forms.DockStyle.Fill
        Legend1.BorderColor = System.Drawing.Color.Black
        Legend1.Name = My.Resources.LegendName
        Me.Chart1.Legends.Add(Legend1)
        Me.Chart1.Location = New System.Drawing.Point(0, 0)
        Me.Chart1.Name = My.Resources.ChartName
        Series1.ChartArea = My.Resources.XY_Axis_Name
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Point
        Series1.IsVisibleInLegend = False
        Series1.Legend = My.Resources.LegendName
        Series1.MarkerColor = System.Drawing.Color.Transparent
        Series1.Name = My.Resources.sPointSeries_Name
        Series1.Points.Add(DataPoint1)
        Series2.ChartArea = My.Resources.XY_Axis_Name
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Spline
        Series2.Legend = My.Resources.LegendName
        Series2.Name = My.Resources.sPointLine_Name
        Series2.Points.Add(DataPoint2)
        Series2.Points.Add(DataPoint3)
        Series2.Points.Add(DataPoint4)
        Series2.Points.Add(DataPoint5)
        Series2.Points.Add(DataPoint6)
        Me.Chart1.Series.Add(Series1)
        Me.Chart1.Series.Add(Series2)
        Me.Chart1.Size = New System.Drawing.Size(599, 452)
        Me.Chart1.TabIndex = 0
        Me.Chart1.Text = My.Resources.ChartName
        Title1.Font = New System.Drawing.Font(My.Resources.DefaultFontName, 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Title1.Name = My.Resources.TitleName
        Title1.Text = My.Resources.sRapidGraph_Name
        Me.Chart1.Titles.Add(Title1)
        '
        'ToolTip1
        '
        Me.ToolTip1.OwnerDraw = True
        '
        'NewUnitGraphingControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Chart1)
        Me.Name = My.Resources.sGraphingControl_Name
        Me.Size = New System.Drawing.Size(599, 452)
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

End Class
