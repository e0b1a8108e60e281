<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BreakTonnagesBarChart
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BreakTonnagesBarChart))
        Dim ChartXy1 As DevComponents.DotNetBar.Charts.ChartXy = New DevComponents.DotNetBar.Charts.ChartXy()
        Dim Background3 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Padding1 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim Background7 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim ChartSeries1 As DevComponents.DotNetBar.Charts.ChartSeries = New DevComponents.DotNetBar.Charts.ChartSeries()
        Dim Background8 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background2 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim SeriesPoint1 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint2 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint3 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint4 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint5 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim ChartSeries2 As DevComponents.DotNetBar.Charts.ChartSeries = New DevComponents.DotNetBar.Charts.ChartSeries()
        Dim Background1 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim SeriesPoint6 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint7 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint8 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint9 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint10 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim Background5 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background4 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim BorderColor1 As DevComponents.DotNetBar.Charts.Style.BorderColor = New DevComponents.DotNetBar.Charts.Style.BorderColor()
        Dim Padding13 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim Background11 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim BorderColor4 As DevComponents.DotNetBar.Charts.Style.BorderColor = New DevComponents.DotNetBar.Charts.Style.BorderColor()
        Dim Padding6 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim Background13 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Padding9 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim Background12 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim BorderColor2 As DevComponents.DotNetBar.Charts.Style.BorderColor = New DevComponents.DotNetBar.Charts.Style.BorderColor()
        Dim Thickness1 As DevComponents.DotNetBar.Charts.Style.Thickness = New DevComponents.DotNetBar.Charts.Style.Thickness()
        Dim Padding5 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim Padding12 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim ChartTitle2 As DevComponents.DotNetBar.Charts.ChartTitle = New DevComponents.DotNetBar.Charts.ChartTitle()
        Dim Padding2 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim Background6 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background15 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background9 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim BorderPattern1 As DevComponents.DotNetBar.Charts.Style.BorderPattern = New DevComponents.DotNetBar.Charts.Style.BorderPattern()
        Dim Background10 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background17 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background18 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background14 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background16 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background21 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background19 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background20 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Me.ChartControl1 = New DevComponents.DotNetBar.Charts.ChartControl()
        Me.panel_no_data = New DevComponents.DotNetBar.PanelEx()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.panel_no_data.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ChartControl1
        '
        resources.ApplyResources(Me.ChartControl1, "ChartControl1")
        Me.ChartControl1.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        ChartXy1.AutoGenSeriesType = DevComponents.DotNetBar.Charts.SeriesType.Bar
        ChartXy1.AxisX.AxisMargins = 0
        ChartXy1.AxisX.MajorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.Gainsboro
        ChartXy1.AxisX.MinorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.WhiteSmoke
        ChartXy1.AxisX.Title.Name = Nothing
        ChartXy1.AxisY.AxisAlignment = DevComponents.DotNetBar.Charts.AxisAlignment.FarAxis
        ChartXy1.AxisY.AxisNearMargin = 0
        Background3.Color1 = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(254, Byte), Integer))
        ChartXy1.AxisY.ChartAxisVisualStyle.AlternateBackground = Background3
        ChartXy1.AxisY.MajorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.Gainsboro
        ChartXy1.AxisY.MinorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.WhiteSmoke
        ChartXy1.AxisY.Title.ChartTitleVisualStyle.Alignment = DevComponents.DotNetBar.Charts.Style.Alignment.TopCenter
        ChartXy1.AxisY.Title.ChartTitleVisualStyle.Font = New System.Drawing.Font("Corbel", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Padding1.Bottom = 1
        Padding1.Left = 1
        Padding1.Right = 1
        Padding1.Top = 1
        ChartXy1.AxisY.Title.ChartTitleVisualStyle.ImagePadding = Padding1
        ChartXy1.AxisY.Title.ChartTitleVisualStyle.Stretch = DevComponents.DotNetBar.Charts.Style.Tbool.[False]
        ChartXy1.AxisY.Title.EnableTextMarkup = True
        ChartXy1.AxisY.Title.Name = Nothing
        ChartXy1.AxisY.Title.RotateDegrees = DevComponents.DotNetBar.Charts.Style.RotateDegrees.Rotate90
        ChartXy1.AxisY.Title.Text = My.Resources.UI_Strings.str_Tonnage
        ChartXy1.AxisY.UseAlternateBackground = True
        ChartXy1.BarFillRange = DevComponents.DotNetBar.Charts.BarFillRange.Series
        ChartXy1.BarLabelPosition = DevComponents.DotNetBar.Charts.BarLabelPosition.[End]
        ChartXy1.BarShadingEnabled = DevComponents.DotNetBar.Charts.Style.Tbool.[False]
        ChartXy1.BarShowAsHistogram = DevComponents.DotNetBar.Charts.Style.Tbool.[False]
        ChartXy1.BarSpacing = 2
        ChartXy1.BarSpacingRatio = 0.0R
        ChartXy1.BarWidthRatio = 3.0R
        ChartXy1.ChartCrosshair.CrosshairLabelMode = DevComponents.DotNetBar.Charts.CrosshairLabelMode.AllSeries
        Background7.Color1 = System.Drawing.Color.Transparent
        ChartXy1.ChartCrosshair.CrosshairVisualStyle.Background = Background7
        ChartXy1.ChartCrosshair.ShowCrosshairLabelMarkers = False
        ChartXy1.ChartCrosshair.ShowGroupHeaders = False
        ChartXy1.ChartCrosshair.ShowValueYLabels = True
        ChartXy1.ChartCrosshair.ShowValueYLine = True
        ChartSeries1.BarFillRange = DevComponents.DotNetBar.Charts.BarFillRange.Point
        ChartSeries1.BarShadingEnabled = DevComponents.DotNetBar.Charts.Style.Tbool.[False]
        Background8.Color1 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Background8.Color2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        ChartSeries1.ChartLegendItemVisualStyles.Default.Background = Background8
        Background2.Color1 = System.Drawing.Color.Maroon
        Background2.Color2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Background2.HatchFillType = DevComponents.DotNetBar.Charts.Style.HatchFillType.BackwardDiagonal
        ChartSeries1.ChartSeriesVisualStyle.BarVisualStyle.Background = Background2
        ChartSeries1.EmptyValues = Nothing
        ChartSeries1.EnableEmptyValues = True
        ChartSeries1.Name = "Series1"
        SeriesPoint1.Tag = "ID_SUP2New"
        SeriesPoint1.ValueX = "ID_SUP2X"
        SeriesPoint1.ValueY = New Object() {CType(0.84R, Object)}
        SeriesPoint2.ValueX = "ID_SUP2X4New"
        SeriesPoint2.ValueY = New Object() {CType(2.5R, Object)}
        SeriesPoint3.ValueX = "ID_SUP2X4_5New"
        SeriesPoint3.ValueY = New Object() {CType(8.01R, Object)}
        SeriesPoint4.ValueX = "ID_SUP2X4_5_6New"
        SeriesPoint4.ValueY = New Object() {CType(75.2R, Object)}
        SeriesPoint5.ValueX = "ID_SUP2X4_5_7New"
        SeriesPoint5.ValueY = New Object() {CType(198.7R, Object)}
        ChartSeries1.SeriesPoints.Add(SeriesPoint1)
        ChartSeries1.SeriesPoints.Add(SeriesPoint2)
        ChartSeries1.SeriesPoints.Add(SeriesPoint3)
        ChartSeries1.SeriesPoints.Add(SeriesPoint4)
        ChartSeries1.SeriesPoints.Add(SeriesPoint5)
        ChartSeries1.SeriesType = DevComponents.DotNetBar.Charts.SeriesType.Bar
        ChartSeries1.ShowEmptyPoints = True
        ChartSeries2.BarFillRange = DevComponents.DotNetBar.Charts.BarFillRange.Point
        ChartSeries2.BarShadingEnabled = DevComponents.DotNetBar.Charts.Style.Tbool.[False]
        Background1.Color1 = System.Drawing.Color.Black
        ChartSeries2.ChartSeriesVisualStyle.BarVisualStyle.Background = Background1
        ChartSeries2.EmptyValues = Nothing
        ChartSeries2.Name = "Series2"
        SeriesPoint6.ValueX = "ID_SUP2X"
        SeriesPoint6.ValueY = New Object() {CType(1, Object)}
        SeriesPoint7.ValueX = "ID_SUP2X4New"
        SeriesPoint7.ValueY = New Object() {CType(5, Object)}
        SeriesPoint8.ValueX = "ID_SUP2X4_5New"
        SeriesPoint8.ValueY = New Object() {CType(10, Object)}
        SeriesPoint9.ValueX = "ID_SUP2X4_5_6New"
        SeriesPoint9.ValueY = New Object() {CType(100, Object)}
        SeriesPoint10.ValueX = "ID_SUP2X4_5_7New"
        SeriesPoint10.ValueY = New Object() {CType(500, Object)}
        ChartSeries2.SeriesPoints.Add(SeriesPoint6)
        ChartSeries2.SeriesPoints.Add(SeriesPoint7)
        ChartSeries2.SeriesPoints.Add(SeriesPoint8)
        ChartSeries2.SeriesPoints.Add(SeriesPoint9)
        ChartSeries2.SeriesPoints.Add(SeriesPoint10)
        ChartSeries2.SeriesType = DevComponents.DotNetBar.Charts.SeriesType.Bar
        ChartXy1.ChartSeries.Add(ChartSeries1)
        ChartXy1.ChartSeries.Add(ChartSeries2)
        Background5.Color1 = System.Drawing.Color.Yellow
        ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Background = Background5
        ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Size = New System.Drawing.Size(15, 15)
        ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Type = DevComponents.DotNetBar.Charts.PointMarkerType.Cross
        Background4.Color1 = System.Drawing.Color.White
        ChartXy1.ChartVisualStyle.Background = Background4
        BorderColor1.Bottom = System.Drawing.Color.Black
        BorderColor1.Left = System.Drawing.Color.Black
        BorderColor1.Right = System.Drawing.Color.Black
        BorderColor1.Top = System.Drawing.Color.Black
        ChartXy1.ChartVisualStyle.BorderColor = BorderColor1
        ChartXy1.ChartVisualStyle.Font = New System.Drawing.Font("Corbel", 12.0!, CType((System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Padding13.Bottom = 6
        Padding13.Left = 6
        Padding13.Right = 6
        Padding13.Top = 6
        ChartXy1.ChartVisualStyle.Padding = Padding13
        ChartXy1.ChartVisualStyle.TextColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Background11.Color1 = System.Drawing.Color.White
        ChartXy1.ContainerVisualStyles.Default.Background = Background11
        BorderColor4.Bottom = System.Drawing.Color.DimGray
        BorderColor4.Left = System.Drawing.Color.DimGray
        BorderColor4.Right = System.Drawing.Color.DimGray
        BorderColor4.Top = System.Drawing.Color.DimGray
        ChartXy1.ContainerVisualStyles.Default.BorderColor = BorderColor4
        ChartXy1.ContainerVisualStyles.Default.DropShadow.Enabled = DevComponents.DotNetBar.Charts.Style.Tbool.[False]
        Padding6.Bottom = 6
        Padding6.Left = 6
        Padding6.Right = 6
        Padding6.Top = 6
        ChartXy1.ContainerVisualStyles.Default.Padding = Padding6
        ChartXy1.ContainerVisualStyles.Default.TextColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        ChartXy1.CustomPalette = New System.Drawing.Color() {System.Drawing.Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(121, Byte), Integer), CType(CType(179, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(141, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(181, Byte), Integer), CType(CType(35, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(233, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(101, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(76, Byte), Integer), CType(CType(51, Byte), Integer))}
        Background13.Color1 = System.Drawing.Color.Transparent
        ChartXy1.DataLabelVisualStyle.Background = Background13
        ChartXy1.DataLabelVisualStyle.BorderPattern = DevComponents.DotNetBar.Charts.Style.LinePattern.None
        ChartXy1.DataLabelVisualStyle.ConnectorLineStyle.MinLength = 4
        ChartXy1.DataLabelVisualStyle.DrawConnector = DevComponents.DotNetBar.Charts.Style.Tbool.[False]
        ChartXy1.DataLabelVisualStyle.DrawPointMarker = DevComponents.DotNetBar.Charts.Style.Tbool.[False]
        ChartXy1.DataLabelVisualStyle.DropShadow.Enabled = DevComponents.DotNetBar.Charts.Style.Tbool.[False]
        Padding9.Bottom = 5
        ChartXy1.DataLabelVisualStyle.Padding = Padding9
        ChartXy1.DataLabelVisualStyle.RotateDegrees = DevComponents.DotNetBar.Charts.Style.RotateDegrees.None
        ChartXy1.DataLabelVisualStyle.TextAlignment = DevComponents.DotNetBar.Charts.Style.LineAlignment.Center
        ChartXy1.DataLabelVisualStyle.TextColor = System.Drawing.Color.Black
        ChartXy1.EmptyText = ""
        ChartXy1.EnableSelection = True
        ChartXy1.Legend.Alignment = DevComponents.DotNetBar.Charts.Style.Alignment.TopLeft
        Background12.Color1 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ChartXy1.Legend.ChartLegendVisualStyles.Default.Background = Background12
        BorderColor2.Bottom = System.Drawing.Color.Black
        BorderColor2.Left = System.Drawing.Color.Black
        BorderColor2.Right = System.Drawing.Color.Black
        BorderColor2.Top = System.Drawing.Color.Black
        ChartXy1.Legend.ChartLegendVisualStyles.Default.BorderColor = BorderColor2
        Thickness1.Bottom = 1
        Thickness1.Left = 1
        Thickness1.Right = 1
        Thickness1.Top = 1
        ChartXy1.Legend.ChartLegendVisualStyles.Default.BorderThickness = Thickness1
        Padding5.Bottom = 8
        Padding5.Left = 8
        Padding5.Right = 8
        Padding5.Top = 8
        ChartXy1.Legend.ChartLegendVisualStyles.Default.Margin = Padding5
        Padding12.Bottom = 4
        Padding12.Left = 4
        Padding12.Right = 4
        Padding12.Top = 4
        ChartXy1.Legend.ChartLegendVisualStyles.Default.Padding = Padding12
        ChartXy1.Legend.Direction = DevComponents.DotNetBar.Charts.Direction.Horizontal
        ChartXy1.Legend.Placement = DevComponents.DotNetBar.Charts.Placement.Outside
        ChartXy1.Legend.ShowCheckBoxes = True
        ChartXy1.Legend.ShowPieRingCheckBoxes = DevComponents.DotNetBar.Charts.Style.Tbool.[True]
        ChartXy1.Legend.ShowPieRingsInLegend = True
        ChartXy1.Legend.ShowPieSeriesCheckBoxes = DevComponents.DotNetBar.Charts.Style.Tbool.[True]
        ChartXy1.Legend.ShowPieSeriesPointCheckBoxes = DevComponents.DotNetBar.Charts.Style.Tbool.[True]
        ChartXy1.Legend.TrackingMode = DevComponents.DotNetBar.Charts.LegendTrackingMode.SeriesPoint
        ChartXy1.Legend.Visible = True
        ChartXy1.Name = "ID_SUP2New2"
        ChartXy1.PaletteGroup = DevComponents.DotNetBar.Charts.PaletteGroup.Custom
        ChartXy1.PointLabelDisplayMode = DevComponents.DotNetBar.Charts.PointLabelDisplayMode.AllSeriesPoints
        ChartTitle2.ChartTitleVisualStyle.Alignment = DevComponents.DotNetBar.Charts.Style.Alignment.MiddleCenter
        ChartTitle2.ChartTitleVisualStyle.AllowWrap = DevComponents.DotNetBar.Charts.Style.Tbool.[True]
        ChartTitle2.ChartTitleVisualStyle.Font = New System.Drawing.Font("Corbel", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Padding2.Bottom = 2
        Padding2.Left = 2
        Padding2.Right = 2
        Padding2.Top = 2
        ChartTitle2.ChartTitleVisualStyle.Padding = Padding2
        ChartTitle2.ChartTitleVisualStyle.Stretch = DevComponents.DotNetBar.Charts.Style.Tbool.[True]
        ChartTitle2.ChartTitleVisualStyle.TextColor = System.Drawing.Color.Black
        ChartTitle2.Name = "ChartTitle1"
        ChartTitle2.Text = "Title"
        ChartTitle2.XyAlignment = DevComponents.DotNetBar.Charts.XyAlignment.Top
        ChartXy1.Titles.Add(ChartTitle2)
        Me.ChartControl1.ChartPanel.ChartContainers.Add(ChartXy1)
        Me.ChartControl1.ChartPanel.ChartPanelVisualStyle.DividerLineX.LineColor = System.Drawing.Color.White
        Background6.Color1 = System.Drawing.Color.White
        Me.ChartControl1.ChartPanel.ContainerVisualStyles.Default.Background = Background6
        Me.ChartControl1.ChartPanel.DefaultVisualStyles.ContainerVisualStyles.Default.DropShadow.Enabled = DevComponents.DotNetBar.Charts.Style.Tbool.[False]
        Me.ChartControl1.ChartPanel.Legend.Visible = False
        Me.ChartControl1.ChartPanel.Name = "ID_SUP2New1"
        Me.ChartControl1.DefaultVisualStyles.ChartTitleVisualStyle.Alignment = DevComponents.DotNetBar.Charts.Style.Alignment.TopLeft
        Me.ChartControl1.DefaultVisualStyles.ChartTitleVisualStyle.Font = New System.Drawing.Font("Corbel", 6.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChartControl1.DefaultVisualStyles.ChartTitleVisualStyle.Stretch = DevComponents.DotNetBar.Charts.Style.Tbool.[True]
        Background15.Color1 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Background15.Color2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ChartControl1.DefaultVisualStyles.ChartXAxisVisualStyle.AlternateBackground = Background15
        Me.ChartControl1.DefaultVisualStyles.ChartXAxisVisualStyle.AxisColor = System.Drawing.Color.Black
        Me.ChartControl1.DefaultVisualStyles.ChartXyVisualStyle.AllowWrap = DevComponents.DotNetBar.Charts.Style.Tbool.[True]
        Background9.Color1 = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ChartControl1.DefaultVisualStyles.ChartXyVisualStyle.Background = Background9
        Me.ChartControl1.DefaultVisualStyles.ChartXyVisualStyle.DropShadow.Enabled = DevComponents.DotNetBar.Charts.Style.Tbool.[False]
        BorderPattern1.Bottom = DevComponents.DotNetBar.Charts.Style.LinePattern.None
        BorderPattern1.Left = DevComponents.DotNetBar.Charts.Style.LinePattern.None
        BorderPattern1.Right = DevComponents.DotNetBar.Charts.Style.LinePattern.None
        BorderPattern1.Top = DevComponents.DotNetBar.Charts.Style.LinePattern.None
        Me.ChartControl1.DefaultVisualStyles.ContainerVisualStyles.Default.BorderPattern = BorderPattern1
        Background10.Color1 = System.Drawing.Color.AliceBlue
        Me.ChartControl1.DefaultVisualStyles.HScrollBarVisualStyles.MouseOver.ArrowBackground = Background10
        Background17.Color1 = System.Drawing.Color.AliceBlue
        Me.ChartControl1.DefaultVisualStyles.HScrollBarVisualStyles.MouseOver.ThumbBackground = Background17
        Background18.Color1 = System.Drawing.Color.White
        Me.ChartControl1.DefaultVisualStyles.HScrollBarVisualStyles.SelectedMouseOver.ArrowBackground = Background18
        Background14.Color1 = System.Drawing.Color.White
        Me.ChartControl1.DefaultVisualStyles.HScrollBarVisualStyles.SelectedMouseOver.ThumbBackground = Background14
        Background16.Color1 = System.Drawing.Color.AliceBlue
        Me.ChartControl1.DefaultVisualStyles.VScrollBarVisualStyles.MouseOver.ArrowBackground = Background16
        Background21.Color1 = System.Drawing.Color.AliceBlue
        Me.ChartControl1.DefaultVisualStyles.VScrollBarVisualStyles.MouseOver.ThumbBackground = Background21
        Background19.Color1 = System.Drawing.Color.White
        Me.ChartControl1.DefaultVisualStyles.VScrollBarVisualStyles.SelectedMouseOver.ArrowBackground = Background19
        Background20.Color1 = System.Drawing.Color.White
        Me.ChartControl1.DefaultVisualStyles.VScrollBarVisualStyles.SelectedMouseOver.ThumbBackground = Background20
        Me.ChartControl1.LicenseKey = "YOUR-CHART-LICENSE-KEY"
        Me.ChartControl1.Name = "ChartControl1"
        '
        'panel_no_data
        '
        resources.ApplyResources(Me.panel_no_data, "panel_no_data")
        Me.panel_no_data.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_no_data.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.panel_no_data.Controls.Add(Me.PictureBox1)
        Me.panel_no_data.Controls.Add(Me.LabelX1)
        Me.panel_no_data.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_no_data.Name = "panel_no_data"
        Me.panel_no_data.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_no_data.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_no_data.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_no_data.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_no_data.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_no_data.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_no_data.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_no_data.Style.GradientAngle = 90
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Image = My.Resources.Resources.info_48x48
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'BreakTonnagesBarChart
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.panel_no_data)
        Me.Controls.Add(Me.ChartControl1)
        Me.Name = "BreakTonnagesBarChart"
        Me.panel_no_data.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ChartControl1 As DevComponents.DotNetBar.Charts.ChartControl
    Friend WithEvents panel_no_data As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
