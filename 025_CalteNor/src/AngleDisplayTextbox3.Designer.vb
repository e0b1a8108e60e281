<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AngleDisplayTextbox3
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
        Me.TextBoxX1 = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.UnitsLabel = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'TextBoxX1
        '
        Me.TextBoxX1.Border.Class = "TextBoxBorder"
        Me.TextBoxX1.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.TextBoxX1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxX1.Location = New System.Drawing.Point(0, 0)
        Me.TextBoxX1.Name = "TextBoxX1"
        Me.TextBoxX1.PreventEnterBeep = True
        Me.TextBoxX1.Size = New System.Drawing.Size(52, 20)
        Me.TextBoxX1.TabIndex = 0
        Me.TextBoxX1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'UnitsLabel
        '
        Me.UnitsLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.UnitsLabel.Dock = System.Windows.Forms.DockStyle.Right
        Me.UnitsLabel.Location = New System.Drawing.Point(52, 0)
        Me.UnitsLabel.Name = "UnitsLabel"
        Me.UnitsLabel.PaddingLeft = 5
        Me.UnitsLabel.Size = New System.Drawing.Size(27, 20)
        Me.UnitsLabel.TabIndex = 1
        Me.UnitsLabel.Text = ""
        '
        'AngleDisplayTextbox3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TextBoxX1)
        Me.Controls.Add(Me.UnitsLabel)
        Me.MaximumSize = New System.Drawing.Size(1000000, 20)
        Me.MinimumSize = New System.Drawing.Size(27, 20)
        Me.Name = Global.CalteNor.My.Resources.Resources.str_AngleDisplayTextbox2Name
        Me.Size = New System.Drawing.Size(79, 20)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TextBoxX1 As DevComponents.DotNetBar.Controls.TextBoxX
    Friend WithEvents UnitsLabel As DevComponents.DotNetBar.LabelX
End Class
