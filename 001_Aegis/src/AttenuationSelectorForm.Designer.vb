<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AttenuationSelectorForm
    Inherits Aegis.ChildFormSuperClass

    'Form 覆寫 Dispose 以清除元件清單。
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

    '為 Windows Form 設計工具的必要項
    Private components As System.ComponentModel.IContainer

    '注意: 以下為 Windows Form 設計工具所需的程序
    '可以使用 Windows Form 設計工具進行修改。
    '請不要使用程式碼編輯器進行修改。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AttenuationSelectorForm))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.panel_info = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.NotificationLabel1 = New Aegis.NotificationLabel()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.lv_controllers = New DevComponents.DotNetBar.Controls.ListViewEx()
        Me.PanelEx1.SuspendLayout()
        Me.panel_info.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.panel_info)
        Me.PanelEx1.Controls.Add(Me.NotificationLabel1)
        Me.PanelEx1.Controls.Add(Me.btn_ok)
        Me.PanelEx1.Controls.Add(Me.btn_cancel)
        Me.PanelEx1.Controls.Add(Me.lv_controllers)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'panel_info
        '
        resources.ApplyResources(Me.panel_info, "panel_info")
        Me.panel_info.CanvasColor = System.Drawing.SystemColors.Control
        Me.panel_info.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.panel_info.Controls.Add(Me.LabelX1)
        Me.panel_info.DisabledBackColor = System.Drawing.Color.Empty
        Me.panel_info.Name = "panel_info"
        Me.panel_info.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.panel_info.Style.BackColor1.Color = System.Drawing.Color.White
        Me.panel_info.Style.BackColor2.Color = System.Drawing.Color.White
        Me.panel_info.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.panel_info.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.panel_info.Style.GradientAngle = 90
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.LabelX1.Name = "LabelX1"
        Me.LabelX1.TextAlignment = System.Drawing.StringAlignment.Center
        Me.LabelX1.WordWrap = True
        '
        'NotificationLabel1
        '
        resources.ApplyResources(Me.NotificationLabel1, "NotificationLabel1")
        Me.NotificationLabel1.BackColor = System.Drawing.Color.Transparent
        Me.NotificationLabel1.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.NotificationLabel1.Image = Aegis.NotificationLabel.ImageType.Warning
        Me.NotificationLabel1.ImageSizing = Aegis.NotificationLabel.ImageSize.Small
        Me.NotificationLabel1.ImageTextSpacing = 15
        Me.NotificationLabel1.Message = ""
        Me.NotificationLabel1.Name = "NotificationLabel1"
        '
        'btn_ok
        '
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'btn_cancel
        '
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        '
        'lv_controllers
        '
        resources.ApplyResources(Me.lv_controllers, "lv_controllers")
        '
        '
        '
        Me.lv_controllers.Border.Class = "ListViewBorder"
        Me.lv_controllers.Border.CornerType = DevComponents.DotNetBar.eCornerType.Rectangular
        Me.lv_controllers.DisabledBackColor = System.Drawing.Color.Empty
        Me.lv_controllers.FullRowSelect = True
        Me.lv_controllers.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lv_controllers.HideSelection = False
        Me.lv_controllers.MultiSelect = False
        Me.lv_controllers.Name = "lv_controllers"
        Me.lv_controllers.UseCompatibleStateImageBehavior = False
        Me.lv_controllers.View = System.Windows.Forms.View.Details
        '
        'AttenuationSelectorForm
        '
        Me.AcceptButton = Me.btn_ok
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.Controls.Add(Me.PanelEx1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AttenuationSelectorForm"
        Me.PanelEx1.ResumeLayout(False)
        Me.panel_info.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lv_controllers As DevComponents.DotNetBar.Controls.ListViewEx
    Friend WithEvents NotificationLabel1 As Aegis.NotificationLabel
    Friend WithEvents panel_info As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
End Class
