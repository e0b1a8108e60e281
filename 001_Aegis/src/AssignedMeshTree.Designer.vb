<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AssignedMeshTree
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
        Me.tree_assigned = New CalteNor.DeselectableAdvTree()
        Me.Node1 = New DevComponents.AdvTree.Node()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        CType(Me.tree_assigned, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tree_assigned
        '
        Me.tree_assigned.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.tree_assigned.BackColor = System.Drawing.SystemColors.Window
        Me.tree_assigned.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree_assigned.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree_assigned.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tree_assigned.DragDropEnabled = False
        Me.tree_assigned.DropAsChildOffset = 0
        Me.tree_assigned.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        Me.tree_assigned.Location = New System.Drawing.Point(0, 0)
        Me.tree_assigned.Name = "tree_assigned"
        Me.tree_assigned.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.Node1})
        Me.tree_assigned.NodesConnector = Me.NodeConnector1
        Me.tree_assigned.NodeStyle = Me.ElementStyle1
        Me.tree_assigned.PathSeparator = ";"
        Me.tree_assigned.Size = New System.Drawing.Size(240, 510)
        Me.tree_assigned.Styles.Add(Me.ElementStyle1)
        Me.tree_assigned.TabIndex = 1
        Me.tree_assigned.Text = "AdvTree1"
        '
        'Node1
        '
        Me.Node1.Expanded = True
        Me.Node1.Name = "Node1"
        Me.Node1.Text = "Node1"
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
        'AssignedMeshTree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tree_assigned)
        Me.Name = "AssignedMeshTree"
        Me.Size = New System.Drawing.Size(240, 510)
        CType(Me.tree_assigned, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tree_assigned As CalteNor.DeselectableAdvTree
    Friend WithEvents Node1 As DevComponents.AdvTree.Node
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle

End Class
