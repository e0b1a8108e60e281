Partial Public Class ChildFormSuperClass

    ''' <summary>
    ''' Required by the Windows Form Designer
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ChildFormSuperClass))
        Me.SuspendLayout()
        '
        'ChildFormSuperClass
        '
        resources.ApplyResources(Me, "$this")
        Me.Name = "ChildFormSuperClass"
        Me.ResumeLayout(False)

    End Sub

End Class
