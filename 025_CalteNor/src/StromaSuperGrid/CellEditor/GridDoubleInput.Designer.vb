Namespace StromaSuperGrid.CellEditor
    Partial Class GridDoubleInput

#Region "Component Designer generated code"

        ''' <summary>
        ''' Initializes the component.
        ''' </summary>
        Private Sub InitializeComponent()
            Me.SuspendLayout()
            '
            'DoubleInput
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6F, 13F)
            Me.Name = "DoubleInput"
            Me.ResumeLayout(False)

        End Sub

#End Region

    End Class
End Namespace
