Namespace Stroma.Grid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class CellDoubleInput
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.tbxValue = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.SuspendLayout()
        '
        'tbxValue and its properties
        '
        Me.tbxValue.Border.Class = ""
        Me.tbxValue.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.tbxValue.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tbxValue.Location = New System.Drawing.Point(0, 0)
        Me.tbxValue.MaxLength = 20
        Me.tbxValue.MinimumSize = New System.Drawing.Size(0, 16)
        Me.tbxValue.Name = ""
        Me.tbxValue.Size = New System.Drawing.Size(195, 20)
        Me.tbxValue.TabIndex = 4
        '
        'CellDoubleInput
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tbxValue)
        Me.Name = ""
        Me.Size = New System.Drawing.Size(195, 20)
        Me.ResumeLayout(False)

    End Sub

    Protected WithEvents tbxValue As DevComponents.DotNetBar.Controls.TextBoxX
End Class
End Namespace
