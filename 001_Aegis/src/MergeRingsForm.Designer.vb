<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MergeRingsForm
    Inherits ChildFormSuperClass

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MergeRingsForm))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.Line1 = New DevComponents.DotNetBar.Controls.Line()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.btn_apply = New DevComponents.DotNetBar.ButtonX()
        Me.lbl_notification = New Aegis.NotificationLabel()
        Me.chk_backup_source_rings = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.txt_new_ring_id = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lbl_new_ring_id = New DevComponents.DotNetBar.LabelX()
        Me.ComboBoxEx1 = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.lbl_select_primary_ring = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        'PanelEx1
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.Line1)
        Me.PanelEx1.Controls.Add(Me.btn_cancel)
        Me.PanelEx1.Controls.Add(Me.btn_ok)
        Me.PanelEx1.Controls.Add(Me.btn_apply)
        Me.PanelEx1.Controls.Add(Me.lbl_notification)
        Me.PanelEx1.Controls.Add(Me.chk_backup_source_rings)
        Me.PanelEx1.Controls.Add(Me.txt_new_ring_id)
        Me.PanelEx1.Controls.Add(Me.lbl_new_ring_id)
        Me.PanelEx1.Controls.Add(Me.ComboBoxEx1)
        Me.PanelEx1.Controls.Add(Me.lbl_select_primary_ring)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        'Line1
        resources.ApplyResources(Me.Line1, "Line1")
        Me.Line1.Name = "Line1"
        'btn_cancel
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'btn_ok
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'btn_apply
        resources.ApplyResources(Me.btn_apply, "btn_apply")
        Me.btn_apply.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_apply.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.btn_apply.Name = "btn_apply"
        Me.btn_apply.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'lbl_notification
        resources.ApplyResources(Me.lbl_notification, "lbl_notification")
        Me.lbl_notification.BackColor = System.Drawing.Color.Transparent
        Me.lbl_notification.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.lbl_notification.Image = Aegis.NotificationLabel.ImageType.Information
        Me.lbl_notification.ImageSizing = Aegis.NotificationLabel.ImageSize.Small
        Me.lbl_notification.ImageTextSpacing = 10
        Me.lbl_notification.Name = "lbl_notification"
        'chk_backup_source_rings
        resources.ApplyResources(Me.chk_backup_source_rings, "chk_backup_source_rings")
        Me.chk_backup_source_rings.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.chk_backup_source_rings.Checked = True
        Me.chk_backup_source_rings.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_backup_source_rings.CheckValue = resources.GetString("chk_backup_source_rings.CheckValue")
        Me.chk_backup_source_rings.Name = "chk_backup_source_rings"
        Me.chk_backup_source_rings.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'txt_new_ring_id
        resources.ApplyResources(Me.txt_new_ring_id, "txt_new_ring_id")
        Me.txt_new_ring_id.AutoSelectAll = True
        Me.txt_new_ring_id.Border.Class = "BaseNewBoogie"
        Me.txt_new_ring_id.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.txt_new_ring_id.ButtonCustom.DisplayPosition = CType(resources.GetObject("txt_new_ring_id.ButtonCustom.DisplayPosition"), Integer)
        Me.txt_new_ring_id.ButtonCustom.Image = CType(resources.GetObject("txt_new_ring_id.ButtonCustom.Image"), System.Drawing.Image)
        Me.txt_new_ring_id.ButtonCustom.Text = resources.GetString("txt_new_ring_id.ButtonCustom.Text")
        Me.txt_new_ring_id.ButtonCustom.Tooltip = resources.GetString("txt_new_ring_id.ButtonCustom.Tooltip")
        Me.txt_new_ring_id.ButtonCustom2.DisplayPosition = CType(resources.GetObject("txt_new_ring_id.ButtonCustom2.DisplayPosition"), Integer)
        Me.txt_new_ring_id.ButtonCustom2.Image = CType(resources.GetObject("txt_new_ring_id.ButtonCustom2.Image"), System.Drawing.Image)
        Me.txt_new_ring_id.ButtonCustom2.Text = resources.GetString("txt_new_ring_id.ButtonCustom2.Text")
        Me.txt_new_ring_id.ButtonCustom2.Tooltip = resources.GetString("txt_new_ring_id.ButtonCustom2.Tooltip")
        Me.txt_new_ring_id.Name = "txt_new_ring_id"
        Me.txt_new_ring_id.PreventEnterBeep = True
        'lbl_new_ring_id
        resources.ApplyResources(Me.lbl_new_ring_id, "lbl_new_ring_id")
        Me.lbl_new_ring_id.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_new_ring_id.Name = "lbl_new_ring_id"
        'ComboBoxEx1
        resources.ApplyResources(Me.ComboBoxEx1, "ComboBoxEx1")
        Me.ComboBoxEx1.DisplayMember = "Text"
        Me.ComboBoxEx1.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxEx1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxEx1.FormattingEnabled = True
        Me.ComboBoxEx1.Name = "ComboBoxEx1"
        Me.ComboBoxEx1.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        'lbl_select_primary_ring
        resources.ApplyResources(Me.lbl_select_primary_ring, "lbl_select_primary_ring")
        Me.lbl_select_primary_ring.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_select_primary_ring.Name = "lbl_select_primary_ring"
        'MergeRingsForm
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MergeRingsForm"
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_apply As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lbl_notification As NotificationLabel
    Friend WithEvents chk_backup_source_rings As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents txt_new_ring_id As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lbl_new_ring_id As DevComponents.DotNetBar.LabelX
    Friend WithEvents ComboBoxEx1 As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents lbl_select_primary_ring As DevComponents.DotNetBar.LabelX
    Friend WithEvents Line1 As DevComponents.DotNetBar.Controls.Line
End Class
