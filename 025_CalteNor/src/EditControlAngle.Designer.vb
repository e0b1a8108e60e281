Imports DevComponents.DotNetBar.Controls

Partial Class EditControlAngle
    Inherits TextBoxX

#Region "InitializeComponent"

    ''' <summary> 
    ''' Required method for Designer support - do not modify 
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'EditorControlAngle
        '
        Me.Name = "EditorControlAngle"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
