Imports System.ComponentModel

Namespace Common.BindingComponents
    ''' <summary>
    ''' The check box group box under the name its callers give; it is CheckedGroupBox2.
    ''' </summary>
    Public Class CheckedGroupBox
        Inherits CheckedGroupBox2

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            MyBase.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub
    End Class
End Namespace
