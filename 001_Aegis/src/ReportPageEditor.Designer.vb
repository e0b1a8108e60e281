Partial Class ReportPageEditor
    Inherits System.Windows.Forms.Control

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.ResumeLayout(False)
    End Sub

End Class
