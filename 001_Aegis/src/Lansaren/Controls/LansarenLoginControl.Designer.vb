Namespace Lansaren.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LansarenLoginControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LansarenLoginControl))
        Me.SignInOutButton = New DevComponents.DotNetBar.ButtonX()
        Me.LabelX4 = New DevComponents.DotNetBar.LabelX()
        Me.StatusLabel = New DevComponents.DotNetBar.LabelX()
        Me.LabelX1 = New DevComponents.DotNetBar.LabelX()
        Me.UsernameLabel = New DevComponents.DotNetBar.LabelX()
        Me.PasswordTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.UsernameTextbox = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.CircularProgressBar = New calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks()
        Me.ErrorLabel = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'SignInOutButton
        '
        Me.SignInOutButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        resources.ApplyResources(Me.SignInOutButton, "SignInOutButton")
        Me.SignInOutButton.ColorTable = DevComponents.DotNetBar.eButtonColor.BlueWithBackground
        Me.SignInOutButton.Name = "SignInOutButton"
        Me.SignInOutButton.Style = DevComponents.DotNetBar.eDotNetBarStyle.OfficeMobile2014
        '
        'LabelX4
        '
        Me.LabelX4.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX4, "LabelX4")
        Me.LabelX4.Name = "LabelX4"
        '
        'StatusLabel
        '
        resources.ApplyResources(Me.StatusLabel, "StatusLabel")
        Me.StatusLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.StatusLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StatusLabel.Name = "StatusLabel"
        '
        'LabelX1
        '
        Me.LabelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.LabelX1, "LabelX1")
        Me.LabelX1.Name = "LabelX1"
        '
        'UsernameLabel
        '
        Me.UsernameLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        resources.ApplyResources(Me.UsernameLabel, "UsernameLabel")
        Me.UsernameLabel.Name = "UsernameLabel"
        '
        'PasswordTextbox
        '
        resources.ApplyResources(Me.PasswordTextbox, "PasswordTextbox")
        '
        '
        '
        Me.PasswordTextbox.Border.Class = "TextBoxBorder"
        Me.PasswordTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.PasswordTextbox.Name = "PasswordTextbox"
        Me.PasswordTextbox.PreventEnterBeep = True
        Me.PasswordTextbox.UseSystemPasswordChar = True
        '
        'UsernameTextbox
        '
        resources.ApplyResources(Me.UsernameTextbox, "UsernameTextbox")
        '
        '
        '
        Me.UsernameTextbox.Border.Class = "TextBoxBorder"
        Me.UsernameTextbox.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UsernameTextbox.Name = "UsernameTextbox"
        Me.UsernameTextbox.PreventEnterBeep = True
        '
        'CircularProgressBar
        '
        Me.CircularProgressBar.AnimationFunction = WinFormAnimation.KnownAnimationFunctions.Liner
        Me.CircularProgressBar.AnimationSpeed = 500
        Me.CircularProgressBar.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.CircularProgressBar, "CircularProgressBar")
        Me.CircularProgressBar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.CircularProgressBar.ImageSize = calmeZo.UI.Controls.Modules.ImageSize.Px16
        Me.CircularProgressBar.InnerColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.CircularProgressBar.InnerMargin = 0
        Me.CircularProgressBar.InnerWidth = 0
        Me.CircularProgressBar.MarqueeAnimationSpeed = 2000
        Me.CircularProgressBar.Name = "CircularProgressBar"
        Me.CircularProgressBar.OuterColor = System.Drawing.Color.Gray
        Me.CircularProgressBar.OuterMargin = 0
        Me.CircularProgressBar.OuterWidth = 1
        Me.CircularProgressBar.ProgressColor = System.Drawing.Color.FromArgb(CType(CType(62, Byte), Integer), CType(CType(120, Byte), Integer), CType(CType(179, Byte), Integer))
        Me.CircularProgressBar.ProgressWidth = 2
        Me.CircularProgressBar.SecondaryFont = New System.Drawing.Font("Microsoft Sans Serif", 36.0!)
        Me.CircularProgressBar.StartAngle = 270
        Me.CircularProgressBar.Status = calmeZo.UI.Controls.Modules.CircularProgressBarStatus.InProgress
        Me.CircularProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.CircularProgressBar.SubscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.CircularProgressBar.SubscriptMargin = New System.Windows.Forms.Padding(10, -35, 0, 0)
        Me.CircularProgressBar.SubscriptText = ""
        Me.CircularProgressBar.SuperscriptColor = System.Drawing.Color.FromArgb(CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer), CType(CType(166, Byte), Integer))
        Me.CircularProgressBar.SuperscriptMargin = New System.Windows.Forms.Padding(10, 35, 0, 0)
        Me.CircularProgressBar.SuperscriptText = ""
        Me.CircularProgressBar.TextMargin = New System.Windows.Forms.Padding(8, 8, 0, 0)
        Me.CircularProgressBar.Value = 68
        '
        'ErrorLabel
        '
        resources.ApplyResources(Me.ErrorLabel, "ErrorLabel")
        Me.ErrorLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.ErrorLabel.FontBold = True
        Me.ErrorLabel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ErrorLabel.Name = "ErrorLabel"
        Me.ErrorLabel.WordWrap = True
        '
        'LansarenLoginControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.CircularProgressBar)
        Me.Controls.Add(Me.UsernameLabel)
        Me.Controls.Add(Me.UsernameTextbox)
        Me.Controls.Add(Me.LabelX1)
        Me.Controls.Add(Me.SignInOutButton)
        Me.Controls.Add(Me.LabelX4)
        Me.Controls.Add(Me.PasswordTextbox)
        Me.Controls.Add(Me.ErrorLabel)
        Me.Controls.Add(Me.StatusLabel)
        Me.Name = "LansarenLoginControl"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LabelX1 As DevComponents.DotNetBar.LabelX
    Friend WithEvents UsernameLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents PasswordTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents UsernameTextbox As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents LabelX4 As DevComponents.DotNetBar.LabelX
    Friend WithEvents StatusLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents SignInOutButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CircularProgressBar As calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks
    Friend WithEvents ErrorLabel As DevComponents.DotNetBar.LabelX
End Class
End Namespace
