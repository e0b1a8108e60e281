<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UnDrilledHolesForm
    Inherits Aegis.ChildFormSuperClass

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UnDrilledHolesForm))
        Dim AdjacentRingsDisplaySettings5 As Aegis.AdjacentRingsDisplaySettings = New Aegis.AdjacentRingsDisplaySettings()
        Dim LineStyle9 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim lineStyle10 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim lineStyle11 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.ExpandableSplitter2 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.HoleLayoutControl1 = New Aegis.HoleLayoutControl()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.ProjectTreeControl = New ProjectTree.ProjectTreeControl()
        Me.StromaGrid1 = New CalteNor.StromaGrid()
        Me.btnCancel = New DevComponents.DotNetBar.ButtonX()
        Me.btnOK = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.PanelEx3)
        Me.PanelEx1.Controls.Add(Me.btnCancel)
        Me.PanelEx1.Controls.Add(Me.btnOK)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'PanelEx3
        '
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx3.Controls.Add(Me.ExpandableSplitter2)
        Me.PanelEx3.Controls.Add(Me.StromaGrid1)
        Me.PanelEx3.Controls.Add(Me.PanelEx2)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx3.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        '
        'ExpandableSplitter2
        '
        resources.ApplyResources(Me.ExpandableSplitter2, "ExpandableSplitter2")
        Me.ExpandableSplitter2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter2.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter2.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandableSplitter2.ExpandableControl = Me.PanelEx2
        Me.ExpandableSplitter2.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter2.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter2.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter2.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter2.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter2.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter2.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter2.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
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
        Me.ExpandableSplitter2.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.ExpandableSplitter2.Name = "ExpandableSplitter2"
        Me.ExpandableSplitter2.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.ExpandableSplitter2.TabStop = False
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.HoleLayoutControl1)
        Me.PanelEx2.Controls.Add(Me.ExpandableSplitter1)
        Me.PanelEx2.Controls.Add(Me.ProjectTreeControl)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'HoleLayoutControl1
        '
        resources.ApplyResources(Me.HoleLayoutControl1, "HoleLayoutControl1")
        LineStyle9.Color = System.Drawing.Color.LightGray
        LineStyle9.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle9.Thickness = 1!
        AdjacentRingsDisplaySettings5.AdjacentRingsHoleStyle = LineStyle9
        AdjacentRingsDisplaySettings5.AdjacentRingTolerance = 0.1R
        AdjacentRingsDisplaySettings5.ShowAdjacentRings = False
        Me.HoleLayoutControl1.AdjacentRingsSettings = AdjacentRingsDisplaySettings5
        Me.HoleLayoutControl1.AllowEdit = True
        Me.HoleLayoutControl1.BlockModel = Nothing
        Me.HoleLayoutControl1.BlockModelDisplayParameters = Nothing
        Me.HoleLayoutControl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HoleLayoutControl1.BottomColor = System.Drawing.Color.White
        Me.HoleLayoutControl1.CacheViewport = True
        Me.HoleLayoutControl1.CadEntities = Nothing
        Me.HoleLayoutControl1.CADMeshes = Nothing
        Me.HoleLayoutControl1.ControlGlobalSettings = Nothing
        Me.HoleLayoutControl1.ControlParentForm = Nothing
        Me.HoleLayoutControl1.ControlSelfContained = False
        Me.HoleLayoutControl1.ControlStateManager = Nothing
        Me.HoleLayoutControl1.DisplayBaseUnits = False
        Me.HoleLayoutControl1.DisplayFieldSlices = True
        Me.HoleLayoutControl1.DisplayHiddenMeshes = False
        Me.HoleLayoutControl1.DrillDirectionIndicatorColor = System.Drawing.Color.Black
        Me.HoleLayoutControl1.DrillingRangeSelected = False
        Me.HoleLayoutControl1.DrillMastColor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.HoleCollarPivotLineColor = System.Drawing.Color.DarkGray
        Me.HoleLayoutControl1.HoleCollarPivotLineStyle = System.Drawing.Drawing2D.DashStyle.Dash
        Me.HoleLayoutControl1.HoleColor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.HoleLineStyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.HoleLayoutControl1.HoleScale = 1.0!
        Me.HoleLayoutControl1.IgnoreMeshTransparency = False
        Me.HoleLayoutControl1.Legend = Nothing
        Me.HoleLayoutControl1.LightTableRingsAhead = 0
        lineStyle10.Color = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        lineStyle10.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        lineStyle10.Thickness = 0.01!
        Me.HoleLayoutControl1.LightTableRingsAheadLineStyle = lineStyle10
        Me.HoleLayoutControl1.LightTableRingsBehind = 0
        lineStyle11.Color = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer))
        lineStyle11.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        lineStyle11.Thickness = 0.01!
        Me.HoleLayoutControl1.LightTableRingsBehindLineStyle = lineStyle11
        Me.HoleLayoutControl1.Measuring = False
        Me.HoleLayoutControl1.Name = "HoleLayoutControl1"
        Me.HoleLayoutControl1.PivotingRegionColor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.PivotPointColor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.PlannedHoleColor = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.HoleLayoutControl1.PlannedHoleDash = System.Drawing.Drawing2D.DashStyle.Dot
        Me.HoleLayoutControl1.PlannedHoleThickness = 0.01!
        Me.HoleLayoutControl1.PointMarker = Nothing
        Me.HoleLayoutControl1.ReferenceLineColor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.RingSet = Nothing
        Me.HoleLayoutControl1.SelectedCharge = Nothing
        Me.HoleLayoutControl1.SelectedHole = Nothing
        Me.HoleLayoutControl1.SelectedPrimer = Nothing
        Me.HoleLayoutControl1.SelectedRing = Nothing
        Me.HoleLayoutControl1.SelectedSlotDeck = Nothing
        Me.HoleLayoutControl1.SelectionMode = Aegis.HoleLayoutControl.SelectionType.Holes
        Me.HoleLayoutControl1.ShowDisplayPlaneButton = False
        Me.HoleLayoutControl1.ShowHoleCollarPivotLines = False
        Me.HoleLayoutControl1.ShowHoleLabels = False
        Me.HoleLayoutControl1.ShowLightTableHoles = False
        Me.HoleLayoutControl1.ShowMeasureButton = False
        Me.HoleLayoutControl1.ShowPivotRegionButton = False
        Me.HoleLayoutControl1.ShowPlannedHoles = False
        Me.HoleLayoutControl1.ShowScaleButton = False
        Me.HoleLayoutControl1.ShowSectionSlider = True
        Me.HoleLayoutControl1.ShowSelectionButtons = False
        Me.HoleLayoutControl1.ShowSlotBackground = False
        Me.HoleLayoutControl1.ShowViewIn3DButton = False
        Me.HoleLayoutControl1.SlotHoleOutOfPlaneStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.HoleLayoutControl1.SlotSelected = False
        Me.HoleLayoutControl1.Surveyedholecolor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.Surveyedholelinestyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.HoleLayoutControl1.Surveyedholescale = 0!
        Me.HoleLayoutControl1.ToolbarColor = System.Drawing.Color.Transparent
        Me.HoleLayoutControl1.TopColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.HoleLayoutControl1.ViewportTextColor = System.Drawing.Color.Empty
        '
        'ExpandableSplitter1
        '
        resources.ApplyResources(Me.ExpandableSplitter1, "ExpandableSplitter1")
        Me.ExpandableSplitter1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandableSplitter1.ExpandableControl = Me.ProjectTreeControl
        Me.ExpandableSplitter1.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter1.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter1.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter1.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter1.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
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
        Me.ExpandableSplitter1.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.ExpandableSplitter1.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.ExpandableSplitter1.TabStop = False
        '
        'ProjectTreeControl
        '
        resources.ApplyResources(Me.ProjectTreeControl, "ProjectTreeControl")
        Me.ProjectTreeControl.AllowActions = False
        Me.ProjectTreeControl.AllowMeshAssignment = True
        Me.ProjectTreeControl.AllowRename = False
        Me.ProjectTreeControl.BlastNode.Font = Nothing
        Me.ProjectTreeControl.BlastNode.Height = 20
        Me.ProjectTreeControl.BlastNode.Icon = Nothing
        Me.ProjectTreeControl.BlastResultNode.Font = Nothing
        Me.ProjectTreeControl.BlastResultNode.Height = 20
        Me.ProjectTreeControl.BlastResultNode.Icon = Nothing
        Me.ProjectTreeControl.BlockModelNode.Font = Nothing
        Me.ProjectTreeControl.BlockModelNode.Height = 20
        Me.ProjectTreeControl.BlockModelNode.Icon = Nothing
        Me.ProjectTreeControl.ComparisonNode.Font = Nothing
        Me.ProjectTreeControl.ComparisonNode.Height = 20
        Me.ProjectTreeControl.ComparisonNode.Icon = Nothing
        Me.ProjectTreeControl.CostsAppliedNode.Font = Nothing
        Me.ProjectTreeControl.CostsAppliedNode.Height = 20
        Me.ProjectTreeControl.CostsAppliedNode.Icon = Nothing
        Me.ProjectTreeControl.DrillNode.Font = Nothing
        Me.ProjectTreeControl.DrillNode.Height = 20
        Me.ProjectTreeControl.DrillNode.Icon = Nothing
        Me.ProjectTreeControl.ExplosiveNode.Font = Nothing
        Me.ProjectTreeControl.ExplosiveNode.Height = 20
        Me.ProjectTreeControl.ExplosiveNode.Icon = Nothing
        Me.ProjectTreeControl.FieldlNode.Font = Nothing
        Me.ProjectTreeControl.FieldlNode.Height = 20
        Me.ProjectTreeControl.FieldlNode.Icon = Nothing
        Me.ProjectTreeControl.GeneralContainerNode.Font = Nothing
        Me.ProjectTreeControl.GeneralContainerNode.Height = 20
        Me.ProjectTreeControl.GeneralContainerNode.Icon = Nothing
        Me.ProjectTreeControl.GeneralContainerNode.OpenIcon = Nothing
        Me.ProjectTreeControl.MeshContainerNode.Font = Nothing
        Me.ProjectTreeControl.MeshContainerNode.Height = 20
        Me.ProjectTreeControl.MeshContainerNode.Icon = My.Resources.Resources.wireframe_collection_folder_closed_16x16
        Me.ProjectTreeControl.MeshContainerNode.OpenIcon = My.Resources.Resources.wireframe_collection_folder_open_16x16
        Me.ProjectTreeControl.MeshGroupContainerNode.Font = Nothing
        Me.ProjectTreeControl.MeshGroupContainerNode.Height = 20
        Me.ProjectTreeControl.MeshGroupContainerNode.Icon = My.Resources.Resources.meshes_16x16
        Me.ProjectTreeControl.MeshGroupContainerNode.OpenIcon = My.Resources.Resources.meshes_16x16
        Me.ProjectTreeControl.MeshNode.Font = Nothing
        Me.ProjectTreeControl.MeshNode.Height = 20
        Me.ProjectTreeControl.MeshNode.Icon = My.Resources.Resources.mesh_16x16
        Me.ProjectTreeControl.MineNode.Font = Nothing
        Me.ProjectTreeControl.MineNode.Height = 20
        Me.ProjectTreeControl.MineNode.Icon = Nothing
        Me.ProjectTreeControl.Name = "ProjectTreeControl"
        Me.ProjectTreeControl.OreNode.Font = Nothing
        Me.ProjectTreeControl.OreNode.Height = 20
        Me.ProjectTreeControl.OreNode.Icon = Nothing
        Me.ProjectTreeControl.PathNode.Font = Nothing
        Me.ProjectTreeControl.PathNode.Height = 20
        Me.ProjectTreeControl.PathNode.Icon = Nothing
        Me.ProjectTreeControl.ProjectNode.Font = Nothing
        Me.ProjectTreeControl.ProjectNode.Height = 20
        Me.ProjectTreeControl.ProjectNode.Icon = Nothing
        Me.ProjectTreeControl.ProjectTree = Nothing
        Me.ProjectTreeControl.ReferenceLineNode.Font = Nothing
        Me.ProjectTreeControl.ReferenceLineNode.Height = 20
        Me.ProjectTreeControl.ReferenceLineNode.Icon = Nothing
        Me.ProjectTreeControl.ReportNode.Font = Nothing
        Me.ProjectTreeControl.ReportNode.Height = 20
        Me.ProjectTreeControl.ReportNode.Icon = Nothing
        Me.ProjectTreeControl.RingCollectionNode.Font = Nothing
        Me.ProjectTreeControl.RingCollectionNode.Height = 20
        Me.ProjectTreeControl.RingCollectionNode.Icon = Nothing
        Me.ProjectTreeControl.RingCollectionNode.OpenIcon = Nothing
        Me.ProjectTreeControl.RingNode.Font = Nothing
        Me.ProjectTreeControl.RingNode.Height = 20
        Me.ProjectTreeControl.RingNode.Icon = Nothing
        Me.ProjectTreeControl.RingSetContainerNode.Font = Nothing
        Me.ProjectTreeControl.RingSetContainerNode.Height = 20
        Me.ProjectTreeControl.RingSetContainerNode.Icon = Nothing
        Me.ProjectTreeControl.RingSetContainerNode.OpenIcon = Nothing
        Me.ProjectTreeControl.ScenarioNode.Font = Nothing
        Me.ProjectTreeControl.ScenarioNode.Height = 20
        Me.ProjectTreeControl.ScenarioNode.Icon = Nothing
        Me.ProjectTreeControl.ShowContextMenus = True
        Me.ProjectTreeControl.ShowProjectRoot = False
        '
        'StromaGrid1
        '
        resources.ApplyResources(Me.StromaGrid1, "StromaGrid1")
        Me.StromaGrid1.DataSource = Nothing
        Me.StromaGrid1.DisplayBaseUnits = False
        Me.StromaGrid1.MainTitle = ""
        Me.StromaGrid1.MaxNumberOfGroups = 4
        Me.StromaGrid1.Name = "StromaGrid1"
        Me.StromaGrid1.PreventNonNumericPaste = False
        Me.StromaGrid1.RetainEmptyEntries = False
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnCancel.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnOK.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'UnDrilledHolesForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Undrilled_holes"
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btnCancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btnOK As DevComponents.DotNetBar.ButtonX
    Friend WithEvents StromaGrid1 As CalteNor.StromaGrid
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ProjectTreeControl As ProjectTree.ProjectTreeControl
    Friend WithEvents HoleLayoutControl1 As HoleLayoutControl
    Friend WithEvents ExpandableSplitter1 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ExpandableSplitter2 As DevComponents.DotNetBar.ExpandableSplitter
End Class
