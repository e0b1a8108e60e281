<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlastManagementForm
    Inherits ChildFormSuperClass

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlastManagementForm))
        Dim StyleToUse As UUBase.Common.ObjectStyles.ViewportStyle = New UUBase.Common.ObjectStyles.ViewportStyle
        Dim ringSettings As BlastManagementRingViewSettings = New BlastManagementRingViewSettings
        Dim bcpds As ChargePolylineDisplaySettings = New ChargePolylineDisplaySettings
        Dim gds As GridDisplaySettings = New GridDisplaySettings
        Dim ads2 As AxisDisplaySettings = New AxisDisplaySettings
        Dim LabelStyle15 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Dim LabelStyle16 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle
        Dim LabelStyle17 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Dim LabelStyle18 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Dim ads1 As AxisDisplaySettings = New AxisDisplaySettings
        Dim MajorLineStyle6 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Dim TextStyle5 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle
        Dim MajorLineStyle5 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Dim MinorLineStyle5 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Dim ZDisplayAxis As AxisDisplaySettings = New AxisDisplaySettings
        Dim LineStyle23 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Dim TextStyle6 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle
        Dim MajorLineStyle7 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Dim MinorLineStyle7 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2
        Dim NumberStyle As RingHoleNameDisplaySettings = New RingHoleNameDisplaySettings
        Dim LabelStyle12 As UUBase.Common.ObjectStyles.TextStyle = New UUBase.Common.ObjectStyles.TextStyle
        Dim ScaleOverlaySettings1 As ScaleOverlaySettings = New ScaleOverlaySettings
        Dim StyleToUse6 As UUBase.Common.ObjectStyles.ViewportStyle = New UUBase.Common.ObjectStyles.ViewportStyle
        Me.PlanViewControl = New Aegis.BlastPlanViewControl()
        Me.RingViewControl = New Aegis.BlastRingViewControl()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.ButtonItem1 = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_realistic_view = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_relative_view = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_relative_hole_view = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_show_wireframes = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_rs_view_settings = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_add_blast = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_assign_to_selected_blast = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_merge_blasts = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_undo = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_redo = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_help = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_delete_blast = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.ExpandableSplitter2 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.PanelEx8 = New DevComponents.DotNetBar.PanelEx()
        Me.tree_blastColor = New Aegis.BlastColorTreeControl()
        Me.PanelEx10 = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.cb_scenario = New Aegis.ScenarioComboBox()
        Me.PanelEx9 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.rcp_top_ribbon_bar = New DevComponents.DotNetBar.Ribbon.RibbonClientPanel()
        Me.RibbonPanel1 = New DevComponents.DotNetBar.RibbonPanel()
        Me.RibbonBar2 = New DevComponents.DotNetBar.RibbonBar()
        Me.rc_calculators = New DevComponents.DotNetBar.RibbonBar()
        Me.rc_general = New DevComponents.DotNetBar.RibbonBar()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.ItemContainer1 = New DevComponents.DotNetBar.ItemContainer()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.PanelEx4.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx8.SuspendLayout()
        Me.PanelEx10.SuspendLayout()
        Me.PanelEx9.SuspendLayout()
        Me.rcp_top_ribbon_bar.SuspendLayout()
        Me.RibbonPanel1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PlanViewControl
        '
        Me.PlanViewControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PlanViewControl.ControlParentForm = Nothing
        Me.PlanViewControl.DisplayBaseUnits = False
        resources.ApplyResources(Me.PlanViewControl, "PlanViewControl")
        Me.PlanViewControl.Embedded = True
        Me.PlanViewControl.Name = "PlanViewControl"
        StyleToUse.BottomColor = System.Drawing.Color.Empty
        StyleToUse.TextOutlineColor = System.Drawing.Color.Empty
        StyleToUse.TopColor = System.Drawing.Color.Empty
        Me.PlanViewControl.ViewportDisplayStyle = StyleToUse
        '
        'RingViewControl
        '
        Me.RingViewControl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RingViewControl.ControlParentForm = Nothing
        Me.RingViewControl.DisplayBaseUnits = False
        bcpds.ChargeDrawingWidth = 6
        bcpds.ColoringStyle = ChargePolylineDisplaySettings.ColoringType.Flat
        bcpds.NeutralColor = System.Drawing.Color.FromArgb(CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(100, Byte), Integer))
        ringSettings.ChargeDisplaySettings = bcpds
        gds.ShowGridLines = False
        ads2.ApplyRounding = True
        ads2.AutomaticStepSize = True
        LabelStyle15.Color = System.Drawing.Color.Black
        LabelStyle15.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LabelStyle15.Thickness = 0.5!
        ads2.AxisLineStyle = LabelStyle15
        ads2.LabelPrefix = Nothing
        ads2.LabelRounding = 0.1R
        ads2.LabelSuffix = Nothing
        LabelStyle16.FontSize = 12.0!
        LabelStyle16.FontStyle = System.Drawing.FontStyle.Regular
        LabelStyle16.TextColor = System.Drawing.Color.Black
        LabelStyle16.TextFont = New System.Drawing.Font("Arial", 12.0!)
        ads2.LabelTextStyle = LabelStyle16
        LabelStyle17.Color = System.Drawing.Color.FromArgb(CType(CType(72, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        LabelStyle17.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LabelStyle17.Thickness = 2.0!
        ads2.MajorLineStyle = LabelStyle17
        ads2.MajorStep = 2.0R
        LabelStyle18.Color = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        LabelStyle18.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LabelStyle18.Thickness = 1.0!
        ads2.MinorLineStyle = LabelStyle18
        ads2.NoRounding = False
        ads2.ShowAxis = True
        ads2.ShowGridLabels = True
        ads2.ShowMajorGridLines = True
        ads2.ShowMinorGridLines = True
        ads2.StepSize = 0.5R
        ads2.TextAlignment = GDIHelper.TextAlignmentOptions.Aligned
        ads2.TextOffsetAlongLine = 0
        ads2.TextOffsetFromLine = 0
        gds.XAxisDisplaySettings = ads2
        ads1.ApplyRounding = True
        ads1.AutomaticStepSize = True
        MajorLineStyle6.Color = System.Drawing.Color.Black
        MajorLineStyle6.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        MajorLineStyle6.Thickness = 0.5!
        ads1.AxisLineStyle = MajorLineStyle6
        ads1.LabelPrefix = Nothing
        ads1.LabelRounding = 0.1R
        ads1.LabelSuffix = Nothing
        TextStyle5.FontSize = 12.0!
        TextStyle5.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle5.TextColor = System.Drawing.Color.Black
        TextStyle5.TextFont = New System.Drawing.Font("Arial", 12.0!)
        ads1.LabelTextStyle = TextStyle5
        MajorLineStyle5.Color = System.Drawing.Color.FromArgb(CType(CType(72, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        MajorLineStyle5.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        MajorLineStyle5.Thickness = 2.0!
        ads1.MajorLineStyle = MajorLineStyle5
        ads1.MajorStep = 2.0R
        MinorLineStyle5.Color = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        MinorLineStyle5.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        MinorLineStyle5.Thickness = 1.0!
        ads1.MinorLineStyle = MinorLineStyle5
        ads1.NoRounding = False
        ads1.ShowAxis = True
        ads1.ShowGridLabels = True
        ads1.ShowMajorGridLines = True
        ads1.ShowMinorGridLines = True
        ads1.StepSize = 0.5R
        ads1.TextAlignment = GDIHelper.TextAlignmentOptions.Aligned
        ads1.TextOffsetAlongLine = 0
        ads1.TextOffsetFromLine = 0
        gds.YAxisDisplaySettings = ads1
        ZDisplayAxis.ApplyRounding = True
        ZDisplayAxis.AutomaticStepSize = False
        LineStyle23.Color = System.Drawing.Color.Black
        LineStyle23.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle23.Thickness = 0.5!
        ZDisplayAxis.AxisLineStyle = LineStyle23
        ZDisplayAxis.LabelPrefix = Nothing
        ZDisplayAxis.LabelRounding = 0.1R
        ZDisplayAxis.LabelSuffix = Nothing
        TextStyle6.FontSize = 12.0!
        TextStyle6.FontStyle = System.Drawing.FontStyle.Regular
        TextStyle6.TextColor = System.Drawing.Color.Black
        TextStyle6.TextFont = New System.Drawing.Font("Arial", 12.0!)
        ZDisplayAxis.LabelTextStyle = TextStyle6
        MajorLineStyle7.Color = System.Drawing.Color.FromArgb(CType(CType(72, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        MajorLineStyle7.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        MajorLineStyle7.Thickness = 2.0!
        ZDisplayAxis.MajorLineStyle = MajorLineStyle7
        ZDisplayAxis.MajorStep = 2.0R
        MinorLineStyle7.Color = System.Drawing.Color.FromArgb(CType(CType(32, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        MinorLineStyle7.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        MinorLineStyle7.Thickness = 1.0!
        ZDisplayAxis.MinorLineStyle = MinorLineStyle7
        ZDisplayAxis.NoRounding = False
        ZDisplayAxis.ShowAxis = False
        ZDisplayAxis.ShowGridLabels = True
        ZDisplayAxis.ShowMajorGridLines = True
        ZDisplayAxis.ShowMinorGridLines = True
        ZDisplayAxis.StepSize = 0.5R
        ZDisplayAxis.TextAlignment = GDIHelper.TextAlignmentOptions.Aligned
        ZDisplayAxis.TextOffsetAlongLine = 0
        ZDisplayAxis.TextOffsetFromLine = 0
        gds.ZAxisDisplaySettings = ZDisplayAxis
        ringSettings.GridDisplaySettings = gds
        NumberStyle.Show = True
        LabelStyle12.FontSize = 12.0!
        LabelStyle12.FontStyle = System.Drawing.FontStyle.Regular
        LabelStyle12.TextColor = System.Drawing.Color.Black
        LabelStyle12.TextFont = New System.Drawing.Font("Arial", 12.0!)
        NumberStyle.TextStyle = LabelStyle12
        ringSettings.HoleTextSettings = NumberStyle
        ScaleOverlaySettings1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        ScaleOverlaySettings1.OffsetFromBottom = 0
        ScaleOverlaySettings1.OffsetFromRight = 0
        ScaleOverlaySettings1.Show = False
        ringSettings.ScaleSettings = ScaleOverlaySettings1
        Me.RingViewControl.DisplaySettings = ringSettings
        resources.ApplyResources(Me.RingViewControl, "RingViewControl")
        Me.RingViewControl.Embedded = True
        Me.RingViewControl.Name = "RingViewControl"
        StyleToUse6.BottomColor = System.Drawing.Color.Empty
        StyleToUse6.TextOutlineColor = System.Drawing.Color.Empty
        StyleToUse6.TopColor = System.Drawing.Color.Empty
        Me.RingViewControl.ViewportDisplayStyle = StyleToUse6
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.DelayTooltipHideDuration = 1000
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'ButtonItem1
        '
        Me.ButtonItem1.AutoExpandOnClick = True
        Me.ButtonItem1.Image = My.Resources.plane_32x32
        Me.ButtonItem1.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.ButtonItem1.Name = "ButtonItem1"
        Me.ButtonItem1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_realistic_view, Me.btn_relative_view, Me.btn_relative_hole_view})
        Me.ButtonItem1.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.ButtonItem1, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ButtonItem1.SuperTooltip"), resources.GetString("ButtonItem1.SuperTooltip1"), resources.GetString("ButtonItem1.SuperTooltip2"), CType(resources.GetObject("ButtonItem1.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ButtonItem1.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ButtonItem1.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.ButtonItem1, "ButtonItem1")
        '
        'btn_realistic_view
        '
        Me.btn_realistic_view.Name = "btn_realistic_view"
        resources.ApplyResources(Me.btn_realistic_view, "btn_realistic_view")
        '
        'btn_relative_view
        '
        Me.btn_relative_view.Checked = True
        Me.btn_relative_view.Name = "btn_relative_view"
        resources.ApplyResources(Me.btn_relative_view, "btn_relative_view")
        '
        'btn_relative_hole_view
        '
        Me.btn_relative_hole_view.Name = "btn_relative_hole_view"
        resources.ApplyResources(Me.btn_relative_hole_view, "btn_relative_hole_view")
        '
        'btn_show_wireframes
        '
        Me.btn_show_wireframes.Image = My.Resources.mesh_select_32x32
        Me.btn_show_wireframes.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_show_wireframes.Name = "btn_show_wireframes"
        Me.btn_show_wireframes.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.btn_show_wireframes, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_show_wireframes.SuperTooltip"), resources.GetString("btn_show_wireframes.SuperTooltip1"), resources.GetString("btn_show_wireframes.SuperTooltip2"), CType(resources.GetObject("btn_show_wireframes.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_show_wireframes.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_show_wireframes.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_show_wireframes, "btn_show_wireframes")
        '
        'btn_rs_view_settings
        '
        Me.btn_rs_view_settings.BeginGroup = True
        Me.btn_rs_view_settings.Image = My.Resources.settings_options_24x24
        Me.btn_rs_view_settings.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_rs_view_settings.Name = "btn_rs_view_settings"
        Me.btn_rs_view_settings.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.btn_rs_view_settings, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_rs_view_settings.SuperTooltip"), resources.GetString("btn_rs_view_settings.SuperTooltip1"), resources.GetString("btn_rs_view_settings.SuperTooltip2"), CType(resources.GetObject("btn_rs_view_settings.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_rs_view_settings.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_rs_view_settings.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_rs_view_settings, "btn_rs_view_settings")
        '
        'btn_add_blast
        '
        Me.btn_add_blast.Image = My.Resources.blast_new_32x32
        Me.btn_add_blast.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_add_blast.Name = "btn_add_blast"
        Me.btn_add_blast.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.btn_add_blast, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_add_blast.SuperTooltip"), resources.GetString("btn_add_blast.SuperTooltip1"), resources.GetString("btn_add_blast.SuperTooltip2"), CType(resources.GetObject("btn_add_blast.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_add_blast.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_add_blast.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_add_blast, "btn_add_blast")
        '
        'btn_assign_to_selected_blast
        '
        Me.btn_assign_to_selected_blast.Image = My.Resources.blast_assign_to_32x32
        Me.btn_assign_to_selected_blast.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_assign_to_selected_blast.Name = "btn_assign_to_selected_blast"
        Me.btn_assign_to_selected_blast.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.btn_assign_to_selected_blast, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_assign_to_selected_blast.SuperTooltip"), resources.GetString("btn_assign_to_selected_blast.SuperTooltip1"), resources.GetString("btn_assign_to_selected_blast.SuperTooltip2"), CType(resources.GetObject("btn_assign_to_selected_blast.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_assign_to_selected_blast.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_assign_to_selected_blast.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_assign_to_selected_blast, "btn_assign_to_selected_blast")
        '
        'btn_merge_blasts
        '
        Me.btn_merge_blasts.Image = My.Resources.blast_merge_32x32
        Me.btn_merge_blasts.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_merge_blasts.Name = "btn_merge_blasts"
        Me.btn_merge_blasts.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.btn_merge_blasts, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_merge_blasts.SuperTooltip"), resources.GetString("btn_merge_blasts.SuperTooltip1"), resources.GetString("btn_merge_blasts.SuperTooltip2"), CType(resources.GetObject("btn_merge_blasts.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_merge_blasts.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_merge_blasts.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_merge_blasts, "btn_merge_blasts")
        '
        'btn_undo
        '
        Me.btn_undo.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_undo.Image = My.Resources.undo_32x32
        Me.btn_undo.Name = "btn_undo"
        Me.btn_undo.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.btn_undo, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_undo.SuperTooltip"), resources.GetString("btn_undo.SuperTooltip1"), resources.GetString("btn_undo.SuperTooltip2"), CType(resources.GetObject("btn_undo.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_undo.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_undo.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_undo, "btn_undo")
        '
        'btn_redo
        '
        Me.btn_redo.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_redo.Image = My.Resources.redo_32x32
        Me.btn_redo.Name = "btn_redo"
        Me.btn_redo.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.btn_redo, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_redo.SuperTooltip"), resources.GetString("btn_redo.SuperTooltip1"), resources.GetString("btn_redo.SuperTooltip2"), CType(resources.GetObject("btn_redo.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_redo.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_redo.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_redo, "btn_redo")
        '
        'btn_help
        '
        Me.btn_help.Image = My.Resources.help_32x32
        Me.btn_help.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_help.Name = "btn_help"
        Me.btn_help.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.btn_help, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_help.SuperTooltip"), resources.GetString("btn_help.SuperTooltip1"), resources.GetString("btn_help.SuperTooltip2"), CType(resources.GetObject("btn_help.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_help.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_help.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_help, "btn_help")
        '
        'btn_delete_blast
        '
        Me.btn_delete_blast.Image = My.Resources.blast_delete_32x32
        Me.btn_delete_blast.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_delete_blast.Name = "btn_delete_blast"
        Me.btn_delete_blast.SubItemsExpandWidth = 14
        SuperTooltip1.SetSuperTooltip(Me.btn_delete_blast, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_delete_blast.SuperTooltip"), resources.GetString("btn_delete_blast.SuperTooltip1"), resources.GetString("btn_delete_blast.SuperTooltip2"), CType(resources.GetObject("btn_delete_blast.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_delete_blast.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_delete_blast.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        resources.ApplyResources(Me.btn_delete_blast, "btn_delete_blast")
        '
        'PanelEx4
        '
        Me.PanelEx4.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx4.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx4.Controls.Add(Me.PanelEx2)
        Me.PanelEx4.Controls.Add(Me.PanelEx9)
        Me.PanelEx4.Controls.Add(Me.rcp_top_ribbon_bar)
        Me.PanelEx4.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx4, "PanelEx4")
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx4.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx4.Style.GradientAngle = 90
        '
        'PanelEx2
        '
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.PanelEx1)
        Me.PanelEx2.Controls.Add(Me.ExpandableSplitter1)
        Me.PanelEx2.Controls.Add(Me.PanelEx8)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.PlanViewControl)
        Me.PanelEx1.Controls.Add(Me.ExpandableSplitter2)
        Me.PanelEx1.Controls.Add(Me.RingViewControl)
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
        'ExpandableSplitter2
        '
        Me.ExpandableSplitter2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter2.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter2.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        resources.ApplyResources(Me.ExpandableSplitter2, "ExpandableSplitter2")
        Me.ExpandableSplitter2.ExpandableControl = Me.RingViewControl
        Me.ExpandableSplitter2.ExpandActionDoubleClick = True
        Me.ExpandableSplitter2.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter2.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter2.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter2.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter2.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter2.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter2.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter2.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter2.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.ExpandableSplitter2.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ExpandableSplitter2.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitter2.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitter2.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter2.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter2.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter2.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter2.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter2.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter2.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter2.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter2.Name = "ExpandableSplitter2"
        Me.ExpandableSplitter2.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.ExpandableSplitter2.TabStop = False
        '
        'ExpandableSplitter1
        '
        Me.ExpandableSplitter1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandableSplitter1.ExpandableControl = Me.PanelEx8
        Me.ExpandableSplitter1.ExpandActionDoubleClick = True
        Me.ExpandableSplitter1.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter1.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter1.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter1.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter1.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.ExpandableSplitter1.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ExpandableSplitter1.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitter1.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitter1.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter1.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter1.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        resources.ApplyResources(Me.ExpandableSplitter1, "ExpandableSplitter1")
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.ExpandableSplitter1.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.ExpandableSplitter1.TabStop = False
        '
        'PanelEx8
        '
        Me.PanelEx8.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx8.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx8.Controls.Add(Me.tree_blastColor)
        Me.PanelEx8.Controls.Add(Me.PanelEx10)
        Me.PanelEx8.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx8, "PanelEx8")
        Me.PanelEx8.Name = "PanelEx8"
        Me.PanelEx8.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx8.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx8.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx8.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx8.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx8.Style.GradientAngle = 90
        '
        'tree_blastColor
        '
        resources.ApplyResources(Me.tree_blastColor, "tree_blastColor")
        Me.tree_blastColor.Name = "tree_blastColor"
        '
        'PanelEx10
        '
        resources.ApplyResources(Me.PanelEx10, "PanelEx10")
        Me.PanelEx10.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx10.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx10.Controls.Add(Me.TableLayoutPanel1)
        Me.PanelEx10.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx10.Name = "PanelEx10"
        Me.PanelEx10.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx10.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx10.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx10.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx10.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx10.Style.GradientAngle = 90
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.PaddingTop = -2
        Me.LabelX3.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'cb_scenario
        '
        Me.cb_scenario.DisplayMember = "Name"
        resources.ApplyResources(Me.cb_scenario, "cb_scenario")
        Me.cb_scenario.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cb_scenario.FormattingEnabled = True
        Me.cb_scenario.Name = "cb_scenario"
        Me.cb_scenario.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'PanelEx9
        '
        Me.PanelEx9.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx9.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx9.Controls.Add(Me.btn_ok)
        Me.PanelEx9.Controls.Add(Me.btn_cancel)
        Me.PanelEx9.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx9, "PanelEx9")
        Me.PanelEx9.Name = "PanelEx9"
        Me.PanelEx9.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx9.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx9.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx9.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx9.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx9.Style.GradientAngle = 90
        '
        'btn_ok
        '
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'btn_cancel
        '
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'rcp_top_ribbon_bar
        '
        Me.rcp_top_ribbon_bar.CanvasColor = System.Drawing.SystemColors.Control
        Me.rcp_top_ribbon_bar.Controls.Add(Me.RibbonPanel1)
        resources.ApplyResources(Me.rcp_top_ribbon_bar, "rcp_top_ribbon_bar")
        Me.rcp_top_ribbon_bar.Name = "rcp_top_ribbon_bar"
        Me.rcp_top_ribbon_bar.Style.Class = "PanelGroup"
        Me.rcp_top_ribbon_bar.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rcp_top_ribbon_bar.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rcp_top_ribbon_bar.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonPanel1
        '
        Me.RibbonPanel1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar2)
        Me.RibbonPanel1.Controls.Add(Me.rc_calculators)
        Me.RibbonPanel1.Controls.Add(Me.rc_general)
        Me.RibbonPanel1.Controls.Add(Me.RibbonBar1)
        resources.ApplyResources(Me.RibbonPanel1, "RibbonPanel1")
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Style.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseDown.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonPanel1.StyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonBar2
        '
        Me.RibbonBar2.AutoOverflowEnabled = True
        Me.RibbonBar2.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar2, "RibbonBar2")
        Me.RibbonBar2.DragDropSupport = True
        Me.RibbonBar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_help})
        Me.RibbonBar2.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar2.Name = "RibbonBar2"
        Me.RibbonBar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'rc_calculators
        '
        Me.rc_calculators.AutoOverflowEnabled = True
        Me.rc_calculators.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_calculators.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_calculators.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.rc_calculators, "rc_calculators")
        Me.rc_calculators.DragDropSupport = True
        Me.rc_calculators.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonItem1, Me.btn_show_wireframes, Me.btn_rs_view_settings})
        Me.rc_calculators.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rc_calculators.Name = "rc_calculators"
        Me.rc_calculators.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rc_calculators.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_calculators.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'rc_general
        '
        Me.rc_general.AutoOverflowEnabled = True
        Me.rc_general.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_general.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_general.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.rc_general, "rc_general")
        Me.rc_general.DragDropSupport = True
        Me.rc_general.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_add_blast, Me.btn_delete_blast, Me.btn_assign_to_selected_blast, Me.btn_merge_blasts})
        Me.rc_general.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.rc_general.Name = "rc_general"
        Me.rc_general.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.rc_general.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.rc_general.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.AutoSizeIncludesTitle = True
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.DragDropSupport = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ItemContainer1})
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        'ItemContainer1
        '
        Me.ItemContainer1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.HorizontalItemAlignment = DevComponents.DotNetBar.eHorizontalItemsAlignment.Center
        Me.ItemContainer1.LayoutOrientation = DevComponents.DotNetBar.eOrientation.Vertical
        Me.ItemContainer1.Name = "ItemContainer1"
        Me.ItemContainer1.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_undo, Me.btn_redo})
        Me.ItemContainer1.TitleMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ItemContainer1.TitleVisible = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.cb_scenario, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.LabelX3, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'BlastManagementForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx4)
        Me.HelpButton = True
        Me.Name = "BlastManagementForm"
        Me.PanelEx4.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx8.ResumeLayout(False)
        Me.PanelEx8.PerformLayout()
        Me.PanelEx10.ResumeLayout(False)
        Me.PanelEx10.PerformLayout()
        Me.PanelEx9.ResumeLayout(False)
        Me.rcp_top_ribbon_bar.ResumeLayout(False)
        Me.RibbonPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PlanViewControl As BlastPlanViewControl
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents rcp_top_ribbon_bar As DevComponents.DotNetBar.Ribbon.RibbonClientPanel
    Friend WithEvents RibbonPanel1 As DevComponents.DotNetBar.RibbonPanel
    Friend WithEvents rc_calculators As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ButtonItem1 As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_realistic_view As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_relative_view As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_rs_view_settings As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents btn_relative_hole_view As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RingViewControl As BlastRingViewControl
    Friend WithEvents rc_general As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents PanelEx8 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx9 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx10 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents tree_blastColor As BlastColorTreeControl
    Friend WithEvents btn_show_wireframes As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_add_blast As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_assign_to_selected_blast As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_merge_blasts As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cb_scenario As ScenarioComboBox
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ItemContainer1 As DevComponents.DotNetBar.ItemContainer
    Friend WithEvents btn_undo As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_redo As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RibbonBar2 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents btn_help As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_delete_blast As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ExpandableSplitter2 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents ExpandableSplitter1 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
End Class
