Imports DevComponents.AdvTree

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BulkOpTreeViewDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection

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
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BulkOpTreeViewDisplaySettingsSection))
        Me.node_parent = New DevComponents.AdvTree.Node
        Me.node_general = New DevComponents.AdvTree.Node
        Me.tab_general = New DevComponents.DotNetBar.SuperTabItem
        Me.SuperTabControlPanel_General = New DevComponents.DotNetBar.SuperTabControlPanel
        Me.cmbUnitMeasure = New CalteNor.EnumerationComboBox
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_General.SuspendLayout()
        Me.SuspendLayout()
        '
        ' tabs
        '
        Me.tabs.ControlBox.CloseBox.Name = ""
        Me.tabs.ControlBox.MenuBox.Name = ""
        Me.tabs.ControlBox.Name = ""
        Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_General)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_general})
        '
        ' tree
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_parent})
        '
        ' node_parent
        '
        Me.node_parent.Expanded = True
        Me.node_parent.Name = "node_parent"
        Me.node_parent.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_general})
        resources.ApplyResources(Me.node_parent, "node_parent")
        '
        ' node_general
        '
        Me.node_general.Expanded = True
        Me.node_general.Name = "node_general"
        resources.ApplyResources(Me.node_general, "node_general")
        '
        ' tab_general
        '
        Me.tab_general.AttachedControl = Me.SuperTabControlPanel_General
        Me.tab_general.GlobalItem = False
        Me.tab_general.Name = "tab_general"
        resources.ApplyResources(Me.tab_general, "tab_general")
        '
        ' SuperTabControlPanel_General
        '
        Me.SuperTabControlPanel_General.Controls.Add(Me.cmbUnitMeasure)
        Me.SuperTabControlPanel_General.Controls.Add(Me.LabelX2)
        resources.ApplyResources(Me.SuperTabControlPanel_General, "SuperTabControlPanel_General")
        Me.SuperTabControlPanel_General.Name = "SuperTabControlPanel_General"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Empty}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.SuperTabControlPanel_General.PanelColor = SuperTabPanelColorTable1
        Me.SuperTabControlPanel_General.TabItem = Me.tab_general
        '
        ' cmbUnitMeasure
        '
        Me.cmbUnitMeasure.DisplayMember = "DescriptionPlural"
        Me.cmbUnitMeasure.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbUnitMeasure.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUnitMeasure.ExcludedEnums = Nothing
        Me.cmbUnitMeasure.FormattingEnabled = True
        resources.ApplyResources(Me.cmbUnitMeasure, "cmbUnitMeasure")
        Me.cmbUnitMeasure.Name = "cmbUnitMeasure"
        Me.cmbUnitMeasure.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        ' LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.Name = "LabelX2"
        '
        ' BulkOpTreeViewDisplaySettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "BulkOpTreeViewDisplaySettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_General.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents node_parent As Node
    Friend WithEvents node_general As Node
    Friend WithEvents SuperTabControlPanel_General As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents cmbUnitMeasure As CalteNor.EnumerationComboBox
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_general As DevComponents.DotNetBar.SuperTabItem

End Class
