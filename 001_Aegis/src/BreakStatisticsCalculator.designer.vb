Imports DevComponents.DotNetBar.SuperGrid
Imports CalteNor
Imports CalteNor.StromaSuperGrid
Imports CalteNor.StromaSuperGrid.Columns
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BreakStatisticsCalculator
    Inherits ChildFormSuperClass

    'Form replaces Dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BreakStatisticsCalculator))
        Dim ChartXy1 As DevComponents.DotNetBar.Charts.ChartXy = New DevComponents.DotNetBar.Charts.ChartXy()
        Dim Background1 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim ChartSeries1 As DevComponents.DotNetBar.Charts.ChartSeries = New DevComponents.DotNetBar.Charts.ChartSeries()
        Dim SeriesPoint1 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint2 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint3 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim Background2 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background3 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim BorderColor1 As DevComponents.DotNetBar.Charts.Style.BorderColor = New DevComponents.DotNetBar.Charts.Style.BorderColor()
        Dim Thickness1 As DevComponents.DotNetBar.Charts.Style.Thickness = New DevComponents.DotNetBar.Charts.Style.Thickness()
        Dim Padding1 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim Background4 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim BorderColor2 As DevComponents.DotNetBar.Charts.Style.BorderColor = New DevComponents.DotNetBar.Charts.Style.BorderColor()
        Dim Thickness2 As DevComponents.DotNetBar.Charts.Style.Thickness = New DevComponents.DotNetBar.Charts.Style.Thickness()
        Dim Padding2 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim Background5 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim BorderColor3 As DevComponents.DotNetBar.Charts.Style.BorderColor = New DevComponents.DotNetBar.Charts.Style.BorderColor()
        Dim Thickness3 As DevComponents.DotNetBar.Charts.Style.Thickness = New DevComponents.DotNetBar.Charts.Style.Thickness()
        Dim Padding3 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim Padding4 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim ChartTitle1 As DevComponents.DotNetBar.Charts.ChartTitle = New DevComponents.DotNetBar.Charts.ChartTitle()
        Dim Padding5 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding()
        Dim Background6 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background7 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background8 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background9 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background10 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background11 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background12 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background13 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.panel_right = New DevComponents.DotNetBar.PanelEx()
        Me.chart_distribution = New DevComponents.DotNetBar.Charts.ChartControl()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.grid_stats = New Aegis.StatisticsGrid()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.panel_left = New DevComponents.DotNetBar.PanelEx()
        Me.LeftTopBottomPanel = New DevComponents.DotNetBar.PanelEx()
        Me.Bar2 = New DevComponents.DotNetBar.Bar()
        Me.btn_grid_copy = New CalteNor.SmallCopyCellsTableButtonItem()
        Me.btn_grid_paste = New CalteNor.SmallPasteCellsTableButtonItem()
        Me.btn_clear_selection = New CalteNor.SmallClearCellTableButtonItem()
        Me.btn_delete_row = New CalteNor.SmallDeleteRowTableButtonItem()
        Me.grid_values = New Aegis.UnitSelectorColumnGrid(Me.components)
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.rtb_comments = New CalteNor.EnhancedRichTextbox()
        Me.ButtonOK = New DevComponents.DotNetBar.ButtonX()
        Me.ButtonCancel = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1.SuspendLayout()
        Me.panel_right.SuspendLayout()
        Me.panel_left.SuspendLayout()
        Me.LeftTopBottomPanel.SuspendLayout()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.PanelEx1.Controls.Add(Me.panel_right)
        Me.PanelEx1.Controls.Add(Me.panel_left)
        Me.PanelEx1.Controls.Add(Me.ButtonOK)
        Me.PanelEx1.Controls.Add(Me.ButtonCancel)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'panel_right
        '
        resources.ApplyResources(Me.panel_right, "panel_right")
        Me.panel_right.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_right.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.panel_right.Controls.Add(Me.chart_distribution)
        Me.panel_right.Controls.Add(Me.LabelX4)
        Me.panel_right.Controls.Add(Me.grid_stats)
        Me.panel_right.Controls.Add(Me.LabelX2)
        Me.panel_right.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_right.Name = "panel_right"
        Me.panel_right.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_right.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_right.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_right.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_right.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_right.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_right.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_right.Style.GradientAngle = 90
        '
        'chart_distribution
        '
        Me.chart_distribution.BackColor = System.Drawing.Color.Transparent
        ChartXy1.AxisX.MajorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.Gainsboro
        ChartXy1.AxisX.MinorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.WhiteSmoke
        ChartXy1.AxisX.Title.Name = Nothing
        ChartXy1.AxisY.AxisAlignment = DevComponents.DotNetBar.Charts.AxisAlignment.Far
        ChartXy1.AxisY.MajorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.Gainsboro
        ChartXy1.AxisY.MinorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.WhiteSmoke
        ChartXy1.AxisY.Title.Name = Nothing
        ChartXy1.BarFillRange = DevComponents.DotNetBar.Charts.BarFillRange.Cluster
        ChartXy1.BarShowAsHistogram = DevComponents.DotNetBar.Charts.Style.Tbool.[True]
        ChartXy1.ChartCrosshair.CrosshairLabelMode = DevComponents.DotNetBar.Charts.CrosshairLabelMode.NearestSeries
        Background1.Color1 = System.Drawing.Color.White
        ChartXy1.ChartCrosshair.CrosshairVisualStyle.Background = Background1
        ChartXy1.ChartCrosshair.HighlightPoints = True
        ChartXy1.ChartCrosshair.ShowCrosshairLabels = True
        ChartXy1.ChartCrosshair.ShowValueXLabels = True
        ChartXy1.ChartCrosshair.ShowValueXLine = True
        ChartXy1.ChartCrosshair.ShowValueYLabels = True
        ChartXy1.ChartCrosshair.ShowValueYLine = True
        ChartSeries1.ChartSeriesVisualStyle.BarVisualStyle.Border.LineColor = System.Drawing.Color.Black
        ChartSeries1.ChartSeriesVisualStyle.BarVisualStyle.Border.LinePattern = DevComponents.DotNetBar.Charts.Style.LinePattern.Solid
        ChartSeries1.CrosshairHighlightPoints = DevComponents.DotNetBar.Charts.Style.Tbool.[True]
        ChartSeries1.EmptyValues = Nothing
        ChartSeries1.Name = "series_frequencies"
        SeriesPoint1.ValueX = "X"
        SeriesPoint1.ValueY = New Object() {CType(3, Object)}
        SeriesPoint2.ValueX = "Y"
        SeriesPoint2.ValueY = New Object() {CType(2, Object)}
        SeriesPoint3.ValueX = "Z"
        SeriesPoint3.ValueY = New Object() {CType(2, Object)}
        ChartSeries1.SeriesPoints.Add(SeriesPoint1)
        ChartSeries1.SeriesPoints.Add(SeriesPoint2)
        ChartSeries1.SeriesPoints.Add(SeriesPoint3)
        ChartSeries1.SeriesType = DevComponents.DotNetBar.Charts.SeriesType.Column
        ChartXy1.ChartSeries.Add(ChartSeries1)
        ChartXy1.ChartSeriesVisualStyle.BarVisualStyle.Border.LineColor = System.Drawing.Color.Black
        ChartXy1.ChartSeriesVisualStyle.BarVisualStyle.Border.LinePattern = DevComponents.DotNetBar.Charts.Style.LinePattern.Solid
        ChartXy1.ChartSeriesVisualStyle.BarVisualStyle.Border.LineWidth = 1
        Background2.Color1 = System.Drawing.Color.Yellow
        ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Background = Background2
        ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Size = New System.Drawing.Size(15, 15)
        ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Type = DevComponents.DotNetBar.Charts.PointMarkerType.Star
        Background3.Color1 = System.Drawing.Color.White
        ChartXy1.ChartVisualStyle.Background = Background3
        BorderColor1.Bottom = System.Drawing.Color.Black
        BorderColor1.Left = System.Drawing.Color.Black
        BorderColor1.Right = System.Drawing.Color.Black
        BorderColor1.Top = System.Drawing.Color.Black
        ChartXy1.ChartVisualStyle.BorderColor = BorderColor1
        Thickness1.Bottom = 1
        Thickness1.Left = 1
        Thickness1.Right = 1
        Thickness1.Top = 1
        ChartXy1.ChartVisualStyle.BorderThickness = Thickness1
        ChartXy1.ChartVisualStyle.Font = New System.Drawing.Font("Calibri", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Padding1.Bottom = 6
        Padding1.Left = 6
        Padding1.Right = 6
        Padding1.Top = 6
        ChartXy1.ChartVisualStyle.Padding = Padding1
        Background4.Color1 = System.Drawing.Color.White
        ChartXy1.ContainerVisualStyles.Default.Background = Background4
        BorderColor2.Bottom = System.Drawing.Color.DimGray
        BorderColor2.Left = System.Drawing.Color.DimGray
        BorderColor2.Right = System.Drawing.Color.DimGray
        BorderColor2.Top = System.Drawing.Color.DimGray
        ChartXy1.ContainerVisualStyles.Default.BorderColor = BorderColor2
        Thickness2.Bottom = 1
        Thickness2.Left = 1
        Thickness2.Right = 1
        Thickness2.Top = 1
        ChartXy1.ContainerVisualStyles.Default.BorderThickness = Thickness2
        ChartXy1.ContainerVisualStyles.Default.DropShadow.Enabled = DevComponents.DotNetBar.Charts.Style.Tbool.[False]
        Padding2.Bottom = 6
        Padding2.Left = 6
        Padding2.Right = 6
        Padding2.Top = 6
        ChartXy1.ContainerVisualStyles.Default.Padding = Padding2
        ChartXy1.Legend.Alignment = DevComponents.DotNetBar.Charts.Style.Alignment.BottomRight
        ChartXy1.Legend.AlignVerticalItems = True
        Background5.Color1 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        ChartXy1.Legend.ChartLegendVisualStyles.Default.Background = Background5
        BorderColor3.Bottom = System.Drawing.Color.Black
        BorderColor3.Left = System.Drawing.Color.Black
        BorderColor3.Right = System.Drawing.Color.Black
        BorderColor3.Top = System.Drawing.Color.Black
        ChartXy1.Legend.ChartLegendVisualStyles.Default.BorderColor = BorderColor3
        Thickness3.Bottom = 1
        Thickness3.Left = 1
        Thickness3.Right = 1
        Thickness3.Top = 1
        ChartXy1.Legend.ChartLegendVisualStyles.Default.BorderThickness = Thickness3
        Padding3.Bottom = 8
        Padding3.Left = 8
        Padding3.Right = 8
        Padding3.Top = 8
        ChartXy1.Legend.ChartLegendVisualStyles.Default.Margin = Padding3
        Padding4.Bottom = 4
        Padding4.Left = 4
        Padding4.Right = 4
        Padding4.Top = 4
        ChartXy1.Legend.ChartLegendVisualStyles.Default.Padding = Padding4
        ChartXy1.Legend.Direction = DevComponents.DotNetBar.Charts.Direction.LeftToRight
        ChartXy1.Legend.MaxHorizontalPct = 75.0R
        ChartXy1.Legend.Placement = DevComponents.DotNetBar.Charts.Placement.Outside
        ChartXy1.Legend.Visible = False
        ChartXy1.MatrixAlignEndRow = True
        ChartXy1.Name = "chc"
        ChartTitle1.ChartTitleVisualStyle.Alignment = DevComponents.DotNetBar.Charts.Style.Alignment.MiddleCenter
        ChartTitle1.ChartTitleVisualStyle.Font = New System.Drawing.Font("Calibri", 10.0!)
        Padding5.Bottom = 2
        Padding5.Left = 2
        Padding5.Right = 2
        Padding5.Top = 2
        ChartTitle1.ChartTitleVisualStyle.Padding = Padding5
        ChartTitle1.ChartTitleVisualStyle.TextColor = System.Drawing.Color.Navy
        ChartTitle1.Name = "title_distribution"
        ChartTitle1.Text = "Data Distribution"
        ChartTitle1.XyAlignment = DevComponents.DotNetBar.Charts.XyAlignment.Top
        ChartXy1.Titles.Add(ChartTitle1)
        Me.chart_distribution.ChartPanel.ChartContainers.Add(ChartXy1)
        Me.chart_distribution.ChartPanel.Legend.Visible = False
        Me.chart_distribution.ChartPanel.Name = "chart_statistics"
        Background6.Color1 = System.Drawing.Color.AliceBlue
        Me.chart_distribution.DefaultVisualStyles.HScrollBarVisualStyles.MouseOver.ArrowBackground = Background6
        Background7.Color1 = System.Drawing.Color.AliceBlue
        Me.chart_distribution.DefaultVisualStyles.HScrollBarVisualStyles.MouseOver.ThumbBackground = Background7
        Background8.Color1 = System.Drawing.Color.White
        Me.chart_distribution.DefaultVisualStyles.HScrollBarVisualStyles.SelectedMouseOver.ArrowBackground = Background8
        Background9.Color1 = System.Drawing.Color.White
        Me.chart_distribution.DefaultVisualStyles.HScrollBarVisualStyles.SelectedMouseOver.ThumbBackground = Background9
        Background10.Color1 = System.Drawing.Color.AliceBlue
        Me.chart_distribution.DefaultVisualStyles.VScrollBarVisualStyles.MouseOver.ArrowBackground = Background10
        Background11.Color1 = System.Drawing.Color.AliceBlue
        Me.chart_distribution.DefaultVisualStyles.VScrollBarVisualStyles.MouseOver.ThumbBackground = Background11
        Background12.Color1 = System.Drawing.Color.White
        Me.chart_distribution.DefaultVisualStyles.VScrollBarVisualStyles.SelectedMouseOver.ArrowBackground = Background12
        Background13.Color1 = System.Drawing.Color.White
        Me.chart_distribution.DefaultVisualStyles.VScrollBarVisualStyles.SelectedMouseOver.ThumbBackground = Background13
        resources.ApplyResources(Me.chart_distribution, "chart_distribution")
        Me.chart_distribution.LicenseKey = "XXXXX-XXXXX-XXXXX-XXXXX-XXXXX-XXXXX"
        Me.chart_distribution.Name = "chart_distribution"
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.PaddingBottom = 5
        Me.LabelX4.PaddingLeft = 7
        Me.LabelX4.PaddingTop = 5
        '
        'grid_stats
        '
        Me.grid_stats.BackColor = System.Drawing.Color.Transparent
        Me.grid_stats.DisplayBaseUnits = False
        Me.grid_stats.DisplayedDigits = 2
        resources.ApplyResources(Me.grid_stats, "grid_stats")
        Me.grid_stats.MainTitle = ""
        Me.grid_stats.MaxNumberOfGroups = 4
        Me.grid_stats.Name = "grid_stats"
        Me.grid_stats.PreventNonNumericPaste = False
        Me.grid_stats.RetainEmptyEntries = False
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.PaddingBottom = 1
        Me.LabelX2.PaddingLeft = 7
        Me.LabelX2.PaddingTop = 3
        '
        'panel_left
        '
        resources.ApplyResources(Me.panel_left, "panel_left")
        Me.panel_left.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_left.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.panel_left.Controls.Add(Me.LeftTopBottomPanel)
        Me.panel_left.Controls.Add(Me.LabelX1)
        Me.panel_left.Controls.Add(Me.rtb_comments)
        Me.panel_left.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_left.Name = "panel_left"
        Me.panel_left.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_left.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_left.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_left.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_left.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_left.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_left.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_left.Style.GradientAngle = 90
        '
        'LeftTopBottomPanel
        '
        Me.LeftTopBottomPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.LeftTopBottomPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.LeftTopBottomPanel.Controls.Add(Me.Bar2)
        Me.LeftTopBottomPanel.Controls.Add(Me.grid_values)
        Me.LeftTopBottomPanel.Controls.Add(Me.LabelX3)
        Me.LeftTopBottomPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.LeftTopBottomPanel, "LeftTopBottomPanel")
        Me.LeftTopBottomPanel.Name = "LeftTopBottomPanel"
        Me.LeftTopBottomPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.LeftTopBottomPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.LeftTopBottomPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.LeftTopBottomPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.LeftTopBottomPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.LeftTopBottomPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.LeftTopBottomPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.LeftTopBottomPanel.Style.GradientAngle = 90
        '
        'Bar2
        '
        resources.ApplyResources(Me.Bar2, "Bar2")
        Me.Bar2.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar2.AntiAlias = True
        Me.Bar2.BackColor = System.Drawing.Color.Transparent
        Me.Bar2.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.Bar2.DoubleClickBehavior = DevComponents.DotNetBar.eDoubleClickBarBehavior.Disabled
        Me.Bar2.IsMaximized = False
        Me.Bar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_grid_copy, Me.btn_grid_paste, Me.btn_clear_selection, Me.btn_delete_row})
        Me.Bar2.Name = "Bar2"
        Me.Bar2.RoundCorners = False
        Me.Bar2.Stretch = True
        Me.Bar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        Me.Bar2.TabStop = False
        '
        'btn_grid_copy
        '
        Me.btn_grid_copy.Name = "btn_grid_copy"
        '
        'btn_grid_paste
        '
        Me.btn_grid_paste.Name = "btn_grid_paste"
        '
        'btn_clear_selection
        '
        Me.btn_clear_selection.BeginGroup = True
        Me.btn_clear_selection.Name = "btn_clear_selection"
        '
        'btn_delete_row
        '
        Me.btn_delete_row.Name = "btn_delete_row"
        '
        'grid_values
        '
        Me.grid_values.DisplayBaseUnits = False
        Me.grid_values.DisplayedDigits = 2
        resources.ApplyResources(Me.grid_values, "grid_values")
        Me.grid_values.MainTitle = ""
        Me.grid_values.MaxNumberOfGroups = 4
        Me.grid_values.Name = "grid_values"
        Me.grid_values.PreventNonNumericPaste = False
        Me.grid_values.RetainEmptyEntries = False
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.PaddingBottom = 5
        Me.LabelX3.PaddingLeft = 2
        Me.LabelX3.PaddingTop = 5
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.PaddingBottom = 5
        Me.LabelX1.PaddingLeft = 2
        Me.LabelX1.PaddingTop = 5
        Me.LabelX1.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'rtb_comments
        '
        '
        '
        '
        Me.rtb_comments.BackgroundStyle.Class = "RichTextBoxBorder"
        Me.rtb_comments.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.rtb_comments, "rtb_comments")
        Me.rtb_comments.Name = "rtb_comments"
        Me.rtb_comments.RichText = ""
        Me.rtb_comments.Rtf = ""
        '
        'ButtonOK
        '
        Me.ButtonOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.ButtonOK, "ButtonOK")
        Me.ButtonOK.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        '
        'ButtonCancel
        '
        Me.ButtonCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Windows7
        '
        'BreakStatisticsCalculator
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BreakStatisticsCalculator"
        Me.PanelEx1.ResumeLayout(False)
        Me.panel_right.ResumeLayout(False)
        Me.panel_right.PerformLayout()
        Me.panel_left.ResumeLayout(False)
        Me.panel_left.PerformLayout()
        Me.LeftTopBottomPanel.ResumeLayout(False)
        Me.LeftTopBottomPanel.PerformLayout()
        CType(Me.Bar2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chart_distribution As DevComponents.DotNetBar.Charts.ChartControl
    Private WithEvents LeftTopBottomPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents grid_values As Aegis.UnitSelectorColumnGrid
    Friend WithEvents grid_stats As Aegis.StatisticsGrid
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ButtonOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ButtonCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents panel_right As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_left As DevComponents.DotNetBar.PanelEx
    Friend WithEvents rtb_comments As CalteNor.EnhancedRichTextbox
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents Bar2 As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_grid_copy As CalteNor.SmallCopyCellsTableButtonItem
    Friend WithEvents btn_grid_paste As CalteNor.SmallPasteCellsTableButtonItem
    Friend WithEvents btn_clear_selection As CalteNor.SmallClearCellTableButtonItem
    Friend WithEvents btn_delete_row As CalteNor.SmallDeleteRowTableButtonItem
End Class
