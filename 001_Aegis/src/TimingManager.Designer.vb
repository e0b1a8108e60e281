Imports DevComponents.DotNetBar
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TimingManager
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TimingManager))
        Dim TimingViewSettings1 As TimingViewSettings = New TimingViewSettings()
        Dim CompassSettings1 As CompassOverlaySettings = New CompassOverlaySettings()
        Dim GridDisplaySettings1 As GridDisplaySettings = New GridDisplaySettings()
        Dim AxisDisplaySettings1 As AxisDisplaySettings = New AxisDisplaySettings()
        Dim AxisLineStyle1 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LabelStyle1 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Dim MajorLineStyle1 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim MinorLineStyle1 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim AxisDisplaySettings2 As AxisDisplaySettings = New AxisDisplaySettings()
        Dim AxisLineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LabelStyle2 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Dim MajorLineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim MinorLineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim AxisDisplaySettings3 As AxisDisplaySettings = New AxisDisplaySettings()
        Dim AxisLineStyle3 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LabelStyle3 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Dim MajorLineStyle3 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim MinorLineStyle3 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim RingsetHolesDisplaySettings1 As RingsetHolesDisplaySettings = New RingsetHolesDisplaySettings()
        Dim RingsetHolesColoredByExplosiveDrawingSettings1 As RingsetHolesColoredByExplosiveDrawingSettings = New RingsetHolesColoredByExplosiveDrawingSettings()
        Dim ExplosiveHoleOutline1 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim UnavailableHoleStyle1_PolygonStyle As UUBase.Common.ObjectStyles.PolygonStyle = New UUBase.Common.ObjectStyles.PolygonStyle()
        Dim Fill1_FillStyle As UUBase.Common.ObjectStyles.FillStyle = New UUBase.Common.ObjectStyles.FillStyle()
        Dim Label1_TextLabel As UUBase.Common.String.TextLabel = New UUBase.Common.String.TextLabel()
        Dim TextStyle1_TextStyle As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Dim Outline1_LineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim RingsetHolesColoredByMultiBlastDrawingSettings1 As RingsetHolesColoredByMultiBlastDrawingSettings = New RingsetHolesColoredByMultiBlastDrawingSettings()
        Dim AvailableHoleStyle1_PolygonStyle As UUBase.Common.ObjectStyles.PolygonStyle = New UUBase.Common.ObjectStyles.PolygonStyle()
        Dim Fill2_FillStyle As UUBase.Common.ObjectStyles.FillStyle = New UUBase.Common.ObjectStyles.FillStyle()
        Dim Label2_TextLabel As UUBase.Common.String.TextLabel = New UUBase.Common.String.TextLabel()
        Dim TextStyle2_TextStyle As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Dim Outline2_LineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim BlastHoleStyle1_LineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim UnavailableHoleStyle2_PolygonStyle As UUBase.Common.ObjectStyles.PolygonStyle = New UUBase.Common.ObjectStyles.PolygonStyle()
        Dim Fill3_FillStyle As UUBase.Common.ObjectStyles.FillStyle = New UUBase.Common.ObjectStyles.FillStyle()
        Dim Label3_TextLabel As UUBase.Common.String.TextLabel = New UUBase.Common.String.TextLabel()
        Dim TextStyle3_TextStyle As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Dim Outline3_LineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim HolesPositioningSettings1 As HolesPositioningSettings = New HolesPositioningSettings()
        Dim RingsetHoleLabelDisplayStyle1_RingsetHoleTimingLabelDisplayStyle As RingsetHoleTimingLabelDisplayStyle = New RingsetHoleTimingLabelDisplayStyle()
        Dim HoleDelaysTextStyle1_TextStyle As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Dim HoleIDTextStyle1_TextStyle As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle()
        Dim RingNameSettings1 As RingNameDisplaySettings = New RingNameDisplaySettings()
        Dim RingMarkerDisplaySettings1 As RingMarkersDisplaySettings = New RingMarkersDisplaySettings()
        Dim EditedRingStyle1_LineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim SelectedRingStyle1 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim SurveyedRingStyle1_LineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim UneditedRingStyle1_LineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim RingMarkerLengthSettings1 As RingMarkerScreenElementSettings = New RingMarkerScreenElementSettings()
        Dim OverlayShape1_ScaleOverlaySettings As ScaleOverlaySettings = New ScaleOverlaySettings()
        Dim ViewportDisplayStyle1_ViewportStyle As UUBase.Common.ObjectStyles.ViewportStyle = New UUBase.Common.ObjectStyles.ViewportStyle()
        Dim ControlInteractionObject1_TimingGridController As TimingGridController = New TimingGridController()
        Dim TimingGridSettings1_TimingGridSettings As TimingGridSettings = New TimingGridSettings()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.ButtonItem3 = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_time_by_hole = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_time_by_charge = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_time_by_priming_point = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_undo = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_redo = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.PlanViewControl = New Aegis.TimingViewControl()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.TimingGrid = New Aegis.Timing.Grid.TimingGrid()
        Me.rcp_top_ribbon_bar = New DevComponents.DotNetBar.Ribbon.RibbonClientPanel()
        Me.RibbonPanel1 = New DevComponents.DotNetBar.RibbonPanel()
        Me.rc_calculators = New DevComponents.DotNetBar.RibbonBar()
        Me.chk_show_compass_in_view = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_scale_in_view = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_realistic_view = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_relative_view = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_relative_hole_view = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_show_view_grid = New DevComponents.DotNetBar.ButtonItem()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.ControlContainerItem4 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ControlContainerItem5 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.btn_show_wireframes = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_view_settings = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar9 = New DevComponents.DotNetBar.RibbonBar()
        Me.chk_show_hole_length_column_in_grid = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_charge_length_column_in_grid = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_slot_column_in_grid = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.ItemContainer2 = New DevComponents.DotNetBar.ItemContainer()
        Me.ControlContainerItem1 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ControlContainerItem2 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.ControlContainerItem3 = New DevComponents.DotNetBar.ControlContainerItem()
        Me.btn_timing_table_settings = New DevComponents.DotNetBar.ButtonItem()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer3 = New DevComponents.DotNetBar.ItemContainer()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx4.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.rcp_top_ribbon_bar.SuspendLayout()
        Me.RibbonPanel1.SuspendLayout()
        Me.rc_calculators.SuspendLayout()
        Me.RibbonBar9.SuspendLayout()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.DelayTooltipHideDuration = 1000
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'ButtonItem3
        '
        resources.ApplyResources(Me.ButtonItem3, "ButtonItem3")
        Me.ButtonItem3.AutoExpandOnClick = True
        Me.ButtonItem3.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.ButtonItem3.Image = My.Resources.time_32x32
        Me.ButtonItem3.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem3.Name = "ButtonItem3"
        Me.ButtonItem3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_time_by_hole, Me.btn_time_by_charge, Me.btn_time_by_priming_point})
        Me.ButtonItem3.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem3, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ButtonItem3.SuperTooltip"), resources.GetString("ButtonItem3.SuperTooltip1"), resources.GetString("ButtonItem3.SuperTooltip2"), CType(resources.GetObject("ButtonItem3.SuperTooltip3"), System.Drawing.Image), My.Resources.info_16x16, CType(resources.GetObject("ButtonItem3.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'btn_time_by_hole
        '
        resources.ApplyResources(Me.btn_time_by_hole, "btn_time_by_hole")
        Me.btn_time_by_hole.Checked = True
        Me.btn_time_by_hole.Name = "btn_time_by_hole"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_time_by_hole, CType(resources.GetObject("btn_time_by_hole.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_time_by_charge
        '
        resources.ApplyResources(Me.btn_time_by_charge, "btn_time_by_charge")
        Me.btn_time_by_charge.Name = "btn_time_by_charge"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_time_by_charge, CType(resources.GetObject("btn_time_by_charge.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_time_by_priming_point
        '
        resources.ApplyResources(Me.btn_time_by_priming_point, "btn_time_by_priming_point")
        Me.btn_time_by_priming_point.Name = "btn_time_by_priming_point"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_time_by_priming_point, CType(resources.GetObject("btn_time_by_priming_point.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_undo
        '
        resources.ApplyResources(Me.btn_undo, "btn_undo")
        Me.btn_undo.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_undo.Image = My.Resources.undo_32x32
        Me.btn_undo.Name = "btn_undo"
        Me.btn_undo.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_undo, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_undo.SuperTooltip"), resources.GetString("btn_undo.SuperTooltip1"), resources.GetString("btn_undo.SuperTooltip2"), CType(resources.GetObject("btn_undo.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_undo.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_undo.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'btn_redo
        '
        resources.ApplyResources(Me.btn_redo, "btn_redo")
        Me.btn_redo.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_redo.Image = My.Resources.redo_32x32
        Me.btn_redo.Name = "btn_redo"
        Me.btn_redo.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_redo, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_redo.SuperTooltip"), resources.GetString("btn_redo.SuperTooltip1"), resources.GetString("btn_redo.SuperTooltip2"), CType(resources.GetObject("btn_redo.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_redo.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_redo.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'PanelEx4
        '
        resources.ApplyResources(Me.PanelEx4, "PanelEx4")
        Me.PanelEx4.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx4.Controls.Add(Me.PanelEx1)
        Me.PanelEx4.Controls.Add(Me.rcp_top_ribbon_bar)
        Me.PanelEx4.Controls.Add(Me.btn_cancel)
        Me.PanelEx4.Controls.Add(Me.btn_ok)
        Me.PanelEx4.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx4.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx4.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx4, CType(resources.GetObject("PanelEx4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.PlanViewControl)
        Me.PanelEx1.Controls.Add(Me.ExpandableSplitter1)
        Me.PanelEx1.Controls.Add(Me.PanelEx2)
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
        'PlanViewControl
        '
        resources.ApplyResources(Me.PlanViewControl, "PlanViewControl")
        Me.PlanViewControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PlanViewControl.ControlParentForm = Nothing
        Me.PlanViewControl.DisplayBaseUnits = False
        CompassSettings1.Color = System.Drawing.Color.Black
        CompassSettings1.Location = CompassOverlaySettings.CompassLocation.BottomLeft
        CompassSettings1.Scale = 1.0!
        CompassSettings1.Show = False
        TimingViewSettings1.CompassSettings = CompassSettings1
        GridDisplaySettings1.ShowGridLines = False
        AxisDisplaySettings1.ApplyRounding = True
        AxisDisplaySettings1.AutomaticStepSize = True
        AxisLineStyle1.Color = System.Drawing.Color.Black
        AxisLineStyle1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        AxisLineStyle1.Thickness = 0.5!
        AxisDisplaySettings1.AxisLineStyle = AxisLineStyle1
        AxisDisplaySettings1.LabelPrefix = Nothing
        AxisDisplaySettings1.LabelRounding = 0.1R
        AxisDisplaySettings1.LabelSuffix = Nothing
        LabelStyle1.FontSize = 12.0!
        LabelStyle1.FontStyle = System.Drawing.FontStyle.Regular
        LabelStyle1.TextColor = System.Drawing.Color.Black
        LabelStyle1.TextFont = New System.Drawing.Font("Tahoma", 12.0!)
        AxisDisplaySettings1.LabelTextStyle = LabelStyle1
        MajorLineStyle1.Color = System.Drawing.Color.FromArgb(CType(CType(72, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        MajorLineStyle1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        MajorLineStyle1.Thickness = 2.0!
        AxisDisplaySettings1.MajorLineStyle = MajorLineStyle1
        AxisDisplaySettings1.MajorStep = 2.0R
        MinorLineStyle1.Color = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        MinorLineStyle1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        MinorLineStyle1.Thickness = 1.0!
        AxisDisplaySettings1.MinorLineStyle = MinorLineStyle1
        AxisDisplaySettings1.NoRounding = False
        AxisDisplaySettings1.ShowAxis = True
        AxisDisplaySettings1.ShowGridLabels = True
        AxisDisplaySettings1.ShowMajorGridLines = True
        AxisDisplaySettings1.ShowMinorGridLines = True
        AxisDisplaySettings1.StepSize = 0.5R
        AxisDisplaySettings1.TextAlignment = GDIHelper.TextAlignmentOptions.Aligned
        AxisDisplaySettings1.TextOffsetAlongLine = 0
        AxisDisplaySettings1.TextOffsetFromLine = 0
        GridDisplaySettings1.XAxisDisplaySettings = AxisDisplaySettings1
        AxisDisplaySettings2.ApplyRounding = True
        AxisDisplaySettings2.AutomaticStepSize = True
        AxisLineStyle2.Color = System.Drawing.Color.Black
        AxisLineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        AxisLineStyle2.Thickness = 0.5!
        AxisDisplaySettings2.AxisLineStyle = AxisLineStyle2
        AxisDisplaySettings2.LabelPrefix = Nothing
        AxisDisplaySettings2.LabelRounding = 0.1R
        AxisDisplaySettings2.LabelSuffix = Nothing
        LabelStyle2.FontSize = 12.0!
        LabelStyle2.FontStyle = System.Drawing.FontStyle.Regular
        LabelStyle2.TextColor = System.Drawing.Color.Black
        LabelStyle2.TextFont = New System.Drawing.Font("Tahoma", 12.0!)
        AxisDisplaySettings2.LabelTextStyle = LabelStyle2
        MajorLineStyle2.Color = System.Drawing.Color.FromArgb(CType(CType(72, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        MajorLineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        MajorLineStyle2.Thickness = 2.0!
        AxisDisplaySettings2.MajorLineStyle = MajorLineStyle2
        AxisDisplaySettings2.MajorStep = 2.0R
        MinorLineStyle2.Color = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        MinorLineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        MinorLineStyle2.Thickness = 1.0!
        AxisDisplaySettings2.MinorLineStyle = MinorLineStyle2
        AxisDisplaySettings2.NoRounding = False
        AxisDisplaySettings2.ShowAxis = True
        AxisDisplaySettings2.ShowGridLabels = True
        AxisDisplaySettings2.ShowMajorGridLines = True
        AxisDisplaySettings2.ShowMinorGridLines = True
        AxisDisplaySettings2.StepSize = 0.5R
        AxisDisplaySettings2.TextAlignment = GDIHelper.TextAlignmentOptions.Aligned
        AxisDisplaySettings2.TextOffsetAlongLine = 0
        AxisDisplaySettings2.TextOffsetFromLine = 0
        GridDisplaySettings1.YAxisDisplaySettings = AxisDisplaySettings2
        AxisDisplaySettings3.ApplyRounding = True
        AxisDisplaySettings3.AutomaticStepSize = False
        AxisLineStyle3.Color = System.Drawing.Color.Black
        AxisLineStyle3.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        AxisLineStyle3.Thickness = 0.5!
        AxisDisplaySettings3.AxisLineStyle = AxisLineStyle3
        AxisDisplaySettings3.LabelPrefix = Nothing
        AxisDisplaySettings3.LabelRounding = 0.1R
        AxisDisplaySettings3.LabelSuffix = Nothing
        LabelStyle3.FontSize = 12.0!
        LabelStyle3.FontStyle = System.Drawing.FontStyle.Regular
        LabelStyle3.TextColor = System.Drawing.Color.Black
        LabelStyle3.TextFont = New System.Drawing.Font("Tahoma", 12.0!)
        AxisDisplaySettings3.LabelTextStyle = LabelStyle3
        MajorLineStyle3.Color = System.Drawing.Color.FromArgb(CType(CType(72, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        MajorLineStyle3.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        MajorLineStyle3.Thickness = 2.0!
        AxisDisplaySettings3.MajorLineStyle = MajorLineStyle3
        AxisDisplaySettings3.MajorStep = 2.0R
        MinorLineStyle3.Color = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        MinorLineStyle3.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        MinorLineStyle3.Thickness = 1.0!
        AxisDisplaySettings3.MinorLineStyle = MinorLineStyle3
        AxisDisplaySettings3.NoRounding = False
        AxisDisplaySettings3.ShowAxis = False
        AxisDisplaySettings3.ShowGridLabels = True
        AxisDisplaySettings3.ShowMajorGridLines = True
        AxisDisplaySettings3.ShowMinorGridLines = True
        AxisDisplaySettings3.StepSize = 0.5R
        AxisDisplaySettings3.TextAlignment = GDIHelper.TextAlignmentOptions.Aligned
        AxisDisplaySettings3.TextOffsetAlongLine = 0
        AxisDisplaySettings3.TextOffsetFromLine = 0
        GridDisplaySettings1.ZAxisDisplaySettings = AxisDisplaySettings3
        TimingViewSettings1.GridDisplaySettings = GridDisplaySettings1
        RingsetHolesColoredByExplosiveDrawingSettings1.ExplosiveHoleBackgroundOpacity = 0.2R
        RingsetHolesColoredByExplosiveDrawingSettings1.ExplosiveHoleDrawingMode = RingsetHolesColoredByExplosiveDrawingSettings.HoleDrawStyle.Proportional
        ExplosiveHoleOutline1.Color = System.Drawing.Color.Empty
        ExplosiveHoleOutline1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        ExplosiveHoleOutline1.Thickness = 0.0!
        RingsetHolesColoredByExplosiveDrawingSettings1.ExplosiveHoleOutline = ExplosiveHoleOutline1
        RingsetHolesColoredByExplosiveDrawingSettings1.ShowDisabledHoles = True
        UnavailableHoleStyle1_PolygonStyle.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Fill1_FillStyle.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Fill1_FillStyle.HatchColor = System.Drawing.Color.Black
        Fill1_FillStyle.HatchPattern = Nothing
        UnavailableHoleStyle1_PolygonStyle.Fill = Fill1_FillStyle
        UnavailableHoleStyle1_PolygonStyle.Hatch = Nothing
        UnavailableHoleStyle1_PolygonStyle.HatchColor = System.Drawing.Color.Black
        Label1_TextLabel.Text = ""
        TextStyle1_TextStyle.FontSize = 12.0!
        TextStyle1_TextStyle.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle1_TextStyle.TextColor = System.Drawing.Color.Black
        TextStyle1_TextStyle.TextFont = New System.Drawing.Font("Tahoma", 12.0!)
        Label1_TextLabel.TextStyle = TextStyle1_TextStyle
        UnavailableHoleStyle1_PolygonStyle.Label = Label1_TextLabel
        Outline1_LineStyle2.Color = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Outline1_LineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Outline1_LineStyle2.Thickness = 1.0!
        UnavailableHoleStyle1_PolygonStyle.Outline = Outline1_LineStyle2
        UnavailableHoleStyle1_PolygonStyle.OutlineColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        UnavailableHoleStyle1_PolygonStyle.OutlineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        UnavailableHoleStyle1_PolygonStyle.OutlineThickness = 1.0!
        RingsetHolesColoredByExplosiveDrawingSettings1.UnavailableHoleStyle = UnavailableHoleStyle1_PolygonStyle
        RingsetHolesDisplaySettings1.ColorHolesByExplosiveSettings = RingsetHolesColoredByExplosiveDrawingSettings1
        AvailableHoleStyle1_PolygonStyle.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Fill2_FillStyle.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Fill2_FillStyle.HatchColor = System.Drawing.Color.Black
        Fill2_FillStyle.HatchPattern = Nothing
        AvailableHoleStyle1_PolygonStyle.Fill = Fill2_FillStyle
        AvailableHoleStyle1_PolygonStyle.Hatch = Nothing
        AvailableHoleStyle1_PolygonStyle.HatchColor = System.Drawing.Color.Black
        Label2_TextLabel.Text = ""
        TextStyle2_TextStyle.FontSize = 12.0!
        TextStyle2_TextStyle.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle2_TextStyle.TextColor = System.Drawing.Color.Black
        TextStyle2_TextStyle.TextFont = New System.Drawing.Font("Tahoma", 12.0!)
        Label2_TextLabel.TextStyle = TextStyle2_TextStyle
        AvailableHoleStyle1_PolygonStyle.Label = Label2_TextLabel
        Outline2_LineStyle2.Color = System.Drawing.Color.Black
        Outline2_LineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Outline2_LineStyle2.Thickness = 1.0!
        AvailableHoleStyle1_PolygonStyle.Outline = Outline2_LineStyle2
        AvailableHoleStyle1_PolygonStyle.OutlineColor = System.Drawing.Color.Black
        AvailableHoleStyle1_PolygonStyle.OutlineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        AvailableHoleStyle1_PolygonStyle.OutlineThickness = 1.0!
        RingsetHolesColoredByMultiBlastDrawingSettings1.AvailableHoleStyle = AvailableHoleStyle1_PolygonStyle
        BlastHoleStyle1_LineStyle2.Color = System.Drawing.Color.Black
        BlastHoleStyle1_LineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        BlastHoleStyle1_LineStyle2.Thickness = 1.0!
        RingsetHolesColoredByMultiBlastDrawingSettings1.BlastHoleStyle = BlastHoleStyle1_LineStyle2
        RingsetHolesColoredByMultiBlastDrawingSettings1.ShowDisabledHoles = True
        UnavailableHoleStyle2_PolygonStyle.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Fill3_FillStyle.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Fill3_FillStyle.HatchColor = System.Drawing.Color.Black
        Fill3_FillStyle.HatchPattern = Nothing
        UnavailableHoleStyle2_PolygonStyle.Fill = Fill3_FillStyle
        UnavailableHoleStyle2_PolygonStyle.Hatch = Nothing
        UnavailableHoleStyle2_PolygonStyle.HatchColor = System.Drawing.Color.Black
        Label3_TextLabel.Text = ""
        TextStyle3_TextStyle.FontSize = 12.0!
        TextStyle3_TextStyle.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle3_TextStyle.TextColor = System.Drawing.Color.Black
        TextStyle3_TextStyle.TextFont = New System.Drawing.Font("Tahoma", 12.0!)
        Label3_TextLabel.TextStyle = TextStyle3_TextStyle
        UnavailableHoleStyle2_PolygonStyle.Label = Label3_TextLabel
        Outline3_LineStyle2.Color = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Outline3_LineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Outline3_LineStyle2.Thickness = 1.0!
        UnavailableHoleStyle2_PolygonStyle.Outline = Outline3_LineStyle2
        UnavailableHoleStyle2_PolygonStyle.OutlineColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        UnavailableHoleStyle2_PolygonStyle.OutlineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        UnavailableHoleStyle2_PolygonStyle.OutlineThickness = 1.0!
        RingsetHolesColoredByMultiBlastDrawingSettings1.UnavailableHoleStyle = UnavailableHoleStyle2_PolygonStyle
        RingsetHolesDisplaySettings1.MultiBlastHoleDrawingSettings = RingsetHolesColoredByMultiBlastDrawingSettings1
        RingsetHolesDisplaySettings1.SelectedHoleDrawingMode = RingsetHolesDisplaySettings.HoleDrawingMode.Blast
        RingsetHolesDisplaySettings1.ShowDisabledHoles = True
        TimingViewSettings1.HoleDrawingSettings = RingsetHolesDisplaySettings1
        HolesPositioningSettings1.HolePositionMode = HolesPositioningSettings.PositioningType.TruePositions
        HolesPositioningSettings1.HoleScale = 5.0R
        HolesPositioningSettings1.IsUniform = False
        HolesPositioningSettings1.SlotHoleScale = 2.0R
        HolesPositioningSettings1.SpacingRatio = 100
        TimingViewSettings1.HolePositionSettings = HolesPositioningSettings1
        RingsetHoleLabelDisplayStyle1_RingsetHoleTimingLabelDisplayStyle.DelayLabelPosition = RingsetHoleTimingLabelDisplayStyle.LabelPosition.Inside
        HoleDelaysTextStyle1_TextStyle.FontSize = 8.0!
        HoleDelaysTextStyle1_TextStyle.FontStyle = System.Drawing.FontStyle.Regular
        HoleDelaysTextStyle1_TextStyle.TextColor = System.Drawing.Color.Black
        HoleDelaysTextStyle1_TextStyle.TextFont = New System.Drawing.Font("Tahoma", 8.0!)
        RingsetHoleLabelDisplayStyle1_RingsetHoleTimingLabelDisplayStyle.HoleDelaysTextStyle = HoleDelaysTextStyle1_TextStyle
        HoleIDTextStyle1_TextStyle.FontSize = 12.0!
        HoleIDTextStyle1_TextStyle.FontStyle = System.Drawing.FontStyle.Regular
        HoleIDTextStyle1_TextStyle.TextColor = System.Drawing.Color.Black
        HoleIDTextStyle1_TextStyle.TextFont = New System.Drawing.Font("Tahoma", 12.0!)
        RingsetHoleLabelDisplayStyle1_RingsetHoleTimingLabelDisplayStyle.HoleIDTextStyle = HoleIDTextStyle1_TextStyle
        RingsetHoleLabelDisplayStyle1_RingsetHoleTimingLabelDisplayStyle.HoleLabelPosition = RingsetHoleTimingLabelDisplayStyle.LabelPosition.Inside
        RingsetHoleLabelDisplayStyle1_RingsetHoleTimingLabelDisplayStyle.ShowAllHoleTimings = False
        RingsetHoleLabelDisplayStyle1_RingsetHoleTimingLabelDisplayStyle.ShowHoleIDLabel = True
        RingsetHoleLabelDisplayStyle1_RingsetHoleTimingLabelDisplayStyle.ShowTimingLabel = True
        TimingViewSettings1.HolesLabelsStyle = RingsetHoleLabelDisplayStyle1_RingsetHoleTimingLabelDisplayStyle
        RingNameSettings1.RingNamePosition = RingNameDisplaySettings.RingNamePositionType.Alternating
        RingNameSettings1.Show = True
        TimingViewSettings1.RingLabelSettings = RingNameSettings1
        EditedRingStyle1_LineStyle2.Color = System.Drawing.Color.Red
        EditedRingStyle1_LineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        EditedRingStyle1_LineStyle2.Thickness = 2.0!
        RingMarkerDisplaySettings1.EditedRingStyle = EditedRingStyle1_LineStyle2
        RingMarkerDisplaySettings1.isSelectedRingDisplayedDifferently = True
        RingMarkerDisplaySettings1.LookDirectionArrowFlatness = 1.0R
        RingMarkerDisplaySettings1.LookDirectionArrowScale = 4.0R
        RingMarkerDisplaySettings1.LookDirectionLineScale = 0.5R
        SelectedRingStyle1.Color = System.Drawing.Color.Black
        SelectedRingStyle1.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        SelectedRingStyle1.Thickness = 2.0!
        RingMarkerDisplaySettings1.SelectedRingStyle = SelectedRingStyle1
        SurveyedRingStyle1_LineStyle2.Color = System.Drawing.Color.Green
        SurveyedRingStyle1_LineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        SurveyedRingStyle1_LineStyle2.Thickness = 2.0!
        RingMarkerDisplaySettings1.SurveyedRingStyle = SurveyedRingStyle1_LineStyle2
        UneditedRingStyle1_LineStyle2.Color = System.Drawing.Color.Blue
        UneditedRingStyle1_LineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        UneditedRingStyle1_LineStyle2.Thickness = 2.0!
        RingMarkerDisplaySettings1.UneditedRingStyle = UneditedRingStyle1_LineStyle2
        TimingViewSettings1.RingMarkerDisplaySettings = RingMarkerDisplaySettings1
        RingMarkerLengthSettings1.FixedRingMarkerWidth = 10.0R
        RingMarkerLengthSettings1.HowToCalculateRingMarker = RingMarkerScreenElementSettings.RingMarkerLengthType.Auto
        TimingViewSettings1.RingMarkerPositionSettings = RingMarkerLengthSettings1
        OverlayShape1_ScaleOverlaySettings.Font = New System.Drawing.Font("Arial", 10.0!)
        OverlayShape1_ScaleOverlaySettings.OffsetFromBottom = 0
        OverlayShape1_ScaleOverlaySettings.OffsetFromRight = 0
        OverlayShape1_ScaleOverlaySettings.Show = True
        TimingViewSettings1.ScaleSettings = OverlayShape1_ScaleOverlaySettings
        TimingViewSettings1.ShowCompassLayer = False
        TimingViewSettings1.ShowGridLayer = False
        TimingViewSettings1.ShowScaleLayer = False
        Me.PlanViewControl.DisplaySettings = TimingViewSettings1
        Me.PlanViewControl.Embedded = True
        Me.PlanViewControl.GlobalSettings = Nothing
        Me.PlanViewControl.InteractionObject = Nothing
        Me.PlanViewControl.Name = "PlanViewControl"
        Me.SuperTooltip1.SetSuperTooltip(Me.PlanViewControl, CType(resources.GetObject("PlanViewControl.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        ViewportDisplayStyle1_ViewportStyle.BottomColor = System.Drawing.Color.Empty
        ViewportDisplayStyle1_ViewportStyle.TextOutlineColor = System.Drawing.Color.Empty
        ViewportDisplayStyle1_ViewportStyle.TopColor = System.Drawing.Color.Empty
        Me.PlanViewControl.ViewportDisplayStyle = ViewportDisplayStyle1_ViewportStyle
        '
        'ExpandableSplitter1
        '
        resources.ApplyResources(Me.ExpandableSplitter1, "ExpandableSplitter1")
        Me.ExpandableSplitter1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ExpandableSplitter1.BackColor2 = System.Drawing.Color.Empty
        Me.ExpandableSplitter1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.None
        Me.ExpandableSplitter1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.None
        Me.ExpandableSplitter1.ExpandableControl = Me.PanelEx2
        Me.ExpandableSplitter1.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.ExpandableSplitter1.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitter1.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ExpandableSplitter1.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ExpandableSplitter1.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ExpandableSplitter1.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter1.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(213, Byte), Integer), CType(CType(140, Byte), Integer))
        Me.ExpandableSplitter1.HotBackColor2 = System.Drawing.Color.Empty
        Me.ExpandableSplitter1.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.None
        Me.ExpandableSplitter1.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemCheckedBackground
        Me.ExpandableSplitter1.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(254, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(75, Byte), Integer))
        Me.ExpandableSplitter1.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitter1.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ExpandableSplitter1.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ExpandableSplitter1.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.ExpandableSplitter1.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.ExpandableSplitter1.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.SuperTooltip1.SetSuperTooltip(Me.ExpandableSplitter1, CType(resources.GetObject("ExpandableSplitter1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ExpandableSplitter1.TabStop = False
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.LabelX2)
        Me.PanelEx2.Controls.Add(Me.TimingGrid)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx2, CType(resources.GetObject("PanelEx2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        Me.SuperTooltip1.SetSuperTooltip(Me.LabelX2, CType(resources.GetObject("LabelX2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.LabelX2.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'TimingGrid
        '
        resources.ApplyResources(Me.TimingGrid, "TimingGrid")
        TimingGridSettings1_TimingGridSettings.LevelOfDetail = TimingGridSettings.GridLevelDetail.Hole
        TimingGridSettings1_TimingGridSettings.NumDecimalDigits = 2
        TimingGridSettings1_TimingGridSettings.ShowChargeLengthColumn = False
        TimingGridSettings1_TimingGridSettings.ShowDisabledHoles = True
        TimingGridSettings1_TimingGridSettings.ShowHoleLengthColumn = False
        TimingGridSettings1_TimingGridSettings.ShowSlotHoleColumn = False
        TimingGridSettings1_TimingGridSettings.ShowTrailingZeros = False
        TimingGridSettings1_TimingGridSettings.Units = CalteNor.AwesomeGridEnumerations.GridUnits.Metric
        ControlInteractionObject1_TimingGridController.DisplaySettings = TimingGridSettings1_TimingGridSettings
        ControlInteractionObject1_TimingGridController.InteractionObject = Nothing
        Me.TimingGrid.ControlInteractionObject = ControlInteractionObject1_TimingGridController
        Me.TimingGrid.DataBindings.Add(New System.Windows.Forms.Binding("LevelOfDetail", ControlInteractionObject1_TimingGridController, "DisplaySettings.LevelOfDetail", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TimingGrid.DataBindings.Add(New System.Windows.Forms.Binding("InteractionObject", ControlInteractionObject1_TimingGridController, "InteractionObject", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TimingGrid.DataBindings.Add(New System.Windows.Forms.Binding("ShowHoleLength", TimingGridSettings1_TimingGridSettings, "ShowHoleLengthColumn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TimingGrid.DataBindings.Add(New System.Windows.Forms.Binding("ShowChargeLength", TimingGridSettings1_TimingGridSettings, "ShowChargeLengthColumn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TimingGrid.DataBindings.Add(New System.Windows.Forms.Binding("ShowSlotColumn", TimingGridSettings1_TimingGridSettings, "ShowSlotHoleColumn", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.TimingGrid.DisplaySettings = TimingGridSettings1_TimingGridSettings
        Me.TimingGrid.GlobalSettings = Nothing
        Me.TimingGrid.InteractionObject = Nothing
        Me.TimingGrid.Name = "TimingGrid"
        Me.TimingGrid.ShowChargeColumn = True
        Me.TimingGrid.ShowChargeLength = True
        Me.TimingGrid.ShowHoleLength = True
        Me.TimingGrid.ShowPrimerColumn = True
        Me.TimingGrid.ShowSlotColumn = True
        Me.SuperTooltip1.SetSuperTooltip(Me.TimingGrid, CType(resources.GetObject("TimingGrid.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'rcp_top_ribbon_bar
        '
        resources.ApplyResources(Me.rcp_top_ribbon_bar, "rcp_top_ribbon_bar")
        Me.rcp_top_ribbon_bar.CanvasColor = System.Drawing.SystemColors.Control
        Me.rcp_top_ribbon_bar.Controls.Add(Me.RibbonPanel1)
        Me.rcp_top_ribbon_bar.Name = "rcp_top_ribbon_bar"
        '
        '
        '
        Me.rcp_top_ribbon_bar.Style.Class = "RibbonControlsContainer"
        Me.rcp_top_ribbon_bar.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.rcp_top_ribbon_bar.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.rcp_top_ribbon_bar.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.rcp_top_ribbon_bar, CType(resources.GetObject("rcp_top_ribbon_bar.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonPanel1
        '
        resources.ApplyResources(Me.RibbonPanel1, "RibbonPanel1")
        Me.RibbonPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonPanel1.Controls.Add(Me.rc_calculators)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar9)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar1)
        Me.RibbonPanel1.Name = "RibbonPanel1"
        '
        '
        '
        Me.RibbonPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonPanel1, CType(resources.GetObject("RibbonPanel1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'rc_calculators
        '
        resources.ApplyResources(Me.rc_calculators, "rc_calculators")
        Me.rc_calculators.AutoOverflowEnabled = True
        '
        '
        '
        Me.rc_calculators.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.rc_calculators.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_calculators.ContainerControlProcessDialogKey = True
        Me.rc_calculators.Controls.Add(Me.chk_show_compass_in_view)
        Me.rc_calculators.Controls.Add(Me.chk_show_scale_in_view)
        Me.rc_calculators.DragDropSupport = True
        Me.rc_calculators.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem1, Me.btn_show_view_grid, Me.ItemContainer1, Me.btn_show_wireframes, Me.btn_view_settings})
        Me.rc_calculators.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.rc_calculators.Name = "rc_calculators"
        Me.rc_calculators.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.rc_calculators, CType(resources.GetObject("rc_calculators.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        '
        '
        Me.rc_calculators.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.rc_calculators.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'chk_show_compass_in_view
        '
        resources.ApplyResources(Me.chk_show_compass_in_view, "chk_show_compass_in_view")
        Me.chk_show_compass_in_view.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.chk_show_compass_in_view.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_compass_in_view.CheckSignSize = New System.Drawing.Size(15, 15)
        Me.chk_show_compass_in_view.FocusCuesEnabled = False
        Me.chk_show_compass_in_view.Name = "chk_show_compass_in_view"
        Me.chk_show_compass_in_view.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.chk_show_compass_in_view, CType(resources.GetObject("chk_show_compass_in_view.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'chk_show_scale_in_view
        '
        resources.ApplyResources(Me.chk_show_scale_in_view, "chk_show_scale_in_view")
        Me.chk_show_scale_in_view.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.chk_show_scale_in_view.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_scale_in_view.CheckSignSize = New System.Drawing.Size(15, 15)
        Me.chk_show_scale_in_view.FocusCuesEnabled = False
        Me.chk_show_scale_in_view.Name = "chk_show_scale_in_view"
        Me.chk_show_scale_in_view.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.chk_show_scale_in_view, CType(resources.GetObject("chk_show_scale_in_view.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ButtonItem1
        '
        resources.ApplyResources(Me.ButtonItem1, "ButtonItem1")
        Me.ButtonItem1.AutoExpandOnClick = True
        Me.ButtonItem1.Image = My.Resources.plane_32x32
        Me.ButtonItem1.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_realistic_view, Me.btn_relative_view, Me.btn_relative_hole_view})
        Me.ButtonItem1.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonItem1, CType(resources.GetObject("ButtonItem1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_realistic_view
        '
        resources.ApplyResources(Me.btn_realistic_view, "btn_realistic_view")
        Me.btn_realistic_view.Name = "btn_realistic_view"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_realistic_view, CType(resources.GetObject("btn_realistic_view.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_relative_view
        '
        resources.ApplyResources(Me.btn_relative_view, "btn_relative_view")
        Me.btn_relative_view.Checked = True
        Me.btn_relative_view.Name = "btn_relative_view"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_relative_view, CType(resources.GetObject("btn_relative_view.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_relative_hole_view
        '
        resources.ApplyResources(Me.btn_relative_hole_view, "btn_relative_hole_view")
        Me.btn_relative_hole_view.Name = "btn_relative_hole_view"
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_relative_hole_view, CType(resources.GetObject("btn_relative_hole_view.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_show_view_grid
        '
        resources.ApplyResources(Me.btn_show_view_grid, "btn_show_view_grid")
        Me.btn_show_view_grid.AutoCheckOnClick = True
        Me.btn_show_view_grid.BeginGroup = True
        Me.btn_show_view_grid.Enabled = False
        Me.btn_show_view_grid.Image = My.Resources.grid_32x32
        Me.btn_show_view_grid.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_show_view_grid.Name = "btn_show_view_grid"
        Me.btn_show_view_grid.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_show_view_grid, CType(resources.GetObject("btn_show_view_grid.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ItemContainer1
        '
        '
        '
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.ItemContainer1, "ItemContainer1")
        Me.ItemContainer1.FixedSize = New System.Drawing.Size(75, 0)
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ControlContainerItem4, Me.ControlContainerItem5})
        Me.SuperTooltip1.SetSuperTooltip(Me.ItemContainer1, CType(resources.GetObject("ItemContainer1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        '
        '
        Me.ItemContainer1.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ControlContainerItem4
        '
        Me.ControlContainerItem4.AllowItemResize = True
        resources.ApplyResources(Me.ControlContainerItem4, "ControlContainerItem4")
        Me.ControlContainerItem4.Control = Me.chk_show_compass_in_view
        Me.ControlContainerItem4.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem4.Name = "ControlContainerItem4"
        Me.SuperTooltip1.SetSuperTooltip(Me.ControlContainerItem4, CType(resources.GetObject("ControlContainerItem4.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ControlContainerItem5
        '
        Me.ControlContainerItem5.AllowItemResize = True
        resources.ApplyResources(Me.ControlContainerItem5, "ControlContainerItem5")
        Me.ControlContainerItem5.Control = Me.chk_show_scale_in_view
        Me.ControlContainerItem5.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem5.Name = "ControlContainerItem5"
        Me.ControlContainerItem5.Stretch = True
        Me.SuperTooltip1.SetSuperTooltip(Me.ControlContainerItem5, CType(resources.GetObject("ControlContainerItem5.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_show_wireframes
        '
        resources.ApplyResources(Me.btn_show_wireframes, "btn_show_wireframes")
        Me.btn_show_wireframes.Image = My.Resources.mesh_select_32x32
        Me.btn_show_wireframes.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_show_wireframes.Name = "btn_show_wireframes"
        Me.btn_show_wireframes.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_show_wireframes, CType(resources.GetObject("btn_show_wireframes.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_view_settings
        '
        resources.ApplyResources(Me.btn_view_settings, "btn_view_settings")
        Me.btn_view_settings.BeginGroup = True
        Me.btn_view_settings.Image = My.Resources.settings_options_24x24
        Me.btn_view_settings.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_view_settings.Name = "btn_view_settings"
        Me.btn_view_settings.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_view_settings, CType(resources.GetObject("btn_view_settings.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonBar9
        '
        resources.ApplyResources(Me.RibbonBar9, "RibbonBar9")
        Me.RibbonBar9.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar9.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar9.ContainerControlProcessDialogKey = True
        Me.RibbonBar9.Controls.Add(Me.chk_show_hole_length_column_in_grid)
        Me.RibbonBar9.Controls.Add(Me.chk_show_charge_length_column_in_grid)
        Me.RibbonBar9.Controls.Add(Me.chk_show_slot_column_in_grid)
        Me.RibbonBar9.DragDropSupport = True
        Me.RibbonBar9.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem3, Me.ItemContainer2, Me.btn_timing_table_settings})
        Me.RibbonBar9.ItemSpacing = 5
        Me.RibbonBar9.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.RibbonBar9.Name = "RibbonBar9"
        Me.RibbonBar9.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar9, CType(resources.GetObject("RibbonBar9.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        '
        '
        Me.RibbonBar9.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar9.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'chk_show_hole_length_column_in_grid
        '
        resources.ApplyResources(Me.chk_show_hole_length_column_in_grid, "chk_show_hole_length_column_in_grid")
        Me.chk_show_hole_length_column_in_grid.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.chk_show_hole_length_column_in_grid.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_hole_length_column_in_grid.CheckSignSize = New System.Drawing.Size(15, 15)
        Me.chk_show_hole_length_column_in_grid.FocusCuesEnabled = False
        Me.chk_show_hole_length_column_in_grid.Name = "chk_show_hole_length_column_in_grid"
        Me.chk_show_hole_length_column_in_grid.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.chk_show_hole_length_column_in_grid, CType(resources.GetObject("chk_show_hole_length_column_in_grid.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'chk_show_charge_length_column_in_grid
        '
        resources.ApplyResources(Me.chk_show_charge_length_column_in_grid, "chk_show_charge_length_column_in_grid")
        Me.chk_show_charge_length_column_in_grid.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.chk_show_charge_length_column_in_grid.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_charge_length_column_in_grid.CheckSignSize = New System.Drawing.Size(15, 15)
        Me.chk_show_charge_length_column_in_grid.FocusCuesEnabled = False
        Me.chk_show_charge_length_column_in_grid.Name = "chk_show_charge_length_column_in_grid"
        Me.chk_show_charge_length_column_in_grid.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.chk_show_charge_length_column_in_grid, CType(resources.GetObject("chk_show_charge_length_column_in_grid.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'chk_show_slot_column_in_grid
        '
        resources.ApplyResources(Me.chk_show_slot_column_in_grid, "chk_show_slot_column_in_grid")
        Me.chk_show_slot_column_in_grid.BackColor = System.Drawing.Color.Transparent
        '
        '
        '
        Me.chk_show_slot_column_in_grid.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_slot_column_in_grid.CheckSignSize = New System.Drawing.Size(15, 15)
        Me.chk_show_slot_column_in_grid.Name = "chk_show_slot_column_in_grid"
        Me.chk_show_slot_column_in_grid.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.chk_show_slot_column_in_grid, CType(resources.GetObject("chk_show_slot_column_in_grid.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ItemContainer2
        '
        '
        '
        '
        Me.ItemContainer2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.ItemContainer2, "ItemContainer2")
        Me.ItemContainer2.EqualItemSize = True
        Me.ItemContainer2.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer2.Name = "ItemContainer2"
        Me.ItemContainer2.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ControlContainerItem1, Me.ControlContainerItem2, Me.ControlContainerItem3})
        Me.SuperTooltip1.SetSuperTooltip(Me.ItemContainer2, CType(resources.GetObject("ItemContainer2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        '
        '
        Me.ItemContainer2.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ItemContainer2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ControlContainerItem1
        '
        Me.ControlContainerItem1.AllowItemResize = True
        resources.ApplyResources(Me.ControlContainerItem1, "ControlContainerItem1")
        Me.ControlContainerItem1.Control = Me.chk_show_hole_length_column_in_grid
        Me.ControlContainerItem1.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem1.Name = "ControlContainerItem1"
        Me.SuperTooltip1.SetSuperTooltip(Me.ControlContainerItem1, CType(resources.GetObject("ControlContainerItem1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ControlContainerItem2
        '
        Me.ControlContainerItem2.AllowItemResize = True
        resources.ApplyResources(Me.ControlContainerItem2, "ControlContainerItem2")
        Me.ControlContainerItem2.Control = Me.chk_show_charge_length_column_in_grid
        Me.ControlContainerItem2.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem2.Name = "ControlContainerItem2"
        Me.SuperTooltip1.SetSuperTooltip(Me.ControlContainerItem2, CType(resources.GetObject("ControlContainerItem2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ControlContainerItem3
        '
        Me.ControlContainerItem3.AllowItemResize = True
        resources.ApplyResources(Me.ControlContainerItem3, "ControlContainerItem3")
        Me.ControlContainerItem3.Control = Me.chk_show_slot_column_in_grid
        Me.ControlContainerItem3.MenuVisibility = DevComponents.DotNetBar.eMenuVisibility.VisibleAlways
        Me.ControlContainerItem3.Name = "ControlContainerItem3"
        Me.SuperTooltip1.SetSuperTooltip(Me.ControlContainerItem3, CType(resources.GetObject("ControlContainerItem3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_timing_table_settings
        '
        resources.ApplyResources(Me.btn_timing_table_settings, "btn_timing_table_settings")
        Me.btn_timing_table_settings.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_timing_table_settings.Image = My.Resources.settings_options_24x24
        Me.btn_timing_table_settings.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_timing_table_settings.Name = "btn_timing_table_settings"
        Me.btn_timing_table_settings.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_timing_table_settings, CType(resources.GetObject("btn_timing_table_settings.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonBar1
        '
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.AutoSizeIncludesTitle = True
        '
        '
        '
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        Me.RibbonBar1.DragDropSupport = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer3})
        Me.RibbonBar1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar1, CType(resources.GetObject("RibbonBar1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        '
        '
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer3
        '
        '
        '
        '
        Me.ItemContainer3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.ItemContainer3, "ItemContainer3")
        Me.ItemContainer3.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.ItemContainer3.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer3.Name = "ItemContainer3"
        Me.ItemContainer3.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_undo, Me.btn_redo})
        Me.SuperTooltip1.SetSuperTooltip(Me.ItemContainer3, CType(resources.GetObject("ItemContainer3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        '
        '
        Me.ItemContainer3.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.ItemContainer3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer3.TitleVisible = False
        '
        'btn_cancel
        '
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_cancel, CType(resources.GetObject("btn_cancel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_ok
        '
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_ok, CType(resources.GetObject("btn_ok.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'TimingManager
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx4)
        Me.Name = "TimingManager"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PanelEx4.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.rcp_top_ribbon_bar.ResumeLayout(False)
        Me.RibbonPanel1.ResumeLayout(False)
        Me.rc_calculators.ResumeLayout(False)
        Me.RibbonBar9.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents TimingGrid As Timing.Grid.TimingGrid
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PlanViewControl As Aegis.TimingViewControl
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents rcp_top_ribbon_bar As DevComponents.DotNetBar.Ribbon.RibbonClientPanel
    Friend WithEvents RibbonPanel1 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents rc_calculators As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents RibbonBar9 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonItem3 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_time_by_hole As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_time_by_charge As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_time_by_priming_point As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_realistic_view As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_relative_view As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_show_view_grid As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_view_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ItemContainer2 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents chk_show_hole_length_column_in_grid As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chk_show_charge_length_column_in_grid As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ControlContainerItem1 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents ControlContainerItem2 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents chk_show_slot_column_in_grid As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ControlContainerItem3 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents btn_timing_table_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents chk_show_compass_in_view As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ControlContainerItem4 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents chk_show_scale_in_view As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents ControlContainerItem5 As DevComponents.DotNetBar.ControlContainerItem
    Friend WithEvents btn_show_wireframes As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ExpandableSplitter1 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents btn_relative_hole_view As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer3 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_undo As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_redo As DevComponents.DotNetBar.ButtonItem
End Class
