Partial Class UnitSelectorColumnGrid
    Private components As System.ComponentModel.IContainer

    '--- << designer required routines

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try

            If disposing Then
                If Not components Is Nothing Then components.Dispose()
            End If

        Finally
            MyBase.Dispose(disposing)

        End Try

    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.SuspendLayout()

        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.Name = "UnitSelectorColumnGrid"
        Me.Size = New System.Drawing.Size(384, 288)

        '--- resume layout
        Me.ResumeLayout(False)
    End Sub
End Class
