<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MeshToRingAssigner2
    Inherits System.Windows.Forms.UserControl

    'Die Componente Designer wird vorausgesetzt
    Private components As System.ComponentModel.IContainer

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Friend WithEvents tree_assigned As CalteNor.DeselectableAdvTree

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MeshToRingAssigner2))
        Me.tree_assigned = New CalteNor.DeselectableAdvTree()
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.tree_unassigned = New CalteNor.DeselectableAdvTree()
        Me.Node2 = New DevComponents.AdvTree.Node()
        Me.NodeConnector2 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle2 = New DevComponents.DotNetBar.ElementStyle()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_assign_mesh = New DevComponents.DotNetBar.ButtonX()
        Me.btn_unassign_mesh = New DevComponents.DotNetBar.ButtonX()
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.btn_auto_assign = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_front_assign = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_back_assign = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_index_assign = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_unassign_all = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_export = New DevComponents.DotNetBar.ButtonItem()
        Me.btn_help = New SmallHelpButtonItem()
        CType(Me.tree_assigned, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tree_unassigned, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tree_assigned
        '
        resources.ApplyResources(Me.tree_assigned, "tree_assigned")
        Me.tree_assigned.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.tree_assigned.BackColor = System.Drawing.SystemColors.Window
        Me.tree_assigned.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree_assigned.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree_assigned.DropAsChildOffset = 0
        Me.tree_assigned.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAAB7A4CCAC3"
        Me.tree_assigned.Name = "tree_assigned"
        Me.tree_assigned.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.tree_assigned.NodesConnector = Me.NodeConnector1
        Me.tree_assigned.NodeStyle = Me.ElementStyle1
        Me.tree_assigned.PathSeparator = ";"
        Me.tree_assigned.Styles.Add(Me.ElementStyle1)
        '
        'Node1
        '
        Me.Node1.Expanded = True
        Me.Node1.Name = "Node1"
        resources.ApplyResources(Me.Node1, "Node1")
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "ElementStyle1"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'tree_unassigned
        '
        resources.ApplyResources(Me.tree_unassigned, "tree_unassigned")
        Me.tree_unassigned.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.tree_unassigned.BackColor = System.Drawing.SystemColors.Window
        Me.tree_unassigned.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree_unassigned.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree_unassigned.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAAB7A4CCAC3"
        Me.tree_unassigned.Name = "tree_unassigned"
        Me.tree_unassigned.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node2})
        Me.tree_unassigned.NodesConnector = Me.NodeConnector2
        Me.tree_unassigned.NodeStyle = Me.ElementStyle2
        Me.tree_unassigned.PathSeparator = ";"
        Me.tree_unassigned.Styles.Add(Me.ElementStyle2)
        '
        'Node2
        '
        Me.Node2.Expanded = True
        Me.Node2.Name = "Node2"
        resources.ApplyResources(Me.Node2, "Node2")
        '
        'NodeConnector2
        '
        Me.NodeConnector2.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle2
        '
        Me.ElementStyle2.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle2.Name = "ElementStyle2"
        Me.ElementStyle2.TextColor = System.Drawing.SystemColors.ControlText
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.btn_assign_mesh)
        Me.PanelEx1.Controls.Add(Me.btn_unassign_mesh)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'btn_assign_mesh
        '
        resources.ApplyResources(Me.btn_assign_mesh, "btn_assign_mesh")
        Me.btn_assign_mesh.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_assign_mesh.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_assign_mesh.Image = Global.Aegis.My.Resources.Resources.arrow_left_16x16
        Me.btn_assign_mesh.Name = "btn_assign_mesh"
        Me.btn_assign_mesh.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'btn_unassign_mesh
        '
        resources.ApplyResources(Me.btn_unassign_mesh, "btn_unassign_mesh")
        Me.btn_unassign_mesh.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_unassign_mesh.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_unassign_mesh.Image = Global.Aegis.My.Resources.Resources.arrow_right_16x16
        Me.btn_unassign_mesh.Name = "btn_unassign_mesh"
        Me.btn_unassign_mesh.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'Bar1
        '
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.Bar1.AntiAlias = True
        Me.Bar1.BackColor = System.Drawing.Color.Transparent
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_auto_assign, Me.btn_unassign_all, Me.btn_export, Me.btn_help})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.PaddingBottom = 0
        Me.Bar1.PaddingLeft = 0
        Me.Bar1.PaddingRight = 0
        Me.Bar1.PaddingTop = 0
        Me.Bar1.RoundCorners = False
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabStop = False
        '
        'btn_auto_assign
        '
        resources.ApplyResources(Me.btn_auto_assign, "btn_auto_assign")
        Me.btn_auto_assign.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_auto_assign.Image = Global.Aegis.My.Resources.Resources.mesh_assign_16x16
        Me.btn_auto_assign.Name = "btn_auto_assign"
        Me.btn_auto_assign.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_front_assign, Me.btn_back_assign, Me.btn_index_assign})
        '
        'btn_front_assign
        '
        resources.ApplyResources(Me.btn_front_assign, "btn_front_assign")
        Me.btn_front_assign.Name = "btn_front_assign"
        '
        'btn_back_assign
        '
        resources.ApplyResources(Me.btn_back_assign, "btn_back_assign")
        Me.btn_back_assign.Name = "btn_back_assign"
        '
        'btn_index_assign
        '
        resources.ApplyResources(Me.btn_index_assign, "btn_index_assign")
        Me.btn_index_assign.Name = "btn_index_assign"
        '
        'btn_unassign_all
        '
        resources.ApplyResources(Me.btn_unassign_all, "btn_unassign_all")
        Me.btn_unassign_all.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_unassign_all.Image = Global.Aegis.My.Resources.Resources.mesh_unassign_16x16
        Me.btn_unassign_all.Name = "btn_unassign_all"
        '
        'btn_export
        '
        resources.ApplyResources(Me.btn_export, "btn_export")
        Me.btn_export.BeginGroup = True
        Me.btn_export.ButtonStyle = DevComponents.DotNetBar.eButtonStyle.ImageAndText
        Me.btn_export.Image = Global.Aegis.My.Resources.Resources.mesh_export_16x16
        Me.btn_export.Name = "btn_export"
        '
        'btn_help
        '
        resources.ApplyResources(Me.btn_help, "btn_help")
        Me.btn_help.BeginGroup = True
        Me.btn_help.Name = "btn_help"
        '
        'MeshToRingAssigner2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.tree_unassigned)
        Me.Controls.Add(Me.tree_assigned)
        Me.Controls.Add(Me.Bar1)
        Me.Name = "MeshToRingAssigner2"
        CType(Me.tree_assigned, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tree_unassigned, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Node1 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents tree_unassigned As CalteNor.DeselectableAdvTree
    Friend WithEvents Node2 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector2 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle2 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents btn_assign_mesh As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_unassign_mesh As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_help As SmallHelpButtonItem
    Friend WithEvents btn_front_assign As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_back_assign As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_index_assign As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_unassign_all As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_export As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btn_auto_assign As DevComponents.DotNetBar.ButtonItem

End Class
