Partial Public Class LightProjectTree

    ''' <summary>The designer's form of the constructor (BuildLines): the tree is added to the form's components.</summary>
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()
        container.Add(Me)
    End Sub

End Class
