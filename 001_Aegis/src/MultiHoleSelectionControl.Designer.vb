<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiHoleSelectionControl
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
        Me.HolesGrid = New CalteNor.StromaGrid()
        Me.SuspendLayout()
        '
        'Hole_Grid
        '
        Me.HolesGrid.DataSource = Nothing
        Me.HolesGrid.DisplayBaseUnits = False
        Me.HolesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HolesGrid.Location = New System.Drawing.Point(0, 0)
        Me.HolesGrid.Name = "Hole_Grid"
        Me.HolesGrid.PreventNonNumericPaste = False
        Me.HolesGrid.Size = New System.Drawing.Size(243, 329)
        Me.HolesGrid.TabIndex = 0
        '
        'MultiHoleSelectionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.HolesGrid)
        Me.Name = "MultiHoleSelectionControl"
        Me.Size = New System.Drawing.Size(243, 329)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HolesGrid As CalteNor.StromaGrid

End Class
