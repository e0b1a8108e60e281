<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class OpenLoadedExplosiveCalculatorButton

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'OpenLoadedExplosiveCalculatorButton
        '
        Me.ResumeLayout(False)

    End Sub
End Class
