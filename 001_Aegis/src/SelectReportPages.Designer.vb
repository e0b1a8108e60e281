<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectReportPages
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectReportPages))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.PagesListbox = New DevComponents.DotNetBar.ListBoxAdv()
        Me.Cancel_Button = New DevComponents.DotNetBar.ButtonX()
        Me.OKButton = New DevComponents.DotNetBar.ButtonX()
        Me.ListBoxItem3 = New DevComponents.DotNetBar.ListBoxItem()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelEx1.Controls.Add(Me.PagesListbox)
        Me.PanelEx1.Controls.Add(Me.Cancel_Button)
        Me.PanelEx1.Controls.Add(Me.OKButton)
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
        'PagesListbox
        '
        resources.ApplyResources(Me.PagesListbox, "PagesListbox")
        '
        '
        '
        Me.PagesListbox.BackgroundStyle.Class = "ImageTextBoxBorder"
        Me.PagesListbox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PagesListbox.CheckStateMember = Nothing
        Me.PagesListbox.ContainerControlProcessDialogKey = True
        Me.PagesListbox.DragDropSupport = True
        Me.PagesListbox.LicenseKey = "F962CEC7-CD8F-4911-A9E9-CAB39962FC1F"
        Me.PagesListbox.Name = "PagesListbox"
        Me.PagesListbox.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Cancel_Button.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'OKButton
        '
        resources.ApplyResources(Me.OKButton, "OKButton")
        Me.OKButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OKButton.ColorTable = CType(3, DevComponents.DotNetBar.eButtonColor)
        Me.OKButton.Name = "OKButton"
        Me.OKButton.Style = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        '
        'ListBoxItem3
        '
        resources.ApplyResources(Me.ListBoxItem3, "ListBoxItem3")
        Me.ListBoxItem3.IsSelected = True
        Me.ListBoxItem3.Name = "ListBoxItem3"
        '
        'SelectReportPages
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectReportPages"
        Me.ShowInTaskbar = False
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents Cancel_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OKButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ListBoxItem3 As DevComponents.DotNetBar.ListBoxItem
    Friend WithEvents PagesListbox As DevComponents.DotNetBar.ListBoxAdv
End Class
