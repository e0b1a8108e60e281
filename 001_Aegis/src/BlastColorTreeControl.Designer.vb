<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlastColorTreeControl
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
        Me.tree_blast_color = New DevComponents.AdvTree.AdvTree()
        Me.ContextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        CType(Me.tree_blast_color, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tree_blast_color.SuspendLayout()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tree_blast_color
        '
        Me.tree_blast_color.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.tree_blast_color.BackColor = System.Drawing.SystemColors.Window
        Me.tree_blast_color.BackgroundStyle.Class = ""
        Me.tree_blast_color.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree_blast_color.Controls.Add(Me.ContextMenuBar1)
        Me.tree_blast_color.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tree_blast_color.DragDropEnabled = False
        Me.tree_blast_color.DragDropNodeCopyEnabled = False
        Me.tree_blast_color.ExpandButtonType = DevComponents.AdvTree.eExpandButtonType.Triangle
        Me.tree_blast_color.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.tree_blast_color.Location = New System.Drawing.Point(0, 0)
        Me.tree_blast_color.Name = "tree_blast_color"
        Me.tree_blast_color.NodesConnector = Me.NodeConnector1
        Me.tree_blast_color.NodeStyle = Me.ElementStyle1
        Me.tree_blast_color.PathSeparator = "."
        Me.tree_blast_color.Size = New System.Drawing.Size(150, 523)
        Me.tree_blast_color.Styles.Add(Me.ElementStyle1)
        Me.tree_blast_color.TabIndex = 0
        '
        'ContextMenuBar1
        '
        Me.ContextMenuBar1.AntiAlias = True
        Me.ContextMenuBar1.CanCustomize = False
        Me.ContextMenuBar1.CanMaximizeFloating = False
        Me.ContextMenuBar1.CanMove = False
        Me.ContextMenuBar1.ColorScheme.ItemExpandedBackgroundGradientAngle = 0
        Me.ContextMenuBar1.ColorScheme.PredefinedColorScheme = DevComponents.DotNetBar.ePredefinedColorScheme.Blue2003
        Me.ContextMenuBar1.DockSide = DevComponents.DotNetBar.eDockSide.Document
        Me.ContextMenuBar1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ContextMenuBar1.IsMaximized = False
        Me.ContextMenuBar1.Location = New System.Drawing.Point(38, 74)
        Me.ContextMenuBar1.Name = "ContextMenuBar1"
        Me.ContextMenuBar1.Size = New System.Drawing.Size(75, 2)
        Me.ContextMenuBar1.Stretch = True
        Me.ContextMenuBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ContextMenuBar1.TabIndex = 1
        Me.ContextMenuBar1.TabStop = False
        Me.ContextMenuBar1.Text = "ContextMenuBar1"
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
        'BlastColorTreeControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tree_blast_color)
        Me.Name = "BlastColorTreeControl"
        Me.Size = New System.Drawing.Size(150, 523)
        CType(Me.tree_blast_color, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tree_blast_color.ResumeLayout(False)
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tree_blast_color As DevComponents.AdvTree.AdvTree
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
    Friend WithEvents ContextMenuBar1 As DevComponents.DotNetBar.ContextMenuBar

End Class
