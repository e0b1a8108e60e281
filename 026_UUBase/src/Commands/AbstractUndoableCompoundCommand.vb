Imports System.Threading

Namespace Commands

    ''' <summary>
    ''' A command made of sub-commands, run in the order of Commands and undone in the reverse order.
    ''' When a sub-command fails, those that ran before it are undone and the failure is thrown on.
    ''' Each sub-command takes its own backup when it runs.
    ''' </summary>
    Public MustInherit Class AbstractUndoableCompoundCommand
        Inherits AbstractUndoableCommand

        Private _executed As New Stack(Of AbstractUndoableCommand)

        ''' <summary>The sub-commands, in the order they run.</summary>
        Protected Property Commands As Queue(Of AbstractUndoableCommand)

        ''' <summary>Every execution code that the sub-commands report now, in their order.</summary>
        Protected Function GetSubCommandExecutionErrors() As List(Of ErrorCodes)
            Dim errors As New List(Of ErrorCodes)
            If Commands IsNot Nothing Then
                For Each subCommand In Commands
                    errors.AddRange(subCommand.GetExecutionErrorCodes())
                Next
            End If
            Return errors
        End Function

        ''' <summary>Every undo code that the sub-commands that ran report now.</summary>
        Protected Function GetSubCommandUndoErrors() As List(Of ErrorCodes)
            Dim errors As New List(Of ErrorCodes)
            For Each subCommand In _executed
                errors.AddRange(subCommand.GetUndoErrorCodes())
            Next
            Return errors
        End Function

        Protected Overrides Sub InternalBackup()
            _executed = New Stack(Of AbstractUndoableCommand)
        End Sub

        Protected Overrides Sub InternalExecute(Optional token As CancellationToken = Nothing)
            If Commands Is Nothing Then Return
            Try
                For Each subCommand In Commands
                    token.ThrowIfCancellationRequested()
                    subCommand.Execute(token)
                    ' A second run keeps each sub-command once, as its first backup stays.
                    If Not _executed.Contains(subCommand) Then _executed.Push(subCommand)
                Next
            Catch
                UndoExecuted(CancellationToken.None)
                Throw
            End Try
        End Sub

        Protected Overrides Sub InternalUndo(Optional token As CancellationToken = Nothing)
            UndoExecuted(token)
        End Sub

        Private Sub UndoExecuted(token As CancellationToken)
            While _executed.Count > 0
                token.ThrowIfCancellationRequested()
                _executed.Peek().Undo(token)
                _executed.Pop()
            End While
        End Sub

    End Class

End Namespace
