<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class StopeSectionControl2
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StopeSectionControl2))
        Me.Bar1 = New DevComponents.DotNetBar.Bar()
        Me.addPlaneButton = New DevComponents.DotNetBar.ButtonItem()
        Me.showPlaneButton = New DevComponents.DotNetBar.ButtonItem()
        Me.measureButton = New DevComponents.DotNetBar.ButtonItem()
        Me.SectionSlider = New DevComponents.DotNetBar.SliderItem()
        Me.paddingLabel = New DevComponents.DotNetBar.LabelItem()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.ContextMenuBar1 = New DevComponents.DotNetBar.ContextMenuBar()
        Me.LayoutContextMenu = New DevComponents.DotNetBar.ButtonItem()
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Bar1
        '
        Me.Bar1.AntiAlias = True
        Me.Bar1.AutoCreateCaptionMenu = False
        Me.Bar1.BackColor = System.Drawing.Color.Transparent
        Me.Bar1.BarType = DevComponents.DotNetBar.eBarType.MenuBar
        Me.Bar1.CanCustomize = False
        resources.ApplyResources(Me.Bar1, "Bar1")
        Me.Bar1.DoubleClickBehavior = DevComponents.DotNetBar.eDoubleClickBarBehavior.None
        Me.Bar1.FadeEffect = True
        Me.Bar1.IsMaximized = False
        Me.Bar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.addPlaneButton, Me.showPlaneButton, Me.measureButton, Me.SectionSlider, Me.paddingLabel})
        Me.Bar1.Name = "Bar1"
        Me.Bar1.SaveLayoutChanges = False
        Me.Bar1.SingleLineColor = System.Drawing.Color.Black
        Me.Bar1.Stretch = True
        Me.Bar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.Bar1.TabStop = False
        '
        'addPlaneButton
        '
        Me.addPlaneButton.Enabled = False
        Me.addPlaneButton.Image = My.Resources.Resources.plane_add_16x16
        Me.addPlaneButton.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.addPlaneButton.Name = "addPlaneButton"
        Me.SuperTooltip1.SetSuperTooltip(Me.addPlaneButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("addPlaneButton.SuperTooltip.HeaderText"), resources.GetString("addPlaneButton.SuperTooltip.BodyText"), resources.GetString("addPlaneButton.SuperTooltip.FooterText"), CType(resources.GetObject("addPlaneButton.SuperTooltip.Image"), System.Drawing.Image), CType(resources.GetObject("addPlaneButton.SuperTooltip.Image1"), System.Drawing.Image), CType(resources.GetObject("addPlaneButton.SuperTooltip.Color"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("addPlaneButton.SuperTooltip.Sized"), Boolean), CType(resources.GetObject("addPlaneButton.SuperTooltip.MouseOnToolTip"), Boolean), CType(resources.GetObject("addPlaneButton.SuperTooltip.CustomSize"), System.Drawing.Size)))
        resources.ApplyResources(Me.addPlaneButton, "addPlaneButton")
        '
        'showPlaneButton
        '
        Me.showPlaneButton.AutoCheckOnClick = True
        Me.showPlaneButton.Image = My.Resources.Resources.plane_16x16
        Me.showPlaneButton.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.showPlaneButton.Name = "showPlaneButton"
        Me.SuperTooltip1.SetSuperTooltip(Me.showPlaneButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("showPlaneButton.SuperTooltip.HeaderText"), resources.GetString("showPlaneButton.SuperTooltip.BodyText"), resources.GetString("showPlaneButton.SuperTooltip.FooterText"), My.Resources.Resources.plane_32x32, CType(resources.GetObject("showPlaneButton.SuperTooltip.Image1"), System.Drawing.Image), CType(resources.GetObject("showPlaneButton.SuperTooltip.Color"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("showPlaneButton.SuperTooltip.Sized"), Boolean), CType(resources.GetObject("showPlaneButton.SuperTooltip.MouseOnToolTip"), Boolean), CType(resources.GetObject("showPlaneButton.SuperTooltip.CustomSize"), System.Drawing.Size)))
        resources.ApplyResources(Me.showPlaneButton, "showPlaneButton")
        '
        'measureButton
        '
        Me.measureButton.AutoCheckOnClick = True
        Me.measureButton.Image = My.Resources.Resources.tool_ruler_16x16
        Me.measureButton.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.measureButton.Name = "measureButton"
        Me.SuperTooltip1.SetSuperTooltip(Me.measureButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("measureButton.SuperTooltip.HeaderText"), resources.GetString("measureButton.SuperTooltip.BodyText"), resources.GetString("measureButton.SuperTooltip.FooterText"), My.Resources.Resources.tool_ruler_32x32, CType(resources.GetObject("measureButton.SuperTooltip.Image1"), System.Drawing.Image), CType(resources.GetObject("measureButton.SuperTooltip.Color"), DevComponents.DotNetBar.eTooltipColor), CType(resources.GetObject("measureButton.SuperTooltip.Sized"), Boolean), CType(resources.GetObject("measureButton.SuperTooltip.MouseOnToolTip"), Boolean), CType(resources.GetObject("measureButton.SuperTooltip.CustomSize"), System.Drawing.Size)))
        resources.ApplyResources(Me.measureButton, "measureButton")
        '
        'SectionSlider
        '
        Me.SectionSlider.ItemAlignment = DevComponents.DotNetBar.eItemAlignment.Far
        Me.SectionSlider.LabelPosition = DevComponents.DotNetBar.eSliderLabelPosition.Right
        Me.SectionSlider.LabelWidth = 75
        Me.SectionSlider.Maximum = 1000
        Me.SectionSlider.Name = "SectionSlider"
        resources.ApplyResources(Me.SectionSlider, "SectionSlider")
        Me.SectionSlider.Value = 25
        '
        'paddingLabel
        '
        Me.paddingLabel.Name = "paddingLabel"
        Me.paddingLabel.Width = 10
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'ContextMenuBar1
        '
        Me.ContextMenuBar1.AntiAlias = True
        Me.ContextMenuBar1.CanCustomize = False
        Me.ContextMenuBar1.CanMaximizeFloating = False
        Me.ContextMenuBar1.CanMove = False
        resources.ApplyResources(Me.ContextMenuBar1, "ContextMenuBar1")
        Me.ContextMenuBar1.IsMaximized = False
        Me.ContextMenuBar1.Items.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.LayoutContextMenu})
        Me.ContextMenuBar1.Name = "ContextMenuBar1"
        Me.ContextMenuBar1.Stretch = True
        Me.ContextMenuBar1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ContextMenuBar1.TabStop = False
        '
        'LayoutContextMenu
        '
        Me.LayoutContextMenu.AutoExpandOnClick = True
        Me.LayoutContextMenu.Name = "LayoutContextMenu"
        resources.ApplyResources(Me.LayoutContextMenu, "LayoutContextMenu")
        '
        'StopeSectionControl2
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.ContextMenuBar1)
        Me.Controls.Add(Me.Bar1)
        Me.Name = "StopeSectionControl2"
        CType(Me.Bar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContextMenuBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Bar1 As DevComponents.DotNetBar.Bar
    Friend WithEvents showPlaneButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents measureButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents SectionSlider As DevComponents.DotNetBar.SliderItem
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents paddingLabel As DevComponents.DotNetBar.LabelItem
    Friend WithEvents addPlaneButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ContextMenuBar1 As DevComponents.DotNetBar.ContextMenuBar
    Friend WithEvents LayoutContextMenu As DevComponents.DotNetBar.ButtonItem
End Class
