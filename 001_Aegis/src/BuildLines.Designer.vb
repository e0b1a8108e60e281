Imports DevComponents.DotNetBar

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BuildLines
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BuildLines))
        Dim RingsDisplaySettings2 As Global.Aegis.AdjacentRingsDisplaySettings = New Global.Aegis.AdjacentRingsDisplaySettings()
        Dim LineStyle2 As Global.UUBase.Common.ObjectStyles.LineStyle2 = New Global.UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle5 As Global.UUBase.Common.ObjectStyles.LineStyle2 = New Global.UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle1 As Global.UUBase.Common.ObjectStyles.LineStyle2 = New Global.UUBase.Common.ObjectStyles.LineStyle2()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.ClearRingPointButton = New DevComponents.DotNetBar.ButtonItem()
        Me.AddNewLinesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RemoveSelectedLinesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ClearRingPoint1Button = New DevComponents.DotNetBar.ButtonItem()
        Me.ClearAllVerticesButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ScenariosTree = New Aegis.LightProjectTree(Me.components)
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.ButtonsPanel = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.RingViewPanel = New DevComponents.DotNetBar.PanelEx()
        Me.RibbonBar2 = New DevComponents.DotNetBar.RibbonBar()
        Me.HoleLayoutControl1 = New Aegis.HoleLayoutControl()
        Me.ExpandableSplitter2 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.WireframesPanel = New DevComponents.DotNetBar.PanelEx()
        Me.WireframeTree2D = New Aegis.WireframeTree2D()
        Me.NodeConnector2 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.ScenariosAndRingPanel = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.PolylineGrid = New Stroma.Grid.GridControl()
        Me.ExpandableSplitter3 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.RibbonBar3 = New DevComponents.DotNetBar.RibbonBar()
        Me.CloseButton = New DevComponents.DotNetBar.ButtonX()
        CType(Me.ScenariosTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonsPanel.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.RingViewPanel.SuspendLayout()
        Me.WireframesPanel.SuspendLayout()
        CType(Me.WireframeTree2D, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ScenariosAndRingPanel.SuspendLayout()
        Me.PanelEx3.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        '
        'ClearRingPointButton
        '
        resources.ApplyResources(Me.ClearRingPointButton, "ClearRingPointButton")
        Me.ClearRingPointButton.BeginGroup = True
        Me.ClearRingPointButton.Image = My.Resources.Resources.erase_16x16
        Me.ClearRingPointButton.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.ClearRingPointButton.Name = "ClearRingPointButton"
        Me.ClearRingPointButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ClearRingPointButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ClearRingPointButton.SuperTooltip"), resources.GetString("ClearRingPointButton.SuperTooltip1"), resources.GetString("ClearRingPointButton.SuperTooltip2"), My.Resources.Resources.erase_32x32, CType(resources.GetObject("ClearRingPointButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ClearRingPointButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("ClearRingPointButton.SuperTooltip5"), Boolean), CType(resources.GetObject("ClearRingPointButton.SuperTooltip6"), Boolean), CType(resources.GetObject("ClearRingPointButton.SuperTooltip7"), System.Drawing.Size)))
        '
        'AddNewLinesButton
        '
        resources.ApplyResources(Me.AddNewLinesButton, "AddNewLinesButton")
        Me.AddNewLinesButton.BeginGroup = True
        Me.AddNewLinesButton.Image = My.Resources.Resources.cells_row_add_16x16
        Me.AddNewLinesButton.Name = "AddNewLinesButton"
        Me.AddNewLinesButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.AddNewLinesButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("AddNewLinesButton.SuperTooltip"), resources.GetString("AddNewLinesButton.SuperTooltip1"), resources.GetString("AddNewLinesButton.SuperTooltip2"), My.Resources.Resources.cells_row_add_32x32, CType(resources.GetObject("AddNewLinesButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("AddNewLinesButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("AddNewLinesButton.SuperTooltip5"), Boolean), CType(resources.GetObject("AddNewLinesButton.SuperTooltip6"), Boolean), CType(resources.GetObject("AddNewLinesButton.SuperTooltip7"), System.Drawing.Size)))
        '
        'RemoveSelectedLinesButton
        '
        resources.ApplyResources(Me.RemoveSelectedLinesButton, "RemoveSelectedLinesButton")
        Me.RemoveSelectedLinesButton.BeginGroup = True
        Me.RemoveSelectedLinesButton.Image = My.Resources.Resources.cells_row_delete_16x16
        Me.RemoveSelectedLinesButton.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.RemoveSelectedLinesButton.Name = "RemoveSelectedLinesButton"
        Me.RemoveSelectedLinesButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.RemoveSelectedLinesButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("RemoveSelectedLinesButton.SuperTooltip"), resources.GetString("RemoveSelectedLinesButton.SuperTooltip1"), resources.GetString("RemoveSelectedLinesButton.SuperTooltip2"), My.Resources.Resources.cells_row_delete_32x32, CType(resources.GetObject("RemoveSelectedLinesButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("RemoveSelectedLinesButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("RemoveSelectedLinesButton.SuperTooltip5"), Boolean), CType(resources.GetObject("RemoveSelectedLinesButton.SuperTooltip6"), Boolean), CType(resources.GetObject("RemoveSelectedLinesButton.SuperTooltip7"), System.Drawing.Size)))
        '
        'ClearRingPoint1Button
        '
        resources.ApplyResources(Me.ClearRingPoint1Button, "ClearRingPoint1Button")
        Me.ClearRingPoint1Button.BeginGroup = True
        Me.ClearRingPoint1Button.Image = My.Resources.Resources.erase_16x16
        Me.ClearRingPoint1Button.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.ClearRingPoint1Button.Name = "ClearRingPoint1Button"
        Me.ClearRingPoint1Button.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ClearRingPoint1Button, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ClearRingPoint1Button.SuperTooltip"), resources.GetString("ClearRingPoint1Button.SuperTooltip1"), resources.GetString("ClearRingPoint1Button.SuperTooltip2"), My.Resources.Resources.erase_32x32, CType(resources.GetObject("ClearRingPoint1Button.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ClearRingPoint1Button.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("ClearRingPoint1Button.SuperTooltip5"), Boolean), CType(resources.GetObject("ClearRingPoint1Button.SuperTooltip6"), Boolean), CType(resources.GetObject("ClearRingPoint1Button.SuperTooltip7"), System.Drawing.Size)))
        '
        'ClearAllVerticesButton
        '
        resources.ApplyResources(Me.ClearAllVerticesButton, "ClearAllVerticesButton")
        Me.ClearAllVerticesButton.BeginGroup = True
        Me.ClearAllVerticesButton.Image = My.Resources.Resources.cells_erase_16x16
        Me.ClearAllVerticesButton.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.ClearAllVerticesButton.Name = "ClearAllVerticesButton"
        Me.ClearAllVerticesButton.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.ClearAllVerticesButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ClearAllVerticesButton.SuperTooltip"), resources.GetString("ClearAllVerticesButton.SuperTooltip1"), resources.GetString("ClearAllVerticesButton.SuperTooltip2"), My.Resources.Resources.cells_erase_32x32, CType(resources.GetObject("ClearAllVerticesButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ClearAllVerticesButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("ClearAllVerticesButton.SuperTooltip5"), Boolean), CType(resources.GetObject("ClearAllVerticesButton.SuperTooltip6"), Boolean), CType(resources.GetObject("ClearAllVerticesButton.SuperTooltip7"), System.Drawing.Size)))
        '
        'ScenariosTree
        '
        resources.ApplyResources(Me.ScenariosTree, "ScenariosTree")
        Me.ScenariosTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.ScenariosTree.AllowDrop = True
        Me.ScenariosTree.AllowExternalDrop = False
        Me.ScenariosTree.AlternateRowColor = System.Drawing.Color.Snow
        Me.ScenariosTree.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.ScenariosTree.BackgroundStyle.Class = "TreeBorderKey"
        Me.ScenariosTree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ScenariosTree.CellEdit = True
        Me.ScenariosTree.CollapseNonActiveScenariosAndStopes = False
        Me.ScenariosTree.DragDropEnabled = False
        Me.ScenariosTree.DragDropNodeCopyEnabled = False
        Me.ScenariosTree.GridColumnLineResizeEnabled = True
        Me.ScenariosTree.GridLinesColor = System.Drawing.Color.White
        Me.ScenariosTree.HotTracking = True
        Me.ScenariosTree.IsMetric = True
        Me.ScenariosTree.KeyboardSearchEnabled = False
        Me.ScenariosTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.ScenariosTree.MultiNodeDragCountVisible = False
        Me.ScenariosTree.MultiNodeDragDropAllowed = False
        Me.ScenariosTree.Name = "ScenariosTree"
        Me.ScenariosTree.NodesConnector = Me.NodeConnector1
        Me.ScenariosTree.NodeStyle = Me.ElementStyle1
        Me.ScenariosTree.PathSeparator = ";"
        Me.ScenariosTree.Styles.Add(Me.ElementStyle1)
        Me.SuperTooltip1.SetSuperTooltip(Me.ScenariosTree, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ScenariosTree.SuperTooltip"), resources.GetString("ScenariosTree.SuperTooltip1"), resources.GetString("ScenariosTree.SuperTooltip2"), CType(resources.GetObject("ScenariosTree.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ScenariosTree.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("ScenariosTree.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("ScenariosTree.SuperTooltip6"), Boolean), CType(resources.GetObject("ScenariosTree.SuperTooltip7"), Boolean), CType(resources.GetObject("ScenariosTree.SuperTooltip8"), System.Drawing.Size)))
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "Element"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'ButtonsPanel
        '
        resources.ApplyResources(Me.ButtonsPanel, "ButtonsPanel")
        Me.ButtonsPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.ButtonsPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ButtonsPanel.Controls.Add(Me.PanelEx1)
        Me.ButtonsPanel.Controls.Add(Me.CloseButton)
        Me.ButtonsPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.ButtonsPanel.Name = "ButtonsPanel"
        Me.ButtonsPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ButtonsPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ButtonsPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ButtonsPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.ButtonsPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ButtonsPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ButtonsPanel.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.ButtonsPanel, CType(resources.GetObject("ButtonsPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.RingViewPanel)
        Me.PanelEx1.Controls.Add(Me.ExpandableSplitter2)
        Me.PanelEx1.Controls.Add(Me.WireframesPanel)
        Me.PanelEx1.Controls.Add(Me.ExpandableSplitter1)
        Me.PanelEx1.Controls.Add(Me.ScenariosAndRingPanel)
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
        'RingViewPanel
        '
        resources.ApplyResources(Me.RingViewPanel, "RingViewPanel")
        Me.RingViewPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.RingViewPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RingViewPanel.Controls.Add(Me.RibbonBar2)
        Me.RingViewPanel.Controls.Add(Me.HoleLayoutControl1)
        Me.RingViewPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.RingViewPanel.Name = "RingViewPanel"
        Me.RingViewPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.RingViewPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.RingViewPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.RingViewPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.RingViewPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.RingViewPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.RingViewPanel.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.RingViewPanel, CType(resources.GetObject("RingViewPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonBar2
        '
        resources.ApplyResources(Me.RibbonBar2, "RibbonBar2")
        Me.RibbonBar2.AutoOverflowEnabled = True
        Me.RibbonBar2.BackgroundHoverEnabled = False
        '
        '
        '
        Me.RibbonBar2.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.ContainerControlProcessDialogKey = True
        Me.RibbonBar2.DragDropSupport = True
        Me.RibbonBar2.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ClearRingPointButton})
        Me.RibbonBar2.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar2.Name = "RibbonBar2"
        Me.RibbonBar2.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar2, CType(resources.GetObject("RibbonBar2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        '
        '
        Me.RibbonBar2.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar2.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar2.TitleVisible = False
        '
        'HoleLayoutControl1
        '
        resources.ApplyResources(Me.HoleLayoutControl1, "HoleLayoutControl1")
        LineStyle2.Color = System.Drawing.Color.LightGray
        LineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
        LineStyle2.Thickness = 1.0!
        RingsDisplaySettings2.AdjacentRingsHoleStyle = LineStyle2
        RingsDisplaySettings2.AdjacentRingTolerance = 0.1R
        RingsDisplaySettings2.ShowAdjacentRings = False
        Me.HoleLayoutControl1.AdjacentRingsSettings = RingsDisplaySettings2
        Me.HoleLayoutControl1.AllowEdit = False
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
        Me.HoleLayoutControl1.IgnoreMeshTransparency = True
        Me.HoleLayoutControl1.Legend = Nothing
        Me.HoleLayoutControl1.LightTableRingsAhead = 0
        LineStyle5.Color = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        LineStyle5.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle5.Thickness = 0.01!
        Me.HoleLayoutControl1.LightTableRingsAheadLineStyle = LineStyle5
        Me.HoleLayoutControl1.LightTableRingsBehind = 0
        LineStyle1.Color = System.Drawing.Color.FromArgb(CType(CType(125, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(100, Byte), Integer), CType(CType(0, Byte), Integer))
        LineStyle1.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle1.Thickness = 0.01!
        Me.HoleLayoutControl1.LightTableRingsBehindLineStyle = LineStyle1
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
        Me.HoleLayoutControl1.ShowLightTableHoles = False
        Me.HoleLayoutControl1.ShowMeasureButton = False
        Me.HoleLayoutControl1.ShowPivotRegionButton = False
        Me.HoleLayoutControl1.ShowPlannedHoles = False
        Me.HoleLayoutControl1.ShowScaleButton = False
        Me.HoleLayoutControl1.ShowSectionSlider = False
        Me.HoleLayoutControl1.ShowSelectionButtons = False
        Me.HoleLayoutControl1.ShowSlotBackground = False
        Me.HoleLayoutControl1.ShowViewIn3DButton = False
        Me.HoleLayoutControl1.SlotHoleOutOfPlaneStyle = System.Drawing.Drawing2D.DashStyle.Dot
        Me.HoleLayoutControl1.SlotSelected = False
        Me.SuperTooltip1.SetSuperTooltip(Me.HoleLayoutControl1, CType(resources.GetObject("HoleLayoutControl1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.HoleLayoutControl1.Surveyedholecolor = System.Drawing.Color.Empty
        Me.HoleLayoutControl1.Surveyedholelinestyle = System.Drawing.Drawing2D.DashStyle.Solid
        Me.HoleLayoutControl1.Surveyedholescale = 0.0!
        Me.HoleLayoutControl1.ToolbarColor = System.Drawing.Color.Transparent
        Me.HoleLayoutControl1.TopColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.HoleLayoutControl1.ViewportTextColor = System.Drawing.Color.Empty
        '
        'ExpandableSplitter2
        '
        resources.ApplyResources(Me.ExpandableSplitter2, "ExpandableSplitter2")
        Me.ExpandableSplitter2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter2.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter2.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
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
        Me.SuperTooltip1.SetSuperTooltip(Me.ExpandableSplitter2, CType(resources.GetObject("ExpandableSplitter2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ExpandableSplitter2.TabStop = False
        '
        'WireframesPanel
        '
        resources.ApplyResources(Me.WireframesPanel, "WireframesPanel")
        Me.WireframesPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.WireframesPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.WireframesPanel.Controls.Add(Me.WireframeTree2D)
        Me.WireframesPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.WireframesPanel.Name = "WireframesPanel"
        Me.WireframesPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.WireframesPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.WireframesPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.WireframesPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.WireframesPanel.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.WireframesPanel, CType(resources.GetObject("WireframesPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'WireframeTree2D
        '
        resources.ApplyResources(Me.WireframeTree2D, "WireframeTree2D")
        Me.WireframeTree2D.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.WireframeTree2D.AllowDrop = True
        Me.WireframeTree2D.AllowExternalDrop = False
        Me.WireframeTree2D.AlternateRowColor = System.Drawing.Color.Snow
        Me.WireframeTree2D.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.WireframeTree2D.BackgroundStyle.Class = "TreeBorderKey"
        Me.WireframeTree2D.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.WireframeTree2D.CellEdit = True
        Me.WireframeTree2D.DragDropEnabled = False
        Me.WireframeTree2D.DragDropNodeCopyEnabled = False
        Me.WireframeTree2D.GridColumnLineResizeEnabled = True
        Me.WireframeTree2D.GridLinesColor = System.Drawing.Color.White
        Me.WireframeTree2D.HotTracking = True
        Me.WireframeTree2D.KeyboardSearchEnabled = False
        Me.WireframeTree2D.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.WireframeTree2D.MultiNodeDragCountVisible = False
        Me.WireframeTree2D.MultiNodeDragDropAllowed = False
        Me.WireframeTree2D.Name = "WireframeTree2D"
        Me.WireframeTree2D.NodesConnector = Me.NodeConnector2
        Me.WireframeTree2D.NodeStyle = Me.ElementStyle2
        Me.WireframeTree2D.PathSeparator = ";"
        Me.WireframeTree2D.Styles.Add(Me.ElementStyle2)
        Me.SuperTooltip1.SetSuperTooltip(Me.WireframeTree2D, CType(resources.GetObject("WireframeTree2D.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'NodeConnector2
        '
        Me.NodeConnector2.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle2
        '
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Name = "Element"
        Me.ElementStyle2.TextColor = System.Drawing.SystemColors.ControlText
        '
        'ExpandableSplitter1
        '
        resources.ApplyResources(Me.ExpandableSplitter1, "ExpandableSplitter1")
        Me.ExpandableSplitter1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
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
        Me.ExpandableSplitter1.Name = "ExpandableSplitter1"
        Me.ExpandableSplitter1.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.SuperTooltip1.SetSuperTooltip(Me.ExpandableSplitter1, CType(resources.GetObject("ExpandableSplitter1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ExpandableSplitter1.TabStop = False
        '
        'ScenariosAndRingPanel
        '
        resources.ApplyResources(Me.ScenariosAndRingPanel, "ScenariosAndRingPanel")
        Me.ScenariosAndRingPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.ScenariosAndRingPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ScenariosAndRingPanel.Controls.Add(Me.PanelEx3)
        Me.ScenariosAndRingPanel.Controls.Add(Me.ExpandableSplitter3)
        Me.ScenariosAndRingPanel.Controls.Add(Me.PanelEx2)
        Me.ScenariosAndRingPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.ScenariosAndRingPanel.Name = "ScenariosAndRingPanel"
        Me.ScenariosAndRingPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ScenariosAndRingPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ScenariosAndRingPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ScenariosAndRingPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.ScenariosAndRingPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ScenariosAndRingPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ScenariosAndRingPanel.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.ScenariosAndRingPanel, CType(resources.GetObject("ScenariosAndRingPanel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'PanelEx3
        '
        resources.ApplyResources(Me.PanelEx3, "PanelEx3")
        Me.PanelEx3.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx3.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx3.Controls.Add(Me.RibbonBar1)
        Me.PanelEx3.Controls.Add(Me.PolylineGrid)
        Me.PanelEx3.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx3.Name = "PanelEx3"
        Me.PanelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx3.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx3.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx3.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx3, CType(resources.GetObject("PanelEx3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonBar1
        '
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.BackgroundHoverEnabled = False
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
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.AddNewLinesButton, Me.RemoveSelectedLinesButton})
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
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
        Me.RibbonBar1.TitleVisible = False
        '
        'PolylineGrid
        '
        resources.ApplyResources(Me.PolylineGrid, "PolylineGrid")
        Me.PolylineGrid.AllowEdit = True
        Me.PolylineGrid.AllowMultipleSelection = True
        Me.PolylineGrid.DataSource = Nothing
        Me.PolylineGrid.DefaultRowHeight = 0
        Me.PolylineGrid.DisplayBaseUnits = False
        Me.PolylineGrid.GridStyle = Stroma.Grid.GridControl.GridLinesDisplayType1.HorizontalOnly
        Me.PolylineGrid.GridTitle = Nothing
        Me.PolylineGrid.HScrollOffset = 0
        Me.PolylineGrid.InitialActiveRow = DevComponents.DotNetBar.SuperGrid.RelativeRow.FirstRow
        Me.PolylineGrid.Name = "PolylineGrid"
        Me.PolylineGrid.SelectionGranularity = DevComponents.DotNetBar.SuperGrid.SelectionGranularity.Row
        Me.PolylineGrid.ShowCheckBoxes = False
        Me.PolylineGrid.ShowColumnHeaders = False
        Me.PolylineGrid.ShowRowHeaders = False
        Me.SuperTooltip1.SetSuperTooltip(Me.PolylineGrid, CType(resources.GetObject("PolylineGrid.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PolylineGrid.VScrollOffset = 0
        '
        'ExpandableSplitter3
        '
        resources.ApplyResources(Me.ExpandableSplitter3, "ExpandableSplitter3")
        Me.ExpandableSplitter3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter3.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter3.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandableSplitter3.ExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter3.ExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter3.ExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter3.ExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter3.GripDarkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter3.GripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter3.GripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter3.GripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter3.HotBackColor = System.Drawing.Color.FromArgb(CType(CType(252, Byte), Integer), CType(CType(151, Byte), Integer), CType(CType(61, Byte), Integer))
        Me.ExpandableSplitter3.HotBackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(184, Byte), Integer), CType(CType(94, Byte), Integer))
        Me.ExpandableSplitter3.HotBackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground2
        Me.ExpandableSplitter3.HotBackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemPressedBackground
        Me.ExpandableSplitter3.HotExpandFillColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter3.HotExpandFillColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter3.HotExpandLineColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ExpandableSplitter3.HotExpandLineColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.ExpandableSplitter3.HotGripDarkColor = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter3.HotGripDarkColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter3.HotGripLightColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ExpandableSplitter3.HotGripLightColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.ExpandableSplitter3.Name = "ExpandableSplitter3"
        Me.ExpandableSplitter3.Style = DevComponents.DotNetBar.eSplitterStyle.Office2007
        Me.SuperTooltip1.SetSuperTooltip(Me.ExpandableSplitter3, CType(resources.GetObject("ExpandableSplitter3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.ExpandableSplitter3.TabStop = False
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx2.Controls.Add(Me.RibbonBar3)
        Me.PanelEx2.Controls.Add(Me.ScenariosTree)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx2, CType(resources.GetObject("PanelEx2.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RibbonBar3
        '
        resources.ApplyResources(Me.RibbonBar3, "RibbonBar3")
        Me.RibbonBar3.AutoOverflowEnabled = True
        Me.RibbonBar3.BackgroundHoverEnabled = False
        '
        '
        '
        Me.RibbonBar3.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.ContainerControlProcessDialogKey = True
        Me.RibbonBar3.DragDropSupport = True
        Me.RibbonBar3.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ClearRingPoint1Button, Me.ClearAllVerticesButton})
        Me.RibbonBar3.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.RibbonBar3.Name = "RibbonBar3"
        Me.RibbonBar3.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.RibbonBar3, CType(resources.GetObject("RibbonBar3.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        '
        '
        Me.RibbonBar3.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar3.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar3.TitleVisible = False
        '
        'CloseButton
        '
        resources.ApplyResources(Me.CloseButton, "CloseButton")
        Me.CloseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CloseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.CloseButton, CType(resources.GetObject("CloseButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'BuildLines
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ButtonsPanel)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BuildLines"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        CType(Me.ScenariosTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ButtonsPanel.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.RingViewPanel.ResumeLayout(False)
        Me.WireframesPanel.ResumeLayout(False)
        CType(Me.WireframeTree2D, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ScenariosAndRingPanel.ResumeLayout(False)
        Me.PanelEx3.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HoleLayoutControl1 As HoleLayoutControl
    Friend WithEvents CloseButton As ButtonX
    Friend WithEvents ButtonsPanel As PanelEx
    Friend WithEvents PanelEx1 As PanelEx
    Friend WithEvents RingViewPanel As PanelEx
    Friend WithEvents ExpandableSplitter2 As ExpandableSplitter
    Friend WithEvents WireframesPanel As PanelEx
    Friend WithEvents ExpandableSplitter1 As ExpandableSplitter
    Friend WithEvents ScenariosAndRingPanel As PanelEx
    Friend WithEvents WireframeTree2D As WireframeTree2D
    Friend WithEvents NodeConnector2 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ScenariosTree As LightProjectTree
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ExpandableSplitter3 As ExpandableSplitter
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PolylineGrid As Stroma.Grid.GridControl
    Private WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents RemoveSelectedLinesButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents AddNewLinesButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Private WithEvents RibbonBar2 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents ClearRingPointButton As DevComponents.DotNetBar.ButtonItem
    Private WithEvents RibbonBar3 As DevComponents.DotNetBar.RibbonBar
    Private WithEvents ClearRingPoint1Button As DevComponents.DotNetBar.ButtonItem
    Private WithEvents ClearAllVerticesButton As DevComponents.DotNetBar.ButtonItem
End Class
