<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ConnectionDiagnosticsStep
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConnectionDiagnosticsStep))
        Me.PanelEx2 = New DevComponents.DotNetBar.PanelEx()
        Me.progress_register = New calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks()
        Me.progress_certificates = New calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks()
        Me.progress_connect = New calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks()
        Me.lbl_retry_registration = New DevComponents.DotNetBar.LabelX()
        Me.lbl_retry_connection = New DevComponents.DotNetBar.LabelX()
        Me.lbl_fix_certificates = New DevComponents.DotNetBar.LabelX()
        Me.lbl_registered_with_server = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.lbl_certificates_installed = New DevComponents.DotNetBar.LabelX()
        Me.lbl_connected_to_server = New DevComponents.DotNetBar.LabelX()
        Me.LabelX3 = New DevComponents.DotNetBar.LabelX()
        Me.PanelEx2.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelEx2
        '
        resources.ApplyResources(Me.PanelEx2, "PanelEx2")
        Me.PanelEx2.CanvasColor = System.Drawing.SystemColors.Control
        Me.PanelEx2.ColorSchemeStyle = CType(9, DevComponents.DotNetBar.eDotNetBarStyle)
        Me.PanelEx2.Controls.Add(Me.progress_register)
        Me.PanelEx2.Controls.Add(Me.progress_certificates)
        Me.PanelEx2.Controls.Add(Me.progress_connect)
        Me.PanelEx2.Controls.Add(Me.lbl_retry_registration)
        Me.PanelEx2.Controls.Add(Me.lbl_retry_connection)
        Me.PanelEx2.Controls.Add(Me.lbl_fix_certificates)
        Me.PanelEx2.Controls.Add(Me.lbl_registered_with_server)
        Me.PanelEx2.Controls.Add(Me.LabelX1)
        Me.PanelEx2.Controls.Add(Me.lbl_certificates_installed)
        Me.PanelEx2.Controls.Add(Me.lbl_connected_to_server)
        Me.PanelEx2.Controls.Add(Me.LabelX3)
        Me.PanelEx2.DisabledBackColor = System.Drawing.Color.Empty
        Me.PanelEx2.Name = "PanelEx2"
        Me.PanelEx2.Style.Alignment = System.Drawing.StringAlignment.Center
        Me.PanelEx2.Style.BackColor1.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor1.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BackColor2.Alpha = CType(0, Byte)
        Me.PanelEx2.Style.BackColor2.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBackground
        Me.PanelEx2.Style.BorderColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelBorder
        Me.PanelEx2.Style.ForeColor.ColorSchemePart = DevComponents.DotNetBar.eColorSchemePart.PanelText
        Me.PanelEx2.Style.GradientAngle = 90
        '
        'progress_register
        '
        resources.ApplyResources(Me.progress_register, "progress_register")
        Me.progress_register.AnimationFunction = WinFormAnimation.KnownAnimationFunctions.Liner
        Me.progress_register.AnimationSpeed = 500
        Me.progress_register.BackColor = System.Drawing.Color.Transparent
        Me.progress_register.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.progress_register.ImageSize = calmeZo.UI.Controls.Modules.ImageSize.Px16
        Me.progress_register.InnerColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.progress_register.InnerMargin = 0
        Me.progress_register.InnerWidth = 0
        Me.progress_register.MarqueeAnimationSpeed = 2000
        Me.progress_register.Name = "progress_register"
        Me.progress_register.OuterColor = System.Drawing.Color.Gray
        Me.progress_register.OuterMargin = 0
        Me.progress_register.OuterWidth = 1
        Me.progress_register.ProgressColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.progress_register.ProgressWidth = 2
        Me.progress_register.SecondaryFont = New System.Drawing.Font("Microsoft Sans Serif", 36.0!)
        Me.progress_register.StartAngle = 270
        Me.progress_register.Status = calmeZo.UI.Controls.Modules.CircularProgressBarStatus.InProgress
        Me.progress_register.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.progress_register.SubscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.progress_register.SubscriptMargin = New System.Windows.Forms.Padding(10, -35, 0, 0)
        Me.progress_register.SubscriptText = ""
        Me.progress_register.SuperscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.progress_register.SuperscriptMargin = New System.Windows.Forms.Padding(10, 35, 0, 0)
        Me.progress_register.SuperscriptText = ""
        Me.progress_register.TextMargin = New System.Windows.Forms.Padding(8, 8, 0, 0)
        Me.progress_register.Value = 68
        '
        'progress_certificates
        '
        resources.ApplyResources(Me.progress_certificates, "progress_certificates")
        Me.progress_certificates.AnimationFunction = WinFormAnimation.KnownAnimationFunctions.Liner
        Me.progress_certificates.AnimationSpeed = 500
        Me.progress_certificates.BackColor = System.Drawing.Color.Transparent
        Me.progress_certificates.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.progress_certificates.ImageSize = calmeZo.UI.Controls.Modules.ImageSize.Px16
        Me.progress_certificates.InnerColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.progress_certificates.InnerMargin = 0
        Me.progress_certificates.InnerWidth = 0
        Me.progress_certificates.MarqueeAnimationSpeed = 2000
        Me.progress_certificates.Name = "progress_certificates"
        Me.progress_certificates.OuterColor = System.Drawing.Color.Gray
        Me.progress_certificates.OuterMargin = 0
        Me.progress_certificates.OuterWidth = 1
        Me.progress_certificates.ProgressColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.progress_certificates.ProgressWidth = 2
        Me.progress_certificates.SecondaryFont = New System.Drawing.Font("Microsoft Sans Serif", 36.0!)
        Me.progress_certificates.StartAngle = 270
        Me.progress_certificates.Status = calmeZo.UI.Controls.Modules.CircularProgressBarStatus.InProgress
        Me.progress_certificates.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.progress_certificates.SubscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.progress_certificates.SubscriptMargin = New System.Windows.Forms.Padding(10, -35, 0, 0)
        Me.progress_certificates.SubscriptText = ""
        Me.progress_certificates.SuperscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.progress_certificates.SuperscriptMargin = New System.Windows.Forms.Padding(10, 35, 0, 0)
        Me.progress_certificates.SuperscriptText = ""
        Me.progress_certificates.TextMargin = New System.Windows.Forms.Padding(8, 8, 0, 0)
        Me.progress_certificates.Value = 68
        '
        'progress_connect
        '
        resources.ApplyResources(Me.progress_connect, "progress_connect")
        Me.progress_connect.AnimationFunction = WinFormAnimation.KnownAnimationFunctions.Liner
        Me.progress_connect.AnimationSpeed = 500
        Me.progress_connect.BackColor = System.Drawing.Color.Transparent
        Me.progress_connect.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.progress_connect.ImageSize = calmeZo.UI.Controls.Modules.ImageSize.Px16
        Me.progress_connect.InnerColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.progress_connect.InnerMargin = 0
        Me.progress_connect.InnerWidth = 0
        Me.progress_connect.MarqueeAnimationSpeed = 2000
        Me.progress_connect.Name = "progress_connect"
        Me.progress_connect.OuterColor = System.Drawing.Color.Gray
        Me.progress_connect.OuterMargin = 0
        Me.progress_connect.OuterWidth = 1
        Me.progress_connect.ProgressColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.progress_connect.ProgressWidth = 2
        Me.progress_connect.SecondaryFont = New System.Drawing.Font("Microsoft Sans Serif", 36.0!)
        Me.progress_connect.StartAngle = 270
        Me.progress_connect.Status = calmeZo.UI.Controls.Modules.CircularProgressBarStatus.InProgress
        Me.progress_connect.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.progress_connect.SubscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.progress_connect.SubscriptMargin = New System.Windows.Forms.Padding(10, -35, 0, 0)
        Me.progress_connect.SubscriptText = ""
        Me.progress_connect.SuperscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.progress_connect.SuperscriptMargin = New System.Windows.Forms.Padding(10, 35, 0, 0)
        Me.progress_connect.SuperscriptText = ""
        Me.progress_connect.TextMargin = New System.Windows.Forms.Padding(8, 8, 0, 0)
        Me.progress_connect.Value = 68
        '
        'lbl_retry_registration
        '
        resources.ApplyResources(Me.lbl_retry_registration, "lbl_retry_registration")
        Me.lbl_retry_registration.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_retry_registration.Name = "lbl_retry_registration"
        '
        'lbl_retry_connection
        '
        resources.ApplyResources(Me.lbl_retry_connection, "lbl_retry_connection")
        Me.lbl_retry_connection.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_retry_connection.Name = "lbl_retry_connection"
        '
        'lbl_fix_certificates
        '
        resources.ApplyResources(Me.lbl_fix_certificates, "lbl_fix_certificates")
        Me.lbl_fix_certificates.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_fix_certificates.Name = "lbl_fix_certificates"
        Me.lbl_fix_certificates.WordWrap = True
        '
        'lbl_registered_with_server
        '
        resources.ApplyResources(Me.lbl_registered_with_server, "lbl_registered_with_server")
        Me.lbl_registered_with_server.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_registered_with_server.Name = "lbl_registered_with_server"
        '
        'LabelX1
        '
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX1.Name = "LabelX1"
        '
        'lbl_certificates_installed
        '
        resources.ApplyResources(Me.lbl_certificates_installed, "lbl_certificates_installed")
        Me.lbl_certificates_installed.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_certificates_installed.Name = "lbl_certificates_installed"
        '
        'lbl_connected_to_server
        '
        resources.ApplyResources(Me.lbl_connected_to_server, "lbl_connected_to_server")
        Me.lbl_connected_to_server.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.lbl_connected_to_server.Name = "lbl_connected_to_server"
        '
        'LabelX3
        '
        resources.ApplyResources(Me.LabelX3, "LabelX3")
        Me.LabelX3.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.LabelX3.FontBold = True
        Me.LabelX3.Name = "LabelX3"
        '
        'ConnectionDiagnosticsStep
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.PanelEx2)
        Me.Name = "ConnectionDiagnosticsStep"
        Me.PanelEx2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelEx2 As DevComponents.DotNetBar.PanelEx
    Friend WithEvents lbl_registered_with_server As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_certificates_installed As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_connected_to_server As DevComponents.DotNetBar.LabelX
    Friend WithEvents LabelX3 As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_fix_certificates As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_retry_registration As DevComponents.DotNetBar.LabelX
    Friend WithEvents lbl_retry_connection As DevComponents.DotNetBar.LabelX
    Friend WithEvents progress_register As calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks
    Friend WithEvents progress_certificates As calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks
    Friend WithEvents progress_connect As calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks

End Class
