''' <summary>
''' A change of a blast's sequencing; NeedUpdateView asks the blast form to lay its timing grid out
''' again on the next paint.
''' </summary>
Public Class ChangesMadeEventArgs
    Inherits EventArgs

    Public Sub New(needUpdateView As Boolean)
        Me.NeedUpdateView = needUpdateView
    End Sub

    Public ReadOnly Property NeedUpdateView As Boolean

End Class
