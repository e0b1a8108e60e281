<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AbstractTreeBasedOptionsSection
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AbstractTreeBasedOptionsSection))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.tabs = New DevComponents.DotNetBar.SuperTabControl()
        Me.tree = New DevComponents.AdvTree.AdvTree()
        Me.NodeConnector1 = New DevComponents.AdvTree.NodeConnector()
        Me.ElementStyle1 = New DevComponents.DotNetBar.ElementStyle()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = Global.Aegis.My.Resources.ui_warning
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'tabs
        '
        '
        'tabs.ControlBox
        '
        '
        '
        '
        Me.tabs.ControlBox.CloseBox.Name = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tabs.ControlBox.MenuBox.Name = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        resources.ApplyResources(Me.tabs, "tabs")
        Me.tabs.Name = "tabs"
        Me.tabs.ReorderTabsEnabled = True
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.TabAlignment = DevComponents.DotNetBar.eTabStripAlignment.Bottom
        Me.tabs.TabsVisible = False
        '
        'tree
        '
        Me.tree.AccessibleRole = System.Windows.Forms.AccessibleRole.Outline
        Me.tree.BackColor = System.Drawing.SystemColors.Window
        '
        '
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        resources.ApplyResources(Me.tree, "tree")
        Me.tree.Name = "tree"
        Me.tree.NodesConnector = Me.NodeConnector1
        Me.tree.NodeStyle = Me.ElementStyle1
        Me.tree.PathSeparator = ";"
        Me.tree.SelectionBoxStyle = DevComponents.AdvTree.eSelectionStyle.FullRowSelect
        Me.tree.Styles.Add(Me.ElementStyle1)
        '
        'NodeConnector1
        '
        Me.NodeConnector1.LineColor = System.Drawing.SystemColors.ControlText
        '
        'ElementStyle1
        '
        Me.ElementStyle1.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ElementStyle1.Name = "TreeElementKey"
        Me.ElementStyle1.TextColor = System.Drawing.SystemColors.ControlText
        '
        'AbstractTreeBasedOptionsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.tabs)
        Me.Controls.Add(Me.tree)
        Me.Name = "AbstractTreeBasedOptionsSection"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Protected Friend WithEvents tabs As DevComponents.DotNetBar.SuperTabControl
    Protected Friend WithEvents tree As DevComponents.AdvTree.AdvTree
    Friend WithEvents NodeConnector1 As DevComponents.AdvTree.NodeConnector
    Friend WithEvents ElementStyle1 As DevComponents.DotNetBar.ElementStyle
End Class
