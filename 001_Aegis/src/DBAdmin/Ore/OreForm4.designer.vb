Namespace DBAdmin.Ore

    Partial Class OreForm4
        Inherits ChildFormSuperClass

        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OreForm4))
            Dim ChartXy1 As DevComponents.DotNetBar.Charts.ChartXy = New DevComponents.DotNetBar.Charts.ChartXy
            Dim Background13 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background
            Dim ChartSeries4 As DevComponents.DotNetBar.Charts.ChartSeries = New DevComponents.DotNetBar.Charts.ChartSeries
            Dim SeriesPoint13 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint
            Dim SeriesPoint14 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint
            Dim SeriesPoint15 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint
            Dim SeriesPoint16 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint
            Dim SeriesPoint17 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint
            Dim SeriesPoint18 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint
            Dim SeriesPoint19 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint
            Dim SeriesPoint20 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint
            Dim SeriesPoint21 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint
            Dim SeriesPoint22 As DevComponents.DotNetBar.Charts.SeriesPoint = New DevComponents.DotNetBar.Charts.SeriesPoint
            Dim Background14 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background
            Dim Background15 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background
            Dim BorderColor2 As DevComponents.DotNetBar.Charts.Style.BorderColor = New DevComponents.DotNetBar.Charts.Style.BorderColor
            Dim Thickness5 As DevComponents.DotNetBar.Charts.Style.Thickness = New DevComponents.DotNetBar.Charts.Style.Thickness
            Dim Padding6 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding
            Dim Background16 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background
            Dim BorderColor3 As DevComponents.DotNetBar.Charts.Style.BorderColor = New DevComponents.DotNetBar.Charts.Style.BorderColor
            Dim Thickness6 As DevComponents.DotNetBar.Charts.Style.Thickness = New DevComponents.DotNetBar.Charts.Style.Thickness
            Dim Padding7 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding
            Dim Background17 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background
            Dim BorderColor4 As DevComponents.DotNetBar.Charts.Style.BorderColor = New DevComponents.DotNetBar.Charts.Style.BorderColor
            Dim Thickness7 As DevComponents.DotNetBar.Charts.Style.Thickness = New DevComponents.DotNetBar.Charts.Style.Thickness
            Dim Padding8 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding
            Dim Padding9 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding
            Dim ChartTitle1 As DevComponents.DotNetBar.Charts.ChartTitle = New DevComponents.DotNetBar.Charts.ChartTitle
            Dim Padding10 As DevComponents.DotNetBar.Charts.Style.Padding = New DevComponents.DotNetBar.Charts.Style.Padding
            Dim Background18 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background
            Dim Background19 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background
            Dim Background20 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background
            Dim Background21 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background
            Dim Background22 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background
            Dim Background23 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background
            Dim Background24 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background
            Dim Background25 As DevComponents.DotNetBar.Charts.Style.Background = New DevComponents.DotNetBar.Charts.Style.Background
            Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer2 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer3 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer4 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer5 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer6 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer7 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer8 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer9 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer10 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer11 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer12 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer13 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer14 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer15 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer16 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Dim DoubleMinMaxComparer17 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
            Me.VDChartControl = New DevComponents.DotNetBar.Charts.ChartControl
            Me.ButtonCancelExplosive = New DevComponents.DotNetBar.ButtonX
            Me.ButtonOKExplosive = New DevComponents.DotNetBar.ButtonX
            Me.FlickerFreeGroupbox6 = New CalteNor.Common.Components.FlickerFreeGroupbox
            Me.ExplosiveTypeTextBox = New DevComponents.DotNetBar.Controls.TextBoxX
            Me.ComboBoxExplosiveManufacturer = New CalteNor.AegisComboBox
            Me.Label25 = New DevComponents.DotNetBar.LabelX
            Me.Label41 = New DevComponents.DotNetBar.LabelX
            Me.ComboBoxChooseExplosiveAlias = New CalteNor.AegisComboBox
            Me.Label35 = New DevComponents.DotNetBar.LabelX
            Me.ComboBoxChooseExplosive = New CalteNor.AegisComboBox
            Me.GroupBox1 = New System.Windows.Forms.GroupBox
            Me.DetonationPressureMaxVelocityTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.Label44 = New DevComponents.DotNetBar.LabelX
            Me.DetonationPressureDesignTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.Label43 = New DevComponents.DotNetBar.LabelX
            Me.DetonationPressureMinVelocityTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.Label42 = New DevComponents.DotNetBar.LabelX
            Me.ReactionExtentTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.Label36 = New DevComponents.DotNetBar.LabelX
            Me.BulkInternalEnergyDesignTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.Label37 = New DevComponents.DotNetBar.LabelX
            Me.BulkInternalEnergyMaxVelocityTextBox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.BulkInternalEnergyMinVelocityTextBox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.Label38 = New DevComponents.DotNetBar.LabelX
            Me.Label39 = New DevComponents.DotNetBar.LabelX
            Me.GroupBox4 = New System.Windows.Forms.GroupBox
            Me.MaximumDiameterVelocityTextBox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.Label45 = New DevComponents.DotNetBar.LabelX
            Me.MaximumManufacturedDiameterTextBox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.Label46 = New DevComponents.DotNetBar.LabelX
            Me.GroupBox2 = New System.Windows.Forms.GroupBox
            Me.SampleVelocityTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.FullyCoupledChargeDiameterTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.Label47 = New DevComponents.DotNetBar.LabelX
            Me.Label48 = New DevComponents.DotNetBar.LabelX
            Me.GroupBoxCriticalCharacteristics = New System.Windows.Forms.GroupBox
            Me.Label49 = New DevComponents.DotNetBar.LabelX
            Me.Label50 = New DevComponents.DotNetBar.LabelX
            Me.MinimumDiameterVelocityTextBox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.MinimumManufacturedDiameterTextBox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.RelativeBulkStrengthTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.Label51 = New DevComponents.DotNetBar.LabelX
            Me.PictureBox4 = New System.Windows.Forms.PictureBox
            Me.ExplosiveIDTextBox = New CalteNor.Common.BindingComponents.IntegerTextBox(Me.components)
            Me.ThermochemicalEnergyTextBox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.ExplosiveDensityTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.Label52 = New DevComponents.DotNetBar.LabelX
            Me.Label53 = New DevComponents.DotNetBar.LabelX
            Me.PictureBox7 = New System.Windows.Forms.PictureBox
            Me.Label54 = New DevComponents.DotNetBar.LabelX
            Me.RelativeWeightStrengthTextBox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
            Me.Label55 = New DevComponents.DotNetBar.LabelX
            Me.Label56 = New DevComponents.DotNetBar.LabelX
            Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem
            Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip
            Me.btn_modulus_calc = New DevComponents.DotNetBar.ButtonItem
            Me.btn_increase_digits = New SmallIncreaseDecimalButtonItem
            Me.btn_decrease_digits = New SmallDecreaseDecimalButtonItem
            Me.btn_help = New SmallHelpButtonItem
            Me.btn_options = New SmallSettingsMenuButtonItem
            Me.btn_copy = New SmallCopyMenuButtonItem
            Me.Bar1 = New DevComponents.DotNetBar.Bar
            Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
            Me.txt_comments = New CalteNor.EnhancedRichTextbox
            Me.CommentsTextbox = New CalteNor.EnhancedRichTextbox
            Me.DialogPanel = New DevComponents.DotNetBar.PanelEx
            Me.ButtonCancel = New DevComponents.DotNetBar.ButtonX
            Me.ButtonOK = New DevComponents.DotNetBar.ButtonX
            Me.btn_close = New DevComponents.DotNetBar.ButtonX
            Me.CommentsLabel = New DevComponents.DotNetBar.LabelX
            Me.panel_strength = New DevComponents.DotNetBar.Controls.GroupPanel
            Me.Label19 = New DevComponents.DotNetBar.LabelX
            Me.Label17 = New DevComponents.DotNetBar.LabelX
            Me.Label1 = New DevComponents.DotNetBar.LabelX
            Me.Label21 = New DevComponents.DotNetBar.LabelX
            Me.Label10 = New DevComponents.DotNetBar.LabelX
            Me.Label18 = New DevComponents.DotNetBar.LabelX
            Me.dui_its = New CalteNor.DoubleUnitInput3
            Me.dui_ics = New CalteNor.DoubleUnitInput3
            Me.dui_sts = New CalteNor.DoubleUnitInput3
            Me.dui_dts = New CalteNor.DoubleUnitInput3
            Me.dui_dcs = New CalteNor.DoubleUnitInput3
            Me.dui_scs = New CalteNor.DoubleUnitInput3
            Me.panel_geology = New DevComponents.DotNetBar.Controls.GroupPanel
            Me.Label2 = New DevComponents.DotNetBar.LabelX
            Me.Label26 = New DevComponents.DotNetBar.LabelX
            Me.Label24 = New DevComponents.DotNetBar.LabelX
            Me.Label5 = New DevComponents.DotNetBar.LabelX
            Me.Label28 = New DevComponents.DotNetBar.LabelX
            Me.Label22 = New DevComponents.DotNetBar.LabelX
            Me.Label8 = New DevComponents.DotNetBar.LabelX
            Me.dui_density = New CalteNor.DoubleUnitInputDataSet
            Me.dui_jrc = New CalteNor.DoubleUnitInput3
            Me.dui_rqd = New CalteNor.DoubleUnitInput3
            Me.dui_rmr = New CalteNor.DoubleUnitInput3
            Me.dui_specific_density = New CalteNor.DoubleUnitInput3
            Me.dui_block_size_variance = New CalteNor.DoubleUnitInput3
            Me.dui_insitu_block_size = New CalteNor.DoubleUnitInput3
            Me.BasicGroupPanel = New DevComponents.DotNetBar.Controls.GroupPanel
            Me.Label30 = New DevComponents.DotNetBar.LabelX
            Me.Label29 = New DevComponents.DotNetBar.LabelX
            Me.Label33 = New DevComponents.DotNetBar.LabelX
            Me.Label27 = New DevComponents.DotNetBar.LabelX
            Me.grid_name_and_id = New NameAndIDGrid
            Me.AliasTextBox = New DevComponents.DotNetBar.Controls.TextBoxX
            Me.DataSourceTextBox = New DevComponents.DotNetBar.Controls.TextBoxX
            Me.TypeTextBox = New DevComponents.DotNetBar.Controls.TextBoxX
            Me.panel_general = New DevComponents.DotNetBar.Controls.GroupPanel
            Me.LabelX1 = New DevComponents.DotNetBar.LabelX
            Me.Label11 = New DevComponents.DotNetBar.LabelX
            Me.dui_crack_velocity = New CalteNor.DoubleUnitInput3
            Me.Label12 = New DevComponents.DotNetBar.LabelX
            Me.Label14 = New DevComponents.DotNetBar.LabelX
            Me.Label13 = New DevComponents.DotNetBar.LabelX
            Me.Label15 = New DevComponents.DotNetBar.LabelX
            Me.Label16 = New DevComponents.DotNetBar.LabelX
            Me.Label9 = New DevComponents.DotNetBar.LabelX
            Me.dui_youngs_modulus = New CalteNor.DoubleUnitInput3
            Me.dui_poisson_ratio = New CalteNor.DoubleUnitInput3
            Me.dui_shear_modulus = New CalteNor.DoubleUnitInput3
            Me.dui_bulk_modulus = New CalteNor.DoubleUnitInput3
            Me.dui_pwave = New CalteNor.DoubleUnitInputDataSet
            Me.dui_swave = New CalteNor.DoubleUnitInputDataSet
            Me.dui_facture_index = New CalteNor.DoubleUnitInput3
            Me.FlickerFreeGroupbox6.SuspendLayout()
            Me.GroupBox1.SuspendLayout()
            Me.GroupBox4.SuspendLayout()
            Me.GroupBox2.SuspendLayout()
            Me.GroupBoxCriticalCharacteristics.SuspendLayout()
            CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.PanelEx1.SuspendLayout()
            Me.DialogPanel.SuspendLayout()
            Me.panel_strength.SuspendLayout()
            Me.panel_geology.SuspendLayout()
            Me.BasicGroupPanel.SuspendLayout()
            Me.panel_general.SuspendLayout()
            Me.SuspendLayout()
            '
            'VDChartControl
            '
            resources.ApplyResources(Me.VDChartControl, "VDChartControl")
            Me.VDChartControl.BackColor = System.Drawing.Color.Transparent
            ChartXy1.AxisX.MajorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.Gainsboro
            ChartXy1.AxisX.MinorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.WhiteSmoke
            ChartXy1.AxisX.Title.Name = Nothing
            ChartXy1.AxisY.AxisAlignment = DevComponents.DotNetBar.Charts.AxisAlignment.Far
            ChartXy1.AxisY.MajorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.Gainsboro
            ChartXy1.AxisY.MinorGridLines.GridLinesVisualStyle.LineColor = System.Drawing.Color.WhiteSmoke
            ChartXy1.AxisY.Title.Name = Nothing
            ChartXy1.ChartCrosshair.CrosshairLabelMode = DevComponents.DotNetBar.Charts.CrosshairLabelMode.NearestSeries
            Background13.Color1 = System.Drawing.Color.White
            ChartXy1.ChartCrosshair.CrosshairVisualStyle.Background = Background13
            ChartXy1.ChartCrosshair.HighlightPoints = True
            ChartXy1.ChartCrosshair.ShowCrosshairLabels = True
            ChartXy1.ChartCrosshair.ShowValueXLabels = True
            ChartXy1.ChartCrosshair.ShowValueXLine = True
            ChartXy1.ChartCrosshair.ShowValueYLabels = True
            ChartXy1.ChartCrosshair.ShowValueYLine = True
            ChartSeries4.CrosshairHighlightPoints = DevComponents.DotNetBar.Charts.Style.Tbool.[True]
            ChartSeries4.EmptyValues = Nothing
            ChartSeries4.Name = "Series1"
            SeriesPoint13.ValueX = CType(0.0R, Object)
            SeriesPoint13.ValueY = New Object() {CType(27.0R, Object)}
            SeriesPoint14.ValueX = CType(1.0R, Object)
            SeriesPoint14.ValueY = New Object() {CType(1.0R, Object)}
            SeriesPoint15.ValueX = CType(2.0R, Object)
            SeriesPoint15.ValueY = New Object() {CType(21.0R, Object)}
            SeriesPoint16.ValueX = CType(3.0R, Object)
            SeriesPoint16.ValueY = New Object() {CType(16.0R, Object)}
            SeriesPoint17.ValueX = CType(4.0R, Object)
            SeriesPoint17.ValueY = New Object() {CType(29.0R, Object)}
            SeriesPoint18.ValueX = CType(5.0R, Object)
            SeriesPoint18.ValueY = New Object() {CType(1.0R, Object)}
            SeriesPoint19.ValueX = CType(6.0R, Object)
            SeriesPoint19.ValueY = New Object() {CType(1.0R, Object)}
            SeriesPoint20.ValueX = CType(7.0R, Object)
            SeriesPoint20.ValueY = New Object() {CType(3.0R, Object)}
            SeriesPoint21.ValueX = CType(8.0R, Object)
            SeriesPoint21.ValueY = New Object() {CType(14.0R, Object)}
            SeriesPoint22.ValueX = CType(9.0R, Object)
            SeriesPoint22.ValueY = New Object() {CType(40.0R, Object)}
            ChartSeries4.SeriesPoints.Add(SeriesPoint13)
            ChartSeries4.SeriesPoints.Add(SeriesPoint14)
            ChartSeries4.SeriesPoints.Add(SeriesPoint15)
            ChartSeries4.SeriesPoints.Add(SeriesPoint16)
            ChartSeries4.SeriesPoints.Add(SeriesPoint17)
            ChartSeries4.SeriesPoints.Add(SeriesPoint18)
            ChartSeries4.SeriesPoints.Add(SeriesPoint19)
            ChartSeries4.SeriesPoints.Add(SeriesPoint20)
            ChartSeries4.SeriesPoints.Add(SeriesPoint21)
            ChartSeries4.SeriesPoints.Add(SeriesPoint22)
            ChartSeries4.SeriesType = DevComponents.DotNetBar.Charts.SeriesType.Line
            ChartXy1.ChartSeries.Add(ChartSeries4)
            Background14.Color1 = System.Drawing.Color.Yellow
            ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Background = Background14
            ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Size = New System.Drawing.Size(15, 15)
            ChartXy1.ChartSeriesVisualStyle.MarkerHighlightVisualStyle.Type = DevComponents.DotNetBar.Charts.PointMarkerType.Ellipse
            Background15.Color1 = System.Drawing.Color.White
            ChartXy1.ChartVisualStyle.Background = Background15
            BorderColor2.Bottom = System.Drawing.Color.Black
            BorderColor2.Left = System.Drawing.Color.Black
            BorderColor2.Right = System.Drawing.Color.Black
            BorderColor2.Top = System.Drawing.Color.Black
            ChartXy1.ChartVisualStyle.BorderColor = BorderColor2
            Thickness5.Bottom = 1
            Thickness5.Left = 1
            Thickness5.Right = 1
            Thickness5.Top = 1
            ChartXy1.ChartVisualStyle.BorderThickness = Thickness5
            ChartXy1.ChartVisualStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Padding6.Bottom = 6
            Padding6.Left = 6
            Padding6.Right = 6
            Padding6.Top = 6
            ChartXy1.ChartVisualStyle.Padding = Padding6
            Background16.Color1 = System.Drawing.Color.White
            ChartXy1.ContainerVisualStyles.Default.Background = Background16
            BorderColor3.Bottom = System.Drawing.Color.DimGray
            BorderColor3.Left = System.Drawing.Color.DimGray
            BorderColor3.Right = System.Drawing.Color.DimGray
            BorderColor3.Top = System.Drawing.Color.DimGray
            ChartXy1.ContainerVisualStyles.Default.BorderColor = BorderColor3
            Thickness6.Bottom = 1
            Thickness6.Left = 1
            Thickness6.Right = 1
            Thickness6.Top = 1
            ChartXy1.ContainerVisualStyles.Default.BorderThickness = Thickness6
            ChartXy1.ContainerVisualStyles.Default.DropShadow.Enabled = DevComponents.DotNetBar.Charts.Style.Tbool.[True]
            Padding7.Bottom = 6
            Padding7.Left = 6
            Padding7.Right = 6
            Padding7.Top = 6
            ChartXy1.ContainerVisualStyles.Default.Padding = Padding7
            ChartXy1.Legend.Alignment = DevComponents.DotNetBar.Charts.Style.Alignment.BottomRight
            ChartXy1.Legend.AlignVerticalItems = True
            Background17.Color1 = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            ChartXy1.Legend.ChartLegendVisualStyles.Default.Background = Background17
            BorderColor4.Bottom = System.Drawing.Color.Black
            BorderColor4.Left = System.Drawing.Color.Black
            BorderColor4.Right = System.Drawing.Color.Black
            BorderColor4.Top = System.Drawing.Color.Black
            ChartXy1.Legend.ChartLegendVisualStyles.Default.BorderColor = BorderColor4
            Thickness7.Bottom = 1
            Thickness7.Left = 1
            Thickness7.Right = 1
            Thickness7.Top = 1
            ChartXy1.Legend.ChartLegendVisualStyles.Default.BorderThickness = Thickness7
            Padding8.Bottom = 8
            Padding8.Left = 8
            Padding8.Right = 8
            Padding8.Top = 8
            ChartXy1.Legend.ChartLegendVisualStyles.Default.Margin = Padding8
            Padding9.Bottom = 4
            Padding9.Left = 4
            Padding9.Right = 4
            Padding9.Top = 4
            ChartXy1.Legend.ChartLegendVisualStyles.Default.Padding = Padding9
            ChartXy1.Legend.Direction = DevComponents.DotNetBar.Charts.Direction.TopToBottom
            ChartXy1.Legend.MaxHorizontalPct = 75.0R
            ChartXy1.Legend.Placement = DevComponents.DotNetBar.Charts.Placement.Outside
            ChartXy1.Legend.Visible = True
            ChartXy1.MatrixAlignEndRow = True
            ChartXy1.Name = "ChartXy1"
            ChartTitle1.ChartTitleVisualStyle.Alignment = DevComponents.DotNetBar.Charts.Style.Alignment.MiddleCenter
            ChartTitle1.ChartTitleVisualStyle.Font = New System.Drawing.Font("Ubuntu Mono", 10.0!)
            Padding10.Bottom = 2
            Padding10.Left = 2
            Padding10.Right = 2
            Padding10.Top = 2
            ChartTitle1.ChartTitleVisualStyle.Padding = Padding10
            ChartTitle1.ChartTitleVisualStyle.TextColor = System.Drawing.Color.Navy
            ChartTitle1.Name = "ChartTitle1"
            ChartTitle1.Text = "Explosive Velocity of Detonation & Detonation Pressure versus Initial Density"
            ChartTitle1.XyAlignment = DevComponents.DotNetBar.Charts.XyAlignment.Top
            ChartXy1.Titles.Add(ChartTitle1)
            Me.VDChartControl.ChartPanel.ChartContainers.Add(ChartXy1)
            Me.VDChartControl.ChartPanel.Legend.Visible = False
            Me.VDChartControl.ChartPanel.Name = "ChartPanel"
            Background18.Color1 = System.Drawing.Color.AliceBlue
            Me.VDChartControl.DefaultVisualStyles.HScrollBarVisualStyles.MouseOver.ArrowBackground = Background18
            Background19.Color1 = System.Drawing.Color.AliceBlue
            Me.VDChartControl.DefaultVisualStyles.HScrollBarVisualStyles.MouseOver.ThumbBackground = Background19
            Background20.Color1 = System.Drawing.Color.White
            Me.VDChartControl.DefaultVisualStyles.HScrollBarVisualStyles.SelectedMouseOver.ArrowBackground = Background20
            Background21.Color1 = System.Drawing.Color.White
            Me.VDChartControl.DefaultVisualStyles.HScrollBarVisualStyles.SelectedMouseOver.ThumbBackground = Background21
            Background22.Color1 = System.Drawing.Color.AliceBlue
            Me.VDChartControl.DefaultVisualStyles.VScrollBarVisualStyles.MouseOver.ArrowBackground = Background22
            Background23.Color1 = System.Drawing.Color.AliceBlue
            Me.VDChartControl.DefaultVisualStyles.VScrollBarVisualStyles.MouseOver.ThumbBackground = Background23
            Background24.Color1 = System.Drawing.Color.White
            Me.VDChartControl.DefaultVisualStyles.VScrollBarVisualStyles.SelectedMouseOver.ArrowBackground = Background24
            Background25.Color1 = System.Drawing.Color.White
            Me.VDChartControl.DefaultVisualStyles.VScrollBarVisualStyles.SelectedMouseOver.ThumbBackground = Background25
            Me.VDChartControl.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
            Me.VDChartControl.Name = "VDChartControl"
            Me.SuperTooltip1.SetSuperTooltip(Me.VDChartControl, CType(resources.GetObject("VDChartControl.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'ButtonCancelExplosive
            '
            resources.ApplyResources(Me.ButtonCancelExplosive, "ButtonCancelExplosive")
            Me.ButtonCancelExplosive.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.ButtonCancelExplosive.Name = "ButtonCancelExplosive"
            Me.SuperTooltip1.SetSuperTooltip(Me.ButtonCancelExplosive, CType(resources.GetObject("ButtonCancelExplosive.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'ButtonOKExplosive
            '
            resources.ApplyResources(Me.ButtonOKExplosive, "ButtonOKExplosive")
            Me.ButtonOKExplosive.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.ButtonOKExplosive.Name = "ButtonOKExplosive"
            Me.SuperTooltip1.SetSuperTooltip(Me.ButtonOKExplosive, CType(resources.GetObject("ButtonOKExplosive.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'FlickerFreeGroupbox6
            '
            resources.ApplyResources(Me.FlickerFreeGroupbox6, "FlickerFreeGroupbox6")
            Me.FlickerFreeGroupbox6.BackColor = System.Drawing.Color.Transparent
            Me.FlickerFreeGroupbox6.Controls.Add(Me.ExplosiveTypeTextBox)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.ComboBoxExplosiveManufacturer)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.Label25)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.Label41)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.ComboBoxChooseExplosiveAlias)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.Label35)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.ComboBoxChooseExplosive)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.GroupBox1)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.GroupBox4)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.GroupBox2)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.GroupBoxCriticalCharacteristics)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.RelativeBulkStrengthTextbox)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.Label51)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.PictureBox4)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.ExplosiveIDTextBox)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.ThermochemicalEnergyTextBox)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.ExplosiveDensityTextbox)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.Label52)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.Label53)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.PictureBox7)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.Label54)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.RelativeWeightStrengthTextBox)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.Label55)
            Me.FlickerFreeGroupbox6.Controls.Add(Me.Label56)
            Me.FlickerFreeGroupbox6.Name = "FlickerFreeGroupbox6"
            Me.SuperTooltip1.SetSuperTooltip(Me.FlickerFreeGroupbox6, CType(resources.GetObject("FlickerFreeGroupbox6.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.FlickerFreeGroupbox6.TabStop = False
            '
            'ExplosiveTypeTextBox
            '
            resources.ApplyResources(Me.ExplosiveTypeTextBox, "ExplosiveTypeTextBox")
            Me.ExplosiveTypeTextBox.Border.Class = "TextBoxBorder"
            Me.ExplosiveTypeTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.ExplosiveTypeTextBox.ButtonCustom.DisplayPosition = CType(resources.GetObject("ExplosiveTypeTextBox.ButtonCustom.DisplayPosition"), Integer)
            Me.ExplosiveTypeTextBox.ButtonCustom.Image = CType(resources.GetObject("ExplosiveTypeTextBox.ButtonCustom.Image"), System.Drawing.Image)
            Me.ExplosiveTypeTextBox.ButtonCustom.Text = resources.GetString("ExplosiveTypeTextBox.ButtonCustom.Text")
            Me.ExplosiveTypeTextBox.ButtonCustom.Tooltip = resources.GetString("ExplosiveTypeTextBox.ButtonCustom.Tooltip")
            Me.ExplosiveTypeTextBox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("ExplosiveTypeTextBox.ButtonCustom2.DisplayPosition"), Integer)
            Me.ExplosiveTypeTextBox.ButtonCustom2.Image = CType(resources.GetObject("ExplosiveTypeTextBox.ButtonCustom2.Image"), System.Drawing.Image)
            Me.ExplosiveTypeTextBox.ButtonCustom2.Text = resources.GetString("ExplosiveTypeTextBox.ButtonCustom2.Text")
            Me.ExplosiveTypeTextBox.ButtonCustom2.Tooltip = resources.GetString("ExplosiveTypeTextBox.ButtonCustom2.Tooltip")
            Me.ExplosiveTypeTextBox.Name = "ExplosiveTypeTextBox"
            Me.ExplosiveTypeTextBox.PreventEnterBeep = True
            Me.ExplosiveTypeTextBox.ReadOnly = True
            Me.SuperTooltip1.SetSuperTooltip(Me.ExplosiveTypeTextBox, CType(resources.GetObject("ExplosiveTypeTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'ComboBoxExplosiveManufacturer
            '
            resources.ApplyResources(Me.ComboBoxExplosiveManufacturer, "ComboBoxExplosiveManufacturer")
            Me.ComboBoxExplosiveManufacturer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboBoxExplosiveManufacturer.FormattingEnabled = True
            Me.ComboBoxExplosiveManufacturer.Name = "ComboBoxExplosiveManufacturer"
            Me.SuperTooltip1.SetSuperTooltip(Me.ComboBoxExplosiveManufacturer, CType(resources.GetObject("ComboBoxExplosiveManufacturer.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label25
            '
            resources.ApplyResources(Me.Label25, "Label25")
            Me.Label25.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label25.Name = "Label25"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label25, CType(resources.GetObject("Label25.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label41
            '
            resources.ApplyResources(Me.Label41, "Label41")
            Me.Label41.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label41.Name = "Label41"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label41, CType(resources.GetObject("Label41.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'ComboBoxChooseExplosiveAlias
            '
            resources.ApplyResources(Me.ComboBoxChooseExplosiveAlias, "ComboBoxChooseExplosiveAlias")
            Me.ComboBoxChooseExplosiveAlias.FormattingEnabled = True
            Me.ComboBoxChooseExplosiveAlias.Name = "ComboBoxChooseExplosiveAlias"
            Me.SuperTooltip1.SetSuperTooltip(Me.ComboBoxChooseExplosiveAlias, CType(resources.GetObject("ComboBoxChooseExplosiveAlias.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label35
            '
            resources.ApplyResources(Me.Label35, "Label35")
            Me.Label35.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label35.Name = "Label35"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label35, CType(resources.GetObject("Label35.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'ComboBoxChooseExplosive
            '
            resources.ApplyResources(Me.ComboBoxChooseExplosive, "ComboBoxChooseExplosive")
            Me.ComboBoxChooseExplosive.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
            Me.ComboBoxChooseExplosive.FormattingEnabled = True
            Me.ComboBoxChooseExplosive.Name = "ComboBoxChooseExplosive"
            Me.SuperTooltip1.SetSuperTooltip(Me.ComboBoxChooseExplosive, CType(resources.GetObject("ComboBoxChooseExplosive.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'GroupBox1
            '
            resources.ApplyResources(Me.GroupBox1, "GroupBox1")
            Me.GroupBox1.Controls.Add(Me.DetonationPressureMaxVelocityTextbox)
            Me.GroupBox1.Controls.Add(Me.Label44)
            Me.GroupBox1.Controls.Add(Me.DetonationPressureDesignTextbox)
            Me.GroupBox1.Controls.Add(Me.Label43)
            Me.GroupBox1.Controls.Add(Me.DetonationPressureMinVelocityTextbox)
            Me.GroupBox1.Controls.Add(Me.Label42)
            Me.GroupBox1.Controls.Add(Me.ReactionExtentTextbox)
            Me.GroupBox1.Controls.Add(Me.Label36)
            Me.GroupBox1.Controls.Add(Me.BulkInternalEnergyDesignTextbox)
            Me.GroupBox1.Controls.Add(Me.Label37)
            Me.GroupBox1.Controls.Add(Me.BulkInternalEnergyMaxVelocityTextBox)
            Me.GroupBox1.Controls.Add(Me.BulkInternalEnergyMinVelocityTextBox)
            Me.GroupBox1.Controls.Add(Me.Label38)
            Me.GroupBox1.Controls.Add(Me.Label39)
            Me.GroupBox1.Name = "GroupBox1"
            Me.SuperTooltip1.SetSuperTooltip(Me.GroupBox1, CType(resources.GetObject("GroupBox1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.GroupBox1.TabStop = False
            '
            'DetonationPressureMaxVelocityTextbox
            '
            resources.ApplyResources(Me.DetonationPressureMaxVelocityTextbox, "DetonationPressureMaxVelocityTextbox")
            Me.DetonationPressureMaxVelocityTextbox.DefaultUnit = ChrW(4)
            Me.DetonationPressureMaxVelocityTextbox.DisplayBaseUnits = True
            Me.DetonationPressureMaxVelocityTextbox.IsEditable = True
            DoubleMinMaxComparer1.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer1.MinimumValue = System.Double.MinValue
            Me.DetonationPressureMaxVelocityTextbox.MinMaxCompare = DoubleMinMaxComparer1
            Me.DetonationPressureMaxVelocityTextbox.Name = "DetonationPressureMaxVelocityTextbox"
            Me.DetonationPressureMaxVelocityTextbox.NumericTextBoxWidth = 65
            Me.DetonationPressureMaxVelocityTextbox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.DetonationPressureMaxVelocityTextbox, CType(resources.GetObject("DetonationPressureMaxVelocityTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.DetonationPressureMaxVelocityTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.DetonationPressureMaxVelocityTextbox.TextboxEnabled = False
            Me.DetonationPressureMaxVelocityTextbox.Units = Nothing
            Me.DetonationPressureMaxVelocityTextbox.Value = 0.0R
            '
            'Label44
            '
            resources.ApplyResources(Me.Label44, "Label44")
            Me.Label44.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label44.Name = "Label44"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label44, CType(resources.GetObject("Label44.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'DetonationPressureDesignTextbox
            '
            resources.ApplyResources(Me.DetonationPressureDesignTextbox, "DetonationPressureDesignTextbox")
            Me.DetonationPressureDesignTextbox.DefaultUnit = ChrW(4)
            Me.DetonationPressureDesignTextbox.DisplayBaseUnits = True
            Me.DetonationPressureDesignTextbox.IsEditable = True
            DoubleMinMaxComparer2.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer2.MinimumValue = System.Double.MinValue
            Me.DetonationPressureDesignTextbox.MinMaxCompare = DoubleMinMaxComparer2
            Me.DetonationPressureDesignTextbox.Name = "DetonationPressureDesignTextbox"
            Me.DetonationPressureDesignTextbox.NumericTextBoxWidth = 65
            Me.DetonationPressureDesignTextbox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.DetonationPressureDesignTextbox, CType(resources.GetObject("DetonationPressureDesignTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.DetonationPressureDesignTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.DetonationPressureDesignTextbox.TextboxEnabled = False
            Me.DetonationPressureDesignTextbox.Units = Nothing
            Me.DetonationPressureDesignTextbox.Value = 0.0R
            '
            'Label43
            '
            resources.ApplyResources(Me.Label43, "Label43")
            Me.Label43.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label43.Name = "Label43"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label43, CType(resources.GetObject("Label43.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'DetonationPressureMinVelocityTextbox
            '
            resources.ApplyResources(Me.DetonationPressureMinVelocityTextbox, "DetonationPressureMinVelocityTextbox")
            Me.DetonationPressureMinVelocityTextbox.DefaultUnit = ChrW(4)
            Me.DetonationPressureMinVelocityTextbox.DisplayBaseUnits = True
            Me.DetonationPressureMinVelocityTextbox.IsEditable = True
            DoubleMinMaxComparer3.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer3.MinimumValue = System.Double.MinValue
            Me.DetonationPressureMinVelocityTextbox.MinMaxCompare = DoubleMinMaxComparer3
            Me.DetonationPressureMinVelocityTextbox.Name = "DetonationPressureMinVelocityTextbox"
            Me.DetonationPressureMinVelocityTextbox.NumericTextBoxWidth = 65
            Me.DetonationPressureMinVelocityTextbox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.DetonationPressureMinVelocityTextbox, CType(resources.GetObject("DetonationPressureMinVelocityTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.DetonationPressureMinVelocityTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.DetonationPressureMinVelocityTextbox.TextboxEnabled = False
            Me.DetonationPressureMinVelocityTextbox.Units = Nothing
            Me.DetonationPressureMinVelocityTextbox.Value = 0.0R
            '
            'Label42
            '
            resources.ApplyResources(Me.Label42, "Label42")
            Me.Label42.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label42.Name = "Label42"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label42, CType(resources.GetObject("Label42.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'ReactionExtentTextbox
            '
            resources.ApplyResources(Me.ReactionExtentTextbox, "ReactionExtentTextbox")
            Me.ReactionExtentTextbox.DefaultUnit = ""
            Me.ReactionExtentTextbox.DisplayBaseUnits = True
            Me.ReactionExtentTextbox.IsEditable = True
            DoubleMinMaxComparer4.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer4.MinimumValue = System.Double.MinValue
            Me.ReactionExtentTextbox.MinMaxCompare = DoubleMinMaxComparer4
            Me.ReactionExtentTextbox.Name = "ReactionExtentTextbox"
            Me.ReactionExtentTextbox.NumericTextBoxWidth = 65
            Me.ReactionExtentTextbox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.ReactionExtentTextbox, CType(resources.GetObject("ReactionExtentTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.ReactionExtentTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.ReactionExtentTextbox.TextboxEnabled = False
            Me.ReactionExtentTextbox.Units = Nothing
            Me.ReactionExtentTextbox.Value = 0.0R
            '
            'Label36
            '
            resources.ApplyResources(Me.Label36, "Label36")
            Me.Label36.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label36.Name = "Label36"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label36, CType(resources.GetObject("Label36.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'BulkInternalEnergyDesignTextbox
            '
            resources.ApplyResources(Me.BulkInternalEnergyDesignTextbox, "BulkInternalEnergyDesignTextbox")
            Me.BulkInternalEnergyDesignTextbox.DefaultUnit = ChrW(4)
            Me.BulkInternalEnergyDesignTextbox.DisplayBaseUnits = True
            Me.BulkInternalEnergyDesignTextbox.IsEditable = True
            DoubleMinMaxComparer5.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer5.MinimumValue = System.Double.MinValue
            Me.BulkInternalEnergyDesignTextbox.MinMaxCompare = DoubleMinMaxComparer5
            Me.BulkInternalEnergyDesignTextbox.Name = "BulkInternalEnergyDesignTextbox"
            Me.BulkInternalEnergyDesignTextbox.NumericTextBoxWidth = 65
            Me.BulkInternalEnergyDesignTextbox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.BulkInternalEnergyDesignTextbox, CType(resources.GetObject("BulkInternalEnergyDesignTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.BulkInternalEnergyDesignTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.BulkInternalEnergyDesignTextbox.TextboxEnabled = False
            Me.BulkInternalEnergyDesignTextbox.Units = Nothing
            Me.BulkInternalEnergyDesignTextbox.Value = 0.0R
            '
            'Label37
            '
            resources.ApplyResources(Me.Label37, "Label37")
            Me.Label37.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label37.Name = "Label37"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label37, CType(resources.GetObject("Label37.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'BulkInternalEnergyMaxVelocityTextBox
            '
            resources.ApplyResources(Me.BulkInternalEnergyMaxVelocityTextBox, "BulkInternalEnergyMaxVelocityTextBox")
            Me.BulkInternalEnergyMaxVelocityTextBox.DefaultUnit = ChrW(4)
            Me.BulkInternalEnergyMaxVelocityTextBox.DisplayBaseUnits = True
            Me.BulkInternalEnergyMaxVelocityTextBox.IsEditable = True
            DoubleMinMaxComparer6.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer6.MinimumValue = System.Double.MinValue
            Me.BulkInternalEnergyMaxVelocityTextBox.MinMaxCompare = DoubleMinMaxComparer6
            Me.BulkInternalEnergyMaxVelocityTextBox.Name = "BulkInternalEnergyMaxVelocityTextBox"
            Me.BulkInternalEnergyMaxVelocityTextBox.NumericTextBoxWidth = 65
            Me.BulkInternalEnergyMaxVelocityTextBox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.BulkInternalEnergyMaxVelocityTextBox, CType(resources.GetObject("BulkInternalEnergyMaxVelocityTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.BulkInternalEnergyMaxVelocityTextBox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.BulkInternalEnergyMaxVelocityTextBox.TextboxEnabled = False
            Me.BulkInternalEnergyMaxVelocityTextBox.Units = Nothing
            Me.BulkInternalEnergyMaxVelocityTextBox.Value = 0.0R
            '
            'BulkInternalEnergyMinVelocityTextBox
            '
            resources.ApplyResources(Me.BulkInternalEnergyMinVelocityTextBox, "BulkInternalEnergyMinVelocityTextBox")
            Me.BulkInternalEnergyMinVelocityTextBox.DefaultUnit = ChrW(4)
            Me.BulkInternalEnergyMinVelocityTextBox.DisplayBaseUnits = True
            Me.BulkInternalEnergyMinVelocityTextBox.IsEditable = True
            DoubleMinMaxComparer7.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer7.MinimumValue = System.Double.MinValue
            Me.BulkInternalEnergyMinVelocityTextBox.MinMaxCompare = DoubleMinMaxComparer7
            Me.BulkInternalEnergyMinVelocityTextBox.Name = "BulkInternalEnergyMinVelocityTextBox"
            Me.BulkInternalEnergyMinVelocityTextBox.NumericTextBoxWidth = 65
            Me.BulkInternalEnergyMinVelocityTextBox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.BulkInternalEnergyMinVelocityTextBox, CType(resources.GetObject("BulkInternalEnergyMinVelocityTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.BulkInternalEnergyMinVelocityTextBox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.BulkInternalEnergyMinVelocityTextBox.TextboxEnabled = False
            Me.BulkInternalEnergyMinVelocityTextBox.Units = Nothing
            Me.BulkInternalEnergyMinVelocityTextBox.Value = 0.0R
            '
            'Label38
            '
            resources.ApplyResources(Me.Label38, "Label38")
            Me.Label38.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label38.Name = "Label38"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label38, CType(resources.GetObject("Label38.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label39
            '
            resources.ApplyResources(Me.Label39, "Label39")
            Me.Label39.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label39.Name = "Label39"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label39, CType(resources.GetObject("Label39.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'GroupBox4
            '
            resources.ApplyResources(Me.GroupBox4, "GroupBox4")
            Me.GroupBox4.Controls.Add(Me.MaximumDiameterVelocityTextBox)
            Me.GroupBox4.Controls.Add(Me.Label45)
            Me.GroupBox4.Controls.Add(Me.MaximumManufacturedDiameterTextBox)
            Me.GroupBox4.Controls.Add(Me.Label46)
            Me.GroupBox4.Name = "GroupBox4"
            Me.SuperTooltip1.SetSuperTooltip(Me.GroupBox4, CType(resources.GetObject("GroupBox4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.GroupBox4.TabStop = False
            '
            'MaximumDiameterVelocityTextBox
            '
            resources.ApplyResources(Me.MaximumDiameterVelocityTextBox, "MaximumDiameterVelocityTextBox")
            Me.MaximumDiameterVelocityTextBox.DefaultUnit = ChrW(4)
            Me.MaximumDiameterVelocityTextBox.DisplayBaseUnits = True
            Me.MaximumDiameterVelocityTextBox.IsEditable = True
            DoubleMinMaxComparer8.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer8.MinimumValue = System.Double.MinValue
            Me.MaximumDiameterVelocityTextBox.MinMaxCompare = DoubleMinMaxComparer8
            Me.MaximumDiameterVelocityTextBox.Name = "MaximumDiameterVelocityTextBox"
            Me.MaximumDiameterVelocityTextBox.NumericTextBoxWidth = 65
            Me.MaximumDiameterVelocityTextBox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.MaximumDiameterVelocityTextBox, CType(resources.GetObject("MaximumDiameterVelocityTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.MaximumDiameterVelocityTextBox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.MaximumDiameterVelocityTextBox.TextboxEnabled = False
            Me.MaximumDiameterVelocityTextBox.Units = Nothing
            Me.MaximumDiameterVelocityTextBox.Value = 0.0R
            '
            'Label45
            '
            resources.ApplyResources(Me.Label45, "Label45")
            Me.Label45.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label45.Name = "Label45"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label45, CType(resources.GetObject("Label45.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'MaximumManufacturedDiameterTextBox
            '
            resources.ApplyResources(Me.MaximumManufacturedDiameterTextBox, "MaximumManufacturedDiameterTextBox")
            Me.MaximumManufacturedDiameterTextBox.DefaultUnit = ChrW(4)
            Me.MaximumManufacturedDiameterTextBox.DisplayBaseUnits = True
            Me.MaximumManufacturedDiameterTextBox.IsEditable = True
            DoubleMinMaxComparer9.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer9.MinimumValue = System.Double.MinValue
            Me.MaximumManufacturedDiameterTextBox.MinMaxCompare = DoubleMinMaxComparer9
            Me.MaximumManufacturedDiameterTextBox.Name = "MaximumManufacturedDiameterTextBox"
            Me.MaximumManufacturedDiameterTextBox.NumericTextBoxWidth = 65
            Me.MaximumManufacturedDiameterTextBox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.MaximumManufacturedDiameterTextBox, CType(resources.GetObject("MaximumManufacturedDiameterTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.MaximumManufacturedDiameterTextBox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.MaximumManufacturedDiameterTextBox.TextboxEnabled = False
            Me.MaximumManufacturedDiameterTextBox.Units = Nothing
            Me.MaximumManufacturedDiameterTextBox.Value = 0.0R
            '
            'Label46
            '
            resources.ApplyResources(Me.Label46, "Label46")
            Me.Label46.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label46.Name = "Label46"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label46, CType(resources.GetObject("Label46.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'GroupBox2
            '
            resources.ApplyResources(Me.GroupBox2, "GroupBox2")
            Me.GroupBox2.Controls.Add(Me.SampleVelocityTextbox)
            Me.GroupBox2.Controls.Add(Me.FullyCoupledChargeDiameterTextbox)
            Me.GroupBox2.Controls.Add(Me.Label47)
            Me.GroupBox2.Controls.Add(Me.Label48)
            Me.GroupBox2.Name = "GroupBox2"
            Me.SuperTooltip1.SetSuperTooltip(Me.GroupBox2, CType(resources.GetObject("GroupBox2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.GroupBox2.TabStop = False
            '
            'SampleVelocityTextbox
            '
            resources.ApplyResources(Me.SampleVelocityTextbox, "SampleVelocityTextbox")
            Me.SampleVelocityTextbox.DefaultUnit = ChrW(4)
            Me.SampleVelocityTextbox.DisplayBaseUnits = True
            Me.SampleVelocityTextbox.IsEditable = True
            DoubleMinMaxComparer10.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer10.MinimumValue = System.Double.MinValue
            Me.SampleVelocityTextbox.MinMaxCompare = DoubleMinMaxComparer10
            Me.SampleVelocityTextbox.Name = "SampleVelocityTextbox"
            Me.SampleVelocityTextbox.NumericTextBoxWidth = 65
            Me.SampleVelocityTextbox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.SampleVelocityTextbox, CType(resources.GetObject("SampleVelocityTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.SampleVelocityTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.SampleVelocityTextbox.TextboxEnabled = False
            Me.SampleVelocityTextbox.Units = Nothing
            Me.SampleVelocityTextbox.Value = 0.0R
            '
            'FullyCoupledChargeDiameterTextbox
            '
            resources.ApplyResources(Me.FullyCoupledChargeDiameterTextbox, "FullyCoupledChargeDiameterTextbox")
            Me.FullyCoupledChargeDiameterTextbox.DefaultUnit = ChrW(4)
            Me.FullyCoupledChargeDiameterTextbox.DisplayBaseUnits = True
            Me.FullyCoupledChargeDiameterTextbox.IsEditable = True
            DoubleMinMaxComparer11.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer11.MinimumValue = System.Double.MinValue
            Me.FullyCoupledChargeDiameterTextbox.MinMaxCompare = DoubleMinMaxComparer11
            Me.FullyCoupledChargeDiameterTextbox.Name = "FullyCoupledChargeDiameterTextbox"
            Me.FullyCoupledChargeDiameterTextbox.NumericTextBoxWidth = 65
            Me.FullyCoupledChargeDiameterTextbox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.FullyCoupledChargeDiameterTextbox, CType(resources.GetObject("FullyCoupledChargeDiameterTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.FullyCoupledChargeDiameterTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.FullyCoupledChargeDiameterTextbox.TextboxEnabled = True
            Me.FullyCoupledChargeDiameterTextbox.Units = Nothing
            Me.FullyCoupledChargeDiameterTextbox.Value = 0.0R
            '
            'Label47
            '
            resources.ApplyResources(Me.Label47, "Label47")
            Me.Label47.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label47.Name = "Label47"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label47, CType(resources.GetObject("Label47.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label48
            '
            resources.ApplyResources(Me.Label48, "Label48")
            Me.Label48.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label48.Name = "Label48"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label48, CType(resources.GetObject("Label48.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'GroupBoxCriticalCharacteristics
            '
            resources.ApplyResources(Me.GroupBoxCriticalCharacteristics, "GroupBoxCriticalCharacteristics")
            Me.GroupBoxCriticalCharacteristics.Controls.Add(Me.Label49)
            Me.GroupBoxCriticalCharacteristics.Controls.Add(Me.Label50)
            Me.GroupBoxCriticalCharacteristics.Controls.Add(Me.MinimumDiameterVelocityTextBox)
            Me.GroupBoxCriticalCharacteristics.Controls.Add(Me.MinimumManufacturedDiameterTextBox)
            Me.GroupBoxCriticalCharacteristics.Name = "GroupBoxCriticalCharacteristics"
            Me.SuperTooltip1.SetSuperTooltip(Me.GroupBoxCriticalCharacteristics, CType(resources.GetObject("GroupBoxCriticalCharacteristics.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.GroupBoxCriticalCharacteristics.TabStop = False
            '
            'Label49
            '
            resources.ApplyResources(Me.Label49, "Label49")
            Me.Label49.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label49.Name = "Label49"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label49, CType(resources.GetObject("Label49.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label50
            '
            resources.ApplyResources(Me.Label50, "Label50")
            Me.Label50.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label50.Name = "Label50"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label50, CType(resources.GetObject("Label50.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'MinimumDiameterVelocityTextBox
            '
            resources.ApplyResources(Me.MinimumDiameterVelocityTextBox, "MinimumDiameterVelocityTextBox")
            Me.MinimumDiameterVelocityTextBox.DefaultUnit = ChrW(4)
            Me.MinimumDiameterVelocityTextBox.DisplayBaseUnits = True
            Me.MinimumDiameterVelocityTextBox.IsEditable = True
            DoubleMinMaxComparer12.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer12.MinimumValue = System.Double.MinValue
            Me.MinimumDiameterVelocityTextBox.MinMaxCompare = DoubleMinMaxComparer12
            Me.MinimumDiameterVelocityTextBox.Name = "MinimumDiameterVelocityTextBox"
            Me.MinimumDiameterVelocityTextBox.NumericTextBoxWidth = 65
            Me.MinimumDiameterVelocityTextBox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.MinimumDiameterVelocityTextBox, CType(resources.GetObject("MinimumDiameterVelocityTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.MinimumDiameterVelocityTextBox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.MinimumDiameterVelocityTextBox.TextboxEnabled = False
            Me.MinimumDiameterVelocityTextBox.Units = Nothing
            Me.MinimumDiameterVelocityTextBox.Value = 0.0R
            '
            'MinimumManufacturedDiameterTextBox
            '
            resources.ApplyResources(Me.MinimumManufacturedDiameterTextBox, "MinimumManufacturedDiameterTextBox")
            Me.MinimumManufacturedDiameterTextBox.DefaultUnit = ChrW(4)
            Me.MinimumManufacturedDiameterTextBox.DisplayBaseUnits = True
            Me.MinimumManufacturedDiameterTextBox.IsEditable = True
            DoubleMinMaxComparer13.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer13.MinimumValue = System.Double.MinValue
            Me.MinimumManufacturedDiameterTextBox.MinMaxCompare = DoubleMinMaxComparer13
            Me.MinimumManufacturedDiameterTextBox.Name = "MinimumManufacturedDiameterTextBox"
            Me.MinimumManufacturedDiameterTextBox.NumericTextBoxWidth = 65
            Me.MinimumManufacturedDiameterTextBox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.MinimumManufacturedDiameterTextBox, CType(resources.GetObject("MinimumManufacturedDiameterTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.MinimumManufacturedDiameterTextBox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.MinimumManufacturedDiameterTextBox.TextboxEnabled = False
            Me.MinimumManufacturedDiameterTextBox.Units = Nothing
            Me.MinimumManufacturedDiameterTextBox.Value = 0.0R
            '
            'RelativeBulkStrengthTextbox
            '
            resources.ApplyResources(Me.RelativeBulkStrengthTextbox, "RelativeBulkStrengthTextbox")
            Me.RelativeBulkStrengthTextbox.DefaultUnit = ""
            Me.RelativeBulkStrengthTextbox.DisplayBaseUnits = True
            Me.RelativeBulkStrengthTextbox.IsEditable = True
            DoubleMinMaxComparer14.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer14.MinimumValue = System.Double.MinValue
            Me.RelativeBulkStrengthTextbox.MinMaxCompare = DoubleMinMaxComparer14
            Me.RelativeBulkStrengthTextbox.Name = "RelativeBulkStrengthTextbox"
            Me.RelativeBulkStrengthTextbox.NumericTextBoxWidth = 65
            Me.RelativeBulkStrengthTextbox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.RelativeBulkStrengthTextbox, CType(resources.GetObject("RelativeBulkStrengthTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.RelativeBulkStrengthTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.RelativeBulkStrengthTextbox.TextboxEnabled = False
            Me.RelativeBulkStrengthTextbox.Units = Nothing
            Me.RelativeBulkStrengthTextbox.Value = 0.0R
            '
            'Label51
            '
            resources.ApplyResources(Me.Label51, "Label51")
            Me.Label51.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label51.Name = "Label51"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label51, CType(resources.GetObject("Label51.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'PictureBox4
            '
            resources.ApplyResources(Me.PictureBox4, "PictureBox4")
            Me.PictureBox4.Image = Global.Aegis.My.Resources.Resources.error_red_48x48
            Me.PictureBox4.Name = "PictureBox4"
            Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox4, CType(resources.GetObject("PictureBox4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.PictureBox4.TabStop = False
            '
            'ExplosiveIDTextBox
            '
            resources.ApplyResources(Me.ExplosiveIDTextBox, "ExplosiveIDTextBox")
            Me.ExplosiveIDTextBox.IntegerValue = 0
            Me.ExplosiveIDTextBox.KeyPressEventHandler = Nothing
            Me.ExplosiveIDTextBox.MaximumValue = Integer.MaxValue
            Me.ExplosiveIDTextBox.MinimumValue = Integer.MinValue
            Me.ExplosiveIDTextBox.Name = "ExplosiveIDTextBox"
            Me.ExplosiveIDTextBox.PasteEventHandler = Nothing
            Me.ExplosiveIDTextBox.ReadOnly = True
            Me.SuperTooltip1.SetSuperTooltip(Me.ExplosiveIDTextBox, CType(resources.GetObject("ExplosiveIDTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.ExplosiveIDTextBox.TabStop = False
            Me.ExplosiveIDTextBox.ValidatingEventHandler = Nothing
            '
            'ThermochemicalEnergyTextBox
            '
            resources.ApplyResources(Me.ThermochemicalEnergyTextBox, "ThermochemicalEnergyTextBox")
            Me.ThermochemicalEnergyTextBox.DefaultUnit = ChrW(4)
            Me.ThermochemicalEnergyTextBox.DisplayBaseUnits = True
            Me.ThermochemicalEnergyTextBox.IsEditable = True
            DoubleMinMaxComparer15.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer15.MinimumValue = System.Double.MinValue
            Me.ThermochemicalEnergyTextBox.MinMaxCompare = DoubleMinMaxComparer15
            Me.ThermochemicalEnergyTextBox.Name = "ThermochemicalEnergyTextBox"
            Me.ThermochemicalEnergyTextBox.NumericTextBoxWidth = 65
            Me.ThermochemicalEnergyTextBox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.ThermochemicalEnergyTextBox, CType(resources.GetObject("ThermochemicalEnergyTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.ThermochemicalEnergyTextBox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.ThermochemicalEnergyTextBox.TextboxEnabled = False
            Me.ThermochemicalEnergyTextBox.Units = Nothing
            Me.ThermochemicalEnergyTextBox.Value = 0.0R
            '
            'ExplosiveDensityTextbox
            '
            resources.ApplyResources(Me.ExplosiveDensityTextbox, "ExplosiveDensityTextbox")
            Me.ExplosiveDensityTextbox.DefaultUnit = ChrW(4)
            Me.ExplosiveDensityTextbox.DisplayBaseUnits = True
            Me.ExplosiveDensityTextbox.IsEditable = True
            DoubleMinMaxComparer16.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer16.MinimumValue = System.Double.MinValue
            Me.ExplosiveDensityTextbox.MinMaxCompare = DoubleMinMaxComparer16
            Me.ExplosiveDensityTextbox.Name = "ExplosiveDensityTextbox"
            Me.ExplosiveDensityTextbox.NumericTextBoxWidth = 65
            Me.ExplosiveDensityTextbox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.ExplosiveDensityTextbox, CType(resources.GetObject("ExplosiveDensityTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.ExplosiveDensityTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.ExplosiveDensityTextbox.TextboxEnabled = False
            Me.ExplosiveDensityTextbox.Units = Nothing
            Me.ExplosiveDensityTextbox.Value = 0.0R
            '
            'Label52
            '
            resources.ApplyResources(Me.Label52, "Label52")
            Me.Label52.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label52.Name = "Label52"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label52, CType(resources.GetObject("Label52.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label53
            '
            resources.ApplyResources(Me.Label53, "Label53")
            Me.Label53.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label53.Name = "Label53"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label53, CType(resources.GetObject("Label53.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'PictureBox7
            '
            resources.ApplyResources(Me.PictureBox7, "PictureBox7")
            Me.PictureBox7.Image = Global.Aegis.My.Resources.Resources.lab_beaker_48x48
            Me.PictureBox7.Name = "PictureBox7"
            Me.SuperTooltip1.SetSuperTooltip(Me.PictureBox7, CType(resources.GetObject("PictureBox7.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.PictureBox7.TabStop = False
            '
            'Label54
            '
            resources.ApplyResources(Me.Label54, "Label54")
            Me.Label54.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label54.Name = "Label54"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label54, CType(resources.GetObject("Label54.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'RelativeWeightStrengthTextBox
            '
            resources.ApplyResources(Me.RelativeWeightStrengthTextBox, "RelativeWeightStrengthTextBox")
            Me.RelativeWeightStrengthTextBox.DefaultUnit = ""
            Me.RelativeWeightStrengthTextBox.DisplayBaseUnits = True
            Me.RelativeWeightStrengthTextBox.IsEditable = True
            DoubleMinMaxComparer17.MaximumValue = System.Double.MaxValue
            DoubleMinMaxComparer17.MinimumValue = System.Double.MinValue
            Me.RelativeWeightStrengthTextBox.MinMaxCompare = DoubleMinMaxComparer17
            Me.RelativeWeightStrengthTextBox.Name = "RelativeWeightStrengthTextBox"
            Me.RelativeWeightStrengthTextBox.NumericTextBoxWidth = 65
            Me.RelativeWeightStrengthTextBox.RoundingProvider = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.RelativeWeightStrengthTextBox, CType(resources.GetObject("RelativeWeightStrengthTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.RelativeWeightStrengthTextBox.TextboxBackColor = System.Drawing.SystemColors.Window
            Me.RelativeWeightStrengthTextBox.TextboxEnabled = False
            Me.RelativeWeightStrengthTextBox.Units = Nothing
            Me.RelativeWeightStrengthTextBox.Value = 0.0R
            '
            'Label55
            '
            resources.ApplyResources(Me.Label55, "Label55")
            Me.Label55.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label55.Name = "Label55"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label55, CType(resources.GetObject("Label55.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label56
            '
            resources.ApplyResources(Me.Label56, "Label56")
            Me.Label56.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label56.Name = "Label56"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label56, CType(resources.GetObject("Label56.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'ButtonItem1
            '
            resources.ApplyResources(Me.ButtonItem1, "ButtonItem1")
            Me.ButtonItem1.Image = Global.Aegis.My.Resources.Resources.calc_loglog_32x32
            Me.ButtonItem1.Name = "ButtonItem1"
            Me.ButtonItem1.SubItemsExpandWidth = 14
            Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem1, CType(resources.GetObject("ButtonItem1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'SuperTooltip1
            '
            resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
            Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
            '
            'btn_modulus_calc
            '
            resources.ApplyResources(Me.btn_modulus_calc, "btn_modulus_calc")
            Me.btn_modulus_calc.BeginGroup = True
            Me.btn_modulus_calc.Image = Global.Aegis.My.Resources.Resources.calculator_16x16
            Me.btn_modulus_calc.Name = "btn_modulus_calc"
            Me.SuperTooltip1.SetSuperTooltip(Me.btn_modulus_calc, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_modulus_calc.SuperTooltip"), resources.GetString("btn_modulus_calc.SuperTooltip1"), resources.GetString("btn_modulus_calc.SuperTooltip2"), Global.Aegis.My.Resources.Resources.calculator_32x32, CType(resources.GetObject("btn_modulus_calc.SuperTooltip3"), System.Drawing.Image), CType(CType(resources.GetObject("btn_modulus_calc.SuperTooltip4"), Integer), DevComponents.DotNetBar.eTooltipColor)))
            Me.btn_modulus_calc.Visible = False
            '
            'btn_increase_digits
            '
            resources.ApplyResources(Me.btn_increase_digits, "btn_increase_digits")
            Me.btn_increase_digits.BeginGroup = True
            Me.btn_increase_digits.IconSize = SmallIncreaseDecimalButtonItem.IconSizes.Size16
            Me.btn_increase_digits.Name = "btn_increase_digits"
            Me.SuperTooltip1.SetSuperTooltip(Me.btn_increase_digits, CType(resources.GetObject("btn_increase_digits.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.btn_increase_digits.UseSuperTooltip = False
            '
            'btn_decrease_digits
            '
            resources.ApplyResources(Me.btn_decrease_digits, "btn_decrease_digits")
            Me.btn_decrease_digits.IconSize = SmallDecreaseDecimalButtonItem.IconSizes.Size16
            Me.btn_decrease_digits.Name = "btn_decrease_digits"
            Me.SuperTooltip1.SetSuperTooltip(Me.btn_decrease_digits, CType(resources.GetObject("btn_decrease_digits.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.btn_decrease_digits.UseSuperTooltip = False
            '
            'btn_help
            '
            resources.ApplyResources(Me.btn_help, "btn_help")
            Me.btn_help.BeginGroup = True
            Me.btn_help.Name = "btn_help"
            Me.SuperTooltip1.SetSuperTooltip(Me.btn_help, CType(resources.GetObject("btn_help.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.btn_help.UseSuperTooltip = False
            '
            'btn_options
            '
            resources.ApplyResources(Me.btn_options, "btn_options")
            Me.btn_options.AutoExpandOnClick = True
            Me.btn_options.Name = "btn_options"
            Me.btn_options.ShowUnitSelectorsChecked = False
            Me.SuperTooltip1.SetSuperTooltip(Me.btn_options, CType(resources.GetObject("btn_options.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.btn_options.UseSuperTooltip = False
            '
            'btn_copy
            '
            resources.ApplyResources(Me.btn_copy, "btn_copy")
            Me.btn_copy.BeginGroup = True
            Me.btn_copy.Name = "btn_copy"
            Me.SuperTooltip1.SetSuperTooltip(Me.btn_copy, CType(resources.GetObject("btn_copy.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.btn_copy.UseSuperTooltip = False
            '
            'Bar1
            '
            resources.ApplyResources(Me.Bar1, "Bar1")
            Me.Bar1.AntiAlias = True
            Me.Bar1.DockedBorderStyle = DevComponents.DotNetBar.eBorderType.SingleLine
            Me.Bar1.IsMaximized = False
            Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_options, Me.btn_copy, Me.btn_increase_digits, Me.btn_decrease_digits, Me.btn_modulus_calc, Me.btn_help})
            Me.Bar1.ItemSpacing = 5
            Me.Bar1.Name = "Bar1"
            Me.Bar1.PaddingBottom = 0
            Me.Bar1.PaddingLeft = 0
            Me.Bar1.PaddingRight = 0
            Me.Bar1.PaddingTop = 0
            Me.Bar1.RoundCorners = False
            Me.Bar1.Stretch = True
            Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
            Me.SuperTooltip1.SetSuperTooltip(Me.Bar1, CType(resources.GetObject("Bar1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.Bar1.TabStop = False
            '
            'PanelEx1
            '
            resources.ApplyResources(Me.PanelEx1, "PanelEx1")
            Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
            Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
            Me.PanelEx1.Controls.Add(Me.txt_comments)
            Me.PanelEx1.Controls.Add(Me.CommentsTextbox)
            Me.PanelEx1.Controls.Add(Me.DialogPanel)
            Me.PanelEx1.Controls.Add(Me.CommentsLabel)
            Me.PanelEx1.Controls.Add(Me.panel_strength)
            Me.PanelEx1.Controls.Add(Me.panel_geology)
            Me.PanelEx1.Controls.Add(Me.BasicGroupPanel)
            Me.PanelEx1.Controls.Add(Me.panel_general)
            Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
            Me.PanelEx1.Name = "PanelEx1"
            Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
            Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
            Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
            Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
            Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
            Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
            Me.PanelEx1.Style.GradientAngle = 90
            Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx1, CType(resources.GetObject("PanelEx1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'txt_comments
            '
            resources.ApplyResources(Me.txt_comments, "txt_comments")
            Me.txt_comments.BackgroundStyle.Class = "RichTextBoxBorder"
            Me.txt_comments.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.txt_comments.Name = "txt_comments"
            Me.txt_comments.RichText = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Microsoft Sans Serif;}}\viewkind4\uc1\pard\f0\fs17\par}"
            Me.txt_comments.Rtf = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Microsoft Sans Serif;}}\viewkind4\uc1\pard\f0\fs17\par}"
            Me.SuperTooltip1.SetSuperTooltip(Me.txt_comments, CType(resources.GetObject("txt_comments.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'CommentsTextbox
            '
            resources.ApplyResources(Me.CommentsTextbox, "CommentsTextbox")
            Me.CommentsTextbox.BackgroundStyle.Class = "RichTextBoxBorder"
            Me.CommentsTextbox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.CommentsTextbox.Name = "CommentsTextbox"
            Me.CommentsTextbox.RichText = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Microsoft Sans Serif;}}\viewkind4\uc1\pard\f0\fs17\par}"
            Me.CommentsTextbox.Rtf = "{\rtf1\ansi\deff0{\fonttbl{\f0\fnil\fcharset0 Microsoft Sans Serif;}}\viewkind4\uc1\pard\f0\fs17\par}"
            Me.SuperTooltip1.SetSuperTooltip(Me.CommentsTextbox, CType(resources.GetObject("CommentsTextbox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'DialogPanel
            '
            resources.ApplyResources(Me.DialogPanel, "DialogPanel")
            Me.DialogPanel.CanvasColor = System.Drawing.SystemColors.Control
            Me.DialogPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
            Me.DialogPanel.Controls.Add(Me.ButtonCancel)
            Me.DialogPanel.Controls.Add(Me.ButtonOK)
            Me.DialogPanel.Controls.Add(Me.btn_close)
            Me.DialogPanel.DisabledBackColor = System.Drawing.Color.Empty
            Me.DialogPanel.Name = "DialogPanel"
            Me.DialogPanel.Style.Alignment = System.Drawing.StringAlignment.Center
            Me.DialogPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
            Me.DialogPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
            Me.DialogPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
            Me.DialogPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
            Me.DialogPanel.Style.GradientAngle = 90
            Me.SuperTooltip1.SetSuperTooltip(Me.DialogPanel, CType(resources.GetObject("DialogPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'ButtonCancel
            '
            resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
            Me.ButtonCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.ButtonCancel.Name = "ButtonCancel"
            Me.SuperTooltip1.SetSuperTooltip(Me.ButtonCancel, CType(resources.GetObject("ButtonCancel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'ButtonOK
            '
            resources.ApplyResources(Me.ButtonOK, "ButtonOK")
            Me.ButtonOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.ButtonOK.Name = "ButtonOK"
            Me.SuperTooltip1.SetSuperTooltip(Me.ButtonOK, CType(resources.GetObject("ButtonOK.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'btn_close
            '
            resources.ApplyResources(Me.btn_close, "btn_close")
            Me.btn_close.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
            Me.btn_close.Name = "btn_close"
            Me.SuperTooltip1.SetSuperTooltip(Me.btn_close, CType(resources.GetObject("btn_close.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'CommentsLabel
            '
            resources.ApplyResources(Me.CommentsLabel, "CommentsLabel")
            Me.CommentsLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.CommentsLabel.Name = "CommentsLabel"
            Me.SuperTooltip1.SetSuperTooltip(Me.CommentsLabel, CType(resources.GetObject("CommentsLabel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'panel_strength
            '
            resources.ApplyResources(Me.panel_strength, "panel_strength")
            Me.panel_strength.BackColor = System.Drawing.Color.Transparent
            Me.panel_strength.CanvasColor = System.Drawing.SystemColors.Control
            Me.panel_strength.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            Me.panel_strength.Controls.Add(Me.Label19)
            Me.panel_strength.Controls.Add(Me.Label17)
            Me.panel_strength.Controls.Add(Me.Label1)
            Me.panel_strength.Controls.Add(Me.Label21)
            Me.panel_strength.Controls.Add(Me.Label10)
            Me.panel_strength.Controls.Add(Me.Label18)
            Me.panel_strength.Controls.Add(Me.dui_its)
            Me.panel_strength.Controls.Add(Me.dui_ics)
            Me.panel_strength.Controls.Add(Me.dui_sts)
            Me.panel_strength.Controls.Add(Me.dui_dts)
            Me.panel_strength.Controls.Add(Me.dui_dcs)
            Me.panel_strength.Controls.Add(Me.dui_scs)
            Me.panel_strength.DisabledBackColor = System.Drawing.Color.Empty
            Me.panel_strength.DrawTitleBox = False
            Me.panel_strength.Name = "panel_strength"
            Me.panel_strength.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.panel_strength.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.panel_strength.Style.BackColorGradientAngle = 90
            Me.panel_strength.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_strength.Style.BorderBottomWidth = 1
            Me.panel_strength.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
            Me.panel_strength.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_strength.Style.BorderLeftWidth = 1
            Me.panel_strength.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_strength.Style.BorderRightWidth = 1
            Me.panel_strength.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_strength.Style.BorderTopWidth = 1
            Me.panel_strength.Style.CornerDiameter = 1
            Me.panel_strength.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
            Me.panel_strength.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
            Me.panel_strength.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
            Me.panel_strength.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.panel_strength.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.SuperTooltip1.SetSuperTooltip(Me.panel_strength, CType(resources.GetObject("panel_strength.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label19
            '
            resources.ApplyResources(Me.Label19, "Label19")
            Me.Label19.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label19.Name = "Label19"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label19, CType(resources.GetObject("Label19.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label17
            '
            resources.ApplyResources(Me.Label17, "Label17")
            Me.Label17.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label17.Name = "Label17"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label17, CType(resources.GetObject("Label17.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label1
            '
            resources.ApplyResources(Me.Label1, "Label1")
            Me.Label1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label1.Name = "Label1"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label1, CType(resources.GetObject("Label1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label21
            '
            resources.ApplyResources(Me.Label21, "Label21")
            Me.Label21.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label21.Name = "Label21"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label21, CType(resources.GetObject("Label21.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label10
            '
            resources.ApplyResources(Me.Label10, "Label10")
            Me.Label10.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label10.Name = "Label10"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label10, CType(resources.GetObject("Label10.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label18
            '
            resources.ApplyResources(Me.Label18, "Label18")
            Me.Label18.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label18.Name = "Label18"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label18, CType(resources.GetObject("Label18.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'dui_its
            '
            resources.ApplyResources(Me.dui_its, "dui_its")
            Me.dui_its.BackColor = System.Drawing.Color.Transparent
            Me.dui_its.isInfinityDisplayed = False
            Me.dui_its.IsInputReadOnly = True
            Me.dui_its.isNaNDisplayed = False
            Me.dui_its.isZeroDisplayed = False
            Me.dui_its.Name = "dui_its"
            Me.dui_its.DisplayedDigits = 0
            Me.dui_its.PushButtonEnabled = True
            Me.dui_its.PushButtonImage = CType(resources.GetObject("dui_its.PushButtonImage"), System.Drawing.Image)
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_its, CType(resources.GetObject("dui_its.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_its.TabStop = False
            Me.dui_its.WidthOfUnitSelector = 54
            '
            'dui_ics
            '
            resources.ApplyResources(Me.dui_ics, "dui_ics")
            Me.dui_ics.BackColor = System.Drawing.Color.Transparent
            Me.dui_ics.isInfinityDisplayed = False
            Me.dui_ics.IsInputReadOnly = True
            Me.dui_ics.isNaNDisplayed = False
            Me.dui_ics.isZeroDisplayed = False
            Me.dui_ics.Name = "dui_ics"
            Me.dui_ics.DisplayedDigits = 0
            Me.dui_ics.PushButtonEnabled = True
            Me.dui_ics.PushButtonImage = CType(resources.GetObject("dui_ics.PushButtonImage"), System.Drawing.Image)
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_ics, CType(resources.GetObject("dui_ics.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_ics.TabStop = False
            Me.dui_ics.WidthOfUnitSelector = 54
            '
            'dui_sts
            '
            resources.ApplyResources(Me.dui_sts, "dui_sts")
            Me.dui_sts.BackColor = System.Drawing.Color.Transparent
            Me.dui_sts.isInfinityDisplayed = False
            Me.dui_sts.IsInputReadOnly = False
            Me.dui_sts.isNaNDisplayed = False
            Me.dui_sts.isZeroDisplayed = False
            Me.dui_sts.Name = "dui_sts"
            Me.dui_sts.DisplayedDigits = 0
            Me.dui_sts.PushButtonEnabled = True
            Me.dui_sts.PushButtonImage = Global.Aegis.My.Resources.Resources.edit_input_box_16x16
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_sts, CType(resources.GetObject("dui_sts.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_sts.WidthOfUnitSelector = 54
            '
            'dui_dts
            '
            resources.ApplyResources(Me.dui_dts, "dui_dts")
            Me.dui_dts.BackColor = System.Drawing.Color.Transparent
            Me.dui_dts.isInfinityDisplayed = False
            Me.dui_dts.IsInputReadOnly = True
            Me.dui_dts.isNaNDisplayed = False
            Me.dui_dts.isZeroDisplayed = False
            Me.dui_dts.Name = "dui_dts"
            Me.dui_dts.DisplayedDigits = 0
            Me.dui_dts.PushButtonEnabled = True
            Me.dui_dts.PushButtonImage = CType(resources.GetObject("dui_dts.PushButtonImage"), System.Drawing.Image)
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_dts, CType(resources.GetObject("dui_dts.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_dts.TabStop = False
            Me.dui_dts.WidthOfUnitSelector = 54
            '
            'dui_dcs
            '
            resources.ApplyResources(Me.dui_dcs, "dui_dcs")
            Me.dui_dcs.BackColor = System.Drawing.Color.Transparent
            Me.dui_dcs.isInfinityDisplayed = False
            Me.dui_dcs.IsInputReadOnly = True
            Me.dui_dcs.isNaNDisplayed = False
            Me.dui_dcs.isZeroDisplayed = False
            Me.dui_dcs.Name = "dui_dcs"
            Me.dui_dcs.DisplayedDigits = 0
            Me.dui_dcs.PushButtonEnabled = True
            Me.dui_dcs.PushButtonImage = CType(resources.GetObject("dui_dcs.PushButtonImage"), System.Drawing.Image)
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_dcs, CType(resources.GetObject("dui_dcs.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_dcs.TabStop = False
            Me.dui_dcs.WidthOfUnitSelector = 54
            '
            'dui_scs
            '
            resources.ApplyResources(Me.dui_scs, "dui_scs")
            Me.dui_scs.BackColor = System.Drawing.Color.Transparent
            Me.dui_scs.isInfinityDisplayed = False
            Me.dui_scs.IsInputReadOnly = True
            Me.dui_scs.isNaNDisplayed = False
            Me.dui_scs.isZeroDisplayed = False
            Me.dui_scs.Name = "dui_scs"
            Me.dui_scs.DisplayedDigits = 0
            Me.dui_scs.PushButtonEnabled = True
            Me.dui_scs.PushButtonImage = Global.Aegis.My.Resources.Resources.edit_input_box_16x16
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_scs, CType(resources.GetObject("dui_scs.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_scs.TabStop = False
            Me.dui_scs.WidthOfUnitSelector = 54
            '
            'panel_geology
            '
            resources.ApplyResources(Me.panel_geology, "panel_geology")
            Me.panel_geology.BackColor = System.Drawing.Color.Transparent
            Me.panel_geology.CanvasColor = System.Drawing.SystemColors.Control
            Me.panel_geology.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            Me.panel_geology.Controls.Add(Me.Label2)
            Me.panel_geology.Controls.Add(Me.Label26)
            Me.panel_geology.Controls.Add(Me.Label24)
            Me.panel_geology.Controls.Add(Me.Label5)
            Me.panel_geology.Controls.Add(Me.Label28)
            Me.panel_geology.Controls.Add(Me.Label22)
            Me.panel_geology.Controls.Add(Me.Label8)
            Me.panel_geology.Controls.Add(Me.dui_density)
            Me.panel_geology.Controls.Add(Me.dui_jrc)
            Me.panel_geology.Controls.Add(Me.dui_rqd)
            Me.panel_geology.Controls.Add(Me.dui_rmr)
            Me.panel_geology.Controls.Add(Me.dui_specific_density)
            Me.panel_geology.Controls.Add(Me.dui_block_size_variance)
            Me.panel_geology.Controls.Add(Me.dui_insitu_block_size)
            Me.panel_geology.DisabledBackColor = System.Drawing.Color.Empty
            Me.panel_geology.DrawTitleBox = False
            Me.panel_geology.Name = "panel_geology"
            Me.panel_geology.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.panel_geology.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.panel_geology.Style.BackColorGradientAngle = 90
            Me.panel_geology.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_geology.Style.BorderBottomWidth = 1
            Me.panel_geology.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
            Me.panel_geology.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_geology.Style.BorderLeftWidth = 1
            Me.panel_geology.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_geology.Style.BorderRightWidth = 1
            Me.panel_geology.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_geology.Style.BorderTopWidth = 1
            Me.panel_geology.Style.CornerDiameter = 1
            Me.panel_geology.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
            Me.panel_geology.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
            Me.panel_geology.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
            Me.panel_geology.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.panel_geology.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.SuperTooltip1.SetSuperTooltip(Me.panel_geology, CType(resources.GetObject("panel_geology.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label2
            '
            resources.ApplyResources(Me.Label2, "Label2")
            Me.Label2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label2.Name = "Label2"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label2, CType(resources.GetObject("Label2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label26
            '
            resources.ApplyResources(Me.Label26, "Label26")
            Me.Label26.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label26.Name = "Label26"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label26, CType(resources.GetObject("Label26.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label24
            '
            resources.ApplyResources(Me.Label24, "Label24")
            Me.Label24.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label24.Name = "Label24"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label24, CType(resources.GetObject("Label24.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label5
            '
            resources.ApplyResources(Me.Label5, "Label5")
            Me.Label5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label5.Name = "Label5"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label5, CType(resources.GetObject("Label5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label28
            '
            resources.ApplyResources(Me.Label28, "Label28")
            Me.Label28.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label28.Name = "Label28"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label28, CType(resources.GetObject("Label28.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label22
            '
            resources.ApplyResources(Me.Label22, "Label22")
            Me.Label22.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label22.Name = "Label22"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label22, CType(resources.GetObject("Label22.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label8
            '
            resources.ApplyResources(Me.Label8, "Label8")
            Me.Label8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label8.Name = "Label8"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label8, CType(resources.GetObject("Label8.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'dui_density
            '
            resources.ApplyResources(Me.dui_density, "dui_density")
            Me.dui_density.BackColor = System.Drawing.Color.Transparent
            Me.dui_density.isInfinityDisplayed = False
            Me.dui_density.isInputReadOnly = False
            Me.dui_density.isNaNDisplayed = False
            Me.dui_density.isZeroDisplayed = False
            Me.dui_density.Name = "dui_density"
            Me.dui_density.DisplayedDigits = 0
            Me.dui_density.PushButtonEnabled = True
            Me.dui_density.PushButtonTooltip = Global.Aegis.My.Resources.ImageResources.rock_masss_density_script3
            Me.dui_density.ShowPushButton = True
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_density, CType(resources.GetObject("dui_density.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_density.WidthOfUnitSelector = 54
            '
            'dui_jrc
            '
            resources.ApplyResources(Me.dui_jrc, "dui_jrc")
            Me.dui_jrc.BackColor = System.Drawing.Color.Transparent
            Me.dui_jrc.isInfinityDisplayed = False
            Me.dui_jrc.IsInputReadOnly = False
            Me.dui_jrc.isNaNDisplayed = False
            Me.dui_jrc.isZeroDisplayed = False
            Me.dui_jrc.MinBaseValue = 0.0R
            Me.dui_jrc.Name = "dui_jrc"
            Me.dui_jrc.DisplayedDigits = 0
            Me.dui_jrc.PushButtonEnabled = True
            Me.dui_jrc.PushButtonImage = CType(resources.GetObject("dui_jrc.PushButtonImage"), System.Drawing.Image)
            Me.dui_jrc.PushButtonTooltip = Global.Aegis.My.Resources.ImageResources.geology_jrc_table_ex1
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_jrc, CType(resources.GetObject("dui_jrc.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_jrc.WidthOfUnitSelector = 54
            '
            'dui_rqd
            '
            resources.ApplyResources(Me.dui_rqd, "dui_rqd")
            Me.dui_rqd.BackColor = System.Drawing.Color.Transparent
            Me.dui_rqd.isInfinityDisplayed = False
            Me.dui_rqd.IsInputReadOnly = False
            Me.dui_rqd.isNaNDisplayed = False
            Me.dui_rqd.isZeroDisplayed = False
            Me.dui_rqd.MinBaseValue = 0.0R
            Me.dui_rqd.Name = "dui_rqd"
            Me.dui_rqd.DisplayedDigits = 0
            Me.dui_rqd.PushButtonEnabled = True
            Me.dui_rqd.PushButtonImage = CType(resources.GetObject("dui_rqd.PushButtonImage"), System.Drawing.Image)
            Me.dui_rqd.PushButtonTooltip = Global.Aegis.My.Resources.ImageResources.rock_mass_rock_quality_designation_script1
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_rqd, CType(resources.GetObject("dui_rqd.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_rqd.WidthOfUnitSelector = 54
            '
            'dui_rmr
            '
            resources.ApplyResources(Me.dui_rmr, "dui_rmr")
            Me.dui_rmr.BackColor = System.Drawing.Color.Transparent
            Me.dui_rmr.isInfinityDisplayed = False
            Me.dui_rmr.IsInputReadOnly = False
            Me.dui_rmr.isNaNDisplayed = False
            Me.dui_rmr.isZeroDisplayed = False
            Me.dui_rmr.MinBaseValue = 0.0R
            Me.dui_rmr.Name = "dui_rmr"
            Me.dui_rmr.DisplayedDigits = 0
            Me.dui_rmr.PushButtonEnabled = True
            Me.dui_rmr.PushButtonImage = CType(resources.GetObject("dui_rmr.PushButtonImage"), System.Drawing.Image)
            Me.dui_rmr.PushButtonTooltip = Global.Aegis.My.Resources.ImageResources.rock_mass_classification_script2
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_rmr, CType(resources.GetObject("dui_rmr.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_rmr.WidthOfUnitSelector = 54
            '
            'dui_specific_density
            '
            resources.ApplyResources(Me.dui_specific_density, "dui_specific_density")
            Me.dui_specific_density.BackColor = System.Drawing.Color.Transparent
            Me.dui_specific_density.isInfinityDisplayed = False
            Me.dui_specific_density.IsInputReadOnly = False
            Me.dui_specific_density.isNaNDisplayed = False
            Me.dui_specific_density.isZeroDisplayed = False
            Me.dui_specific_density.Name = "dui_specific_density"
            Me.dui_specific_density.DisplayedDigits = 0
            Me.dui_specific_density.PushButtonEnabled = True
            Me.dui_specific_density.PushButtonImage = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_specific_density, CType(resources.GetObject("dui_specific_density.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_specific_density.WidthOfUnitSelector = 54
            '
            'dui_block_size_variance
            '
            resources.ApplyResources(Me.dui_block_size_variance, "dui_block_size_variance")
            Me.dui_block_size_variance.BackColor = System.Drawing.Color.Transparent
            Me.dui_block_size_variance.isInfinityDisplayed = False
            Me.dui_block_size_variance.IsInputReadOnly = False
            Me.dui_block_size_variance.isNaNDisplayed = False
            Me.dui_block_size_variance.isZeroDisplayed = False
            Me.dui_block_size_variance.Name = "dui_block_size_variance"
            Me.dui_block_size_variance.DisplayedDigits = 0
            Me.dui_block_size_variance.PushButtonEnabled = True
            Me.dui_block_size_variance.PushButtonImage = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_block_size_variance, CType(resources.GetObject("dui_block_size_variance.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_block_size_variance.WidthOfUnitSelector = 54
            '
            'dui_insitu_block_size
            '
            resources.ApplyResources(Me.dui_insitu_block_size, "dui_insitu_block_size")
            Me.dui_insitu_block_size.BackColor = System.Drawing.Color.Transparent
            Me.dui_insitu_block_size.isInfinityDisplayed = False
            Me.dui_insitu_block_size.IsInputReadOnly = False
            Me.dui_insitu_block_size.isNaNDisplayed = False
            Me.dui_insitu_block_size.isZeroDisplayed = False
            Me.dui_insitu_block_size.Name = "dui_insitu_block_size"
            Me.dui_insitu_block_size.DisplayedDigits = 0
            Me.dui_insitu_block_size.PushButtonEnabled = True
            Me.dui_insitu_block_size.PushButtonImage = Nothing
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_insitu_block_size, CType(resources.GetObject("dui_insitu_block_size.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_insitu_block_size.WidthOfUnitSelector = 54
            '
            'BasicGroupPanel
            '
            resources.ApplyResources(Me.BasicGroupPanel, "BasicGroupPanel")
            Me.BasicGroupPanel.BackColor = System.Drawing.Color.Transparent
            Me.BasicGroupPanel.CanvasColor = System.Drawing.SystemColors.Control
            Me.BasicGroupPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            Me.BasicGroupPanel.Controls.Add(Me.Label30)
            Me.BasicGroupPanel.Controls.Add(Me.Label29)
            Me.BasicGroupPanel.Controls.Add(Me.Label33)
            Me.BasicGroupPanel.Controls.Add(Me.Label27)
            Me.BasicGroupPanel.Controls.Add(Me.grid_name_and_id)
            Me.BasicGroupPanel.Controls.Add(Me.AliasTextBox)
            Me.BasicGroupPanel.Controls.Add(Me.DataSourceTextBox)
            Me.BasicGroupPanel.Controls.Add(Me.TypeTextBox)
            Me.BasicGroupPanel.DisabledBackColor = System.Drawing.Color.Empty
            Me.BasicGroupPanel.DrawTitleBox = False
            Me.BasicGroupPanel.Name = "BasicGroupPanel"
            Me.BasicGroupPanel.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.BasicGroupPanel.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.BasicGroupPanel.Style.BackColorGradientAngle = 90
            Me.BasicGroupPanel.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.BasicGroupPanel.Style.BorderBottomWidth = 1
            Me.BasicGroupPanel.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
            Me.BasicGroupPanel.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.BasicGroupPanel.Style.BorderLeftWidth = 1
            Me.BasicGroupPanel.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.BasicGroupPanel.Style.BorderRightWidth = 1
            Me.BasicGroupPanel.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.BasicGroupPanel.Style.BorderTopWidth = 1
            Me.BasicGroupPanel.Style.CornerDiameter = 1
            Me.BasicGroupPanel.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
            Me.BasicGroupPanel.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
            Me.BasicGroupPanel.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
            Me.BasicGroupPanel.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.BasicGroupPanel.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.SuperTooltip1.SetSuperTooltip(Me.BasicGroupPanel, CType(resources.GetObject("BasicGroupPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label30
            '
            resources.ApplyResources(Me.Label30, "Label30")
            Me.Label30.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label30.Name = "Label30"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label30, CType(resources.GetObject("Label30.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label29
            '
            resources.ApplyResources(Me.Label29, "Label29")
            Me.Label29.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label29.Name = "Label29"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label29, CType(resources.GetObject("Label29.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label33
            '
            resources.ApplyResources(Me.Label33, "Label33")
            Me.Label33.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label33.Name = "Label33"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label33, CType(resources.GetObject("Label33.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label27
            '
            resources.ApplyResources(Me.Label27, "Label27")
            Me.Label27.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label27.Name = "Label27"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label27, CType(resources.GetObject("Label27.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'grid_name_and_id
            '
            resources.ApplyResources(Me.grid_name_and_id, "grid_name_and_id")
            Me.grid_name_and_id.Name = "grid_name_and_id"
            Me.SuperTooltip1.SetSuperTooltip(Me.grid_name_and_id, CType(resources.GetObject("grid_name_and_id.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'AliasTextBox
            '
            resources.ApplyResources(Me.AliasTextBox, "AliasTextBox")
            Me.AliasTextBox.Border.Class = "TextBoxBorder"
            Me.AliasTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.AliasTextBox.ButtonCustom.DisplayPosition = CType(resources.GetObject("AliasTextBox.ButtonCustom.DisplayPosition"), Integer)
            Me.AliasTextBox.ButtonCustom.Image = CType(resources.GetObject("AliasTextBox.ButtonCustom.Image"), System.Drawing.Image)
            Me.AliasTextBox.ButtonCustom.Text = resources.GetString("AliasTextBox.ButtonCustom.Text")
            Me.AliasTextBox.ButtonCustom.Tooltip = resources.GetString("AliasTextBox.ButtonCustom.Tooltip")
            Me.AliasTextBox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("AliasTextBox.ButtonCustom2.DisplayPosition"), Integer)
            Me.AliasTextBox.ButtonCustom2.Image = CType(resources.GetObject("AliasTextBox.ButtonCustom2.Image"), System.Drawing.Image)
            Me.AliasTextBox.ButtonCustom2.Text = resources.GetString("AliasTextBox.ButtonCustom2.Text")
            Me.AliasTextBox.ButtonCustom2.Tooltip = resources.GetString("AliasTextBox.ButtonCustom2.Tooltip")
            Me.AliasTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
            Me.AliasTextBox.Name = "AliasTextBox"
            Me.AliasTextBox.PreventEnterBeep = True
            Me.SuperTooltip1.SetSuperTooltip(Me.AliasTextBox, CType(resources.GetObject("AliasTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'DataSourceTextBox
            '
            resources.ApplyResources(Me.DataSourceTextBox, "DataSourceTextBox")
            Me.DataSourceTextBox.Border.Class = "TextBoxBorder"
            Me.DataSourceTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.DataSourceTextBox.ButtonCustom.DisplayPosition = CType(resources.GetObject("DataSourceTextBox.ButtonCustom.DisplayPosition"), Integer)
            Me.DataSourceTextBox.ButtonCustom.Image = CType(resources.GetObject("DataSourceTextBox.ButtonCustom.Image"), System.Drawing.Image)
            Me.DataSourceTextBox.ButtonCustom.Text = resources.GetString("DataSourceTextBox.ButtonCustom.Text")
            Me.DataSourceTextBox.ButtonCustom.Tooltip = resources.GetString("DataSourceTextBox.ButtonCustom.Tooltip")
            Me.DataSourceTextBox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("DataSourceTextBox.ButtonCustom2.DisplayPosition"), Integer)
            Me.DataSourceTextBox.ButtonCustom2.Image = CType(resources.GetObject("DataSourceTextBox.ButtonCustom2.Image"), System.Drawing.Image)
            Me.DataSourceTextBox.ButtonCustom2.Text = resources.GetString("DataSourceTextBox.ButtonCustom2.Text")
            Me.DataSourceTextBox.ButtonCustom2.Tooltip = resources.GetString("DataSourceTextBox.ButtonCustom2.Tooltip")
            Me.DataSourceTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
            Me.DataSourceTextBox.Name = "DataSourceTextBox"
            Me.DataSourceTextBox.PreventEnterBeep = True
            Me.SuperTooltip1.SetSuperTooltip(Me.DataSourceTextBox, CType(resources.GetObject("DataSourceTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'TypeTextBox
            '
            resources.ApplyResources(Me.TypeTextBox, "TypeTextBox")
            Me.TypeTextBox.Border.Class = "TextBoxBorder"
            Me.TypeTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.TypeTextBox.ButtonCustom.DisplayPosition = CType(resources.GetObject("TypeTextBox.ButtonCustom.DisplayPosition"), Integer)
            Me.TypeTextBox.ButtonCustom.Image = CType(resources.GetObject("TypeTextBox.ButtonCustom.Image"), System.Drawing.Image)
            Me.TypeTextBox.ButtonCustom.Text = resources.GetString("TypeTextBox.ButtonCustom.Text")
            Me.TypeTextBox.ButtonCustom.Tooltip = resources.GetString("TypeTextBox.ButtonCustom.Tooltip")
            Me.TypeTextBox.ButtonCustom2.DisplayPosition = CType(resources.GetObject("TypeTextBox.ButtonCustom2.DisplayPosition"), Integer)
            Me.TypeTextBox.ButtonCustom2.Image = CType(resources.GetObject("TypeTextBox.ButtonCustom2.Image"), System.Drawing.Image)
            Me.TypeTextBox.ButtonCustom2.Text = resources.GetString("TypeTextBox.ButtonCustom2.Text")
            Me.TypeTextBox.ButtonCustom2.Tooltip = resources.GetString("TypeTextBox.ButtonCustom2.Tooltip")
            Me.TypeTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
            Me.TypeTextBox.Name = "TypeTextBox"
            Me.TypeTextBox.PreventEnterBeep = True
            Me.SuperTooltip1.SetSuperTooltip(Me.TypeTextBox, CType(resources.GetObject("TypeTextBox.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'panel_general
            '
            resources.ApplyResources(Me.panel_general, "panel_general")
            Me.panel_general.BackColor = System.Drawing.Color.Transparent
            Me.panel_general.CanvasColor = System.Drawing.SystemColors.Control
            Me.panel_general.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
            Me.panel_general.Controls.Add(Me.LabelX1)
            Me.panel_general.Controls.Add(Me.Label11)
            Me.panel_general.Controls.Add(Me.dui_crack_velocity)
            Me.panel_general.Controls.Add(Me.Label12)
            Me.panel_general.Controls.Add(Me.Label14)
            Me.panel_general.Controls.Add(Me.Label13)
            Me.panel_general.Controls.Add(Me.Label15)
            Me.panel_general.Controls.Add(Me.Label16)
            Me.panel_general.Controls.Add(Me.Label9)
            Me.panel_general.Controls.Add(Me.dui_youngs_modulus)
            Me.panel_general.Controls.Add(Me.dui_poisson_ratio)
            Me.panel_general.Controls.Add(Me.dui_shear_modulus)
            Me.panel_general.Controls.Add(Me.dui_bulk_modulus)
            Me.panel_general.Controls.Add(Me.dui_pwave)
            Me.panel_general.Controls.Add(Me.dui_swave)
            Me.panel_general.Controls.Add(Me.dui_facture_index)
            Me.panel_general.DisabledBackColor = System.Drawing.Color.Empty
            Me.panel_general.DrawTitleBox = False
            Me.panel_general.Name = "panel_general"
            Me.panel_general.Style.BackColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.panel_general.Style.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
            Me.panel_general.Style.BackColorGradientAngle = 90
            Me.panel_general.Style.BorderBottom = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_general.Style.BorderBottomWidth = 1
            Me.panel_general.Style.BorderColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
            Me.panel_general.Style.BorderLeft = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_general.Style.BorderLeftWidth = 1
            Me.panel_general.Style.BorderRight = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_general.Style.BorderRightWidth = 1
            Me.panel_general.Style.BorderTop = DevComponents.DotNetBar.eStyleBorderType.Solid
            Me.panel_general.Style.BorderTopWidth = 1
            Me.panel_general.Style.CornerDiameter = 1
            Me.panel_general.Style.CornerType = DevComponents.DotNetBar.eCornerType.Rounded
            Me.panel_general.Style.TextColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
            Me.panel_general.Style.TextLineAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Near
            Me.panel_general.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.panel_general.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.SuperTooltip1.SetSuperTooltip(Me.panel_general, CType(resources.GetObject("panel_general.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'LabelX1
            '
            resources.ApplyResources(Me.LabelX1, "LabelX1")
            Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.LabelX1.Name = "LabelX1"
            Me.SuperTooltip1.SetSuperTooltip(Me.LabelX1, CType(resources.GetObject("LabelX1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label11
            '
            resources.ApplyResources(Me.Label11, "Label11")
            Me.Label11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label11.Name = "Label11"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label11, CType(resources.GetObject("Label11.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'dui_crack_velocity
            '
            resources.ApplyResources(Me.dui_crack_velocity, "dui_crack_velocity")
            Me.dui_crack_velocity.BackColor = System.Drawing.Color.Transparent
            Me.dui_crack_velocity.isInfinityDisplayed = False
            Me.dui_crack_velocity.IsInputReadOnly = True
            Me.dui_crack_velocity.isNaNDisplayed = False
            Me.dui_crack_velocity.isZeroDisplayed = False
            Me.dui_crack_velocity.Name = "dui_crack_velocity"
            Me.dui_crack_velocity.DisplayedDigits = 0
            Me.dui_crack_velocity.PushButtonEnabled = True
            Me.dui_crack_velocity.PushButtonImage = CType(resources.GetObject("dui_crack_velocity.PushButtonImage"), System.Drawing.Image)
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_crack_velocity, CType(resources.GetObject("dui_crack_velocity.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_crack_velocity.TabStop = False
            Me.dui_crack_velocity.WidthOfUnitSelector = 54
            '
            'Label12
            '
            resources.ApplyResources(Me.Label12, "Label12")
            Me.Label12.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label12.Name = "Label12"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label12, CType(resources.GetObject("Label12.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label14
            '
            resources.ApplyResources(Me.Label14, "Label14")
            Me.Label14.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label14.Name = "Label14"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label14, CType(resources.GetObject("Label14.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label13
            '
            resources.ApplyResources(Me.Label13, "Label13")
            Me.Label13.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label13.Name = "Label13"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label13, CType(resources.GetObject("Label13.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label15
            '
            resources.ApplyResources(Me.Label15, "Label15")
            Me.Label15.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label15.Name = "Label15"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label15, CType(resources.GetObject("Label15.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label16
            '
            resources.ApplyResources(Me.Label16, "Label16")
            Me.Label16.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label16.Name = "Label16"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label16, CType(resources.GetObject("Label16.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'Label9
            '
            resources.ApplyResources(Me.Label9, "Label9")
            Me.Label9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
            Me.Label9.Name = "Label9"
            Me.SuperTooltip1.SetSuperTooltip(Me.Label9, CType(resources.GetObject("Label9.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            '
            'dui_youngs_modulus
            '
            resources.ApplyResources(Me.dui_youngs_modulus, "dui_youngs_modulus")
            Me.dui_youngs_modulus.BackColor = System.Drawing.Color.Transparent
            Me.dui_youngs_modulus.isInfinityDisplayed = False
            Me.dui_youngs_modulus.IsInputReadOnly = True
            Me.dui_youngs_modulus.isNaNDisplayed = False
            Me.dui_youngs_modulus.isZeroDisplayed = False
            Me.dui_youngs_modulus.Name = "dui_youngs_modulus"
            Me.dui_youngs_modulus.DisplayedDigits = 0
            Me.dui_youngs_modulus.PushButtonEnabled = True
            Me.dui_youngs_modulus.PushButtonImage = CType(resources.GetObject("dui_youngs_modulus.PushButtonImage"), System.Drawing.Image)
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_youngs_modulus, CType(resources.GetObject("dui_youngs_modulus.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_youngs_modulus.TabStop = False
            Me.dui_youngs_modulus.WidthOfUnitSelector = 54
            '
            'dui_poisson_ratio
            '
            resources.ApplyResources(Me.dui_poisson_ratio, "dui_poisson_ratio")
            Me.dui_poisson_ratio.BackColor = System.Drawing.Color.Transparent
            Me.dui_poisson_ratio.isInfinityDisplayed = False
            Me.dui_poisson_ratio.IsInputReadOnly = True
            Me.dui_poisson_ratio.isNaNDisplayed = False
            Me.dui_poisson_ratio.isZeroDisplayed = False
            Me.dui_poisson_ratio.Name = "dui_poisson_ratio"
            Me.dui_poisson_ratio.DisplayedDigits = 0
            Me.dui_poisson_ratio.PushButtonImage = CType(resources.GetObject("dui_poisson_ratio.PushButtonImage"), System.Drawing.Image)
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_poisson_ratio, CType(resources.GetObject("dui_poisson_ratio.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_poisson_ratio.TabStop = False
            Me.dui_poisson_ratio.WidthOfUnitSelector = 54
            '
            'dui_shear_modulus
            '
            resources.ApplyResources(Me.dui_shear_modulus, "dui_shear_modulus")
            Me.dui_shear_modulus.BackColor = System.Drawing.Color.Transparent
            Me.dui_shear_modulus.isInfinityDisplayed = False
            Me.dui_shear_modulus.IsInputReadOnly = True
            Me.dui_shear_modulus.isNaNDisplayed = False
            Me.dui_shear_modulus.isZeroDisplayed = False
            Me.dui_shear_modulus.Name = "dui_shear_modulus"
            Me.dui_shear_modulus.DisplayedDigits = 0
            Me.dui_shear_modulus.PushButtonEnabled = True
            Me.dui_shear_modulus.PushButtonImage = CType(resources.GetObject("dui_shear_modulus.PushButtonImage"), System.Drawing.Image)
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_shear_modulus, CType(resources.GetObject("dui_shear_modulus.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_shear_modulus.TabStop = False
            Me.dui_shear_modulus.WidthOfUnitSelector = 54
            '
            'dui_bulk_modulus
            '
            resources.ApplyResources(Me.dui_bulk_modulus, "dui_bulk_modulus")
            Me.dui_bulk_modulus.BackColor = System.Drawing.Color.Transparent
            Me.dui_bulk_modulus.isInfinityDisplayed = False
            Me.dui_bulk_modulus.IsInputReadOnly = True
            Me.dui_bulk_modulus.isNaNDisplayed = False
            Me.dui_bulk_modulus.isZeroDisplayed = False
            Me.dui_bulk_modulus.Name = "dui_bulk_modulus"
            Me.dui_bulk_modulus.DisplayedDigits = 0
            Me.dui_bulk_modulus.PushButtonEnabled = True
            Me.dui_bulk_modulus.PushButtonImage = CType(resources.GetObject("dui_bulk_modulus.PushButtonImage"), System.Drawing.Image)
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_bulk_modulus, CType(resources.GetObject("dui_bulk_modulus.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_bulk_modulus.TabStop = False
            Me.dui_bulk_modulus.WidthOfUnitSelector = 54
            '
            'dui_pwave
            '
            resources.ApplyResources(Me.dui_pwave, "dui_pwave")
            Me.dui_pwave.BackColor = System.Drawing.Color.Transparent
            Me.dui_pwave.isInfinityDisplayed = False
            Me.dui_pwave.isInputReadOnly = False
            Me.dui_pwave.isNaNDisplayed = False
            Me.dui_pwave.isZeroDisplayed = False
            Me.dui_pwave.Name = "dui_pwave"
            Me.dui_pwave.DisplayedDigits = 0
            Me.dui_pwave.PushButtonEnabled = True
            Me.dui_pwave.PushButtonTooltip = Global.Aegis.My.Resources.ImageResources.rock_masss_density_script3
            Me.dui_pwave.ShowPushButton = True
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_pwave, CType(resources.GetObject("dui_pwave.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_pwave.WidthOfUnitSelector = 54
            '
            'dui_swave
            '
            resources.ApplyResources(Me.dui_swave, "dui_swave")
            Me.dui_swave.BackColor = System.Drawing.Color.Transparent
            Me.dui_swave.isInfinityDisplayed = False
            Me.dui_swave.isInputReadOnly = False
            Me.dui_swave.isNaNDisplayed = False
            Me.dui_swave.isZeroDisplayed = False
            Me.dui_swave.Name = "dui_swave"
            Me.dui_swave.DisplayedDigits = 0
            Me.dui_swave.PushButtonEnabled = True
            Me.dui_swave.PushButtonTooltip = Global.Aegis.My.Resources.ImageResources.rock_masss_density_script3
            Me.dui_swave.ShowPushButton = True
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_swave, CType(resources.GetObject("dui_swave.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_swave.WidthOfUnitSelector = 54
            '
            'dui_facture_index
            '
            resources.ApplyResources(Me.dui_facture_index, "dui_facture_index")
            Me.dui_facture_index.BackColor = System.Drawing.Color.Transparent
            Me.dui_facture_index.isInfinityDisplayed = False
            Me.dui_facture_index.IsInputReadOnly = True
            Me.dui_facture_index.isNaNDisplayed = False
            Me.dui_facture_index.isZeroDisplayed = False
            Me.dui_facture_index.Name = "dui_facture_index"
            Me.dui_facture_index.DisplayedDigits = 0
            Me.dui_facture_index.PushButtonEnabled = True
            Me.dui_facture_index.PushButtonImage = CType(resources.GetObject("dui_facture_index.PushButtonImage"), System.Drawing.Image)
            Me.SuperTooltip1.SetSuperTooltip(Me.dui_facture_index, CType(resources.GetObject("dui_facture_index.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.dui_facture_index.TabStop = False
            Me.dui_facture_index.WidthOfUnitSelector = 54
            '
            'OreForm4
            '
            resources.ApplyResources(Me, "$this")
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.Controls.Add(Me.Bar1)
            Me.Controls.Add(Me.PanelEx1)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "OreForm4"
            Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
            Me.FlickerFreeGroupbox6.ResumeLayout(False)
            Me.FlickerFreeGroupbox6.PerformLayout()
            Me.GroupBox1.ResumeLayout(False)
            Me.GroupBox1.PerformLayout()
            Me.GroupBox4.ResumeLayout(False)
            Me.GroupBox4.PerformLayout()
            Me.GroupBox2.ResumeLayout(False)
            Me.GroupBox2.PerformLayout()
            Me.GroupBoxCriticalCharacteristics.ResumeLayout(False)
            Me.GroupBoxCriticalCharacteristics.PerformLayout()
            CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.PanelEx1.ResumeLayout(False)
            Me.PanelEx1.PerformLayout()
            Me.DialogPanel.ResumeLayout(False)
            Me.panel_strength.ResumeLayout(False)
            Me.panel_geology.ResumeLayout(False)
            Me.BasicGroupPanel.ResumeLayout(False)
            Me.panel_general.ResumeLayout(False)
            Me.ResumeLayout(False)

        End Sub

    End Class

End Namespace
