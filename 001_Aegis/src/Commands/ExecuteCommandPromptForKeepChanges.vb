' Runs an undoable command and, when asked, lets the user keep or revert its result through
' message boxes. Missing inputs and execution failures are reported to the user in dialogs rather
' than thrown, so the caller gets no result back.
Imports UUBase.Commands

Namespace Commands
    Public Module ExecuteCommandPromptForKeepChanges
        Public Sub Execute(ByVal command As IUndoableCommand, ByVal parent As Control, ByVal showPromptToKeepChange As Boolean, ByVal errorCodeMessage As IErrorCodeMessageFormatter, Optional ByVal ignoredErrorCodes As List(Of Integer) = Nothing)
            If command Is Nothing Then
                MessageBox.Show(parent, My.Resources.UI_Strings.str_NothingToDo, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If
            If errorCodeMessage Is Nothing Then
                MessageBox.Show(parent, My.Resources.UI_Strings.str_NoCodeMessageError, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' A failed command is never undone here. The message comes from the command's own
            ' error code, not from the exception, and a code in the ignore list ends the call
            ' silently.
            Try
                command.Execute()
            Catch ex As Exception
                If ignoredErrorCodes IsNot Nothing Then
                    If ignoredErrorCodes.Contains(Convert.ToInt32(command.GetErrorCode())) Then Return
                End If
                MessageBox.Show(parent, errorCodeMessage.GetErrorString(command.GetErrorCode()), command.CommandName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End Try

            If showPromptToKeepChange Then
                Dim message As String = My.Resources.UI_Strings.str_Keep_change
                Dim dlgr As DialogResult = MessageBox.Show(parent, message, command.CommandName, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                ' No, Cancel and closing the dialog all count as rejecting the change, and each
                ' triggers Undo.
                If dlgr <> DialogResult.Yes Then
                    Try
                        command.Undo()
                    Catch ex As Exception
                        ' An undo failure shows the exception text under a title made of the undo
                        ' label followed by the command name.
                        MessageBox.Show(parent, ex.Message, $"{My.Resources.UI_Strings.str_Undo} {command.CommandName}", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End If
        End Sub

    End Module
End Namespace
