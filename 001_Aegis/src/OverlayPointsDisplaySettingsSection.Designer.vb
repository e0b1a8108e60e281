<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OverlayPointsDisplaySettingsSection
    Inherits AbstractTreeBasedOptionsSection

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim SuperTabPanelColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim SuperTabPanelItemColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable1 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OverlayPointsDisplaySettingsSection))
        Dim LineStyle21 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim LineStyle22 As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Me.tab_collar_centroid = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_CollarCentroids = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.LabelX5 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX6 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.di_projected = New DevComponents.Editors.DoubleInput()
        Me.di_centroid_line_length = New DevComponents.Editors.DoubleInput()
        Me.ls_projected_collar = New CalteNor.CustomLineStylePickerButton()
        Me.ls_collar = New CalteNor.CustomLineStylePickerButton()
        Me.chk_show_projected_collar_centroid = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.chk_show_collar_centroid = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.node_parent = New DevComponents.AdvTree.Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_CollarCentroids.SuspendLayout()
        CType(Me.di_projected, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.di_centroid_line_length, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_CollarCentroids)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_collar_centroid})
        '
        'tree
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_parent})
        '
        'tab_collar_centroid
        '
        Me.tab_collar_centroid.AttachedControl = Me.SuperTabControlPanel_CollarCentroids
        Me.tab_collar_centroid.GlobalItem = False
        Me.tab_collar_centroid.Name = "tab_collar_centroid"
        Me.tab_collar_centroid.Text = "Collar Centroids"
        '
        'SuperTabControlPanel_CollarCentroids
        '
        Me.SuperTabControlPanel_CollarCentroids.Controls.Add(Me.LabelX5)
        Me.SuperTabControlPanel_CollarCentroids.Controls.Add(Me.LabelX6)
        Me.SuperTabControlPanel_CollarCentroids.Controls.Add(Me.LabelX7)
        Me.SuperTabControlPanel_CollarCentroids.Controls.Add(Me.LabelX8)
        Me.SuperTabControlPanel_CollarCentroids.Controls.Add(Me.LabelX4)
        Me.SuperTabControlPanel_CollarCentroids.Controls.Add(Me.di_projected)
        Me.SuperTabControlPanel_CollarCentroids.Controls.Add(Me.di_centroid_line_length)
        Me.SuperTabControlPanel_CollarCentroids.Controls.Add(Me.ls_projected_collar)
        Me.SuperTabControlPanel_CollarCentroids.Controls.Add(Me.ls_collar)
        Me.SuperTabControlPanel_CollarCentroids.Controls.Add(Me.chk_show_projected_collar_centroid)
        Me.SuperTabControlPanel_CollarCentroids.Controls.Add(Me.chk_show_collar_centroid)
        Me.SuperTabControlPanel_CollarCentroids.Controls.Add(Me.LabelX3)
        Me.SuperTabControlPanel_CollarCentroids.Controls.Add(Me.LabelX2)
        Me.SuperTabControlPanel_CollarCentroids.Controls.Add(Me.LabelX1)
        Me.SuperTabControlPanel_CollarCentroids.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SuperTabControlPanel_CollarCentroids.Location = New System.Drawing.Point(0, 0)
        Me.SuperTabControlPanel_CollarCentroids.Name = "SuperTabControlPanel_CollarCentroids"
        SuperTabLinearGradientColorTable1.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        SuperTabPanelItemColorTable1.Background = SuperTabLinearGradientColorTable1
        SuperTabPanelColorTable1.Default = SuperTabPanelItemColorTable1
        Me.SuperTabControlPanel_CollarCentroids.PanelColor = SuperTabPanelColorTable1
        Me.SuperTabControlPanel_CollarCentroids.Size = New System.Drawing.Size(409, 411)
        Me.SuperTabControlPanel_CollarCentroids.TabIndex = 0
        Me.SuperTabControlPanel_CollarCentroids.TabItem = Me.tab_collar_centroid
        '
        'LabelX5
        '
        Me.LabelX5.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX5.Location = New System.Drawing.Point(17, 200)
        Me.LabelX5.Name = "LabelX5"
        Me.LabelX5.Size = New System.Drawing.Size(172, 23)
        Me.LabelX5.TabIndex = 13
        Me.LabelX5.Text = "Length"
        '
        'LabelX6
        '
        Me.LabelX6.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX6.Location = New System.Drawing.Point(17, 175)
        Me.LabelX6.Name = "LabelX6"
        Me.LabelX6.Size = New System.Drawing.Size(172, 23)
        Me.LabelX6.TabIndex = 12
        Me.LabelX6.Text = "Width"
        '
        'LabelX7
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX7.Location = New System.Drawing.Point(17, 150)
        Me.LabelX7.Name = "LabelX7"
        Me.LabelX7.Size = New System.Drawing.Size(185, 23)
        Me.LabelX7.TabIndex = 11
        Me.LabelX7.Text = "Projected Collar"
        '
        'LabelX8
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX8.Location = New System.Drawing.Point(17, 125)
        Me.LabelX8.Name = "LabelX8"
        Me.LabelX8.Size = New System.Drawing.Size(172, 23)
        Me.LabelX8.TabIndex = 10
        Me.LabelX8.Text = "Line"
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX4.Location = New System.Drawing.Point(17, 75)
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.Size = New System.Drawing.Size(172, 23)
        Me.LabelX4.TabIndex = 9
        Me.LabelX4.Text = "Length"
        '
        'di_projected
        '
        '
        '
        '
        Me.di_projected.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.di_projected.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.di_projected.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.di_projected.Increment = 1.0R
        Me.di_projected.Location = New System.Drawing.Point(240, 203)
        Me.di_projected.Name = "di_projected"
        Me.di_projected.ShowUpDown = True
        Me.di_projected.Size = New System.Drawing.Size(80, 20)
        Me.di_projected.TabIndex = 8
        '
        'di_centroid_line_length
        '
        '
        '
        '
        Me.di_centroid_line_length.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.di_centroid_line_length.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.di_centroid_line_length.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.di_centroid_line_length.Increment = 1.0R
        Me.di_centroid_line_length.Location = New System.Drawing.Point(240, 78)
        Me.di_centroid_line_length.Name = "di_centroid_line_length"
        Me.di_centroid_line_length.ShowUpDown = True
        Me.di_centroid_line_length.Size = New System.Drawing.Size(80, 20)
        Me.di_centroid_line_length.TabIndex = 7
        '
        'ls_projected_collar
        '
        Me.ls_projected_collar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_projected_collar.AllowNoColor = False
        Me.ls_projected_collar.AutoExpandOnClick = True
        Me.ls_projected_collar.ColorIndicatorPadding = 4
        Me.ls_projected_collar.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ls_projected_collar.FocusCuesEnabled = False
        Me.ls_projected_collar.Image = CType(resources.GetObject("ls_projected_collar.Image"), System.Drawing.Image)
        Me.ls_projected_collar.Location = New System.Drawing.Point(240, 175)
        Me.ls_projected_collar.Name = "ls_projected_collar"
        Me.ls_projected_collar.NoColorText = ""
        Me.ls_projected_collar.SelectedColor = System.Drawing.Color.Blue
        Me.ls_projected_collar.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle21.Color = System.Drawing.Color.Blue
        LineStyle21.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle21.Thickness = 2!
        Me.ls_projected_collar.SelectedLineStyle = LineStyle21
        Me.ls_projected_collar.SelectedLineThickness = 2!
        Me.ls_projected_collar.ShowColorOptions = True
        Me.ls_projected_collar.ShowLineStyleOptions = True
        Me.ls_projected_collar.ShowLineWidthOptions = True
        Me.ls_projected_collar.ShowTransparencyOptions = True
        Me.ls_projected_collar.Size = New System.Drawing.Size(135, 23)
        Me.ls_projected_collar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ls_projected_collar.TabIndex = 6
        '
        'ls_collar
        '
        Me.ls_collar.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_collar.AllowNoColor = False
        Me.ls_collar.AutoExpandOnClick = True
        Me.ls_collar.ColorIndicatorPadding = 4
        Me.ls_collar.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ls_collar.FocusCuesEnabled = False
        Me.ls_collar.Image = CType(resources.GetObject("ls_collar.Image"), System.Drawing.Image)
        Me.ls_collar.Location = New System.Drawing.Point(240, 49)
        Me.ls_collar.Name = "ls_collar"
        Me.ls_collar.NoColorText = ""
        Me.ls_collar.SelectedColor = System.Drawing.Color.Blue
        Me.ls_collar.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle22.Color = System.Drawing.Color.Blue
        LineStyle22.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        LineStyle22.Thickness = 2!
        Me.ls_collar.SelectedLineStyle = LineStyle22
        Me.ls_collar.SelectedLineThickness = 2!
        Me.ls_collar.ShowColorOptions = True
        Me.ls_collar.ShowLineStyleOptions = True
        Me.ls_collar.ShowLineWidthOptions = True
        Me.ls_collar.ShowTransparencyOptions = True
        Me.ls_collar.Size = New System.Drawing.Size(135, 23)
        Me.ls_collar.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ls_collar.TabIndex = 5
        '
        'chk_show_projected_collar_centroid
        '
        Me.chk_show_projected_collar_centroid.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_projected_collar_centroid.FocusCuesEnabled = False
        Me.chk_show_projected_collar_centroid.Location = New System.Drawing.Point(240, 150)
        Me.chk_show_projected_collar_centroid.Name = "chk_show_projected_collar_centroid"
        Me.chk_show_projected_collar_centroid.Size = New System.Drawing.Size(100, 23)
        Me.chk_show_projected_collar_centroid.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.chk_show_projected_collar_centroid.TabIndex = 4
        Me.chk_show_projected_collar_centroid.Text = "Show"
        '
        'chk_show_collar_centroid
        '
        Me.chk_show_collar_centroid.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_show_collar_centroid.FocusCuesEnabled = False
        Me.chk_show_collar_centroid.Location = New System.Drawing.Point(240, 25)
        Me.chk_show_collar_centroid.Name = "chk_show_collar_centroid"
        Me.chk_show_collar_centroid.Size = New System.Drawing.Size(53, 23)
        Me.chk_show_collar_centroid.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.chk_show_collar_centroid.TabIndex = 3
        Me.chk_show_collar_centroid.Text = "Show"
        '
        'LabelX3
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.Location = New System.Drawing.Point(17, 50)
        Me.LabelX3.Name = "LabelX3"
        Me.LabelX3.Size = New System.Drawing.Size(172, 23)
        Me.LabelX3.TabIndex = 2
        Me.LabelX3.Text = "Width"
        '
        'LabelX2
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX2.Location = New System.Drawing.Point(17, 25)
        Me.LabelX2.Name = "LabelX2"
        Me.LabelX2.Size = New System.Drawing.Size(156, 23)
        Me.LabelX2.TabIndex = 1
        Me.LabelX2.Text = "Collar"
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelX1.Location = New System.Drawing.Point(17, 0)
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.Size = New System.Drawing.Size(172, 23)
        Me.LabelX1.TabIndex = 0
        Me.LabelX1.Text = "Centroid"
        '
        'node_parent
        '
        Me.node_parent.Expanded = True
        Me.node_parent.Name = "node_parent"
        Me.node_parent.Text = "Collar Centroids"
        '
        'OverlayPointsDisplaySettingsSection
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "OverlayPointsDisplaySettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_CollarCentroids.ResumeLayout(False)
        CType(Me.di_projected, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.di_centroid_line_length, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SuperTabControlPanel_CollarCentroids As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents tab_collar_centroid As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents LabelX5 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX6 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents di_projected As DevComponents.Editors.DoubleInput
    Friend WithEvents di_centroid_line_length As DevComponents.Editors.DoubleInput
    Friend WithEvents ls_projected_collar As CalteNor.CustomLineStylePickerButton
    Friend WithEvents ls_collar As CalteNor.CustomLineStylePickerButton
    Friend WithEvents chk_show_projected_collar_centroid As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents chk_show_collar_centroid As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents node_parent As DevComponents.AdvTree.Node
End Class
