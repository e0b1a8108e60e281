<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RingMarkerLineDisplaySettingsSection
    Inherits Aegis.AbstractTreeBasedOptionsSection

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RingMarkerLineDisplaySettingsSection))
        Dim PanelColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelColorTable()
        Dim PanelItemColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable = New DevComponents.DotNetBar.Rendering.SuperTabPanelItemColorTable()
        Dim SuperTabLinearGradientColorTable3 As DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable = New DevComponents.DotNetBar.Rendering.SuperTabLinearGradientColorTable()
        Dim ls_default_style_SelectedLineStyle As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim ls_surveyed_SelectedLineStyle As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim ls_edited_SelectedLineStyle As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Dim ls_automatic_SelectedLineStyle As UUBase.Common.ObjectStyles.LineStyle2 = New UUBase.Common.ObjectStyles.LineStyle2()
        Me.tab_marker_lines = New DevComponents.DotNetBar.SuperTabItem()
        Me.SuperTabControlPanel_Marker_lines = New DevComponents.DotNetBar.SuperTabControlPanel()
        Me.chk_show_ring_marker_lines = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_header_marker_styles = New DevComponents.DotNetBar.LabelX()
        Me.ls_default_style = New CalteNor.CustomLineStylePickerButton()
        Me.lbl_default_style = New DevComponents.DotNetBar.LabelX()
        Me.ls_surveyed = New CalteNor.CustomLineStylePickerButton()
        Me.ls_edited = New CalteNor.CustomLineStylePickerButton()
        Me.ls_automatic = New CalteNor.CustomLineStylePickerButton()
        Me.lbl_style_ring_markers = New DevComponents.DotNetBar.LabelX()
        Me.cbo_style_ring_markers = New CalteNor.EnumerationComboBox()
        Me.lbl_surveyed = New DevComponents.DotNetBar.LabelX()
        Me.lbl_edited = New DevComponents.DotNetBar.LabelX()
        Me.lbl_automatic = New DevComponents.DotNetBar.LabelX()
        Me.lbl_header_ring_state_styles = New DevComponents.DotNetBar.LabelX()
        Me.cbo_use_fixed_ring_marker_lines = New CalteNor.EnumerationComboBox()
        Me.lbl_marker_line_type = New DevComponents.DotNetBar.LabelX()
        Me.dui_ring_marker_fixed_length = New CalteNor.DoubleUnitInput3()
        Me.lbl_fixed_marker_length = New DevComponents.DotNetBar.LabelX()
        Me.lbl_header_marker_length = New DevComponents.DotNetBar.LabelX()
        Me.node_ring_marker_lines = New DevComponents.AdvTree.Node()
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabs.SuspendLayout()
        CType(Me.tree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuperTabControlPanel_Marker_lines.SuspendLayout()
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
        Me.tabs.Controls.Add(Me.SuperTabControlPanel_Marker_lines)
        Me.tabs.SelectedTabIndex = 0
        Me.tabs.Tabs.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.tab_marker_lines})
        '
        'tree
        '
        Me.tree.BackgroundStyle.Class = "TreeBorderKey"
        Me.tree.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tree.Nodes.AddRange(New DevComponents.AdvTree.Node() {Me.node_ring_marker_lines})
        '
        'tab_marker_lines
        '
        Me.tab_marker_lines.AttachedControl = Me.SuperTabControlPanel_Marker_lines
        Me.tab_marker_lines.GlobalItem = False
        Me.tab_marker_lines.Name = "tab_marker_lines"
        resources.ApplyResources(Me.tab_marker_lines, "tab_marker_lines")
        '
        'SuperTabControlPanel_Marker_lines
        '
        resources.ApplyResources(Me.SuperTabControlPanel_Marker_lines, "SuperTabControlPanel_Marker_lines")
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.chk_show_ring_marker_lines)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.LabelX1)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.lbl_header_marker_styles)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.ls_default_style)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.lbl_default_style)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.ls_surveyed)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.ls_edited)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.ls_automatic)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.lbl_style_ring_markers)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.cbo_style_ring_markers)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.lbl_surveyed)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.lbl_edited)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.lbl_automatic)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.lbl_header_ring_state_styles)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.cbo_use_fixed_ring_marker_lines)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.lbl_marker_line_type)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.dui_ring_marker_fixed_length)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.lbl_fixed_marker_length)
        Me.SuperTabControlPanel_Marker_lines.Controls.Add(Me.lbl_header_marker_length)
        Me.SuperTabControlPanel_Marker_lines.Name = "SuperTabControlPanel_Marker_lines"
        SuperTabLinearGradientColorTable3.Colors = New System.Drawing.Color() {System.Drawing.Color.Transparent}
        PanelItemColorTable3.Background = SuperTabLinearGradientColorTable3
        PanelColorTable3.Default = PanelItemColorTable3
        Me.SuperTabControlPanel_Marker_lines.PanelColor = PanelColorTable3
        Me.SuperTabControlPanel_Marker_lines.TabItem = Me.tab_marker_lines
        '
        'chk_show_ring_marker_lines
        '
        Me.chk_show_ring_marker_lines.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.chk_show_ring_marker_lines, "chk_show_ring_marker_lines")
        Me.chk_show_ring_marker_lines.Name = "chk_show_ring_marker_lines"
        Me.chk_show_ring_marker_lines.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'lbl_header_marker_styles
        '
        resources.ApplyResources(Me.lbl_header_marker_styles, "lbl_header_marker_styles")
        Me.lbl_header_marker_styles.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_header_marker_styles.Name = "lbl_header_marker_styles"
        '
        'ls_default_style
        '
        Me.ls_default_style.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_default_style.AllowNoColor = False
        Me.ls_default_style.AutoExpandOnClick = True
        Me.ls_default_style.ColorIndicatorPadding = 4
        Me.ls_default_style.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ls_default_style.Image = CType(resources.GetObject("ls_default_style.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ls_default_style, "ls_default_style")
        Me.ls_default_style.Name = "ls_default_style"
        Me.ls_default_style.NoColorText = "No color"
        Me.ls_default_style.SelectedColor = System.Drawing.Color.Blue
        Me.ls_default_style.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        ls_default_style_SelectedLineStyle.Color = System.Drawing.Color.Blue
        ls_default_style_SelectedLineStyle.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        ls_default_style_SelectedLineStyle.Thickness = 2!
        Me.ls_default_style.SelectedLineStyle = ls_default_style_SelectedLineStyle
        Me.ls_default_style.SelectedLineThickness = 2.0!
        Me.ls_default_style.ShowColorOptions = True
        Me.ls_default_style.ShowLineStyleOptions = True
        Me.ls_default_style.ShowLineWidthOptions = True
        Me.ls_default_style.ShowTransparencyOptions = True
        Me.ls_default_style.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_default_style
        '
        Me.lbl_default_style.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_default_style, "lbl_default_style")
        Me.lbl_default_style.Name = "lbl_default_style"
        '
        'ls_surveyed
        '
        Me.ls_surveyed.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_surveyed.AllowNoColor = False
        Me.ls_surveyed.AutoExpandOnClick = True
        Me.ls_surveyed.ColorIndicatorPadding = 4
        Me.ls_surveyed.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ls_surveyed.Image = CType(resources.GetObject("ls_surveyed.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ls_surveyed, "ls_surveyed")
        Me.ls_surveyed.Name = "ls_surveyed"
        Me.ls_surveyed.NoColorText = "No color"
        Me.ls_surveyed.SelectedColor = System.Drawing.Color.Blue
        Me.ls_surveyed.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        ls_surveyed_SelectedLineStyle.Color = System.Drawing.Color.Blue
        ls_surveyed_SelectedLineStyle.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        ls_surveyed_SelectedLineStyle.Thickness = 2!
        Me.ls_surveyed.SelectedLineStyle = ls_surveyed_SelectedLineStyle
        Me.ls_surveyed.SelectedLineThickness = 2.0!
        Me.ls_surveyed.ShowColorOptions = True
        Me.ls_surveyed.ShowLineStyleOptions = True
        Me.ls_surveyed.ShowLineWidthOptions = True
        Me.ls_surveyed.ShowTransparencyOptions = True
        Me.ls_surveyed.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ls_edited
        '
        Me.ls_edited.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_edited.AllowNoColor = False
        Me.ls_edited.AutoExpandOnClick = True
        Me.ls_edited.ColorIndicatorPadding = 4
        Me.ls_edited.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ls_edited.Image = CType(resources.GetObject("ls_edited.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ls_edited, "ls_edited")
        Me.ls_edited.Name = "ls_edited"
        Me.ls_edited.NoColorText = "No color"
        Me.ls_edited.SelectedColor = System.Drawing.Color.Blue
        Me.ls_edited.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        ls_edited_SelectedLineStyle.Color = System.Drawing.Color.Blue
        ls_edited_SelectedLineStyle.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        ls_edited_SelectedLineStyle.Thickness = 2!
        Me.ls_edited.SelectedLineStyle = ls_edited_SelectedLineStyle
        Me.ls_edited.SelectedLineThickness = 2.0!
        Me.ls_edited.ShowColorOptions = True
        Me.ls_edited.ShowLineStyleOptions = True
        Me.ls_edited.ShowLineWidthOptions = True
        Me.ls_edited.ShowTransparencyOptions = True
        Me.ls_edited.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'ls_automatic
        '
        Me.ls_automatic.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ls_automatic.AllowNoColor = False
        Me.ls_automatic.AutoExpandOnClick = True
        Me.ls_automatic.ColorIndicatorPadding = 4
        Me.ls_automatic.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.ls_automatic.Image = CType(resources.GetObject("ls_automatic.Image"), System.Drawing.Image)
        resources.ApplyResources(Me.ls_automatic, "ls_automatic")
        Me.ls_automatic.Name = "ls_automatic"
        Me.ls_automatic.NoColorText = "No color"
        Me.ls_automatic.SelectedColor = System.Drawing.Color.Blue
        Me.ls_automatic.SelectedDashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        ls_automatic_SelectedLineStyle.Color = System.Drawing.Color.Blue
        ls_automatic_SelectedLineStyle.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
        ls_automatic_SelectedLineStyle.Thickness = 2!
        Me.ls_automatic.SelectedLineStyle = ls_automatic_SelectedLineStyle
        Me.ls_automatic.SelectedLineThickness = 2.0!
        Me.ls_automatic.ShowColorOptions = True
        Me.ls_automatic.ShowLineStyleOptions = True
        Me.ls_automatic.ShowLineWidthOptions = True
        Me.ls_automatic.ShowTransparencyOptions = True
        Me.ls_automatic.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_style_ring_markers
        '
        Me.lbl_style_ring_markers.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_style_ring_markers, "lbl_style_ring_markers")
        Me.lbl_style_ring_markers.Name = "lbl_style_ring_markers"
        '
        'cbo_style_ring_markers
        '
        Me.cbo_style_ring_markers.DisplayMember = "Text"
        Me.cbo_style_ring_markers.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_style_ring_markers.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_style_ring_markers.ExcludedEnums = Nothing
        Me.cbo_style_ring_markers.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_style_ring_markers, "cbo_style_ring_markers")
        Me.cbo_style_ring_markers.Name = "cbo_style_ring_markers"
        Me.cbo_style_ring_markers.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_surveyed
        '
        resources.ApplyResources(Me.lbl_surveyed, "lbl_surveyed")
        Me.lbl_surveyed.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_surveyed.Name = "lbl_surveyed"
        '
        'lbl_edited
        '
        resources.ApplyResources(Me.lbl_edited, "lbl_edited")
        Me.lbl_edited.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_edited.Name = "lbl_edited"
        '
        'lbl_automatic
        '
        resources.ApplyResources(Me.lbl_automatic, "lbl_automatic")
        Me.lbl_automatic.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_automatic.Name = "lbl_automatic"
        '
        'lbl_header_ring_state_styles
        '
        resources.ApplyResources(Me.lbl_header_ring_state_styles, "lbl_header_ring_state_styles")
        Me.lbl_header_ring_state_styles.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_header_ring_state_styles.Name = "lbl_header_ring_state_styles"
        '
        'cbo_use_fixed_ring_marker_lines
        '
        Me.cbo_use_fixed_ring_marker_lines.DisplayMember = "Text"
        Me.cbo_use_fixed_ring_marker_lines.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_use_fixed_ring_marker_lines.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_use_fixed_ring_marker_lines.ExcludedEnums = Nothing
        Me.cbo_use_fixed_ring_marker_lines.FormattingEnabled = True
        resources.ApplyResources(Me.cbo_use_fixed_ring_marker_lines, "cbo_use_fixed_ring_marker_lines")
        Me.cbo_use_fixed_ring_marker_lines.Name = "cbo_use_fixed_ring_marker_lines"
        Me.cbo_use_fixed_ring_marker_lines.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lbl_marker_line_type
        '
        Me.lbl_marker_line_type.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_marker_line_type, "lbl_marker_line_type")
        Me.lbl_marker_line_type.Name = "lbl_marker_line_type"
        '
        'dui_ring_marker_fixed_length
        '
        Me.dui_ring_marker_fixed_length.BackColor = System.Drawing.Color.Transparent
        Me.dui_ring_marker_fixed_length.IsInputReadOnly = False
        Me.dui_ring_marker_fixed_length.LeaveSpaceForPushButton = False
        resources.ApplyResources(Me.dui_ring_marker_fixed_length, "dui_ring_marker_fixed_length")
        Me.dui_ring_marker_fixed_length.Name = "dui_ring_marker_fixed_length"
        Me.dui_ring_marker_fixed_length.PushButtonImage = CType(resources.GetObject("dui_ring_marker_fixed_length.PushButtonImage"), System.Drawing.Image)
        '
        'lbl_fixed_marker_length
        '
        resources.ApplyResources(Me.lbl_fixed_marker_length, "lbl_fixed_marker_length")
        Me.lbl_fixed_marker_length.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_fixed_marker_length.Name = "lbl_fixed_marker_length"
        '
        'lbl_header_marker_length
        '
        resources.ApplyResources(Me.lbl_header_marker_length, "lbl_header_marker_length")
        Me.lbl_header_marker_length.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_header_marker_length.Name = "lbl_header_marker_length"
        '
        'node_ring_marker_lines
        '
        Me.node_ring_marker_lines.Expanded = True
        Me.node_ring_marker_lines.Name = "node_ring_marker_lines"
        resources.ApplyResources(Me.node_ring_marker_lines, "node_ring_marker_lines")
        '
        'RingMarkerLineDisplaySettingsSection
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "RingMarkerLineDisplaySettingsSection"
        CType(Me.tabs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabs.ResumeLayout(False)
        CType(Me.tree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SuperTabControlPanel_Marker_lines.ResumeLayout(False)
        Me.SuperTabControlPanel_Marker_lines.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SuperTabControlPanel_Marker_lines As DevComponents.DotNetBar.SuperTabControlPanel
    Friend WithEvents lbl_header_marker_length As DevComponents.DotNetBar.LabelX
    Friend WithEvents tab_marker_lines As DevComponents.DotNetBar.SuperTabItem
    Friend WithEvents dui_ring_marker_fixed_length As CalteNor.DoubleUnitInput3
    Friend WithEvents lbl_fixed_marker_length As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_marker_line_type As DevComponents.DotNetBar.LabelX
    Friend WithEvents node_ring_marker_lines As DevComponents.AdvTree.Node
    Friend WithEvents cbo_use_fixed_ring_marker_lines As CalteNor.EnumerationComboBox
    Friend WithEvents ls_default_style As CalteNor.CustomLineStylePickerButton
    Friend WithEvents lbl_default_style As DevComponents.DotNetBar.LabelX
    Friend WithEvents ls_surveyed As CalteNor.CustomLineStylePickerButton
    Friend WithEvents ls_edited As CalteNor.CustomLineStylePickerButton
    Friend WithEvents ls_automatic As CalteNor.CustomLineStylePickerButton
    Friend WithEvents lbl_style_ring_markers As DevComponents.DotNetBar.LabelX
    Friend WithEvents cbo_style_ring_markers As CalteNor.EnumerationComboBox
    Friend WithEvents lbl_surveyed As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_edited As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_automatic As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_header_ring_state_styles As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_header_marker_styles As DevComponents.DotNetBar.LabelX
    Friend WithEvents chk_show_ring_marker_lines As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
