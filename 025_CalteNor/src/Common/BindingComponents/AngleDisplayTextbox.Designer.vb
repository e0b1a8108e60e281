Namespace Common.BindingComponents
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AngleDisplayTextbox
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
        Me.UnitLabel = New System.Windows.Forms.Label()
        Me.StromaTextbox = New StromaTextbox()
        Me.SuspendLayout()
        '
        'UnitLabel
        '
        Me.UnitLabel.Location = New System.Drawing.Point(55, 0)
        Me.UnitLabel.Margin = New System.Windows.Forms.Padding(0)
        Me.UnitLabel.Name = "UnitLabel"
        Me.UnitLabel.Size = New System.Drawing.Size(27, 18)
        Me.UnitLabel.TabIndex = 1
        Me.UnitLabel.Text = "deg"
        Me.UnitLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StromaTextbox
        '
        Me.StromaTextbox.KeyPressEventHandler = Nothing
        Me.StromaTextbox.Location = New System.Drawing.Point(1, 0)
        Me.StromaTextbox.Name = "StromaTextbox"
        Me.StromaTextbox.PasteEventHandler = Nothing
        Me.StromaTextbox.Size = New System.Drawing.Size(51, 20)
        Me.StromaTextbox.TabIndex = 2
        Me.StromaTextbox.ValidatingEventHandler = Nothing
        '
        'AngleDisplayTextbox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Controls.Add(Me.StromaTextbox)
        Me.Controls.Add(Me.UnitLabel)
        Me.DoubleBuffered = True
        Me.Name = "AngleDisplayTextbox"
        Me.Size = New System.Drawing.Size(82, 20)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents UnitLabel As System.Windows.Forms.Label
    Friend WithEvents StromaTextbox As StromaTextbox
End Class
End Namespace
