<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class OpenExplosiveDatabaseButton
    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        SuspendLayout()
        ResumeLayout(False)
    End Sub
End Class
