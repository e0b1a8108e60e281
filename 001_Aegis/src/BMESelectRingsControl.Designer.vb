<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BMESelectRingsControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BMESelectRingsControl))
        Me.panel_define_explosive = New DevComponents.DotNetBar.PanelEx()
        Me.DisplayRingsTree = New Aegis.SelectableRingsStopesTree(Me.components)
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        Me.panel_info = New DevComponents.DotNetBar.PanelEx()
        Me.panel_title = New DevComponents.DotNetBar.PanelEx()
        Me.lbl_title = New DevComponents.DotNetBar.LabelX()
        Me.panel_define_explosive.SuspendLayout()
        CType(Me.DisplayRingsTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel_info.SuspendLayout()
        Me.panel_title.SuspendLayout()
        Me.SuspendLayout()
        '
        'panel_define_explosive
        '
        Me.panel_define_explosive.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_define_explosive.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_define_explosive.Controls.Add(Me.DisplayRingsTree)
        Me.panel_define_explosive.Controls.Add(Me.panel_info)
        Me.panel_define_explosive.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.panel_define_explosive, "panel_define_explosive")
        Me.panel_define_explosive.Name = "panel_define_explosive"
        Me.panel_define_explosive.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_define_explosive.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_define_explosive.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_define_explosive.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_define_explosive.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_define_explosive.Style.GradientAngle = 90
        '
        'DisplayRingsTree
        '
        Me.DisplayRingsTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.DisplayRingsTree.AllowDuplicateSelection = True
        Me.DisplayRingsTree.AllowExternalDrop = False
        Me.DisplayRingsTree.AllowLockedRingSelection = False
        Me.DisplayRingsTree.AllowSelectAssociatedWithBlast = False
        Me.DisplayRingsTree.AllowSelectionOfAllRings = False
        Me.DisplayRingsTree.AlternateRowColor = System.Drawing.Color.Snow
        resources.ApplyResources(Me.DisplayRingsTree, "DisplayRingsTree")
        Me.DisplayRingsTree.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.DisplayRingsTree.BackgroundStyle.Class = "TreeBorderKey"
        Me.DisplayRingsTree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.DisplayRingsTree.CellEdit = True
        Me.DisplayRingsTree.CollapseNonActiveScenariosAndStopes = False
        Me.DisplayRingsTree.DragDropEnabled = False
        Me.DisplayRingsTree.DragDropNodeCopyEnabled = False
        Me.DisplayRingsTree.GridColumnLineResizeEnabled = True
        Me.DisplayRingsTree.GridLinesColor = System.Drawing.Color.White
        Me.DisplayRingsTree.HotTracking = True
        Me.DisplayRingsTree.IsMetric = True
        Me.DisplayRingsTree.KeyboardSearchEnabled = False
        Me.DisplayRingsTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.DisplayRingsTree.MarkEditedRings = True
        Me.DisplayRingsTree.MarkRingsInBlast = True
        Me.DisplayRingsTree.MultiNodeDragCountVisible = False
        Me.DisplayRingsTree.MultiNodeDragDropAllowed = False
        Me.DisplayRingsTree.Name = "DisplayRingsTree"
        Me.DisplayRingsTree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.DisplayRingsTree.NodesConnector = Me.NodeConnector1
        Me.DisplayRingsTree.NodeStyle = Me.ElementStyle1
        Me.DisplayRingsTree.PathSeparator = ";"
        Me.DisplayRingsTree.ShowCheckBoxes = True
        Me.DisplayRingsTree.ShowCheckBoxesWhenRingHasNoHoles = True
        Me.DisplayRingsTree.ShowHoleCount = False
        Me.DisplayRingsTree.ShowRingCheckBoxes = True
        Me.DisplayRingsTree.ShowRingSetCheckBoxes = True
        Me.DisplayRingsTree.Styles.Add(Me.ElementStyle1)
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
        'panel_info
        '
        resources.ApplyResources(Me.panel_info, "panel_info")
        Me.panel_info.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_info.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_info.Controls.Add(Me.panel_title)
        Me.panel_info.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_info.Name = "panel_info"
        Me.panel_info.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_info.Style.BackColor1.Alpha = CType(0, Byte)
        Me.panel_info.Style.BackColor1.Color = System.Drawing.Color.Transparent
        Me.panel_info.Style.BackColor2.Alpha = CType(0, Byte)
        Me.panel_info.Style.BackColor2.Color = System.Drawing.Color.Transparent
        Me.panel_info.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_info.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_info.Style.GradientAngle = 90
        '
        'panel_title
        '
        resources.ApplyResources(Me.panel_title, "panel_title")
        Me.panel_title.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_title.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.panel_title.Controls.Add(Me.lbl_title)
        Me.panel_title.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_title.Name = "panel_title"
        Me.panel_title.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_title.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_title.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.panel_title.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_title.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_title.Style.GradientAngle = 90
        '
        'lbl_title
        '
        resources.ApplyResources(Me.lbl_title, "lbl_title")
        '
        '
        '
        Me.lbl_title.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_title.Name = "lbl_title"
        Me.lbl_title.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.lbl_title.TextLineAlignment = System.Drawing.StringAlignment.Near
        '
        'BMESelectRingsControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.panel_define_explosive)
        Me.Name = "BMESelectRingsControl"
        Me.panel_define_explosive.ResumeLayout(False)
        Me.panel_define_explosive.PerformLayout()
        CType(Me.DisplayRingsTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel_info.ResumeLayout(False)
        Me.panel_info.PerformLayout()
        Me.panel_title.ResumeLayout(False)
        Me.panel_title.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panel_define_explosive As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_info As DevComponents.DotNetBar.PanelEx
    Friend WithEvents panel_title As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_title As DevComponents.DotNetBar.LabelX
    Friend WithEvents DisplayRingsTree As SelectableRingsStopesTree
    Friend WithEvents Node1 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle

End Class
