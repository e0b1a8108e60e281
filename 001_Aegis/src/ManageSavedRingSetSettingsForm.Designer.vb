<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ManageSavedRingSetSettingsForm
    Inherits ChildFormSuperClass

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ManageSavedRingSetSettingsForm))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.btn_ok = New DevComponents.DotNetBar.ButtonX()
        Me.btn_cancel = New DevComponents.DotNetBar.ButtonX()
        Me.btn_banish = New DevComponents.DotNetBar.ButtonX()
        Me.lv_controllers = New DevComponents.DotNetBar.Controls.ListViewEx()
        Me.btn_restore = New DevComponents.DotNetBar.ButtonX()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        Me.PanelEx1.Controls.Add(Me.btn_ok)
        Me.PanelEx1.Controls.Add(Me.btn_cancel)
        Me.PanelEx1.Controls.Add(Me.btn_banish)
        Me.PanelEx1.Controls.Add(Me.lv_controllers)
        Me.PanelEx1.Controls.Add(Me.btn_restore)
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
        'btn_ok
        '
        resources.ApplyResources(Me.btn_ok, "btn_ok")
        Me.btn_ok.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_ok.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_ok.Name = "btn_ok"
        Me.btn_ok.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'btn_cancel
        '
        resources.ApplyResources(Me.btn_cancel, "btn_cancel")
        Me.btn_cancel.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_cancel.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'btn_banish
        '
        resources.ApplyResources(Me.btn_banish, "btn_banish")
        Me.btn_banish.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_banish.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_banish.Name = "btn_banish"
        Me.btn_banish.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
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
        Me.lv_controllers.MultiSelect = False
        Me.lv_controllers.Name = "lv_controllers"
        Me.lv_controllers.UseCompatibleStateImageBehavior = False
        Me.lv_controllers.View = System.Windows.Forms.View.Details
        '
        'btn_restore
        '
        resources.ApplyResources(Me.btn_restore, "btn_restore")
        Me.btn_restore.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btn_restore.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.btn_restore.Name = "btn_restore"
        Me.btn_restore.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2010
        '
        'ManageSavedRingSetSettingsForm
        '
        Me.AcceptButton = Me.btn_ok
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_cancel
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "ManageSavedRingSetSettingsForm"
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents btn_ok As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_cancel As DevComponents.DotNetBar.ButtonX
    Friend WithEvents btn_banish As DevComponents.DotNetBar.ButtonX
    Friend WithEvents lv_controllers As DevComponents.DotNetBar.Controls.ListViewEx
    Friend WithEvents btn_restore As DevComponents.DotNetBar.ButtonX
End Class
