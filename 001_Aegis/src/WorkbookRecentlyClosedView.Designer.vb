<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WorkbookRecentlyClosedView
    Inherits ChildFormSuperClass

    'Form 重写 Dispose，以清理组件列表。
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

    Friend WithEvents btn_restore As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_banish As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lv_controllers As DevComponents.DotNetBar.Controls.ListViewEx
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_clear As DevComponents.DotNetBar.ButtonX

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WorkbookRecentlyClosedView))
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.btn_clear = New DevComponents.DotNetBar.ButtonX()
        Me.btn_banish = New DevComponents.DotNetBar.ButtonX()
        Me.btn_restore = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.lv_controllers = New DevComponents.DotNetBar.Controls.ListViewEx()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-LICENSE-KEY"
        '
        'btn_clear
        '
        resources.ApplyResources(Me.btn_clear, "btn_clear")
        Me.btn_clear.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_clear.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_clear.Name = "btn_clear"
        Me.btn_clear.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_clear, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_clear.SuperTooltip"), resources.GetString("btn_clear.SuperTooltip1"), resources.GetString("btn_clear.SuperTooltip2"), CType(resources.GetObject("btn_clear.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_clear.SuperTooltip4"), System.Drawing.Image), CType(resources.GetObject("btn_clear.SuperTooltip5"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'btn_banish
        '
        resources.ApplyResources(Me.btn_banish, "btn_banish")
        Me.btn_banish.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_banish.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_banish.Name = "btn_banish"
        Me.btn_banish.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_banish, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_banish.SuperTooltip"), resources.GetString("btn_banish.SuperTooltip1"), resources.GetString("btn_banish.SuperTooltip2"), Global.Aegis.My.Resources.Resources.delete_32x32, CType(resources.GetObject("btn_banish.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_banish.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'btn_restore
        '
        resources.ApplyResources(Me.btn_restore, "btn_restore")
        Me.btn_restore.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_restore.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_restore.Name = "btn_restore"
        Me.btn_restore.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_restore, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("btn_restore.SuperTooltip"), resources.GetString("btn_restore.SuperTooltip1"), resources.GetString("btn_restore.SuperTooltip2"), Global.Aegis.My.Resources.Resources.refresh_update_32x32, CType(resources.GetObject("btn_restore.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("btn_restore.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.btn_clear)
        Me.PanelEx1.Controls.Add(Me.btn_ok)
        Me.PanelEx1.Controls.Add(Me.btn_cancel)
        Me.PanelEx1.Controls.Add(Me.btn_banish)
        Me.PanelEx1.Controls.Add(Me.lv_controllers)
        Me.PanelEx1.Controls.Add(Me.btn_restore)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.[Center]
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx1, CType(resources.GetObject("PanelEx1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_ok
        '
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_ok, CType(resources.GetObject("btn_ok.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'btn_cancel
        '
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.btn_cancel, CType(resources.GetObject("btn_cancel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'lv_controllers
        '
        resources.ApplyResources(Me.lv_controllers, "lv_controllers")
        '
        '
        '
        Me.lv_controllers.Border.Class = "ListViewBorder"
        Me.lv_controllers.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lv_controllers.DisabledBackColor = System.Drawing.Color.Empty
        Me.lv_controllers.FullRowSelect = True
        Me.lv_controllers.HideSelection = False
        Me.lv_controllers.Name = "lv_controllers"
        Me.SuperTooltip1.SetSuperTooltip(Me.lv_controllers, CType(resources.GetObject("lv_controllers.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.lv_controllers.UseCompatibleStateImageBehavior = False
        Me.lv_controllers.View = System.Windows.Forms.View.Details
        '
        'WorkbookRecentlyClosedView
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WorkbookRecentlyClosedView"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("WorkbookRecentlyClosedView.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
End Class
