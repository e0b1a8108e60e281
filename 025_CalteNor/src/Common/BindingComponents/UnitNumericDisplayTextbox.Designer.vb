Imports UUBase.Common
Namespace Common.BindingComponents
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UnitNumericDisplayTextbox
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
    Dim can_key_press1 As DoubleKeyPressEventHandler = New DoubleKeyPressEventHandler
    Dim min_max1 As DoubleMinMaxComparer = New DoubleMinMaxComparer
    Dim can_paste1 As DoublePasteEventHandler = New DoublePasteEventHandler
    Dim validator1 As DoubleValidatingEventHandler = New DoubleValidatingEventHandler
    Me.UnitLabel = New System.Windows.Forms.Label
    Me.NumericTextBox = New CalteNor.Common.BindingComponents.UnitNumericTextbox
    Me.SuspendLayout()
    '
    'UnitLabel
    '
    Me.UnitLabel.Location = New System.Drawing.Point(56, 0)
    Me.UnitLabel.Margin = New System.Windows.Forms.Padding(0)
    Me.UnitLabel.Name = "UnitLabel"
    Me.UnitLabel.Size = New System.Drawing.Size(26, 18)
    Me.UnitLabel.TabIndex = 1
    Me.UnitLabel.Text = "in"
    Me.UnitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'NumericTextBox
    '
    Me.NumericTextBox.DisplayBaseUnits = True
    Me.NumericTextBox.KeyPressEventHandler = can_key_press1
    Me.NumericTextBox.Location = New System.Drawing.Point(0, 0)
    Me.NumericTextBox.Margin = New System.Windows.Forms.Padding(0)
    min_max1.MaximumValue = 1.7976931348623157E+308
    min_max1.MinimumValue = -1.7976931348623157E+308
    Me.NumericTextBox.MinMaxCompare = min_max1
    Me.NumericTextBox.Name = "NumericTextBox"
    Me.NumericTextBox.PasteEventHandler = can_paste1
    Me.NumericTextBox.RoundingProvider = Nothing
    Me.NumericTextBox.Size = New System.Drawing.Size(55, 20)
    Me.NumericTextBox.TabIndex = 0
    Me.NumericTextBox.Text = "0"
    Me.NumericTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    Me.NumericTextBox.Units = Nothing
    Me.NumericTextBox.ValidatingEventHandler = validator1
    Me.NumericTextBox.Value = 0.0R
    '
    'UnitNumericDisplayTextbox
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
    Me.Controls.Add(Me.UnitLabel)
    Me.Controls.Add(Me.NumericTextBox)
    Me.DoubleBuffered = True
    Me.Name = "UnitNumericTextbox"
    Me.Size = New System.Drawing.Size(82, 18)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents UnitLabel As System.Windows.Forms.Label
  Friend WithEvents NumericTextBox As CalteNor.Common.BindingComponents.UnitNumericTextbox
End Class
End Namespace
