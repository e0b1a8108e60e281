<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class AdjacentRingSettingsSection
  Inherits AbstractTreeBasedOptionsSection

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
    Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
    Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
    Dim superTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AdjacentRingSettingsSection))
    Dim LineStyle22 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
    Me.node_adjacent_ring = New DevComponents.AdvTree.Node()
    Me.SuperTabItem1 = New DevComponents.DotNetBar.SuperTabItem()
    Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
    Me.LabelX0 = New DevComponents.DotNetBar.LabelX()
    Me.lspHoleStyle = New CalteNor.CustomLineStylePickerButton()
    Me.lblHoleRingLineStyle = New DevComponents.DotNetBar.LabelX()
    Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
    Me.chkShowAdjacentRings = New DevComponents.DotNetBar.Controls.CheckBoxX()
    CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tabs.SuspendLayout()
    CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuperTabControlPanel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'tabs
    '
    Me.tabs.BackColor = System.Drawing.SystemColors.Control
    '
    '
    '
    Me.tabs.ControlBox.CloseBox.Name = ""
    '
    '
    '
    Me.tabs.ControlBox.MenuBox.Name = ""
    Me.tabs.ControlBox.Name = ""
    Me.tabs.ControlBox.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tabs.ControlBox.MenuBox, Me.tabs.ControlBox.CloseBox})
    Me.tabs.Controls.Add(Me.SuperTabControlPanel1)
    Me.tabs.SelectedTabIndex = 0
    Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.SuperTabItem1})
    '
    'tree
    '
    Me.tree.BackgroundStyle.Class = "TreeBorderKey"
    Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_adjacent_ring})
    '
    'node_adjacent_ring
    '
    Me.node_adjacent_ring.Expanded = True
    Me.node_adjacent_ring.Name = "node_adjacent_ring"
    resources.ApplyResources(Me.node_adjacent_ring, "node_adjacent_ring")
    '
    'SuperTabItem1
    '
    Me.SuperTabItem1.AttachedControl = Me.SuperTabControlPanel1
    Me.SuperTabItem1.GlobalItem = False
    Me.SuperTabItem1.Name = "SuperTabItem1"
    resources.ApplyResources(Me.SuperTabItem1, "SuperTabItem1")
    '
    'SuperTabControlPanel1
    '
    Me.SuperTabControlPanel1.Controls.Add(Me.LabelX0)
    Me.SuperTabControlPanel1.Controls.Add(Me.lspHoleStyle)
    Me.SuperTabControlPanel1.Controls.Add(Me.lblHoleRingLineStyle)
    Me.SuperTabControlPanel1.Controls.Add(Me.LabelX1)
    Me.SuperTabControlPanel1.Controls.Add(Me.chkShowAdjacentRings)
    resources.ApplyResources(Me.SuperTabControlPanel1, "SuperTabControlPanel1")
    Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
    superTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
    SuperTabPanelItemColorTable1.Background = superTabLinearGradientColorTable1
    SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
    Me.SuperTabControlPanel1.PanelColor = SuperTabPanelColorTable1
    Me.SuperTabControlPanel1.TabItem = Me.SuperTabItem1
    '
    'LabelX0
    '
    Me.LabelX0.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    resources.ApplyResources(Me.LabelX0, "LabelX0")
    Me.LabelX0.Name = "LabelX0"
    '
    'lspHoleStyle
    '
    Me.lspHoleStyle.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
    Me.lspHoleStyle.AllowNoColor = False
    Me.lspHoleStyle.AutoExpandOnClick = True
    Me.lspHoleStyle.ColorIndicatorPadding = 4
    Me.lspHoleStyle.ColorTable = CType(2, DevComponents.DotNetBar.eButtonColor)
    Me.lspHoleStyle.Image = CType(resources.GetObject("lspHoleStyle.Image"), System.Drawing.Image)
    resources.ApplyResources(Me.lspHoleStyle, "lspHoleStyle")
    Me.lspHoleStyle.Name = "lspHoleStyle"
    Me.lspHoleStyle.NoColorText = My.Resources.UI_Strings.str_None
    Me.lspHoleStyle.SelectedColor = System.Drawing.Color.Blue
    Me.lspHoleStyle.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
    LineStyle22.Color = System.Drawing.Color.Blue
    LineStyle22.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
    LineStyle22.Thickness = 2.0!
    Me.lspHoleStyle.SelectedLineStyle = LineStyle22
    Me.lspHoleStyle.SelectedLineThickness = 2.0!
    Me.lspHoleStyle.ShowColorOptions = True
    Me.lspHoleStyle.ShowLineStyleOptions = True
    Me.lspHoleStyle.ShowLineWidthOptions = True
    Me.lspHoleStyle.ShowTransparencyOptions = True
    Me.lspHoleStyle.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
    '
    'lblHoleRingLineStyle
    '
    resources.ApplyResources(Me.lblHoleRingLineStyle, "lblHoleRingLineStyle")
    Me.lblHoleRingLineStyle.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.lblHoleRingLineStyle.Name = "lblHoleRingLineStyle"
    '
    'LabelX1
    '
    resources.ApplyResources(Me.LabelX1, "LabelX1")
    Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    Me.LabelX1.Name = "LabelX1"
    '
    'chkShowAdjacentRings
    '
    Me.chkShowAdjacentRings.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
    resources.ApplyResources(Me.chkShowAdjacentRings, "chkShowAdjacentRings")
    Me.chkShowAdjacentRings.Name = "chkShowAdjacentRings"
    Me.chkShowAdjacentRings.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
    '
    'AdjacentRingSettingsSection
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Name = "AdjacentRingSettingsSection"
    CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tabs.ResumeLayout(False)
    CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SuperTabControlPanel1.ResumeLayout(False)
    Me.SuperTabControlPanel1.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents node_adjacent_ring As DevComponents.AdvTree.Node
  Friend WithEvents SuperTabItem1 As DevComponents.DotNetBar.SuperTabItem
  Protected Friend WithEvents lblHoleRingLineStyle As DevComponents.DotNetBar.LabelX
  Friend WithEvents chkShowAdjacentRings As DevComponents.DotNetBar.Controls.CheckBoxX
  Friend WithEvents lspHoleStyle As CalteNor.CustomLineStylePickerButton
  Friend WithEvents LabelX0 As DevComponents.DotNetBar.LabelX
  Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
  Protected Friend WithEvents SuperTabControlPanel1 As DevComponents.DotNetBar.SuperTabControlPanel

End Class
