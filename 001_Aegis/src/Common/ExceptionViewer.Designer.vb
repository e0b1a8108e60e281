Namespace Common
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExceptionViewer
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ExceptionViewer))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.OSTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UserCommentTextBox = New System.Windows.Forms.TextBox()
        Me.UserEmailAddressTextBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CurrentTimeTextBox = New System.Windows.Forms.TextBox()
        Me.ApplicationVersionTextBox = New System.Windows.Forms.TextBox()
        Me.ApplicationNameTextBox = New System.Windows.Forms.TextBox()
        Me.ExceptionMessageTextbox = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ExceptionStackTraceTextBox = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ExceptionSourceTextBox = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.ExceptionMessageTextBox2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ExceptionTypeTextBox = New System.Windows.Forms.TextBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.ScreenCapturePictureBox = New System.Windows.Forms.PictureBox()
        Me.ViewScreenCaptureLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.IncludeScreenCaptureCheckBox = New System.Windows.Forms.CheckBox()
        Me.EmailButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.AbortButton = New System.Windows.Forms.Button()
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.ScreenCapturePictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.OSTextBox)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.CurrentTimeTextBox)
        Me.TabPage1.Controls.Add(Me.ApplicationVersionTextBox)
        Me.TabPage1.Controls.Add(Me.ApplicationNameTextBox)
        Me.TabPage1.Controls.Add(Me.ExceptionMessageTextbox)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'OSTextBox
        '
        resources.ApplyResources(Me.OSTextBox, "OSTextBox")
        Me.OSTextBox.Name = "OSTextBox"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.UserCommentTextBox)
        Me.GroupBox1.Controls.Add(Me.UserEmailAddressTextBox)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'UserCommentTextBox
        '
        resources.ApplyResources(Me.UserCommentTextBox, "UserCommentTextBox")
        Me.UserCommentTextBox.Name = "UserCommentTextBox"
        '
        'UserEmailAddressTextBox
        '
        resources.ApplyResources(Me.UserEmailAddressTextBox, "UserEmailAddressTextBox")
        Me.UserEmailAddressTextBox.Name = "UserEmailAddressTextBox"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'CurrentTimeTextBox
        '
        resources.ApplyResources(Me.CurrentTimeTextBox, "CurrentTimeTextBox")
        Me.CurrentTimeTextBox.Name = "CurrentTimeTextBox"
        '
        'ApplicationVersionTextBox
        '
        resources.ApplyResources(Me.ApplicationVersionTextBox, "ApplicationVersionTextBox")
        Me.ApplicationVersionTextBox.Name = "ApplicationVersionTextBox"
        '
        'ApplicationNameTextBox
        '
        resources.ApplyResources(Me.ApplicationNameTextBox, "ApplicationNameTextBox")
        Me.ApplicationNameTextBox.Name = "ApplicationNameTextBox"
        '
        'ExceptionMessageTextbox
        '
        resources.ApplyResources(Me.ExceptionMessageTextbox, "ExceptionMessageTextbox")
        Me.ExceptionMessageTextbox.Name = "ExceptionMessageTextbox"
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.BackgroundImage = My.Resources.Resources.AEGIS_128x128
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.ExceptionStackTraceTextBox)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.ExceptionSourceTextBox)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.ExceptionMessageTextBox2)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.ExceptionTypeTextBox)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'ExceptionStackTraceTextBox
        '
        resources.ApplyResources(Me.ExceptionStackTraceTextBox, "ExceptionStackTraceTextBox")
        Me.ExceptionStackTraceTextBox.Name = "ExceptionStackTraceTextBox"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'ExceptionSourceTextBox
        '
        resources.ApplyResources(Me.ExceptionSourceTextBox, "ExceptionSourceTextBox")
        Me.ExceptionSourceTextBox.Name = "ExceptionSourceTextBox"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'ExceptionMessageTextBox2
        '
        resources.ApplyResources(Me.ExceptionMessageTextBox2, "ExceptionMessageTextBox2")
        Me.ExceptionMessageTextBox2.Name = "ExceptionMessageTextBox2"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'ExceptionTypeTextBox
        '
        resources.ApplyResources(Me.ExceptionTypeTextBox, "ExceptionTypeTextBox")
        Me.ExceptionTypeTextBox.Name = "ExceptionTypeTextBox"
        '
        'TabPage3
        '
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Controls.Add(Me.ScreenCapturePictureBox)
        Me.TabPage3.Controls.Add(Me.ViewScreenCaptureLinkLabel)
        Me.TabPage3.Controls.Add(Me.IncludeScreenCaptureCheckBox)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'ScreenCapturePictureBox
        '
        resources.ApplyResources(Me.ScreenCapturePictureBox, "ScreenCapturePictureBox")
        Me.ScreenCapturePictureBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ScreenCapturePictureBox.Name = "ScreenCapturePictureBox"
        Me.ScreenCapturePictureBox.TabStop = False
        '
        'ViewScreenCaptureLinkLabel
        '
        resources.ApplyResources(Me.ViewScreenCaptureLinkLabel, "ViewScreenCaptureLinkLabel")
        Me.ViewScreenCaptureLinkLabel.Name = "ViewScreenCaptureLinkLabel"
        Me.ViewScreenCaptureLinkLabel.TabStop = True
        '
        'IncludeScreenCaptureCheckBox
        '
        resources.ApplyResources(Me.IncludeScreenCaptureCheckBox, "IncludeScreenCaptureCheckBox")
        Me.IncludeScreenCaptureCheckBox.Checked = True
        Me.IncludeScreenCaptureCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.IncludeScreenCaptureCheckBox.Name = "IncludeScreenCaptureCheckBox"
        Me.IncludeScreenCaptureCheckBox.UseVisualStyleBackColor = True
        '
        'EmailButton
        '
        resources.ApplyResources(Me.EmailButton, "EmailButton")
        Me.EmailButton.Name = "EmailButton"
        Me.EmailButton.UseVisualStyleBackColor = True
        '
        'SaveButton
        '
        resources.ApplyResources(Me.SaveButton, "SaveButton")
        Me.SaveButton.Name = "SaveButton"
        Me.SaveButton.UseVisualStyleBackColor = True
        '
        'AbortButton
        '
        resources.ApplyResources(Me.AbortButton, "AbortButton")
        Me.AbortButton.Name = "AbortButton"
        Me.AbortButton.UseVisualStyleBackColor = True
        '
        'GradientPanel1
        '
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.Controls.Add(Me.SaveButton)
        Me.GradientPanel1.Controls.Add(Me.AbortButton)
        Me.GradientPanel1.Controls.Add(Me.EmailButton)
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientAngle = 90.0!
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'ExceptionViewer
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "ExceptionViewer"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.ScreenCapturePictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents ExceptionMessageTextbox As System.Windows.Forms.TextBox
    Friend WithEvents EmailButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents AbortButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents UserCommentTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UserEmailAddressTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CurrentTimeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ApplicationVersionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ApplicationNameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ExceptionStackTraceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ExceptionSourceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ExceptionMessageTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ExceptionTypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ScreenCapturePictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ViewScreenCaptureLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents IncludeScreenCaptureCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OSTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
End Class
End Namespace
