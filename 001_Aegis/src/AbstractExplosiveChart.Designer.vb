Imports DevComponents.DotNetBar.Charts

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public MustInherit Class AbstractExplosiveChart
    Inherits UserControl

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
        Dim ChartXy1 As DevComponents.DotNetBar.Charts.ChartXy = New DevComponents.DotNetBar.Charts.ChartXy()
        Dim Background1 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim ChartSeries1 As DevComponents.DotNetBar.Charts.ChartSeries = New DevComponents.DotNetBar.Charts.ChartSeries()
        Dim TrendLine1 As DevComponents.DotNetBar.Charts.TrendLine = New DevComponents.DotNetBar.Charts.TrendLine()
        Dim SeriesPoint1 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint2 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint3 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint4 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint5 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint6 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint7 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint8 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint9 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
        Dim SeriesPoint10 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint()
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
        Dim ChartTitle2 As DevComponents.DotNetBar.Charts.ChartTitle = New DevComponents.DotNetBar.Charts.ChartTitle()
        Dim Background6 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim ChartTitle3 As DevComponents.DotNetBar.Charts.ChartTitle = New DevComponents.DotNetBar.Charts.ChartTitle()
        Dim ChartTitle4 As DevComponents.DotNetBar.Charts.ChartTitle = New DevComponents.DotNetBar.Charts.ChartTitle()
        Dim Background7 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background8 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background9 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background10 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background11 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background12 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background13 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Dim Background14 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background()
        Me.ChartControl1 = New DevComponents.DotNetBar.Charts.ChartControl()
        Me.SuspendLayout()
        '
        'ChartControl1
        '
        Me.ChartControl1.BackColor = System.Drawing.Color.Transparent
        Me.ChartControl1.ChartPanel.AutoSizeMode = DevComponents.DotNetBar.Charts.AutoSizeMode.Fill
        ChartXy1.AxisX.MajorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.Gainsboro
        ChartXy1.AxisX.MinorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.WhiteSmoke
        ChartXy1.AxisX.Title.Name = Nothing
        ChartXy1.AxisY.AxisAlignment = DevComponents.DotNetBar.Charts.AxisAlignment.Far
        ChartXy1.AxisY.MajorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.Gainsboro
        ChartXy1.AxisY.MinorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.WhiteSmoke
        ChartXy1.AxisY.Title.Name = Nothing
        ChartXy1.ChartCrosshair.CrosshairLabelMode = DevComponents.DotNetBar.Charts.CrosshairLabelMode.NearestSeries
        ChartXy1.ChartCrosshair.CrosshairLabelVisualStyle.TextFormat = ""
        Background1.Color1 = System.Drawing.Color.White
        ChartXy1.ChartCrosshair.CrosshairVisualStyle.Background = Background1
        ChartXy1.ChartCrosshair.ShowValueXLabels = True
        ChartXy1.ChartCrosshair.ShowValueXLine = True
        ChartXy1.ChartCrosshair.ShowValueYLabels = True
        ChartXy1.ChartCrosshair.ShowValueYLine = True
        TrendLine1.Name = "trendLine1"
        TrendLine1.ValueX1 = Nothing
        TrendLine1.ValueX2 = Nothing
        ChartSeries1.ChartIndicators.Add(TrendLine1)
        ChartSeries1.CrosshairHighlightPoints = DevComponents.DotNetBar.Charts.Style.Tbool.True
        ChartSeries1.EmptyValues = Nothing
        ChartSeries1.Name = "details"
        SeriesPoint1.ValueX = 0R
        SeriesPoint1.ValueY = New Object() {16.0R}
        SeriesPoint2.ValueX = 1.0R
        SeriesPoint2.ValueY = New Object() {34.0R}
        SeriesPoint3.ValueX = 2.0R
        SeriesPoint3.ValueY = New Object() {8.0R}
        SeriesPoint4.ValueX = 3.0R
        SeriesPoint4.ValueY = New Object() {45.0R}
        SeriesPoint5.ValueX = 4.0R
        SeriesPoint5.ValueY = New Object() {35.0R}
        SeriesPoint6.ValueX = 5.0R
        SeriesPoint6.ValueY = New Object() {24.0R}
        SeriesPoint7.ValueX = 6.0R
        SeriesPoint7.ValueY = New Object() {33.0R}
        SeriesPoint8.ValueX = 7.0R
        SeriesPoint8.ValueY = New Object() {10.0R}
        SeriesPoint9.ValueX = 8.0R
        SeriesPoint9.ValueY = New Object() {20.0R}
        SeriesPoint10.ValueX = 9.0R
        SeriesPoint10.ValueY = New Object() {9.0R}
        ChartSeries1.SeriesPoints.Add(SeriesPoint1)
        ChartSeries1.SeriesPoints.Add(SeriesPoint2)
        ChartSeries1.SeriesPoints.Add(SeriesPoint3)
        ChartSeries1.SeriesPoints.Add(SeriesPoint4)
        ChartSeries1.SeriesPoints.Add(SeriesPoint5)
        ChartSeries1.SeriesPoints.Add(SeriesPoint6)
        ChartSeries1.SeriesPoints.Add(SeriesPoint7)
        ChartSeries1.SeriesPoints.Add(SeriesPoint8)
        ChartSeries1.SeriesPoints.Add(SeriesPoint9)
        ChartSeries1.SeriesPoints.Add(SeriesPoint10)
        ChartSeries1.SeriesType = DevComponents.DotNetBar.Charts.SeriesType.VerticalDot
        ChartXy1.ChartSeries.Add(ChartSeries1)
        Background2.Color1 = System.Drawing.Color.Yellow
        ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Background = Background2
        ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Size = New System.Drawing.Size(15, 15)
        ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Type = DevComponents.DotNetBar.Charts.PointMarkerType.Diamond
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
        ChartXy1.ContainerVisualStyles.Default.DropShadow.Enabled = DevComponents.DotNetBar.Charts.Style.Tbool.False
        Padding2.Bottom = 6
        Padding2.Left = 6
        Padding2.Right = 6
        Padding2.Top = 6
        ChartXy1.ContainerVisualStyles.Default.Padding = Padding2
        ChartXy1.CustomPalette = New System.Drawing.Color() {System.Drawing.Color.FromArgb(204, 76, 51), System.Drawing.Color.FromArgb(63, 121, 179), System.Drawing.Color.FromArgb(228, 116, 67), System.Drawing.Color.FromArgb(141, 82, 171), System.Drawing.Color.FromArgb(222, 181, 35), System.Drawing.Color.FromArgb(67, 169, 128)}
        ChartXy1.Legend.Alignment = DevComponents.DotNetBar.Charts.Style.Alignment.BottomCenter
        ChartXy1.Legend.AlignVerticalItems = True
        Background5.Color1 = System.Drawing.Color.FromArgb(200, 255, 255, 255)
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
        ChartXy1.Legend.Visible = True
        ChartXy1.Name = "chart1"
        ChartXy1.PaletteGroup = DevComponents.DotNetBar.Charts.PaletteGroup.Custom
        ChartTitle1.ChartTitleVisualStyle.Alignment = DevComponents.DotNetBar.Charts.Style.Alignment.TopLeft
        ChartTitle1.ChartTitleVisualStyle.Font = New System.Drawing.Font("Mistral", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartTitle1.ChartTitleVisualStyle.TextColor = System.Drawing.SystemColors.ActiveCaptionText
        ChartTitle1.Name = "XAxisTitle"
        ChartTitle1.Text = ""
        ChartXy1.Titles.Add(ChartTitle1)
        Me.ChartControl1.ChartPanel.ChartContainers.Add(ChartXy1)
        Me.ChartControl1.ChartPanel.ContainerLayout = DevComponents.DotNetBar.Charts.ContainerLayout.Vertical
        Me.ChartControl1.ChartPanel.Legend.Visible = False
        Me.ChartControl1.ChartPanel.Name = "chartPanel1"
        Background6.Color1 = System.Drawing.Color.FromArgb(192, 255, 255)
        ChartTitle2.ChartTitleVisualStyle.Background = Background6
        ChartTitle2.Name = "YAxisTitle"
        ChartTitle3.Name = "titleLabel1"
        ChartTitle4.ChartTitleVisualStyle.Font = New System.Drawing.Font("Mistral", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ChartTitle4.ChartTitleVisualStyle.TextColor = System.Drawing.Color.Navy
        ChartTitle4.Name = "titleLabel1"
        ChartTitle4.Text = ""
        Me.ChartControl1.ChartPanel.Titles.Add(ChartTitle2)
        Me.ChartControl1.ChartPanel.Titles.Add(ChartTitle3)
        Me.ChartControl1.ChartPanel.Titles.Add(ChartTitle4)
        Background7.Color1 = System.Drawing.Color.AliceBlue
        Me.ChartControl1.DefaultVisualStyles.HScrollBarVisualStyles.MouseOver.ArrowBackground = Background7
        Background8.Color1 = System.Drawing.Color.AliceBlue
        Me.ChartControl1.DefaultVisualStyles.HScrollBarVisualStyles.MouseOver.ThumbBackground = Background8
        Background9.Color1 = System.Drawing.Color.White
        Me.ChartControl1.DefaultVisualStyles.HScrollBarVisualStyles.SelectedMouseOver.ArrowBackground = Background9
        Background10.Color1 = System.Drawing.Color.White
        Me.ChartControl1.DefaultVisualStyles.HScrollBarVisualStyles.SelectedMouseOver.ThumbBackground = Background10
        Background11.Color1 = System.Drawing.Color.AliceBlue
        Me.ChartControl1.DefaultVisualStyles.VScrollBarVisualStyles.MouseOver.ArrowBackground = Background11
        Background12.Color1 = System.Drawing.Color.AliceBlue
        Me.ChartControl1.DefaultVisualStyles.VScrollBarVisualStyles.MouseOver.ThumbBackground = Background12
        Background13.Color1 = System.Drawing.Color.White
        Me.ChartControl1.DefaultVisualStyles.VScrollBarVisualStyles.SelectedMouseOver.ArrowBackground = Background13
        Background14.Color1 = System.Drawing.Color.White
        Me.ChartControl1.DefaultVisualStyles.VScrollBarVisualStyles.SelectedMouseOver.ThumbBackground = Background14
        Me.ChartControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChartControl1.LicenseKey = "01234567890123456789012345678901"
        Me.ChartControl1.Location = New System.Drawing.Point(0, 0)
        Me.ChartControl1.Name = "ChartControl1"
        Me.ChartControl1.Size = New System.Drawing.Size(573, 388)
        Me.ChartControl1.TabIndex = 83
        '
        'AbstractExplosiveChart
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ChartControl1)
        Me.Name = "AbstractExplosiveChart"
        Me.Size = New System.Drawing.Size(573, 388)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ChartControl1 As ChartControl

End Class
