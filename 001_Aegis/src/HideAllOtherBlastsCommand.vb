' Builds one compound command that makes a single blast visible and hides every other blast in the
' given list. Each blast gets its own UpdateBlastVisibilityCommand, visible only when it is the
' same object as the shown blast, so undo returns each blast to its own earlier state.
Imports UUBase
Imports UUBase.Commands

Public Class HideAllOtherBlastsCommand
    Inherits AbstractUndoableCompoundCommand

    Private _ShownBlast As Blast
    Dim _noGood As Boolean = False
    Public Sub New(shown_blast As Blast, blasts As IEnumerable(Of Blast))
        _ShownBlast = shown_blast
        ' A missing list leaves the sub-command queue unset and is reported as InvalidBlast when
        ' the execution errors are read.
        If blasts Is Nothing Then
            _noGood = True
            Return
        End If
        Dim command_queue As New Queue(Of AbstractUndoableCommand)
        For Each b In blasts
            Dim new_command As New UpdateBlastVisibilityCommand(b, b Is _ShownBlast)
            command_queue.Enqueue(new_command)
        Next
        MyBase.Commands = command_queue

    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_HideAllOtherBlasts
        End Get
    End Property

    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of ErrorCodes)

        Dim ErrorList = MyBase.GetSubCommandExecutionErrors()
        If _ShownBlast Is Nothing OrElse _noGood = True Then ErrorList.Add(ErrorCodes.InvalidBlast)
        Return ErrorList
    End Function

    Protected Overrides Function GetInternalUndoErrors() As System.Collections.Generic.List(Of ErrorCodes)

        Dim ErrorList = MyBase.GetSubCommandUndoErrors()

        Return ErrorList
    End Function

End Class
