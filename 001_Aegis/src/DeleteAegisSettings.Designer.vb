<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DeleteAegisSettings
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DeleteAegisSettings))
        Me.MachineCheckBox = New System.Windows.Forms.CheckBox
        Me.DockWindowCheckBox = New System.Windows.Forms.CheckBox
        Me.MRUCheckBox = New System.Windows.Forms.CheckBox
        Me.UserSettingsCheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.abortButton = New System.Windows.Forms.Button
        Me.okButton = New System.Windows.Forms.Button
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MachineCheckBox
        '
        resources.ApplyResources(Me.MachineCheckBox, "MachineCheckBox")
        Me.MachineCheckBox.Name = "MachineCheckBox"
        Me.MachineCheckBox.UseVisualStyleBackColor = True
        '
        'DockWindowCheckBox
        '
        resources.ApplyResources(Me.DockWindowCheckBox, "DockWindowCheckBox")
        Me.DockWindowCheckBox.Name = "DockWindowCheckBox"
        Me.DockWindowCheckBox.UseVisualStyleBackColor = True
        '
        'MRUCheckBox
        '
        resources.ApplyResources(Me.MRUCheckBox, "MRUCheckBox")
        Me.MRUCheckBox.Name = "MRUCheckBox"
        Me.MRUCheckBox.UseVisualStyleBackColor = True
        '
        'UserSettingsCheckBox
        '
        resources.ApplyResources(Me.UserSettingsCheckBox, "UserSettingsCheckBox")
        Me.UserSettingsCheckBox.Name = "UserSettingsCheckBox"
        Me.UserSettingsCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.MachineCheckBox)
        Me.GroupBox1.Controls.Add(Me.UserSettingsCheckBox)
        Me.GroupBox1.Controls.Add(Me.DockWindowCheckBox)
        Me.GroupBox1.Controls.Add(Me.MRUCheckBox)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'abortButton
        '
        resources.ApplyResources(Me.abortButton, "abortButton")
        Me.abortButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.abortButton.Name = "abortButton"
        Me.abortButton.UseVisualStyleBackColor = True
        '
        'okButton
        '
        resources.ApplyResources(Me.okButton, "okButton")
        Me.okButton.Enabled = False
        Me.okButton.Name = "okButton"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'GradientPanel1
        '
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientAngle = 90.0!
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'DeleteAegisSettings
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.abortButton)
        Me.Controls.Add(Me.okButton)
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DeleteAegisSettings"
        Me.ShowIcon = False
        Me.GroupBox1.ResumeLayout(False)
        Me.GradientPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MachineCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DockWindowCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MRUCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UserSettingsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents abortButton As System.Windows.Forms.Button
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
End Class
