<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewportWithOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ViewportWithOptions))
        Me.CadViewport = New UU_CAD.CADViewportControl()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.bar_bottom = New DevComponents.DotNetBar.Bar()
        Me.btn_option = New DevComponents.DotNetBar.ButtonItem()
        Me.btni_options = New DevComponents.DotNetBar.ButtonItem()
        Me.btni_hide_project = New DevComponents.DotNetBar.ButtonItem()
        Me.btni_show_project = New DevComponents.DotNetBar.ButtonItem()
        Me.btni_hide_generated = New DevComponents.DotNetBar.ButtonItem()
        Me.btni_show_generated = New DevComponents.DotNetBar.ButtonItem()
        Me.PanelEx1.SuspendLayout()
        CType(Me.bar_bottom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CadViewport
        '
        resources.ApplyResources(Me.CadViewport, "CadViewport")
        Me.CadViewport.BackColor = System.Drawing.SystemColors.Control
        Me.CadViewport.BottomColor = System.Drawing.Color.White
        Me.CadViewport.CancelContextMenuItemVisible = False
        Me.CadViewport.CursorAnnotation = Nothing
        Me.CadViewport.DisplayBaseUnits = True
        Me.CadViewport.DisplayHints = UU_CAD.CADViewportControl.CADHintWindowDisplayStatus.Full_CAD_Integration
        Me.CadViewport.DrawArrowHead = False
        Me.CadViewport.DrawSurface = True
        Me.CadViewport.ErrorMessage = Nothing
        Me.CadViewport.HintWindowBackgroundColor = System.Drawing.Color.FromArgb(CType(CType(200, Byte), Integer), CType(CType(220, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.CadViewport.HintWindowTextColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.CadViewport.Name = "CadViewport"
        Me.CadViewport.RenderingQuality = UU_CAD.CADViewportControl.CADRenderingQuality.HighQuality
        Me.CadViewport.SelectionMode = False
        Me.CadViewport.ShowBackfaceAsGray = False
        Me.CadViewport.ShowEdges = True
        Me.CadViewport.ShowSilhouettes = True
        Me.CadViewport.TopColor = System.Drawing.Color.LightBlue
        Me.CadViewport.ViewportTextFont = New System.Drawing.Font("VIC", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CadViewport.ViewportTextInsideColor = System.Drawing.Color.Empty
        Me.CadViewport.ViewportTextOutlineColor = System.Drawing.Color.Empty
        Me.CadViewport.ViewportTextOutlineThickness = 0!
        Me.CadViewport.Wireframe = False
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.bar_bottom)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'bar_bottom
        '
        resources.ApplyResources(Me.bar_bottom, "bar_bottom")
        Me.bar_bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.bar_bottom.AntiAlias = True
        Me.bar_bottom.DockedBorderStyle = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.bar_bottom.DockSide = DevComponents.DotNetBar.eDockSide.Bottom
        Me.bar_bottom.IsMaximized = False
        Me.bar_bottom.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btn_option})
        Me.bar_bottom.ItemSpacing = 5
        Me.bar_bottom.Name = "bar_bottom"
        Me.bar_bottom.PaddingBottom = 0
        Me.bar_bottom.PaddingLeft = 0
        Me.bar_bottom.PaddingRight = 0
        Me.bar_bottom.PaddingTop = 0
        Me.bar_bottom.RoundCorners = False
        Me.bar_bottom.Stretch = True
        Me.bar_bottom.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.bar_bottom.TabStop = False
        '
        'btn_option
        '
        resources.ApplyResources(Me.btn_option, "btn_option")
        Me.btn_option.Image = Global.Aegis.My.Resources.Resources.settings_options_16x16
        Me.btn_option.Name = "btn_option"
        Me.btn_option.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.btni_options, Me.btni_hide_project, Me.btni_show_project, Me.btni_hide_generated, Me.btni_show_generated})
        '
        'btni_options
        '
        resources.ApplyResources(Me.btni_options, "btni_options")
        Me.btni_options.Name = "btni_options"
        '
        'btni_hide_project
        '
        resources.ApplyResources(Me.btni_hide_project, "btni_hide_project")
        Me.btni_hide_project.BeginGroup = True
        Me.btni_hide_project.Name = "btni_hide_project"
        '
        'btni_show_project
        '
        resources.ApplyResources(Me.btni_show_project, "btni_show_project")
        Me.btni_show_project.Name = "btni_show_project"
        '
        'btni_hide_generated
        '
        resources.ApplyResources(Me.btni_hide_generated, "btni_hide_generated")
        Me.btni_hide_generated.BeginGroup = True
        Me.btni_hide_generated.Name = "btni_hide_generated"
        '
        'btni_show_generated
        '
        resources.ApplyResources(Me.btni_show_generated, "btni_show_generated")
        Me.btni_show_generated.Name = "btni_show_generated"
        '
        'ViewportWithOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CadViewport)
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "ViewportWithOptions"
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.bar_bottom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents CadViewport As UU_CAD.CADViewportControl
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents bar_bottom As DevComponents.DotNetBar.Bar
    Friend WithEvents btn_option As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btni_options As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btni_hide_project As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btni_show_project As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btni_hide_generated As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents btni_show_generated As DevComponents.DotNetBar.ButtonItem

End Class
