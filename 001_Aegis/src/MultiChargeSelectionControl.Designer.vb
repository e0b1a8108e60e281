<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MultiChargeSelectionControl
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ChargesGrid = New CalteNor.StromaGrid()
        Me.SuspendLayout()
        '
        'ChargesGrid
        '
        Me.ChargesGrid.DisplayBaseUnits = False
        Me.ChargesGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ChargesGrid.Location = New System.Drawing.Point(0, 0)
        Me.ChargesGrid.MainTitle = ""
        Me.ChargesGrid.MaxNumberOfGroups = 4
        Me.ChargesGrid.Name = "ChargesGrid"
        Me.ChargesGrid.PreventNonNumericPaste = False
        Me.ChargesGrid.RetainEmptyEntries = False
        Me.ChargesGrid.Size = New System.Drawing.Size(243, 329)
        Me.ChargesGrid.TabIndex = 0
        '
        'MultiChargeSelectionControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ChargesGrid)
        Me.Name = "MultiChargeSelectionControl"
        Me.Size = New System.Drawing.Size(243, 329)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ChargesGrid As CalteNor.StromaGrid
End Class
