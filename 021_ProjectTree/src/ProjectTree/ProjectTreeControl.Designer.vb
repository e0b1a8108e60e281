Namespace ProjectTree
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectTreeControl
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Tree = New CustomTree()
        Me.ContextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar()
        CType(Me.Tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tree.SuspendLayout()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Tree
        '
        Me.Tree.AllowActions = True
        Me.Tree.AllowMeshAssignment = True
        Me.Tree.AllowRename = True
        Me.Tree.BackColor = System.Drawing.Color.White
        Me.Tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.Tree.ColumnsVisible = False
        Me.Tree.Controls.Add(Me.ContextMenuBar1)
        Me.Tree.DoubleClickTogglesNode = False
        Me.Tree.DragDropEnabled = False
        Me.Tree.ExpandButtonType = CType(3, DevComponents.AdvTree.eExpandButtonType)
        Me.Tree.GridColumnLines = False
        Me.Tree.IgnoreSelectionChange = False
        Me.Tree.LicenseKey = "YOUR-LICENSE-KEY"
        Me.Tree.Location = New System.Drawing.Point(0, 0)
        Me.Tree.MultiSelect = True
        Me.Tree.Name = "Tree"
        Me.Tree.PathSeparator = ";"
        Me.Tree.ShowContextMenus = True
        Me.Tree.Size = New System.Drawing.Size(226, 602)
        Me.Tree.TabIndex = 1
        '
        'ContextMenuBar1
        '
        Me.ContextMenuBar1.AntiAlias = True
        Me.ContextMenuBar1.CanCustomize = False
        Me.ContextMenuBar1.CanMaximizeFloating = False
        Me.ContextMenuBar1.CanMove = False
        Me.ContextMenuBar1.ColorScheme.ItemExpandedBackgroundGradientAngle = 0
        Me.ContextMenuBar1.ColorScheme.PredefinedColorScheme = CType(1, DevComponents.DotNetBar.ePredefinedColorScheme)
        Me.ContextMenuBar1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ContextMenuBar1.IsMaximized = False
        Me.ContextMenuBar1.Location = New System.Drawing.Point(43, 277)
        Me.ContextMenuBar1.Name = "ContextMenuBar1"
        Me.ContextMenuBar1.Size = New System.Drawing.Size(75, 25)
        Me.ContextMenuBar1.Stretch = True
        Me.ContextMenuBar1.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.ContextMenuBar1.TabIndex = 0
        Me.ContextMenuBar1.TabStop = False
        Me.ContextMenuBar1.Text = "ContextMenuBar1"
        '
        'ProjectTreeControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Tree)
        Me.Name = "ProjectTreeControl"
        Me.Size = New System.Drawing.Size(226, 602)
        CType(Me.Tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tree.ResumeLayout(False)
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Tree As CustomTree
    Friend WithEvents ContextMenuBar1 As DevComponents.DotNetBar.ContextMenuBar

End Class
End Namespace
