<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DongleLicenseIssueForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DongleLicenseIssueForm))
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.warningNotificationLabel = New Aegis.NotificationLabel()
        Me.ReflectionImage1 = New DevComponents.DotNetBar.Controls.ReflectionImage()
        Me.ApplyUpdateMainButton = New DevComponents.DotNetBar.ButtonX()
        Me.ApplyUpdateFromFileButton = New DevComponents.DotNetBar.ButtonItem()
        Me.ApplyUpdateFromClipboardButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RequestUpdateButton = New DevComponents.DotNetBar.ButtonX()
        Me.RequestByEmailButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RequestToClipboardButton = New DevComponents.DotNetBar.ButtonItem()
        Me.RequestToFileButton = New DevComponents.DotNetBar.ButtonItem()
        Me.CircularProgress1 = New DevComponents.DotNetBar.Controls.CircularProgress()
        Me.Close_Button = New DevComponents.DotNetBar.ButtonX()
        Me.SearchForKeyButton = New DevComponents.DotNetBar.ButtonX()
        Me.MessageLabel = New DevComponents.DotNetBar.LabelX()
        Me.SuperTooltip1 = New DevComponents.DotNetBar.SuperTooltip()
        Me.PanelEx1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.PanelEx1.Controls.Add(Me.warningNotificationLabel)
        Me.PanelEx1.Controls.Add(Me.ReflectionImage1)
        Me.PanelEx1.Controls.Add(Me.ApplyUpdateMainButton)
        Me.PanelEx1.Controls.Add(Me.RequestUpdateButton)
        Me.PanelEx1.Controls.Add(Me.CircularProgress1)
        Me.PanelEx1.Controls.Add(Me.Close_Button)
        Me.PanelEx1.Controls.Add(Me.SearchForKeyButton)
        Me.PanelEx1.Controls.Add(Me.MessageLabel)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.Border = DevComponents.DotNetBar.eBorderType.SingleLine
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        Me.SuperTooltip1.SetSuperTooltip(Me.PanelEx1, CType(resources.GetObject("PanelEx1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'warningNotificationLabel
        '
        resources.ApplyResources(Me.warningNotificationLabel, "warningNotificationLabel")
        Me.warningNotificationLabel.BackColor = System.Drawing.Color.Transparent
        Me.warningNotificationLabel.HorizontalAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.warningNotificationLabel.Image = Aegis.NotificationLabel.ImageType.Information
        Me.warningNotificationLabel.ImageSizing = Aegis.NotificationLabel.ImageSize.XSmall
        Me.warningNotificationLabel.ImageTextSpacing = 10
        Me.warningNotificationLabel.Message = "Warning Message Placeholder"
        Me.warningNotificationLabel.Name = "warningNotificationLabel"
        Me.SuperTooltip1.SetSuperTooltip(Me.warningNotificationLabel, CType(resources.GetObject("warningNotificationLabel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ReflectionImage1
        '
        resources.ApplyResources(Me.ReflectionImage1, "ReflectionImage1")
        Me.ReflectionImage1.BackgroundStyle.BorderBottomWidth = 1
        Me.ReflectionImage1.BackgroundStyle.BorderLeftWidth = 1
        Me.ReflectionImage1.BackgroundStyle.BorderRightWidth = 1
        Me.ReflectionImage1.BackgroundStyle.BorderTopWidth = 1
        Me.ReflectionImage1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ReflectionImage1.BackgroundStyle.TextAlignment = DevComponents.DotNetBar.eStyleTextAlignment.Center
        Me.ReflectionImage1.Image = My.Resources.Resources.usb_flash_drive_key
        Me.ReflectionImage1.Name = "ReflectionImage1"
        Me.SuperTooltip1.SetSuperTooltip(Me.ReflectionImage1, CType(resources.GetObject("ReflectionImage1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ApplyUpdateMainButton
        '
        resources.ApplyResources(Me.ApplyUpdateMainButton, "ApplyUpdateMainButton")
        Me.ApplyUpdateMainButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ApplyUpdateMainButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.ApplyUpdateMainButton.Image = My.Resources.Resources.key_apply_32x32
        Me.ApplyUpdateMainButton.Name = "ApplyUpdateMainButton"
        Me.ApplyUpdateMainButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.ApplyUpdateMainButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.ApplyUpdateFromFileButton, Me.ApplyUpdateFromClipboardButton})
        Me.SuperTooltip1.SetSuperTooltip(Me.ApplyUpdateMainButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("ApplyUpdateMainButton.SuperTooltip"), resources.GetString("ApplyUpdateMainButton.SuperTooltip1"), resources.GetString("ApplyUpdateMainButton.SuperTooltip2"), My.Resources.Resources.key_apply_32x32, CType(resources.GetObject("ApplyUpdateMainButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("ApplyUpdateMainButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'ApplyUpdateFromFileButton
        '
        resources.ApplyResources(Me.ApplyUpdateFromFileButton, "ApplyUpdateFromFileButton")
        Me.ApplyUpdateFromFileButton.GlobalItem = False
        Me.ApplyUpdateFromFileButton.Image = My.Resources.Resources.document_key_16x16
        Me.ApplyUpdateFromFileButton.Name = "ApplyUpdateFromFileButton"
        Me.SuperTooltip1.SetSuperTooltip(Me.ApplyUpdateFromFileButton, CType(resources.GetObject("ApplyUpdateFromFileButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'ApplyUpdateFromClipboardButton
        '
        resources.ApplyResources(Me.ApplyUpdateFromClipboardButton, "ApplyUpdateFromClipboardButton")
        Me.ApplyUpdateFromClipboardButton.GlobalItem = False
        Me.ApplyUpdateFromClipboardButton.Image = My.Resources.Resources.clipboard_key_16x16
        Me.ApplyUpdateFromClipboardButton.Name = "ApplyUpdateFromClipboardButton"
        Me.SuperTooltip1.SetSuperTooltip(Me.ApplyUpdateFromClipboardButton, CType(resources.GetObject("ApplyUpdateFromClipboardButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RequestUpdateButton
        '
        resources.ApplyResources(Me.RequestUpdateButton, "RequestUpdateButton")
        Me.RequestUpdateButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.RequestUpdateButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.RequestUpdateButton.Image = My.Resources.Resources.mail_key_32x32
        Me.RequestUpdateButton.Name = "RequestUpdateButton"
        Me.RequestUpdateButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.RequestUpdateButton.SubItems.AddRange(New DevComponents.DotNetBar.BaseItem() {Me.RequestByEmailButton, Me.RequestToClipboardButton, Me.RequestToFileButton})
        Me.SuperTooltip1.SetSuperTooltip(Me.RequestUpdateButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("RequestUpdateButton.SuperTooltip"), resources.GetString("RequestUpdateButton.SuperTooltip1"), resources.GetString("RequestUpdateButton.SuperTooltip2"), My.Resources.Resources.mail_key_64x64, CType(resources.GetObject("RequestUpdateButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("RequestUpdateButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'RequestByEmailButton
        '
        resources.ApplyResources(Me.RequestByEmailButton, "RequestByEmailButton")
        Me.RequestByEmailButton.Image = My.Resources.Resources.mail_key_16x16
        Me.RequestByEmailButton.Name = "RequestByEmailButton"
        Me.SuperTooltip1.SetSuperTooltip(Me.RequestByEmailButton, CType(resources.GetObject("RequestByEmailButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RequestToClipboardButton
        '
        resources.ApplyResources(Me.RequestToClipboardButton, "RequestToClipboardButton")
        Me.RequestToClipboardButton.Image = My.Resources.Resources.clipboard_key_16x16
        Me.RequestToClipboardButton.Name = "RequestToClipboardButton"
        Me.SuperTooltip1.SetSuperTooltip(Me.RequestToClipboardButton, CType(resources.GetObject("RequestToClipboardButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'RequestToFileButton
        '
        resources.ApplyResources(Me.RequestToFileButton, "RequestToFileButton")
        Me.RequestToFileButton.Image = My.Resources.Resources.document_key_16x16
        Me.RequestToFileButton.Name = "RequestToFileButton"
        Me.SuperTooltip1.SetSuperTooltip(Me.RequestToFileButton, CType(resources.GetObject("RequestToFileButton.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'CircularProgress1
        '
        resources.ApplyResources(Me.CircularProgress1, "CircularProgress1")
        Me.CircularProgress1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.CircularProgress1.FocusCuesEnabled = False
        Me.CircularProgress1.Name = "CircularProgress1"
        Me.CircularProgress1.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeXP
        Me.SuperTooltip1.SetSuperTooltip(Me.CircularProgress1, CType(resources.GetObject("CircularProgress1.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        '
        'Close_Button
        '
        resources.ApplyResources(Me.Close_Button, "Close_Button")
        Me.Close_Button.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.Close_Button.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.Close_Button.Image = My.Resources.Resources.close_window_32x32
        Me.Close_Button.Name = "Close_Button"
        Me.Close_Button.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.Close_Button, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("Close_Button.SuperTooltip"), resources.GetString("Close_Button.SuperTooltip1"), resources.GetString("Close_Button.SuperTooltip2"), My.Resources.Resources.close_window_32x32, CType(resources.GetObject("Close_Button.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("Close_Button.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'SearchForKeyButton
        '
        resources.ApplyResources(Me.SearchForKeyButton, "SearchForKeyButton")
        Me.SearchForKeyButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.SearchForKeyButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueOrb
        Me.SearchForKeyButton.Image = My.Resources.Resources.usb_flash_drive_update
        Me.SearchForKeyButton.ImageFixedSize = New System.Drawing.Size(32, 32)
        Me.SearchForKeyButton.Name = "SearchForKeyButton"
        Me.SearchForKeyButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.StyleManagerControlled
        Me.SuperTooltip1.SetSuperTooltip(Me.SearchForKeyButton, New DevComponents.DotNetBar.SuperTooltipInfo(resources.GetString("SearchForKeyButton.SuperTooltip"), resources.GetString("SearchForKeyButton.SuperTooltip1"), resources.GetString("SearchForKeyButton.SuperTooltip2"), My.Resources.Resources.usb_flash_drive_key, CType(resources.GetObject("SearchForKeyButton.SuperTooltip3"), System.Drawing.Image), CType(resources.GetObject("SearchForKeyButton.SuperTooltip4"), DevComponents.DotNetBar.eTooltipColor)))
        '
        'MessageLabel
        '
        resources.ApplyResources(Me.MessageLabel, "MessageLabel")
        Me.MessageLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.MessageLabel.Name = "MessageLabel"
        Me.SuperTooltip1.SetSuperTooltip(Me.MessageLabel, CType(resources.GetObject("MessageLabel.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.MessageLabel.TextLineAlignment = System.Drawing.StringAlignment.Near
        Me.MessageLabel.WordWrap = True
        '
        'SuperTooltip1
        '
        resources.ApplyResources(Me.SuperTooltip1, "SuperTooltip1")
        Me.SuperTooltip1.LicenseKey = "YOUR-DOTNETBAR-LICENSE-KEY"
        '
        'DongleLicenseIssueForm
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DongleLicenseIssueForm"
        Me.SuperTooltip1.SetSuperTooltip(Me, CType(resources.GetObject("$this.SuperTooltip"), DevComponents.DotNetBar.SuperTooltipInfo))
        Me.PanelEx1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents ReflectionImage1 As DevComponents.DotNetBar.Controls.ReflectionImage
    Friend WithEvents Close_Button As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SearchForKeyButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SuperTooltip1 As DevComponents.DotNetBar.SuperTooltip
    Friend WithEvents CircularProgress1 As DevComponents.DotNetBar.Controls.CircularProgress
    Friend WithEvents RequestUpdateButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents RequestByEmailButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RequestToClipboardButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents RequestToFileButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ApplyUpdateMainButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ApplyUpdateFromFileButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents ApplyUpdateFromClipboardButton As DevComponents.DotNetBar.ButtonItem
    Friend WithEvents warningNotificationLabel As NotificationLabel
    Friend WithEvents MessageLabel As DevComponents.DotNetBar.LabelX
End Class
