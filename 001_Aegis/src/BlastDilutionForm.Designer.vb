Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.SuperGrid
Imports ProjectTree.NodeClass

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class BlastDilutionForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlastDilutionForm))
        Dim comparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer()
        Me.BackgroundPanel = New DevComponents.DotNetBar.PanelEx()
        Me.abortButton = New DevComponents.DotNetBar.ButtonX()
        Me.WarningLabel1 = New NotificationLabel()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.panel1 = New System.Windows.Forms.Panel()
        Me.panelEx3 = New DevComponents.DotNetBar.PanelEx()
        Me.ExpandableSplitter2 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.PanelEx4 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.PanelEx5 = New DevComponents.DotNetBar.PanelEx()
        Me.PropertyViewer1 = New PropertyViewer()
        Me.ExpandableSplitter1 = New DevComponents.DotNetBar.ExpandableSplitter()
        Me.ProjectTreeControl1 = New ProjectTree.ProjectTreeControl()
        Me.okButton = New DevComponents.DotNetBar.ButtonX()
        Me.RibbonBar1 = New DevComponents.DotNetBar.RibbonBar()
        Me.UnitNumericDisplayTextboxResolution = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox()
        Me.ButtonPrint = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonSendToPrinter = New DevComponents.DotNetBar.ButtonItem()
        Me.ButtonCopyClipboard = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_export_meshes = New DevComponents.DotNetBar.ButtonItem()
        Me.LabelItem1 = New DevComponents.DotNetBar.LabelItem()
        Me.ProgressBar1 = New DevComponents.DotNetBar.Controls.ProgressBarX()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.BackgroundPanel.SuspendLayout()
        Me.PanelEx2.SuspendLayout()
        Me.panel1.SuspendLayout()
        Me.PanelEx4.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.PanelEx5.SuspendLayout()
        Me.RibbonBar1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BackgroundPanel
        '
        resources.ApplyResources(Me.BackgroundPanel, "BackgroundPanel")
        Me.BackgroundPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.BackgroundPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.BackgroundPanel.Controls.Add(Me.abortButton)
        Me.BackgroundPanel.Controls.Add(Me.WarningLabel1)
        Me.BackgroundPanel.Controls.Add(Me.PanelEx2)
        Me.BackgroundPanel.Controls.Add(Me.okButton)
        Me.BackgroundPanel.Controls.Add(Me.RibbonBar1)
        Me.BackgroundPanel.Controls.Add(Me.ProgressBar1)
        Me.BackgroundPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.BackgroundPanel.Name = "BackgroundPanel"
        Me.BackgroundPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.BackgroundPanel.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.BackgroundPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.BackgroundPanel.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.BackgroundPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.BackgroundPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.BackgroundPanel.Style.GradientAngle = 90
        '
        'abortButton
        '
        Me.abortButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.ColorTable = DevComponents.DotNetBar.eButtonColor.MagentaWithBackground
        Me.abortButton.Name = "abortButton"
        Me.abortButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        '
        'WarningLabel1
        '
        resources.ApplyResources(Me.WarningLabel1, "WarningLabel1")
        Me.WarningLabel1.BackColor = System.Drawing.Color.Transparent
        Me.WarningLabel1.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.WarningLabel1.Image = NotificationLabel.ImageType.Warning
        Me.WarningLabel1.ImageSizing = NotificationLabel.ImageSize.Small
        Me.WarningLabel1.ImageTextSpacing = 5
        Me.WarningLabel1.Name = "WarningLabel1"
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.PanelEx2.Controls.Add(Me.panel1)
        Me.PanelEx2.Controls.Add(Me.ExpandableSplitter2)
        Me.PanelEx2.Controls.Add(Me.PanelEx4)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'panel1
        '
        Me.panel1.Controls.Add(Me.panelEx3)
        resources.ApplyResources(Me.panel1, "panel1")
        Me.panel1.Name = "panel1"
        '
        'panelEx3
        '
        Me.panelEx3.CanvasColor = System.Drawing.Color.Transparent
        Me.panelEx3.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panelEx3, "panelEx3")
        Me.panelEx3.Name = "panelEx3"
        Me.panelEx3.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panelEx3.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panelEx3.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panelEx3.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panelEx3.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panelEx3.Style.BackgroundImageAlpha = CType(0, Byte)
        Me.panelEx3.Style.BackgroundImagePosition = DevComponents.DotNetBar.eBackgroundImagePosition.Tile
        Me.panelEx3.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.panelEx3.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.panelEx3.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.panelEx3.Style.GradientAngle = 90
        '
        'ExpandableSplitter2
        '
        Me.ExpandableSplitter2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter2.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter2.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.ExpandableSplitter2.ExpandableControl = Me.PanelEx4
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
        resources.ApplyResources(Me.ExpandableSplitter2, "ExpandableSplitter2")
        Me.ExpandableSplitter2.Name = "ExpandableSplitter2"
        Me.ExpandableSplitter2.Style = DevComponents.DotNetBar.eSplitterStyle.VisualStudio2005
        Me.ExpandableSplitter2.TabStop = False
        '
        'PanelEx4
        '
        Me.PanelEx4.Controls.Add(Me.PanelEx1)
        Me.PanelEx4.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx4, "PanelEx4")
        Me.PanelEx4.Name = "PanelEx4"
        Me.PanelEx4.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx4.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground
        Me.PanelEx4.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarBackground2
        Me.PanelEx4.Style.BackgroundImagePosition = DevComponents.DotNetBar.eBackgroundImagePosition.Tile
        Me.PanelEx4.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.BarDockedBorder
        Me.PanelEx4.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.ItemText
        Me.PanelEx4.Style.GradientAngle = 90
        Me.PanelEx4.Style.WordWrap = True
        '
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.PanelEx1.Controls.Add(Me.PanelEx5)
        Me.PanelEx1.Controls.Add(Me.ExpandableSplitter1)
        Me.PanelEx1.Controls.Add(Me.ProjectTreeControl1)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'PanelEx5
        '
        Me.PanelEx5.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx5.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.PanelEx5.Controls.Add(Me.PropertyViewer1)
        Me.PanelEx5.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx5, "PanelEx5")
        Me.PanelEx5.Name = "PanelEx5"
        Me.PanelEx5.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx5.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx5.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx5.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx5.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx5.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx5.Style.GradientAngle = 90
        '
        'PropertyViewer1
        '
        Me.PropertyViewer1.DisplayBaseUnits = True
        resources.ApplyResources(Me.PropertyViewer1, "PropertyViewer1")
        Me.PropertyViewer1.Name = "PropertyViewer1"
        Me.PropertyViewer1.TabStop = False
        '
        'ExpandableSplitter1
        '
        Me.ExpandableSplitter1.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(101, Byte), Integer), CType(CType(147, Byte), Integer), CType(CType(207, Byte), Integer))
        Me.ExpandableSplitter1.BackColor2SchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ExpandableSplitter1.BackColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        resources.ApplyResources(Me.ExpandableSplitter1, "ExpandableSplitter1")
        Me.ExpandableSplitter1.ExpandableControl = Me.ProjectTreeControl1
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
        Me.ExpandableSplitter1.Style = DevComponents.DotNetBar.eSplitterStyle.VisualStudio2005
        Me.ExpandableSplitter1.TabStop = False
        '
        'ProjectTreeControl1
        '
        Me.ProjectTreeControl1.AllowActions = False
        Me.ProjectTreeControl1.AllowMeshAssignment = False
        Me.ProjectTreeControl1.AllowRename = False
        Me.ProjectTreeControl1.BlastNode.Font = Nothing
        Me.ProjectTreeControl1.BlastNode.Height = 20
        Me.ProjectTreeControl1.BlastNode.Icon = My.Resources.Resources.blast_16x16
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
        Me.ProjectTreeControl1.ComparisonNode.Icon = Nothing
        Me.ProjectTreeControl1.ComparisonNode.Font = Nothing
        Me.ProjectTreeControl1.ComparisonNode.Height = 20
        Me.ProjectTreeControl1.ComparisonNode.Icon = Nothing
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
        Me.ProjectTreeControl1.GeneralContainerNode.Icon = My.Resources.Resources.folder_closed_16x16
        Me.ProjectTreeControl1.GeneralContainerNode.OpenIcon = My.Resources.Resources.folder_open_16x16
        Me.ProjectTreeControl1.MeshContainerNode.Font = Nothing
        Me.ProjectTreeControl1.MeshContainerNode.Height = 20
        Me.ProjectTreeControl1.MeshContainerNode.Icon = My.Resources.Resources.wireframe_collection_folder_closed_16x16
        Me.ProjectTreeControl1.MeshContainerNode.OpenIcon = My.Resources.Resources.wireframe_collection_folder_open_16x16
        Me.ProjectTreeControl1.MeshGroupContainerNode.Font = Nothing
        Me.ProjectTreeControl1.MeshGroupContainerNode.Height = 20
        Me.ProjectTreeControl1.MeshGroupContainerNode.Icon = My.Resources.Resources.meshes_16x16
        Me.ProjectTreeControl1.MeshGroupContainerNode.OpenIcon = My.Resources.Resources.meshes_16x16
        Me.ProjectTreeControl1.MeshNode.Font = Nothing
        Me.ProjectTreeControl1.MeshNode.Height = 20
        Me.ProjectTreeControl1.MeshNode.Icon = My.Resources.Resources.mesh_16x16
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
        Me.ProjectTreeControl1.TabStop = False
        Me.ProjectTreeControl1.TextNode.Font = Nothing
        Me.ProjectTreeControl1.TextNode.Height = 20
        Me.ProjectTreeControl1.TextNode.Icon = Nothing
        '
        'okButton
        '
        Me.okButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.ColorTable = DevComponents.DotNetBar.eButtonColor.MagentaWithBackground
        Me.okButton.Name = "okButton"
        Me.okButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        '
        'RibbonBar1
        '
        Me.RibbonBar1.AutoOverflowEnabled = True
        Me.RibbonBar1.BackgroundMouseOverStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.ContainerControlProcessDialogKey = True
        Me.RibbonBar1.Controls.Add(Me.UnitNumericDisplayTextboxResolution)
        resources.ApplyResources(Me.RibbonBar1, "RibbonBar1")
        Me.RibbonBar1.DragDropSupport = True
        Me.RibbonBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonPrint, Me.btn_export_meshes, Me.LabelItem1})
        Me.RibbonBar1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-SYNOLOR39CD296Cf"
        Me.RibbonBar1.Name = "RibbonBar1"
        Me.RibbonBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.RibbonBar1.TitleStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleStyleMouseOver.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.RibbonBar1.TitleVisible = False
        Me.RibbonBar1.VerticalItemAlignment = DevComponents.DotNetBar.eVerticalItemsAlignment.Middle
        '
        'UnitNumericDisplayTextboxResolution
        '
        resources.ApplyResources(Me.UnitNumericDisplayTextboxResolution, "UnitNumericDisplayTextboxResolution")
        Me.UnitNumericDisplayTextboxResolution.DefaultUnit = "Radius"
        Me.UnitNumericDisplayTextboxResolution.DisplayBaseUnits = True
        Me.UnitNumericDisplayTextboxResolution.IsEditable = True
        comparer1.MaximumValue = 10000000.0R
        comparer1.MinimumValue = 0.1R
        Me.UnitNumericDisplayTextboxResolution.MinMaxCompare = comparer1
        Me.UnitNumericDisplayTextboxResolution.Name = "UnitNumericDisplayTextboxResolution"
        Me.UnitNumericDisplayTextboxResolution.NumericTextBoxWidth = 55
        Me.UnitNumericDisplayTextboxResolution.RoundingProvider = Nothing
        Me.UnitNumericDisplayTextboxResolution.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.UnitNumericDisplayTextboxResolution.TextboxEnabled = True
        Me.UnitNumericDisplayTextboxResolution.Units = Nothing
        Me.UnitNumericDisplayTextboxResolution.Value = 1.0R
        '
        'ButtonPrint
        '
        Me.ButtonPrint.Image = My.Resources.Resources.print_48x48
        Me.ButtonPrint.ImageFixedSize = New System.Drawing.Size(32, 32)
        Me.ButtonPrint.Name = "ButtonPrint"
        Me.ButtonPrint.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ButtonSendToPrinter, Me.ButtonCopyClipboard})
        Me.ButtonPrint.SubItemsExpandWidth = 14
        resources.ApplyResources(Me.ButtonPrint, "ButtonPrint")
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
        'btn_export_meshes
        '
        Me.btn_export_meshes.Image = My.Resources.Resources.mesh_to_project_tree_32x32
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
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ProgressBar1.FocusCuesEnabled = False
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.VS2005
        Me.ProgressBar1.TabStop = False
        Me.ProgressBar1.TextVisible = True
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "F962CEC7-CD8F-4911-A9E9-SYNOLOR39CD296Cf"
        '
        'BlastDilutionForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BackgroundPanel)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BlastDilutionForm"
        Me.BackgroundPanel.ResumeLayout(False)
        Me.PanelEx2.ResumeLayout(False)
        Me.panel1.ResumeLayout(False)
        Me.PanelEx4.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.PanelEx5.ResumeLayout(False)
        Me.RibbonBar1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents BackgroundPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents okButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents RibbonBar1 As DevComponents.DotNetBar.RibbonBar
    Friend WithEvents UnitNumericDisplayTextboxResolution As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
    Friend WithEvents ButtonPrint As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonSendToPrinter As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ButtonCopyClipboard As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents LabelItem1 As DevComponents.DotNetBar.LabelItem
    Friend WithEvents PropertyViewer1 As PropertyViewer
    Friend WithEvents CadViewport As UU_CAD.CADViewportControl
    Friend WithEvents ProgressBar1 As DevComponents.DotNetBar.Controls.ProgressBarX
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel1 As Panel
    Friend WithEvents panelEx3 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ExpandableSplitter2 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents PanelEx4 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ExpandableSplitter1 As DevComponents.DotNetBar.ExpandableSplitter
    Friend WithEvents ProjectTreeControl1 As ProjectTree.ProjectTreeControl
    Friend WithEvents PanelEx5 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents WarningLabel1 As NotificationLabel
    Friend WithEvents abortButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_export_meshes As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
End Class
