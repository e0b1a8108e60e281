<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class OpenPrimerDatabaseButton
    Inherits DevComponents.DotNetBar.ButtonX

    Private Sub InitializeComponent()
        SuspendLayout()
        ResumeLayout(False)
    End Sub

End Class
