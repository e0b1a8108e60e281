' Replaces a hole's comment text, and its Undo puts back the comment held in _cachedHole. A
' missing hole is the only thing that blocks it.
Namespace Commands.Holes
    Partial Public Class UpdateHoleCommentCommand : Inherits AbstractHoleCommand

        Private ReadOnly _cmt As String

        Public Sub New(hole As Hole, ringEntity As RingEntity, comment As String)
            MyBase.New(hole, ringEntity)
            _cmt = comment
        End Sub


        Protected Overrides ReadOnly Property OperationRequiresReload As Boolean
            Get
                ' False, because a comment edit needs no reload, unlike the geometry commands.
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return My.Resources.UI_Strings.str_Update_Hole_Comment
            End Get
        End Property

        Public Overrides Sub Execute()
            MyBase.Execute()
            If Not CanExecute() Then Throw New Exception(My.Resources.UI_Strings.CannotExecuteCommand)

            Hole.Comments = _cmt
        End Sub

        Public Overrides Function CanExecute() As Boolean
            Return GetErrorCode().Equals(Errors.None)
        End Function

        ''' <summary>
        ''' Only the hole is checked, so comments can still be edited on holes that are blasted,
        ''' surveyed or locked, and RingEntity may be Nothing.
        ''' </summary>
        Public Overrides Function GetErrorCode() As [Enum]
            If Hole Is Nothing Then Return Errors.NoHole
            Return Errors.None
        End Function

        ''' <summary>
        ''' Only Comments is copied back from _cachedHole, leaving every other hole value as it
        ''' stands.
        ''' </summary>
        Public Overrides Sub Undo()
            Hole.Comments = _cachedHole.Comments
        End Sub
    End Class
End Namespace
