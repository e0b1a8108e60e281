Partial Public Class DoubleLogChartControl
    Inherits System.Windows.Forms.UserControl
    Implements UUBase.Common.Math.Units.IBaseOrTargetUnit
    Implements System.ComponentModel.INotifyPropertyChanged
    Implements CalteNor.IDisplayDecimals

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DoubleLogChartControl))
        Dim RectangleAnnotation1 As DataVisualization.Charting.RectangleAnnotation = New DataVisualization.Charting.RectangleAnnotation()
        Dim ChartArea1 As DataVisualization.Charting.ChartArea = New DataVisualization.Charting.ChartArea()
        Dim StripLine1 As DataVisualization.Charting.StripLine = New DataVisualization.Charting.StripLine()
        Dim Legend1 As DataVisualization.Charting.Legend = New DataVisualization.Charting.Legend()
        Dim LegendItem1 As DataVisualization.Charting.LegendItem = New DataVisualization.Charting.LegendItem()
        Dim Legend2 As DataVisualization.Charting.Legend = New DataVisualization.Charting.Legend()
        Dim Series1 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim DataPoint1 As DataVisualization.Charting.DataPoint = New DataVisualization.Charting.DataPoint(5R, 5R)
        Dim Series2 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series3 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series4 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series5 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series6 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series7 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series8 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series9 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series10 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series11 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series12 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series13 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series14 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series15 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series16 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series17 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series18 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series19 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series20 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series21 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Series22 As DataVisualization.Charting.Series = New DataVisualization.Charting.Series()
        Dim Title1 As DataVisualization.Charting.Title = New DataVisualization.Charting.Title()
        Dim Title2 As DataVisualization.Charting.Title = New DataVisualization.Charting.Title()
        Dim Title3 As DataVisualization.Charting.Title = New DataVisualization.Charting.Title()
        Me.Chart1 = New DataVisualization.Charting.Chart()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Chart1
        '
        resources.ApplyResources(Me.Chart1, "Chart1")
        RectangleAnnotation1.AxisXName = "X Axis"
        RectangleAnnotation1.BackColor = System.Drawing.Color.Red
        RectangleAnnotation1.BackHatchStyle = DataVisualization.Charting.ChartHatchStyle.DarkUpwardDiagonal
        RectangleAnnotation1.BackSecondaryColor = System.Drawing.Color.Transparent
        RectangleAnnotation1.ClipToChartArea = "ChartArea1"
        RectangleAnnotation1.ForeColor = System.Drawing.Color.Transparent
        RectangleAnnotation1.Height = 100.0R
        RectangleAnnotation1.LineColor = System.Drawing.Color.Red
        RectangleAnnotation1.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dash
        RectangleAnnotation1.LineWidth = 0
        RectangleAnnotation1.Name = "RectangleAnnotation1"
        RectangleAnnotation1.Text = "RectangleAnnotation1"
        RectangleAnnotation1.Visible = False
        RectangleAnnotation1.Width = 25.0R
        RectangleAnnotation1.YAxisName = "Y Axis"
        Me.Chart1.Annotations.Add(RectangleAnnotation1)
        Me.Chart1.BackColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Chart1.BorderlineColor = System.Drawing.Color.LightSlateGray
        Me.Chart1.BorderlineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Me.Chart1.BorderlineWidth = 0
        ChartArea1.AxisX.IntervalAutoMode = DataVisualization.Charting.IntervalAutoMode.VariableCount
        ChartArea1.AxisX.IsLogarithmic = True
        ChartArea1.AxisX.LabelStyle.Interval = 0R
        ChartArea1.AxisX.LabelStyle.TruncatedLabels = True
        ChartArea1.AxisX.MajorGrid.Interval = 0R
        ChartArea1.AxisX.MajorGrid.IntervalOffset = 0R
        ChartArea1.AxisX.MajorGrid.LineColor = System.Drawing.Color.DarkGray
        ChartArea1.AxisX.MajorTickMark.Interval = 1R
        ChartArea1.AxisX.MajorTickMark.IntervalOffset = 1R
        ChartArea1.AxisX.MajorTickMark.IntervalOffsetType = DataVisualization.Charting.DateTimeIntervalType.Number
        ChartArea1.AxisX.MajorTickMark.IntervalType = DataVisualization.Charting.DateTimeIntervalType.Number
        ChartArea1.AxisX.MinorGrid.Enabled = True
        ChartArea1.AxisX.MinorGrid.Interval = 1R
        ChartArea1.AxisX.MinorGrid.LineColor = System.Drawing.Color.Gainsboro
        ChartArea1.AxisX.MinorTickMark.Enabled = True
        ChartArea1.AxisX.MinorTickMark.Interval = 1R
        ChartArea1.AxisX.MinorTickMark.Size = 0.5!
        ChartArea1.AxisX.ScaleView.Zoomable = False
        ChartArea1.AxisX.ScrollBar.Enabled = False
        StripLine1.BackColor = System.Drawing.Color.LightGray
        StripLine1.Interval = 1R
        ChartArea1.AxisX.StripLines.Add(StripLine1)
        ChartArea1.AxisY.IsLabelAutoFit = False
        ChartArea1.AxisY.IsLogarithmic = True
        ChartArea1.AxisY.MajorGrid.Interval = 0R
        ChartArea1.AxisY.MajorGrid.IntervalOffset = 0R
        ChartArea1.AxisY.MajorGrid.IntervalOffsetType = DataVisualization.Charting.DateTimeIntervalType.Auto
        ChartArea1.AxisY.MajorGrid.IntervalType = DataVisualization.Charting.DateTimeIntervalType.Auto
        ChartArea1.AxisY.MajorGrid.LineColor = System.Drawing.Color.DarkGray
        ChartArea1.AxisY.MajorTickMark.Interval = 0R
        ChartArea1.AxisY.MinorGrid.Enabled = True
        ChartArea1.AxisY.MinorGrid.Interval = 1R
        ChartArea1.AxisY.MinorGrid.LineColor = System.Drawing.Color.Gainsboro
        ChartArea1.AxisY.MinorTickMark.Enabled = True
        ChartArea1.AxisY.MinorTickMark.Interval = 1R
        ChartArea1.AxisY.MinorTickMark.Size = 0.25!
        ChartArea1.AxisY.ScaleView.Zoomable = False
        ChartArea1.AxisY.ScrollBar.Enabled = False
        ChartArea1.BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        ChartArea1.CursorX.Interval = 0R
        ChartArea1.CursorX.IsUserEnabled = True
        ChartArea1.CursorX.LineColor = System.Drawing.Color.RoyalBlue
        ChartArea1.CursorY.Interval = 0R
        ChartArea1.CursorY.IsUserEnabled = True
        ChartArea1.CursorY.LineColor = System.Drawing.Color.DodgerBlue
        ChartArea1.Name = "ChartArea1"
        ChartArea1.ShadowColor = System.Drawing.Color.Transparent
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Legend1.AutoFitMinFontSize = 6
        Legend1.BackColor = System.Drawing.Color.White
        Legend1.BackImageTransparentColor = System.Drawing.Color.Transparent
        Legend1.BorderColor = System.Drawing.Color.Black
        LegendItem1.BorderColor = System.Drawing.Color.Transparent
        Legend1.CustomItems.Add(LegendItem1)
        Legend1.DockedToChartArea = "ChartArea1"
        Legend1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend1.InterlacedRows = True
        Legend1.InterlacedRowsColor = System.Drawing.Color.White
        Legend1.IsDockedInsideChartArea = False
        Legend1.IsEquallySpacedItems = True
        Legend1.IsTextAutoFit = False
        Legend1.LegendItemOrder = DataVisualization.Charting.LegendItemOrder.SameAsSeriesOrder
        Legend1.Name = "Legend1"
        Legend1.ShadowColor = System.Drawing.Color.Gray
        Legend1.TableStyle = DataVisualization.Charting.LegendTableStyle.Tall
        Legend1.TextWrapThreshold = 0
        Legend1.Title = "Legend"
        Legend1.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend2.Alignment = System.Drawing.StringAlignment.Center
        Legend2.AutoFitMinFontSize = 6
        Legend2.BackColor = System.Drawing.Color.White
        Legend2.BackImageTransparentColor = System.Drawing.Color.Transparent
        Legend2.BorderColor = System.Drawing.Color.Black
        Legend2.DockedToChartArea = "ChartArea1"
        Legend2.Docking = DataVisualization.Charting.Docking.Left
        Legend2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Legend2.InterlacedRowsColor = System.Drawing.Color.White
        Legend2.IsTextAutoFit = False
        Legend2.Name = "LegendMinimized"
        Legend2.TextWrapThreshold = 0
        Legend2.Title = "Legend"
        Legend2.TitleFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Chart1.Legends.Add(Legend1)
        Me.Chart1.Legends.Add(Legend2)
        Me.Chart1.Name = "Chart1"
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = DataVisualization.Charting.SeriesChartType.Point
        Series1.IsVisibleInLegend = False
        Series1.Legend = "Legend1"
        Series1.MarkerBorderColor = System.Drawing.Color.Transparent
        Series1.MarkerColor = System.Drawing.Color.Transparent
        Series1.Name = "Series1"
        Series1.Points.Add(DataPoint1)
        Series2.ChartArea = "ChartArea1"
        Series2.ChartType = DataVisualization.Charting.SeriesChartType.Point
        Series2.IsVisibleInLegend = False
        Series2.Legend = "Legend1"
        Series2.LegendText = "P1"
        Series2.MarkerSize = 15
        Series2.MarkerStyle = DataVisualization.Charting.MarkerStyle.Circle
        Series2.Name = "P1_Point"
        Series3.ChartArea = "ChartArea1"
        Series3.ChartType = DataVisualization.Charting.SeriesChartType.Point
        Series3.IsVisibleInLegend = False
        Series3.Legend = "Legend1"
        Series3.LegendText = "P2"
        Series3.MarkerSize = 10
        Series3.MarkerStyle = DataVisualization.Charting.MarkerStyle.Square
        Series3.Name = "P2_Point"
        Series4.ChartArea = "ChartArea1"
        Series4.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series4.IsVisibleInLegend = False
        Series4.Legend = "Legend1"
        Series4.LegendText = "Line1"
        Series4.MarkerColor = System.Drawing.Color.Green
        Series4.Name = "Line1"
        Series5.ChartArea = "ChartArea1"
        Series5.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series5.IsVisibleInLegend = False
        Series5.Legend = "Legend1"
        Series5.LegendText = "Line2"
        Series5.MarkerColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Series5.Name = "Line2"
        Series6.ChartArea = "ChartArea1"
        Series6.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series6.IsVisibleInLegend = False
        Series6.Legend = "Legend1"
        Series6.LegendText = "Line3"
        Series6.MarkerColor = System.Drawing.Color.Yellow
        Series6.Name = "Line3"
        Series7.ChartArea = "ChartArea1"
        Series7.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series7.IsVisibleInLegend = False
        Series7.Legend = "Legend1"
        Series7.LegendText = "Line4"
        Series7.MarkerColor = System.Drawing.Color.Lime
        Series7.Name = "Line4"
        Series8.ChartArea = "ChartArea1"
        Series8.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series8.IsVisibleInLegend = False
        Series8.Legend = "Legend1"
        Series8.LegendText = "Line5"
        Series8.Name = "Line5"
        Series9.ChartArea = "ChartArea1"
        Series9.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series9.IsVisibleInLegend = False
        Series9.Legend = "Legend1"
        Series9.LegendText = "Line6"
        Series9.Name = "Line6"
        Series10.ChartArea = "ChartArea1"
        Series10.ChartType = DataVisualization.Charting.SeriesChartType.Point
        Series10.IsVisibleInLegend = False
        Series10.Legend = "Legend1"
        Series10.LegendText = "Y"
        Series10.MarkerColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Series10.MarkerSize = 10
        Series10.MarkerStyle = DataVisualization.Charting.MarkerStyle.Cross
        Series10.Name = "Y"
        Series11.ChartArea = "ChartArea1"
        Series11.ChartType = DataVisualization.Charting.SeriesChartType.Point
        Series11.IsVisibleInLegend = False
        Series11.Legend = "Legend1"
        Series11.LegendText = "Z"
        Series11.MarkerColor = System.Drawing.Color.Blue
        Series11.Name = "Z"
        Series12.ChartArea = "ChartArea1"
        Series12.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series12.IsVisibleInLegend = False
        Series12.Legend = "Legend1"
        Series12.LegendText = "X"
        Series12.MarkerColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        Series12.Name = "X_Line"
        Series13.ChartArea = "ChartArea1"
        Series13.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series13.IsVisibleInLegend = False
        Series13.Legend = "Legend1"
        Series13.LegendText = "Y1"
        Series13.MarkerColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Series13.Name = "Y1_Line"
        Series14.ChartArea = "ChartArea1"
        Series14.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series14.IsVisibleInLegend = False
        Series14.Legend = "Legend1"
        Series14.LegendText = "Y2"
        Series14.MarkerColor = System.Drawing.Color.Purple
        Series14.Name = "Y2"
        Series15.ChartArea = "ChartArea1"
        Series15.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series15.IsVisibleInLegend = False
        Series15.Legend = "Legend1"
        Series15.LegendText = "Y11"
        Series15.MarkerColor = System.Drawing.Color.Red
        Series15.Name = "Y11"
        Series16.ChartArea = "ChartArea1"
        Series16.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series16.IsVisibleInLegend = False
        Series16.Legend = "Legend1"
        Series16.MarkerColor = System.Drawing.Color.Red
        Series16.Name = "Limit1"
        Series17.ChartArea = "ChartArea1"
        Series17.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series17.IsVisibleInLegend = False
        Series17.Legend = "Legend1"
        Series17.MarkerColor = System.Drawing.Color.Red
        Series17.Name = "Limit2"
        Series18.ChartArea = "ChartArea1"
        Series18.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series18.IsVisibleInLegend = False
        Series18.Legend = "Legend1"
        Series18.LegendText = "Line7"
        Series18.Name = "Line7"
        Series19.ChartArea = "ChartArea1"
        Series19.ChartType = DataVisualization.Charting.SeriesChartType.Point
        Series19.IsVisibleInLegend = False
        Series19.Legend = "LegendMinimized"
        Series19.MarkerBorderColor = System.Drawing.Color.CornflowerBlue
        Series19.MarkerColor = System.Drawing.Color.CornflowerBlue
        Series19.MarkerSize = 10
        Series19.MarkerStyle = DataVisualization.Charting.MarkerStyle.Cross
        Series19.Name = "P3_Point"
        Series20.BorderDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Series20.ChartArea = "ChartArea1"
        Series20.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series20.IsVisibleInLegend = False
        Series20.Legend = "Legend1"
        Series20.Name = "Dotted_Line"
        Series21.ChartArea = "ChartArea1"
        Series21.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series21.IsVisibleInLegend = False
        Series21.Legend = "Legend1"
        Series21.Name = "Line8"
        Series22.ChartArea = "ChartArea1"
        Series22.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series22.IsVisibleInLegend = False
        Series22.Legend = "Legend1"
        Series22.Name = "Line9"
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
        Me.Chart1.Series.Add(Series12)
        Me.Chart1.Series.Add(Series13)
        Me.Chart1.Series.Add(Series14)
        Me.Chart1.Series.Add(Series15)
        Me.Chart1.Series.Add(Series16)
        Me.Chart1.Series.Add(Series17)
        Me.Chart1.Series.Add(Series18)
        Me.Chart1.Series.Add(Series19)
        Me.Chart1.Series.Add(Series20)
        Me.Chart1.Series.Add(Series21)
        Me.Chart1.Series.Add(Series22)
        Me.SuperTooltip1.SetSuperTooltip(Me.Chart1, CType(resources.GetObject("Chart1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Title1.Alignment = System.Drawing.ContentAlignment.TopCenter
        Title1.DockedToChartArea = "ChartArea1"
        Title1.Docking = DataVisualization.Charting.Docking.Left
        Title1.DockingOffset = 1
        Title1.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Title1.IsDockedInsideChartArea = False
        Title1.Name = "Y_Title"
        Title1.Text = "Y_Title"
        Title1.TextOrientation = DataVisualization.Charting.TextOrientation.Rotated270
        Title2.Alignment = System.Drawing.ContentAlignment.TopCenter
        Title2.DockedToChartArea = "ChartArea1"
        Title2.Docking = DataVisualization.Charting.Docking.Bottom
        Title2.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Title2.IsDockedInsideChartArea = False
        Title2.Name = "X_Title"
        Title2.Text = "X_Title"
        Title3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Title3.IsDockedInsideChartArea = False
        Title3.Name = "Y_Subtitle"
        Title3.Text = "Y Axis Subtitle"
        Me.Chart1.Titles.Add(Title1)
        Me.Chart1.Titles.Add(Title2)
        Me.Chart1.Titles.Add(Title3)
        '
        'ToolTip1
        '
        Me.ToolTip1.SetToolTip(Me.Chart1, resources.GetString("Chart1.ToolTip"))
        Me.ToolTip1.OwnerDraw = True
        '
        'PanelEx4
        '
        resources.ApplyResources(Me.PanelEx4, "PanelEx4")
        Me.PanelEx4.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx4.Controls.Add(Me.Chart1)
        Me.PanelEx4.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.ScrollBarAppearance = DevComponents.DotNetBar.eScrollBarAppearance.ApplicationScroll
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx4.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx4.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx4, CType(resources.GetObject("PanelEx4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ToolTip1.SetToolTip(Me.PanelEx4, resources.GetString("PanelEx4.ToolTip"))
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-LICENSE-KEY"
        '
        'DoubleLogChartControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.PanelEx4)
        Me.Name = "DoubleLogChartControl"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
