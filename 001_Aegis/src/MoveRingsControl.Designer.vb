<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MoveRingsControl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MoveRingsControl))
        Dim DoubleMinMaxComparer1 As CalteNor.Common.BindingComponents.DoubleMinMaxComparer = New CalteNor.Common.BindingComponents.DoubleMinMaxComparer
        Me.backwardRadioButton = New System.Windows.Forms.RadioButton
        Me.forwardRadioButton = New System.Windows.Forms.RadioButton
        Me.distanceUnitNumericDisplayTextbox = New CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox
        Me.SuspendLayout()
        '
        'backwardRadioButton
        '
        resources.ApplyResources(Me.backwardRadioButton, "backwardRadioButton")
        Me.backwardRadioButton.Name = "backwardRadioButton"
        Me.backwardRadioButton.UseVisualStyleBackColor = True
        '
        'forwardRadioButton
        '
        resources.ApplyResources(Me.forwardRadioButton, "forwardRadioButton")
        Me.forwardRadioButton.Checked = True
        Me.forwardRadioButton.Name = "forwardRadioButton"
        Me.forwardRadioButton.TabStop = True
        Me.forwardRadioButton.UseVisualStyleBackColor = True
        '
        'distanceUnitNumericDisplayTextbox
        '
        resources.ApplyResources(Me.distanceUnitNumericDisplayTextbox, "distanceUnitNumericDisplayTextbox")
        Me.distanceUnitNumericDisplayTextbox.BackColor = System.Drawing.Color.Transparent
        Me.distanceUnitNumericDisplayTextbox.DefaultUnit = "mm"
        Me.distanceUnitNumericDisplayTextbox.DisplayBaseUnits = True
        Me.distanceUnitNumericDisplayTextbox.IsEditable = True
        DoubleMinMaxComparer1.MaximumValue = 1.7976931348623157E+308
        DoubleMinMaxComparer1.MinimumValue = -1.7976931348623157E+308
        Me.distanceUnitNumericDisplayTextbox.MinMaxCompare = DoubleMinMaxComparer1
        Me.distanceUnitNumericDisplayTextbox.Name = "distanceUnitNumericDisplayTextbox"
        Me.distanceUnitNumericDisplayTextbox.NumericTextBoxWidth = 55
        Me.distanceUnitNumericDisplayTextbox.RoundingProvider = Nothing
        Me.distanceUnitNumericDisplayTextbox.TextboxBackColor = System.Drawing.SystemColors.Window
        Me.distanceUnitNumericDisplayTextbox.TextboxEnabled = True
        Me.distanceUnitNumericDisplayTextbox.Units = Nothing
        Me.distanceUnitNumericDisplayTextbox.Value = 0
        '
        'MoveRingsControl
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.distanceUnitNumericDisplayTextbox)
        Me.Controls.Add(Me.backwardRadioButton)
        Me.Controls.Add(Me.forwardRadioButton)
        Me.Name = "MoveRingsControl"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents backwardRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents forwardRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents distanceUnitNumericDisplayTextbox As CalteNor.Common.BindingComponents.UnitNumericDisplayTextbox

End Class
