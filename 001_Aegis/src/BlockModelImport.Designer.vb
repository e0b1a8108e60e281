<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BlockModelImport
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BlockModelImport))
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chooseFileButton = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.fileNameStromaTextbox = New CalteNor.Common.BindingComponents.StromaTextbox(Me.components)
        Me.imperialRadioButton = New System.Windows.Forms.RadioButton()
        Me.metricRadioButton = New System.Windows.Forms.RadioButton()
        Me.abortButton = New System.Windows.Forms.Button()
        Me.okButton = New System.Windows.Forms.Button()
        Me.GradientPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        Me.GradientPanel1.Controls.Add(Me.GroupBox1)
        Me.GradientPanel1.Controls.Add(Me.abortButton)
        Me.GradientPanel1.Controls.Add(Me.okButton)
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientAngle = 90.0!
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.chooseFileButton)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.fileNameStromaTextbox)
        Me.GroupBox1.Controls.Add(Me.imperialRadioButton)
        Me.GroupBox1.Controls.Add(Me.metricRadioButton)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chooseFileButton
        '
        resources.ApplyResources(Me.chooseFileButton, "chooseFileButton")
        Me.chooseFileButton.Name = "chooseFileButton"
        Me.chooseFileButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'fileNameStromaTextbox
        '
        resources.ApplyResources(Me.fileNameStromaTextbox, "fileNameStromaTextbox")
        Me.fileNameStromaTextbox.KeyPressEventHandler = Nothing
        Me.fileNameStromaTextbox.Name = "fileNameStromaTextbox"
        Me.fileNameStromaTextbox.PasteEventHandler = Nothing
        Me.fileNameStromaTextbox.ValidatingEventHandler = Nothing
        '
        'imperialRadioButton
        '
        resources.ApplyResources(Me.imperialRadioButton, "imperialRadioButton")
        Me.imperialRadioButton.Name = "imperialRadioButton"
        Me.imperialRadioButton.UseVisualStyleBackColor = True
        '
        'metricRadioButton
        '
        resources.ApplyResources(Me.metricRadioButton, "metricRadioButton")
        Me.metricRadioButton.Checked = True
        Me.metricRadioButton.Name = "metricRadioButton"
        Me.metricRadioButton.TabStop = True
        Me.metricRadioButton.UseVisualStyleBackColor = True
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
        Me.okButton.Name = "okButton"
        Me.okButton.UseVisualStyleBackColor = True
        '
        'BlockModelImport
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GradientPanel1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BlockModelImport"
        Me.GradientPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chooseFileButton As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents fileNameStromaTextbox As CalteNor.Common.BindingComponents.StromaTextbox
    Friend WithEvents imperialRadioButton As RadioButton
    Friend WithEvents metricRadioButton As RadioButton
    Friend WithEvents abortButton As Button
    Friend WithEvents okButton As Button
End Class
