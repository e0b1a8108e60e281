Namespace Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RingCoordinateSystemControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RingCoordinateSystemControl))
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.YZRRadioButton = New System.Windows.Forms.RadioButton()
        Me.YXRRadioButton = New System.Windows.Forms.RadioButton()
        Me.ZXRRadioButton = New System.Windows.Forms.RadioButton()
        Me.ZYRRadioButton = New System.Windows.Forms.RadioButton()
        Me.XZRRadioButton = New System.Windows.Forms.RadioButton()
        Me.XYRRadioButton = New System.Windows.Forms.RadioButton()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ZminusXLRadioButton = New System.Windows.Forms.RadioButton()
        Me.YZLRadioButton = New System.Windows.Forms.RadioButton()
        Me.YXLRadioButton = New System.Windows.Forms.RadioButton()
        Me.ZXLRadioButton = New System.Windows.Forms.RadioButton()
        Me.ZYLRadioButton = New System.Windows.Forms.RadioButton()
        Me.XZLRadioButton = New System.Windows.Forms.RadioButton()
        Me.XYLRadioButton = New System.Windows.Forms.RadioButton()
        Me.CSPictureBox = New System.Windows.Forms.PictureBox()
        Me.GroupBox4.SuspendLayout()
        CType(Me.CSPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.YZRRadioButton)
        Me.GroupBox4.Controls.Add(Me.YXRRadioButton)
        Me.GroupBox4.Controls.Add(Me.ZXRRadioButton)
        Me.GroupBox4.Controls.Add(Me.ZYRRadioButton)
        Me.GroupBox4.Controls.Add(Me.XZRRadioButton)
        Me.GroupBox4.Controls.Add(Me.XYRRadioButton)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.ZminusXLRadioButton)
        Me.GroupBox4.Controls.Add(Me.YZLRadioButton)
        Me.GroupBox4.Controls.Add(Me.YXLRadioButton)
        Me.GroupBox4.Controls.Add(Me.ZXLRadioButton)
        Me.GroupBox4.Controls.Add(Me.ZYLRadioButton)
        Me.GroupBox4.Controls.Add(Me.XZLRadioButton)
        Me.GroupBox4.Controls.Add(Me.XYLRadioButton)
        Me.GroupBox4.Controls.Add(Me.CSPictureBox)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'YZRRadioButton
        '
        resources.ApplyResources(Me.YZRRadioButton, "YZRRadioButton")
        Me.YZRRadioButton.Name = "YZRRadioButton"
        Me.YZRRadioButton.UseVisualStyleBackColor = True
        '
        'YXRRadioButton
        '
        resources.ApplyResources(Me.YXRRadioButton, "YXRRadioButton")
        Me.YXRRadioButton.Name = "YXRRadioButton"
        Me.YXRRadioButton.UseVisualStyleBackColor = True
        '
        'ZXRRadioButton
        '
        resources.ApplyResources(Me.ZXRRadioButton, "ZXRRadioButton")
        Me.ZXRRadioButton.Name = "ZXRRadioButton"
        Me.ZXRRadioButton.UseVisualStyleBackColor = True
        '
        'ZYRRadioButton
        '
        resources.ApplyResources(Me.ZYRRadioButton, "ZYRRadioButton")
        Me.ZYRRadioButton.Name = "ZYRRadioButton"
        Me.ZYRRadioButton.UseVisualStyleBackColor = True
        '
        'XZRRadioButton
        '
        resources.ApplyResources(Me.XZRRadioButton, "XZRRadioButton")
        Me.XZRRadioButton.Checked = True
        Me.XZRRadioButton.Name = "XZRRadioButton"
        Me.XZRRadioButton.TabStop = True
        Me.XZRRadioButton.UseVisualStyleBackColor = True
        '
        'XYRRadioButton
        '
        resources.ApplyResources(Me.XYRRadioButton, "XYRRadioButton")
        Me.XYRRadioButton.Name = "XYRRadioButton"
        Me.XYRRadioButton.UseVisualStyleBackColor = True
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'ZminusXLRadioButton
        '
        resources.ApplyResources(Me.ZminusXLRadioButton, "ZminusXLRadioButton")
        Me.ZminusXLRadioButton.Name = "ZminusXLRadioButton"
        Me.ZminusXLRadioButton.UseVisualStyleBackColor = True
        '
        'YZLRadioButton
        '
        resources.ApplyResources(Me.YZLRadioButton, "YZLRadioButton")
        Me.YZLRadioButton.Name = "YZLRadioButton"
        Me.YZLRadioButton.UseVisualStyleBackColor = True
        '
        'YXLRadioButton
        '
        resources.ApplyResources(Me.YXLRadioButton, "YXLRadioButton")
        Me.YXLRadioButton.Name = "YXLRadioButton"
        Me.YXLRadioButton.UseVisualStyleBackColor = True
        '
        'ZXLRadioButton
        '
        resources.ApplyResources(Me.ZXLRadioButton, "ZXLRadioButton")
        Me.ZXLRadioButton.Name = "ZXLRadioButton"
        Me.ZXLRadioButton.UseVisualStyleBackColor = True
        '
        'ZYLRadioButton
        '
        resources.ApplyResources(Me.ZYLRadioButton, "ZYLRadioButton")
        Me.ZYLRadioButton.Name = "ZYLRadioButton"
        Me.ZYLRadioButton.UseVisualStyleBackColor = True
        '
        'XZLRadioButton
        '
        resources.ApplyResources(Me.XZLRadioButton, "XZLRadioButton")
        Me.XZLRadioButton.Name = "XZLRadioButton"
        Me.XZLRadioButton.UseVisualStyleBackColor = True
        '
        'XYLRadioButton
        '
        resources.ApplyResources(Me.XYLRadioButton, "XYLRadioButton")
        Me.XYLRadioButton.Name = "XYLRadioButton"
        Me.XYLRadioButton.UseVisualStyleBackColor = True
        '
        'CSPictureBox
        '
        resources.ApplyResources(Me.CSPictureBox, "CSPictureBox")
        Me.CSPictureBox.Name = "CSPictureBox"
        Me.CSPictureBox.TabStop = False
        '
        'RingCoordinateSystemControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.GroupBox4)
        Me.Name = "RingCoordinateSystemControl"
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.CSPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents YZRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YXRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ZXRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ZYRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XZRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XYRRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ZminusXLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YZLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents YXLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ZXLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ZYLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XZLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents XYLRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents CSPictureBox As System.Windows.Forms.PictureBox
End Class
End Namespace
