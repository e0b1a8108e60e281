<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class OpenDrillRigDatabaseButton
    Inherits DevComponents.DotNetBar.ButtonX

    Private Sub InitializeComponent()
        SuspendLayout()
        ResumeLayout(False)
    End Sub

End Class
