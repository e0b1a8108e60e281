<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChangeReferenceLine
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChangeReferenceLine))
        Me.GradientPanel1 = New CalteNor.Common.Components.GradientPanel(Me.components)
        Me.referenceLineSandComboControl = New CalteNor.ResizableDropDownComboBox()
        Me.abortButton = New System.Windows.Forms.Button()
        Me.okButton = New System.Windows.Forms.Button()
        Me.GradientPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GradientPanel1
        '
        resources.ApplyResources(Me.GradientPanel1, "GradientPanel1")
        Me.GradientPanel1.Controls.Add(Me.referenceLineSandComboControl)
        Me.GradientPanel1.Controls.Add(Me.abortButton)
        Me.GradientPanel1.Controls.Add(Me.okButton)
        Me.GradientPanel1.EndColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(212, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.GradientPanel1.GradientAngle = 90.0!
        Me.GradientPanel1.Name = "GradientPanel1"
        Me.GradientPanel1.StartColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(239, Byte), Integer), CType(CType(255, Byte), Integer))
        '
        'referenceLineSandComboControl
        '
        resources.ApplyResources(Me.referenceLineSandComboControl, "referenceLineSandComboControl")
        Me.referenceLineSandComboControl.Name = "referenceLineSandComboControl"
        Me.referenceLineSandComboControl.SelectedItem = Nothing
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
        'ChangeReferenceLine
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GradientPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ChangeReferenceLine"
        Me.GradientPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GradientPanel1 As CalteNor.Common.Components.GradientPanel
    Friend WithEvents abortButton As System.Windows.Forms.Button
    Friend WithEvents okButton As System.Windows.Forms.Button
    Friend WithEvents referenceLineSandComboControl As CalteNor.ResizableDropDownComboBox

End Class
