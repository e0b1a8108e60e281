<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ComparisonForm2
    Inherits ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ComparisonForm2))
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.ButtonSendToPrinter = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonCopyClipboard = New DevComponents.DotNetBar.ButtonItem()
        Me.BackgroundPanel = New DevComponents.DotNetBar.PanelEx()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.UnitNumericDisplayTextboxResolution = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.ButtonPrint = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_export_meshes = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.OutsidePanel = New DevComponents.DotNetBar.PanelEx()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.PanelLeft = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.PropertyViewer1 = New Aegis.PropertyViewer()
        Me.ExpandableSplitter2 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.ProjectTreeControl1 = New ProjectTree.ProjectTreeControl()
        Me.RightPanel = New DevComponents.DotNetBar.PanelEx()
        Me.WarningLabel1 = New Aegis.NotificationLabel()
        Me.ProgressBar1 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.BackgroundPanel.SuspendLayout()
        Me.RibbonBar1.SuspendLayout()
        Me.OutsidePanel.SuspendLayout()
        Me.PanelLeft.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ButtonSendToPrinter
        '
        Me.ButtonSendToPrinter.Name = "ButtonSendToPrinter"
        resources.ApplyResources(Me.ButtonSendToPrinter, "ButtonSendToPrinter")
        '
        'ButtonCopyClipboard
        '
        Me.ButtonCopyClipboard.Name = "ButtonCopyClipboard"
        resources.ApplyResources(Me.ButtonCopyClipboard, "ButtonCopyClipboard")
        '
        'BackgroundPanel
        '
        Me.BackgroundPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.BackgroundPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.BackgroundPanel.Controls.Add(Me.okButton)
        Me.BackgroundPanel.Controls.Add(Me.RibbonBar1)
        Me.BackgroundPanel.Controls.Add(Me.OutsidePanel)
        Me.BackgroundPanel.Controls.Add(Me.WarningLabel1)
        Me.BackgroundPanel.Controls.Add(Me.ProgressBar1)
        Me.BackgroundPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.BackgroundPanel, "BackgroundPanel")
        Me.BackgroundPanel.Name = "BackgroundPanel"
        Me.BackgroundPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.BackgroundPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.BackgroundPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.BackgroundPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.BackgroundPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.BackgroundPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.BackgroundPanel.Style.GradientAngle = 90
        '
        'okButton
        '
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.okButton.Name = "okButton"
        Me.okButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        '
        '
        '
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        Me.RibbonBar1.Controls.Add(Me.UnitNumericDisplayTextboxResolution)
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.DragDropSupport = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonPrint, Me.btn_export_meshes, Me.LabelItem1})
        Me.RibbonBar1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        '
        '
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        '
        '
        '
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleVisible = False
        Me.RibbonBar1.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'UnitNumericDisplayTextboxResolution
        '
        resources.ApplyResources(Me.UnitNumericDisplayTextboxResolution, "UnitNumericDisplayTextboxResolution")
        Me.UnitNumericDisplayTextboxResolution.DefaultUnit = ""
        Me.UnitNumericDisplayTextboxResolution.DisplayBaseUnits = True
        Me.UnitNumericDisplayTextboxResolution.IsEditable = True
        DoubleMinMaxComparer1.MaximumValue = 1.7976931348623157E+308R
        DoubleMinMaxComparer1.MinimumValue = -1.7976931348623157E+308R
        Me.UnitNumericDisplayTextboxResolution.MinMaxCompare = DoubleMinMaxComparer1
        Me.UnitNumericDisplayTextboxResolution.Name = "UnitNumericDisplayTextboxResolution"
        Me.UnitNumericDisplayTextboxResolution.NumericTextBoxWidth = 55
        Me.UnitNumericDisplayTextboxResolution.RoundingProvider = Nothing
        Me.UnitNumericDisplayTextboxResolution.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.UnitNumericDisplayTextboxResolution.TextboxEnabled = True
        Me.UnitNumericDisplayTextboxResolution.Units = Nothing
        Me.UnitNumericDisplayTextboxResolution.Value = 0.0R
        '
        'ButtonPrint
        '
        Me.ButtonPrint.Image = My.Resources.print_48x48
        Me.ButtonPrint.ImageFixedSize = New System.Drawing.Size(32, 32)
        Me.ButtonPrint.Name = "ButtonPrint"
        Me.ButtonPrint.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonSendToPrinter, Me.ButtonCopyClipboard})
        Me.ButtonPrint.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonPrint, "ButtonPrint")
        '
        'btn_export_meshes
        '
        Me.btn_export_meshes.Image = My.Resources.mesh_to_project_tree_32x32
        Me.btn_export_meshes.ImagePosition = DevComponents.DotNetBar.eImagePosition.Top
        Me.btn_export_meshes.Name = "btn_export_meshes"
        Me.btn_export_meshes.SubItemsExpandWidth = 14
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_export_meshes, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_export_meshes.SuperTooltip"), resources.GetString("btn_export_meshes.SuperTooltip1"), resources.GetString("btn_export_meshes.SuperTooltip2"), CType(resources.GetObject("btn_export_meshes.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_export_meshes.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_export_meshes.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'LabelItem1
        '
        Me.LabelItem1.BeginGroup = True
        Me.LabelItem1.Name = "LabelItem1"
        Me.LabelItem1.PaddingLeft = 10
        resources.ApplyResources(Me.LabelItem1, "LabelItem1")
        '
        'OutsidePanel
        '
        resources.ApplyResources(Me.OutsidePanel, "OutsidePanel")
        Me.OutsidePanel.CanvasColor = System.Drawing.Color.Transparent
        Me.OutsidePanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.OutsidePanel.Controls.Add(Me.ExpandableSplitter1)
        Me.OutsidePanel.Controls.Add(Me.RightPanel)
        Me.OutsidePanel.Controls.Add(Me.PanelLeft)
        Me.OutsidePanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.OutsidePanel.Name = "OutsidePanel"
        Me.OutsidePanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.OutsidePanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.OutsidePanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.OutsidePanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.OutsidePanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.OutsidePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.OutsidePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.OutsidePanel.Style.GradientAngle = 90
        '
        'ExpandableSplitter1
        '
        Me.ExpandableSplitter1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandableSplitter1.ExpandableControl = Me.PanelLeft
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
        'PanelLeft
        '
        Me.PanelLeft.CanvasColor = System.Drawing.Color.Transparent
        Me.PanelLeft.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelLeft.Controls.Add(Me.PanelEx1)
        Me.PanelLeft.Controls.Add(Me.ExpandableSplitter2)
        Me.PanelLeft.Controls.Add(Me.ProjectTreeControl1)
        Me.PanelLeft.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelLeft, "PanelLeft")
        Me.PanelLeft.Name = "PanelLeft"
        Me.PanelLeft.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelLeft.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelLeft.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelLeft.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelLeft.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelLeft.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelLeft.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelLeft.Style.GradientAngle = 90
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.PropertyViewer1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.PanelEx1.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'PropertyViewer1
        '
        Me.PropertyViewer1.DisplayBaseUnits = True
        resources.ApplyResources(Me.PropertyViewer1, "PropertyViewer1")
        Me.PropertyViewer1.Name = "PropertyViewer1"
        '
        'ExpandableSplitter2
        '
        Me.ExpandableSplitter2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter2.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter2.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        resources.ApplyResources(Me.ExpandableSplitter2, "ExpandableSplitter2")
        Me.ExpandableSplitter2.ExpandableControl = Me.ProjectTreeControl1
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
        'ProjectTreeControl1
        '
        Me.ProjectTreeControl1.AllowActions = False
        Me.ProjectTreeControl1.AllowMeshAssignment = False
        Me.ProjectTreeControl1.AllowRename = False
        Me.ProjectTreeControl1.BlastNode.Font = Nothing
        Me.ProjectTreeControl1.BlastNode.Height = 20
        Me.ProjectTreeControl1.BlastNode.Icon = Nothing
        Me.ProjectTreeControl1.BlastResultNode.Font = Nothing
        Me.ProjectTreeControl1.BlastResultNode.Height = 20
        Me.ProjectTreeControl1.BlastResultNode.Icon = Nothing
        Me.ProjectTreeControl1.BlockModelEvaluationNode.Font = Nothing
        Me.ProjectTreeControl1.BlockModelEvaluationNode.Height = 20
        Me.ProjectTreeControl1.BlockModelEvaluationNode.Icon = Nothing
        Me.ProjectTreeControl1.BlockModelNode.Font = Nothing
        Me.ProjectTreeControl1.BlockModelNode.Height = 20
        Me.ProjectTreeControl1.BlockModelNode.Icon = Nothing
        Me.ProjectTreeControl1.ComparisonNode.Font = Nothing
        Me.ProjectTreeControl1.ComparisonNode.Height = 20
        Me.ProjectTreeControl1.ComparisonNode.Icon = My.Resources.scales_16x16
        Me.ProjectTreeControl1.CostsAppliedNode.Font = Nothing
        Me.ProjectTreeControl1.CostsAppliedNode.Height = 20
        Me.ProjectTreeControl1.CostsAppliedNode.Icon = Nothing
        resources.ApplyResources(Me.ProjectTreeControl1, "ProjectTreeControl1")
        Me.ProjectTreeControl1.DrillNode.Font = Nothing
        Me.ProjectTreeControl1.DrillNode.Height = 20
        Me.ProjectTreeControl1.DrillNode.Icon = Nothing
        Me.ProjectTreeControl1.ExplosiveNode.Font = Nothing
        Me.ProjectTreeControl1.ExplosiveNode.Height = 20
        Me.ProjectTreeControl1.ExplosiveNode.Icon = Nothing
        Me.ProjectTreeControl1.FieldlNode.Font = Nothing
        Me.ProjectTreeControl1.FieldlNode.Height = 20
        Me.ProjectTreeControl1.FieldlNode.Icon = Nothing
        Me.ProjectTreeControl1.GeneralContainerNode.Font = Nothing
        Me.ProjectTreeControl1.GeneralContainerNode.Height = 20
        Me.ProjectTreeControl1.GeneralContainerNode.Icon = My.Resources.folder_closed_16x16
        Me.ProjectTreeControl1.GeneralContainerNode.OpenIcon = My.Resources.folder_open_16x16
        Me.ProjectTreeControl1.MeshContainerNode.Font = Nothing
        Me.ProjectTreeControl1.MeshContainerNode.Height = 20
        Me.ProjectTreeControl1.MeshContainerNode.Icon = My.Resources.wireframe_collection_folder_closed_16x16
        Me.ProjectTreeControl1.MeshContainerNode.OpenIcon = My.Resources.wireframe_collection_folder_open_16x16
        Me.ProjectTreeControl1.MeshGroupContainerNode.Font = Nothing
        Me.ProjectTreeControl1.MeshGroupContainerNode.Height = 20
        Me.ProjectTreeControl1.MeshGroupContainerNode.Icon = My.Resources.meshes_16x16
        Me.ProjectTreeControl1.MeshGroupContainerNode.OpenIcon = My.Resources.meshes_16x16
        Me.ProjectTreeControl1.MeshNode.Font = Nothing
        Me.ProjectTreeControl1.MeshNode.Height = 20
        Me.ProjectTreeControl1.MeshNode.Icon = My.Resources.mesh_16x16
        Me.ProjectTreeControl1.MineNode.Font = Nothing
        Me.ProjectTreeControl1.MineNode.Height = 20
        Me.ProjectTreeControl1.MineNode.Icon = Nothing
        Me.ProjectTreeControl1.Name = "ProjectTreeControl1"
        Me.ProjectTreeControl1.OreNode.Font = Nothing
        Me.ProjectTreeControl1.OreNode.Height = 20
        Me.ProjectTreeControl1.OreNode.Icon = Nothing
        Me.ProjectTreeControl1.PathGroupContainerNode.Font = Nothing
        Me.ProjectTreeControl1.PathGroupContainerNode.Height = 20
        Me.ProjectTreeControl1.PathGroupContainerNode.Icon = Nothing
        Me.ProjectTreeControl1.PathGroupContainerNode.OpenIcon = Nothing
        Me.ProjectTreeControl1.PathNode.Font = Nothing
        Me.ProjectTreeControl1.PathNode.Height = 20
        Me.ProjectTreeControl1.PathNode.Icon = Nothing
        Me.ProjectTreeControl1.PlaneGroupContainerNode.Font = Nothing
        Me.ProjectTreeControl1.PlaneGroupContainerNode.Height = 20
        Me.ProjectTreeControl1.PlaneGroupContainerNode.Icon = Nothing
        Me.ProjectTreeControl1.PlaneGroupContainerNode.OpenIcon = Nothing
        Me.ProjectTreeControl1.PlaneNode.Font = Nothing
        Me.ProjectTreeControl1.PlaneNode.Height = 20
        Me.ProjectTreeControl1.PlaneNode.Icon = Nothing
        Me.ProjectTreeControl1.ProjectNode.Font = Nothing
        Me.ProjectTreeControl1.ProjectNode.Height = 20
        Me.ProjectTreeControl1.ProjectNode.Icon = Nothing
        Me.ProjectTreeControl1.ReferenceLineNode.Font = Nothing
        Me.ProjectTreeControl1.ReferenceLineNode.Height = 20
        Me.ProjectTreeControl1.ReferenceLineNode.Icon = Nothing
        Me.ProjectTreeControl1.ReportNode.Font = Nothing
        Me.ProjectTreeControl1.ReportNode.Height = 20
        Me.ProjectTreeControl1.ReportNode.Icon = Nothing
        Me.ProjectTreeControl1.RingCollectionNode.Font = Nothing
        Me.ProjectTreeControl1.RingCollectionNode.Height = 20
        Me.ProjectTreeControl1.RingCollectionNode.Icon = Nothing
        Me.ProjectTreeControl1.RingCollectionNode.OpenIcon = Nothing
        Me.ProjectTreeControl1.RingMeshResultsNode.Font = Nothing
        Me.ProjectTreeControl1.RingMeshResultsNode.Height = 20
        Me.ProjectTreeControl1.RingMeshResultsNode.Icon = Nothing
        Me.ProjectTreeControl1.RingNode.Font = Nothing
        Me.ProjectTreeControl1.RingNode.Height = 20
        Me.ProjectTreeControl1.RingNode.Icon = Nothing
        Me.ProjectTreeControl1.RingSetContainerNode.Font = Nothing
        Me.ProjectTreeControl1.RingSetContainerNode.Height = 20
        Me.ProjectTreeControl1.RingSetContainerNode.Icon = Nothing
        Me.ProjectTreeControl1.RingSetContainerNode.OpenIcon = Nothing
        Me.ProjectTreeControl1.RingSetReferenceLineNode.Font = Nothing
        Me.ProjectTreeControl1.RingSetReferenceLineNode.Height = 20
        Me.ProjectTreeControl1.RingSetReferenceLineNode.Icon = Nothing
        Me.ProjectTreeControl1.ScenarioNode.Font = Nothing
        Me.ProjectTreeControl1.ScenarioNode.Height = 20
        Me.ProjectTreeControl1.ScenarioNode.Icon = Nothing
        Me.ProjectTreeControl1.ShowContextMenus = True
        Me.ProjectTreeControl1.ShowProjectRoot = False
        Me.ProjectTreeControl1.TextNode.Font = Nothing
        Me.ProjectTreeControl1.TextNode.Height = 20
        Me.ProjectTreeControl1.TextNode.Icon = Nothing
        '
        'RightPanel
        '
        Me.RightPanel.CanvasColor = System.Drawing.Color.Transparent
        Me.RightPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.RightPanel.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.RightPanel, "RightPanel")
        Me.RightPanel.Name = "RightPanel"
        Me.RightPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.RightPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.RightPanel.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.RightPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.RightPanel.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.RightPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.RightPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.RightPanel.Style.GradientAngle = 90
        '
        'WarningLabel1
        '
        resources.ApplyResources(Me.WarningLabel1, "WarningLabel1")
        Me.WarningLabel1.BackColor = System.Drawing.Color.Transparent
        Me.WarningLabel1.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.WarningLabel1.Image = Aegis.NotificationLabel.ImageType.Warning
        Me.WarningLabel1.ImageSizing = Aegis.NotificationLabel.ImageSize.Small
        Me.WarningLabel1.ImageTextSpacing = 5
        Me.WarningLabel1.Name = "WarningLabel1"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBar1.FocusCuesEnabled = False
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ProgressBar1.TextVisible = True
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'ComparisonForm2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BackgroundPanel)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ComparisonForm2"
        Me.BackgroundPanel.ResumeLayout(False)
        Me.RibbonBar1.ResumeLayout(False)
        Me.OutsidePanel.ResumeLayout(False)
        Me.PanelLeft.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PropertyViewer1 As PropertyViewer
    Friend WithEvents CadViewport As UU_CAD.CADViewportControl
    Friend WithEvents ProgressBar1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents BackgroundPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents OutsidePanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ExpandableSplitter1 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents PanelLeft As DevComponents.DotNetBar.PanelEx
    Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents ButtonPrint As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonSendToPrinter As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents UnitNumericDisplayTextboxResolution As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents ButtonCopyClipboard As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RightPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ExpandableSplitter2 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents ProjectTreeControl1 As ProjectTree.ProjectTreeControl
    Friend WithEvents WarningLabel1 As NotificationLabel
    Friend WithEvents btn_export_meshes As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
End Class
