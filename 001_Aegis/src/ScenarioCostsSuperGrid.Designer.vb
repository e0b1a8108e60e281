<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ScenarioCostsSuperGrid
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
        Me.StromaGrid1 = New CalteNor.StromaGrid()
        Me.SuspendLayout()
        '
        'StromaGrid1
        '
        Me.StromaGrid1.DataSource = Nothing
        Me.StromaGrid1.DisplayBaseUnits = False
        Me.StromaGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StromaGrid1.Location = New System.Drawing.Point(0, 0)
        Me.StromaGrid1.Name = "StromaGrid1"
        Me.StromaGrid1.PreventNonNumericPaste = False
        Me.StromaGrid1.RetainEmptyEntries = False
        Me.StromaGrid1.Size = New System.Drawing.Size(150, 150)
        Me.StromaGrid1.TabIndex = 0
        '
        'ScenarioCostsSuperGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.StromaGrid1)
        Me.Name = "ScenarioCostsSuperGrid"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents StromaGrid1 As CalteNor.StromaGrid
End Class
