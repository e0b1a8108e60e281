<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FindServerControlStep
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

    Private components As System.ComponentModel.IContainer

    Friend WithEvents ScanPanel As DevComponents.DotNetBar.PanelEx

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FindServerControlStep))
        Me.ScanPanel = New DevComponents.DotNetBar.PanelEx()
        Me.ScanningProgressBar = New calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks()
        Me.StatusLabel = New DevComponents.DotNetBar.LabelX()
        Me.ScanButton = New DevComponents.DotNetBar.ButtonX()
        Me.NetworkNamePanel = New DevComponents.DotNetBar.PanelEx()
        Me.NetworkNameTextBox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.lbl_url = New DevComponents.DotNetBar.LabelX()
        Me.SingleIpPanel = New DevComponents.DotNetBar.PanelEx()
        Me.LabelX8 = New DevComponents.DotNetBar.LabelX()
        Me.SingleIpAddress = New DevComponents.Editors.IpAddressInput()
        Me.PanelEx1 = New DevComponents.DotNetBar.PanelEx()
        Me.cbo_server_type = New CalteNor.EnumerationComboBox()
        Me.LabelX7 = New DevComponents.DotNetBar.LabelX()
        Me.ScanNetworkTargetComboBox = New DevComponents.DotNetBar.Controls.ComboBoxEx()
        Me.LocalServer = New DevComponents.Editors.ComboItem()
        Me.ServerIP = New DevComponents.Editors.ComboItem()
        Me.ServerName = New DevComponents.Editors.ComboItem()
        Me.PortNumber = New DevComponents.Editors.IntegerInput()
        Me.LabelX9 = New DevComponents.DotNetBar.LabelX()
        Me.MachineName = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX2 = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.ServerUrlLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX11 = New DevComponents.DotNetBar.LabelX()
        Me.ServerNameLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.ScanPanel.SuspendLayout()
        Me.NetworkNamePanel.SuspendLayout()
        Me.SingleIpPanel.SuspendLayout()
        CType(Me.SingleIpAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx1.SuspendLayout()
        CType(Me.PortNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ScanPanel
        '
        resources.ApplyResources(Me.ScanPanel, "ScanPanel")
        Me.ScanPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.ScanPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.ScanPanel.Controls.Add(Me.ScanningProgressBar)
        Me.ScanPanel.Controls.Add(Me.StatusLabel)
        Me.ScanPanel.Controls.Add(Me.ScanButton)
        Me.ScanPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.ScanPanel.Name = "ScanPanel"
        Me.ScanPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.ScanPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.ScanPanel.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ScanPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.ScanPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.ScanPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.ScanPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.ScanPanel.Style.GradientAngle = 90
        '
        'ScanningProgressBar
        '
        Me.ScanningProgressBar.AnimationFunction = WinFormAnimation.KnownAnimationFunctions.Swing
        Me.ScanningProgressBar.AnimationSpeed = 500
        Me.ScanningProgressBar.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.ScanningProgressBar, "ScanningProgressBar")
        Me.ScanningProgressBar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ScanningProgressBar.ImageSize = calmeZo.UI.Controls.Modules.ImageSize.Px20
        Me.ScanningProgressBar.InnerColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ScanningProgressBar.InnerMargin = 0
        Me.ScanningProgressBar.InnerWidth = 0
        Me.ScanningProgressBar.MarqueeAnimationSpeed = 2000
        Me.ScanningProgressBar.Name = "ScanningProgressBar"
        Me.ScanningProgressBar.OuterColor = System.Drawing.Color.Gray
        Me.ScanningProgressBar.OuterMargin = 0
        Me.ScanningProgressBar.OuterWidth = 1
        Me.ScanningProgressBar.ProgressColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.ScanningProgressBar.ProgressWidth = 2
        Me.ScanningProgressBar.SecondaryFont = New System.Drawing.Font("", 36.0!)
        Me.ScanningProgressBar.StartAngle = 270
        Me.ScanningProgressBar.Status = calmeZo.UI.Controls.Modules.CircularProgressBarStatus.InProgress
        Me.ScanningProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ScanningProgressBar.SubscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.ScanningProgressBar.SubscriptMargin = New System.Windows.Forms.Padding(10, -35, 0, 0)
        Me.ScanningProgressBar.SubscriptText = ""
        Me.ScanningProgressBar.SuperscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.ScanningProgressBar.SuperscriptMargin = New System.Windows.Forms.Padding(10, 35, 0, 0)
        Me.ScanningProgressBar.SuperscriptText = ""
        Me.ScanningProgressBar.TextMargin = New System.Windows.Forms.Padding(8, 8, 0, 0)
        Me.ScanningProgressBar.Value = 68
        '
        'StatusLabel
        '
        resources.ApplyResources(Me.StatusLabel, "StatusLabel")
        '
        '
        '
        Me.StatusLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.StatusLabel.Name = "StatusLabel"
        Me.StatusLabel.WordWrap = True
        '
        'ScanButton
        '
        Me.ScanButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.ScanButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        resources.ApplyResources(Me.ScanButton, "ScanButton")
        Me.ScanButton.Name = "ScanButton"
        Me.ScanButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'NetworkNamePanel
        '
        resources.ApplyResources(Me.NetworkNamePanel, "NetworkNamePanel")
        Me.NetworkNamePanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.NetworkNamePanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.NetworkNamePanel.Controls.Add(Me.NetworkNameTextBox)
        Me.NetworkNamePanel.Controls.Add(Me.lbl_url)
        Me.NetworkNamePanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.NetworkNamePanel.Name = "NetworkNamePanel"
        Me.NetworkNamePanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.NetworkNamePanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.NetworkNamePanel.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.NetworkNamePanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.NetworkNamePanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.NetworkNamePanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.NetworkNamePanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.NetworkNamePanel.Style.GradientAngle = 90
        '
        'NetworkNameTextBox
        '
        '
        '
        '
        Me.NetworkNameTextBox.Border.Class = "TextBoxBorder"
        Me.NetworkNameTextBox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.NetworkNameTextBox, "NetworkNameTextBox")
        Me.NetworkNameTextBox.Name = "NetworkNameTextBox"
        Me.NetworkNameTextBox.PreventEnterBeep = True
        '
        'lbl_url
        '
        '
        '
        '
        Me.lbl_url.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.lbl_url, "lbl_url")
        Me.lbl_url.Name = "lbl_url"
        '
        'SingleIpPanel
        '
        resources.ApplyResources(Me.SingleIpPanel, "SingleIpPanel")
        Me.SingleIpPanel.CanvasColor = System.Drawing.SystemColors.Control
        Me.SingleIpPanel.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.SingleIpPanel.Controls.Add(Me.LabelX8)
        Me.SingleIpPanel.Controls.Add(Me.SingleIpAddress)
        Me.SingleIpPanel.DisabledBackColor = System.Drawing.Color.Empty
        Me.SingleIpPanel.Name = "SingleIpPanel"
        Me.SingleIpPanel.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.SingleIpPanel.Style.BackColor1.Alpha = CType(0, Byte)
        Me.SingleIpPanel.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.SingleIpPanel.Style.BackColor2.Alpha = CType(0, Byte)
        Me.SingleIpPanel.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.SingleIpPanel.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.SingleIpPanel.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.SingleIpPanel.Style.GradientAngle = 90
        '
        'LabelX8
        '
        '
        '
        '
        Me.LabelX8.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX8, "LabelX8")
        Me.LabelX8.Name = "LabelX8"
        '
        'SingleIpAddress
        '
        Me.SingleIpAddress.AutoOverwrite = True
        '
        '
        '
        Me.SingleIpAddress.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.SingleIpAddress.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SingleIpAddress.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        Me.SingleIpAddress.InputHorizontalAlignment = DevComponents.Editors.eHorizontalAlignment.Center
        resources.ApplyResources(Me.SingleIpAddress, "SingleIpAddress")
        Me.SingleIpAddress.Name = "SingleIpAddress"
        Me.SingleIpAddress.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'PanelEx1
        '
        resources.ApplyResources(Me.PanelEx1, "PanelEx1")
        Me.PanelEx1.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx1.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx1.Controls.Add(Me.cbo_server_type)
        Me.PanelEx1.Controls.Add(Me.LabelX7)
        Me.PanelEx1.Controls.Add(Me.ScanNetworkTargetComboBox)
        Me.PanelEx1.Controls.Add(Me.PortNumber)
        Me.PanelEx1.Controls.Add(Me.LabelX9)
        Me.PanelEx1.Controls.Add(Me.MachineName)
        Me.PanelEx1.Controls.Add(Me.LabelX1)
        Me.PanelEx1.Controls.Add(Me.LabelX2)
        Me.PanelEx1.Controls.Add(Me.LabelX3)
        Me.PanelEx1.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx1.Name = "PanelEx1"
        Me.PanelEx1.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx1.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelEx1.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx1.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx1.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx1.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx1.Style.GradientAngle = 90
        '
        'cbo_server_type
        '
        Me.cbo_server_type.ExcludedEnums = Nothing
        resources.ApplyResources(Me.cbo_server_type, "cbo_server_type")
        Me.cbo_server_type.DisplayMember = "Text"
        Me.cbo_server_type.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cbo_server_type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_server_type.FormattingEnabled = True
        Me.cbo_server_type.Name = "cbo_server_type"
        Me.cbo_server_type.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LabelX7
        '
        '
        '
        '
        Me.LabelX7.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX7, "LabelX7")
        Me.LabelX7.Name = "LabelX7"
        '
        'ScanNetworkTargetComboBox
        '
        Me.ScanNetworkTargetComboBox.DisplayMember = "Text"
        Me.ScanNetworkTargetComboBox.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ScanNetworkTargetComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ScanNetworkTargetComboBox, "ScanNetworkTargetComboBox")
        Me.ScanNetworkTargetComboBox.FormattingEnabled = True
        Me.ScanNetworkTargetComboBox.Items.AddRange(New Object() {Me.LocalServer, Me.ServerIP, Me.ServerName})
        Me.ScanNetworkTargetComboBox.Name = "ScanNetworkTargetComboBox"
        Me.ScanNetworkTargetComboBox.Style = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        '
        'LocalServer
        '
        resources.ApplyResources(Me.LocalServer, "LocalServer")
        '
        'ServerIP
        '
        resources.ApplyResources(Me.ServerIP, "ServerIP")
        '
        'ServerName
        '
        resources.ApplyResources(Me.ServerName, "ServerName")
        '
        'PortNumber
        '
        '
        '
        '
        Me.PortNumber.BackgroundStyle.Class = "DateTimeInputBackground"
        Me.PortNumber.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PortNumber.ButtonFreeText.Shortcut = DevComponents.DotNetBar.eShortcut.F2
        resources.ApplyResources(Me.PortNumber, "PortNumber")
        Me.PortNumber.MaxValue = 65535
        Me.PortNumber.MinValue = 1
        Me.PortNumber.Name = "PortNumber"
        Me.PortNumber.Value = 4443
        '
        'LabelX9
        '
        '
        '
        '
        Me.LabelX9.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX9, "LabelX9")
        Me.LabelX9.Name = "LabelX9"
        '
        'MachineName
        '
        '
        '
        '
        Me.MachineName.Border.Class = "TextBoxBorder"
        Me.MachineName.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.MachineName, "MachineName")
        Me.MachineName.Name = "MachineName"
        Me.MachineName.PreventEnterBeep = True
        Me.MachineName.ReadOnly = True
        '
        'LabelX1
        '
        '
        '
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'LabelX2
        '
        '
        '
        '
        Me.LabelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX2, "LabelX2")
        Me.LabelX2.FontBold = True
        Me.LabelX2.Name = "LabelX2"
        '
        'LabelX3
        '
        '
        '
        '
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.FontBold = True
        Me.LabelX3.Name = "LabelX3"
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = DevComponents.DotNetBar.eDotNetBarStyle.Office2007
        Me.PanelEx2.Controls.Add(Me.ServerUrlLabel)
        Me.PanelEx2.Controls.Add(Me.LabelX11)
        Me.PanelEx2.Controls.Add(Me.ServerNameLabel)
        Me.PanelEx2.Controls.Add(Me.LabelX4)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor1.Color = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelEx2.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground2
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'ServerUrlLabel
        '
        resources.ApplyResources(Me.ServerUrlLabel, "ServerUrlLabel")
        '
        '
        '
        Me.ServerUrlLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ServerUrlLabel.Name = "ServerUrlLabel"
        Me.ServerUrlLabel.WordWrap = True
        '
        'LabelX11
        '
        resources.ApplyResources(Me.LabelX11, "LabelX11")
        '
        '
        '
        Me.LabelX11.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX11.Name = "LabelX11"
        Me.LabelX11.WordWrap = True
        '
        'ServerNameLabel
        '
        resources.ApplyResources(Me.ServerNameLabel, "ServerNameLabel")
        '
        '
        '
        Me.ServerNameLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ServerNameLabel.Name = "ServerNameLabel"
        Me.ServerNameLabel.WordWrap = True
        '
        'LabelX4
        '
        '
        '
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        Me.LabelX4.WordWrap = True
        '
        'FindServerControlStep
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PanelEx2)
        Me.Controls.Add(Me.ScanPanel)
        Me.Controls.Add(Me.NetworkNamePanel)
        Me.Controls.Add(Me.SingleIpPanel)
        Me.Controls.Add(Me.PanelEx1)
        Me.Name = "FindServerControlStep"
        Me.Size = New System.Drawing.Size(518, 316)
        Me.ScanPanel.ResumeLayout(False)
        Me.NetworkNamePanel.ResumeLayout(False)
        Me.SingleIpPanel.ResumeLayout(False)
        CType(Me.SingleIpAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx1.ResumeLayout(False)
        CType(Me.PortNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelEx2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ScanButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents NetworkNamePanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents NetworkNameTextBox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents lbl_url As DevComponents.DotNetBar.LabelX
    Friend WithEvents SingleIpPanel As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX8 As DevComponents.DotNetBar.LabelX
    Friend WithEvents SingleIpAddress As DevComponents.Editors.IpAddressInput
    Friend WithEvents PanelEx1 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX7 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ScanNetworkTargetComboBox As DevComponents.DotNetBar.Controls.ComboBoxEx
    Friend WithEvents LocalServer As DevComponents.Editors.ComboItem
    Friend WithEvents ServerIP As DevComponents.Editors.ComboItem
    Friend WithEvents ServerName As DevComponents.Editors.ComboItem
    Friend WithEvents PortNumber As DevComponents.Editors.IntegerInput
    Friend WithEvents LabelX9 As DevComponents.DotNetBar.LabelX
    Friend WithEvents MachineName As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX2 As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents ServerNameLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ServerUrlLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX11 As DevComponents.DotNetBar.LabelX
    Friend WithEvents StatusLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents ScanningProgressBar As calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks
    Friend WithEvents cbo_server_type As CalteNor.EnumerationComboBox

End Class
