<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RingViewPivotPointDisplaySettingsSection
    Inherits Aegis.AbstractTreeBasedOptionsSection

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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim SuperTabColorSchemePart2 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable2 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RingViewPivotPointDisplaySettingsSection))
        Dim LineStyle2 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Me.SuperTabItem1 = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel1 = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chkReverseSequence = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.PivotNameFormatGrid1 = New PivotNameFormatGrid()
        Me.chkShowPivotName = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.lspLineStyle = New CalteNor.CustomLineStylePickerButton()
        Me.chkShowHoleCollarPivotLine = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.cmbNameSequence = New CalteNor.EnumerationComboBox()
        Me.lbl_line_style = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_hole_charge = New DevComponents.DotNetBar.LabelX()
        Me.chkShowPivotPoint = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.PivotPointsNode = New DevComponents.AdvTree.Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabs
        '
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
        '
        '
        '
        Me.tree.BackgroundStyle.Class = ""
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.PivotPointsNode})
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
        Me.SuperTabControlPanel1.Controls.Add(Me.chkReverseSequence)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX7)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX6)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX5)
        Me.SuperTabControlPanel1.Controls.Add(Me.PivotNameFormatGrid1)
        Me.SuperTabControlPanel1.Controls.Add(Me.chkShowPivotName)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX4)
        Me.SuperTabControlPanel1.Controls.Add(Me.lspLineStyle)
        Me.SuperTabControlPanel1.Controls.Add(Me.chkShowHoleCollarPivotLine)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX2)
        Me.SuperTabControlPanel1.Controls.Add(Me.cmbNameSequence)
        Me.SuperTabControlPanel1.Controls.Add(Me.lbl_line_style)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX3)
        Me.SuperTabControlPanel1.Controls.Add(Me.lbl_hole_charge)
        Me.SuperTabControlPanel1.Controls.Add(Me.chkShowPivotPoint)
        Me.SuperTabControlPanel1.Controls.Add(Me.LabelX1)
        resources.ApplyResources(Me.SuperTabControlPanel1, "SuperTabControlPanel1")
        Me.SuperTabControlPanel1.Name = "SuperTabControlPanel1"
        SuperTabLinearGradientColorTable2.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable2.Background = SuperTabLinearGradientColorTable2
        SuperTabColorSchemePart2.Default = SuperTabPanelItemColorTable2
        Me.SuperTabControlPanel1.PanelColor = SuperTabColorSchemePart2
        Me.SuperTabControlPanel1.TabItem = Me.SuperTabItem1
        '
        'chkReverseSequence
        '
        '
        '
        '
        Me.chkReverseSequence.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkReverseSequence, "chkReverseSequence")
        Me.chkReverseSequence.Name = "chkReverseSequence"
        Me.chkReverseSequence.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX7
        '
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Name = "LabelX7"
        '
        'LabelX6
        '
        resources.ApplyResources(Me.LabelX6, "LabelX6")
        '
        '
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Name = "LabelX6"
        '
        'LabelX5
        '
        resources.ApplyResources(Me.LabelX5, "LabelX5")
        '
        '
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Name = "LabelX5"
        '
        'PivotNameFormatGrid1
        '
        resources.ApplyResources(Me.PivotNameFormatGrid1, "PivotNameFormatGrid1")
        Me.PivotNameFormatGrid1.Name = "PivotNameFormatGrid1"
        '
        'chkShowPivotName
        '
        '
        '
        '
        Me.chkShowPivotName.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkShowPivotName, "chkShowPivotName")
        Me.chkShowPivotName.Name = "chkShowPivotName"
        Me.chkShowPivotName.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX4
        '
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Name = "LabelX4"
        '
        'lspLineStyle
        '
        Me.lspLineStyle.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.lspLineStyle.AllowNoColor = False
        Me.lspLineStyle.AutoExpandOnClick = True
        Me.lspLineStyle.ColorIndicatorPadding = 3
        Me.lspLineStyle.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.lspLineStyle.Image = CType(resources.GetObject("lspLineStyle.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.lspLineStyle, "lspLineStyle")
        Me.lspLineStyle.Name = "lspLineStyle"
        Me.lspLineStyle.NoColorText = "lspLineStyle.NoColorText"
        Me.lspLineStyle.SelectedColor = System.Drawing.Color.Blue
        Me.lspLineStyle.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle2.Color = System.Drawing.Color.Blue
        LineStyle2.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle2.Thickness = 2.0!
        Me.lspLineStyle.SelectedLineStyle = LineStyle2
        Me.lspLineStyle.SelectedLineThickness = 2.0!
        Me.lspLineStyle.ShowColorOptions = True
        Me.lspLineStyle.ShowLineStyleOptions = True
        Me.lspLineStyle.ShowLineWidthOptions = True
        Me.lspLineStyle.ShowTransparencyOptions = True
        Me.lspLineStyle.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'chkShowHoleCollarPivotLine
        '
        '
        '
        '
        Me.chkShowHoleCollarPivotLine.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkShowHoleCollarPivotLine, "chkShowHoleCollarPivotLine")
        Me.chkShowHoleCollarPivotLine.Name = "chkShowHoleCollarPivotLine"
        Me.chkShowHoleCollarPivotLine.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX2
        '
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Name = "LabelX2"
        '
        'cmbNameSequence
        '
        Me.cmbNameSequence.DisplayMember = ""
        Me.cmbNameSequence.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbNameSequence.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNameSequence.ExcludedEnums = Nothing
        Me.cmbNameSequence.FormattingEnabled = True
        resources.ApplyResources(Me.cmbNameSequence, "cmbNameSequence")
        Me.cmbNameSequence.Name = "cmbNameSequence"
        Me.cmbNameSequence.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_line_style
        '
        resources.ApplyResources(Me.lbl_line_style, "lbl_line_style")
        '
        '
        '
        Me.lbl_line_style.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_line_style.Name = "lbl_line_style"
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Name = "LabelX3"
        '
        'lbl_hole_charge
        '
        resources.ApplyResources(Me.lbl_hole_charge, "lbl_hole_charge")
        '
        '
        '
        Me.lbl_hole_charge.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_hole_charge.Name = "lbl_hole_charge"
        '
        'chkShowPivotPoint
        '
        '
        '
        '
        Me.chkShowPivotPoint.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chkShowPivotPoint, "chkShowPivotPoint")
        Me.chkShowPivotPoint.Name = "chkShowPivotPoint"
        Me.chkShowPivotPoint.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'PivotPointsNode
        '
        Me.PivotPointsNode.Expanded = True
        Me.PivotPointsNode.Name = "PivotPointsNode"
        resources.ApplyResources(Me.PivotPointsNode, "PivotPointsNode")
        '
        'RingViewPivotPointDisplaySettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "RingViewPivotPointDisplaySettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel1.ResumeLayout(False)
        Me.SuperTabControlPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SuperTabControlPanel1 As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents SuperTabItem1 As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents cmbNameSequence As CalteNor.EnumerationComboBox
    Friend WithEvents lbl_line_style As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_hole_charge As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkShowPivotPoint As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkShowHoleCollarPivotLine As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents lspLineStyle As CalteNor.CustomLineStylePickerButton
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkShowPivotName As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents PivotNameFormatGrid1 As PivotNameFormatGrid
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PivotPointsNode As DevComponents.AdvTree.Node
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents chkReverseSequence As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX

End Class
