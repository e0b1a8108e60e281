<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlastMultiSelectionForm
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

    Friend WithEvents BlastsTree As SelectableRingsStopesTree
    Friend WithEvents Node1 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents PanelEx9 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlastMultiSelectionForm))
        Me.BlastsTree = New SelectableRingsStopesTree(Me.components)
        Me.Node1 = New DevComponents.AdvTree.Node
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle
        Me.PanelEx9 = New DevComponents.DotNetBar.PanelEx
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx
        CType(Me.BlastsTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx9.SuspendLayout()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'BlastsTree
        '
        Me.BlastsTree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.BlastsTree.AllowDuplicateSelection = True
        Me.BlastsTree.AllowExternalDrop = False
        Me.BlastsTree.AllowLockedRingSelection = False
        Me.BlastsTree.AllowSelectAssociatedWithBlast = False
        Me.BlastsTree.AllowSelectionOfAllRings = False
        Me.BlastsTree.AlternateRowColor = System.Drawing.Color.Snow
        Me.BlastsTree.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.BlastsTree.BackgroundStyle.Class = "TreeBorderKey"
        Me.BlastsTree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.BlastsTree.CellEdit = True
        Me.BlastsTree.CollapseNonActiveScenariosAndStopes = False
        resources.ApplyResources(Me.BlastsTree, "BlastsTree")
        Me.BlastsTree.DragDropEnabled = False
        Me.BlastsTree.DragDropNodeCopyEnabled = False
        Me.BlastsTree.GridColumnLineResizeEnabled = True
        Me.BlastsTree.GridLinesColor = System.Drawing.Color.White
        Me.BlastsTree.HotTracking = True
        Me.BlastsTree.IsMetric = True
        Me.BlastsTree.KeyboardSearchEnabled = False
        Me.BlastsTree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.BlastsTree.MarkEditedRings = True
        Me.BlastsTree.MarkRingsInBlast = True
        Me.BlastsTree.MultiNodeDragCountVisible = False
        Me.BlastsTree.MultiNodeDragDropAllowed = False
        Me.BlastsTree.Name = "BlastsTree"
        Me.BlastsTree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.BlastsTree.NodesConnector = Me.NodeConnector1
        Me.BlastsTree.NodeStyle = Me.ElementStyle1
        Me.BlastsTree.PathSeparator = ";"
        Me.BlastsTree.ShowBlastCheckBoxes = True
        Me.BlastsTree.ShowCheckBoxes = True
        Me.BlastsTree.ShowCheckBoxesWhenBlastHasNoCharges = False
        Me.BlastsTree.ShowCheckBoxesWhenRingHasNoHoles = True
        Me.BlastsTree.ShowHoleCount = False
        Me.BlastsTree.ShowRingCheckBoxes = True
        Me.BlastsTree.ShowRingSetCheckBoxes = True
        Me.BlastsTree.Styles.Add(Me.ElementStyle1)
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
        'PanelEx1
        '
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.BlastsTree)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'BlastMultiSelectionForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.Controls.Add(Me.PanelEx9)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BlastMultiSelectionForm"
        CType(Me.BlastsTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx9.ResumeLayout(False)
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
