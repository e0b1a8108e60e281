Namespace Notification
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FaddingNotification
    Inherits FaddingDialogBase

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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MessageLabel = New System.Windows.Forms.Label()
        Me.IconPictureBox = New System.Windows.Forms.PictureBox()
        Me.GradientPanel1 = New Global.CalteNor.Common.Components.GradientPanel(Me.components)
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MessageLabel
        '
        Me.MessageLabel.BackColor = System.Drawing.Color.Transparent
        Me.MessageLabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MessageLabel.Location = New System.Drawing.Point(97, 0)
        Me.MessageLabel.Name = c.bs.czy(1788)
        Me.MessageLabel.Size = New System.Drawing.Size(297, 76)
        Me.MessageLabel.TabIndex = 0
        Me.MessageLabel.Text = c.bs.czy(1792)
        Me.MessageLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'IconPictureBox
        '
        Me.IconPictureBox.BackColor = System.Drawing.Color.Transparent
        Me.IconPictureBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.IconPictureBox.Location = New System.Drawing.Point(0, 0)
        Me.IconPictureBox.Name = c.bs.czy(1796)
        Me.IconPictureBox.Size = New System.Drawing.Size(97, 76)
        Me.IconPictureBox.TabIndex = 1
        Me.IconPictureBox.TabStop = False
        '
        'GradientPanel1
        '
        Me.GradientPanel1.Controls.Add(Me.MessageLabel)
        Me.GradientPanel1.Controls.Add(Me.IconPictureBox)
        Me.GradientPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(179, 212, 255)
        Me.GradientPanel1.GradientAngle = 90.0F
        Me.GradientPanel1.Location = New System.Drawing.Point(0, 0)
        Me.GradientPanel1.Name = c.bs.czy(1800)
        Me.GradientPanel1.Size = New System.Drawing.Size(394, 76)
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(227, 239, 255)
        Me.GradientPanel1.TabIndex = 2
        '
        'FaddingNotification
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(394, 76)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = c.bs.czy(1804)
        Me.Text = c.bs.czy(1804)
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GradientPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents MessageLabel As System.Windows.Forms.Label
    Friend WithEvents IconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GradientPanel1 As Global.CalteNor.Common.Components.GradientPanel

End Class
End Namespace
