Imports System.Threading
Imports UUBase
Imports UUBase.Commands

Namespace UUBase.Common

    ''' <summary>
    ''' Covers the AbstractUndoableCommand life cycle: backup, checks before execute and undo,
    ''' status and error codes, the undo stack, and compound commands.
    ''' </summary>
    Public Class CommandTests

        ''' <summary>Sets a value; refuses a negative one and an undo once the value was changed elsewhere.</summary>
        Private Class SetValueCommand
            Inherits AbstractUndoableCommand

            ''' <summary>
            ''' Public so a test can reach the model the command changes.
            ''' </summary>
            Public ReadOnly Target As ValueHolder
            Private ReadOnly _newValue As Double
            ''' <summary>
            ''' Makes execution throw an IOException, which stands for a failure during the run as
            ''' opposed to a refusal by the checks.
            ''' </summary>
            Private ReadOnly _throw As Boolean
            ''' <summary>
            ''' Written by InternalBackup. A second Execute is expected to keep the first backup, so
            ''' one Undo restores the value from before the first run.
            ''' </summary>
            Private _backup As Double

            Public Sub New(target As ValueHolder, newValue As Double, Optional throwOnExecute As Boolean = False)
                Me.Target = target
                _newValue = newValue
                _throw = throwOnExecute
            End Sub

            Public Overrides ReadOnly Property CommandName As String
                Get
                    Return "Set value"
                End Get
            End Property

            ''' <summary>
            ''' Runs before InternalExecute and keeps the old value that InternalUndo puts back.
            ''' </summary>
            Protected Overrides Sub InternalBackup()
                _backup = Target.Value
            End Sub

            Protected Overrides Sub InternalExecute(Optional token As CancellationToken = Nothing)
                If _throw Then Throw New IO.IOException("device lost")
                Target.Value = _newValue
            End Sub

            Protected Overrides Sub InternalUndo(Optional token As CancellationToken = Nothing)
                Target.Value = _backup
            End Sub

            ''' <summary>
            ''' A negative new value yields NewValueInvalid. The tests expect CanExecute to be False
            ''' and Execute to throw InvalidOperationException without touching the model.
            ''' </summary>
            Protected Overrides Function GetInternalExecutionErrors() As List(Of ErrorCodes)
                Dim errors As New List(Of ErrorCodes)
                If _newValue < 0 Then errors.Add(ErrorCodes.NewValueInvalid)
                Return errors
            End Function

            ''' <summary>
            ''' Undo is refused with NewToeInvalid once the target no longer holds the value this
            ''' command set. For example, after the command sets 5, the value is changed to 7.
            ''' </summary>
            Protected Overrides Function GetInternalUndoErrors() As List(Of ErrorCodes)
                Dim errors As New List(Of ErrorCodes)
                If Target.Value <> _newValue Then errors.Add(ErrorCodes.NewToeInvalid)
                Return errors
            End Function
        End Class

        ''' <summary>
        ''' A plain field, so the tests can change the value behind a command's back.
        ''' </summary>
        Private Class ValueHolder
            Public Value As Double
        End Class

        ''' <summary>
        ''' Compound command whose checks are the combined checks of its sub-commands.
        ''' </summary>
        Private Class CompoundCommand
            Inherits AbstractUndoableCompoundCommand

            Public Sub New(ParamArray commands As AbstractUndoableCommand())
                ' The queue keeps the sub-commands in argument order.
                Me.Commands = New Queue(Of AbstractUndoableCommand)(commands)
            End Sub

            Public Overrides ReadOnly Property CommandName As String
                Get
                    Return "Compound"
                End Get
            End Property

            Protected Overrides Function GetInternalExecutionErrors() As List(Of ErrorCodes)
                Return GetSubCommandExecutionErrors()
            End Function

            Protected Overrides Function GetInternalUndoErrors() As List(Of ErrorCodes)
                Return GetSubCommandUndoErrors()
            End Function
        End Class

        ''' <summary>
        ''' Turns command error codes into messages. Only NewValueInvalid has its own text; every
        ''' other code gets "Unknown error."
        ''' </summary>
        Private Class Formatter
            Implements IErrorCodeMessageFormatter

            Public ReadOnly Property ErrorCodeType As Type Implements IErrorCodeMessageFormatter.ErrorCodeType
                Get
                    ' Names the enum type whose values this formatter handles.
                    Return GetType(AbstractUndoableCommand.ErrorCodes)
                End Get
            End Property

            Public Function GetErrorString(errorCode As [Enum]) As String Implements IErrorCodeMessageFormatter.GetErrorString
                If errorCode.Equals(AbstractUndoableCommand.ErrorCodes.NewValueInvalid) Then Return "The value cannot be negative."
                Return "Unknown error."
            End Function
        End Class

        <Fact>
        Public Sub CommandIsDoneUndoneAndRedoneThroughTheUndoStack()
            Dim holder As New ValueHolder With {.Value = 1}
            Dim stack As New UndoRedoInteractionObject()
            Dim performed = 0
            AddHandler stack.ActionPerformed, Sub(sender) performed += 1

            stack.ExecuteAction(New SetValueCommand(holder, 5), True)
            Assert.Equal(5.0, holder.Value)
            Assert.True(stack.UndoableActionsAvailable)

            stack.Undo()
            Assert.Equal(1.0, holder.Value)
            Assert.True(stack.RedoableActionsAvailable)
            Assert.False(stack.UndoableActionsAvailable)

            stack.Redo()
            Assert.Equal(5.0, holder.Value)
            Assert.False(stack.RedoableActionsAvailable)
            Assert.Equal(3, performed)
        End Sub

        <Fact>
        Public Sub ExecutingAgainKeepsTheFirstBackupAndUndoOnlyOnce()
            Dim holder As New ValueHolder With {.Value = 1}
            Dim command As New SetValueCommand(holder, 5)
            command.Execute()
            command.Execute()
            Assert.Equal(AbstractUndoableCommand.CommandStatus.SUCCESS, command.Status)
            command.Undo()
            Assert.Equal(1.0, holder.Value)
            Assert.False(command.CanUndo())
            Assert.Throws(Of InvalidOperationException)(Sub() command.Undo())
        End Sub

        <Fact>
        Public Sub RefusedCommandLeavesTheModelAndTellsItsCodeAndMessage()
            Dim holder As New ValueHolder With {.Value = 1}
            Dim command As New SetValueCommand(holder, -2)

            Assert.False(command.CanExecute())
            Assert.Throws(Of InvalidOperationException)(Sub() command.Execute())

            Assert.Equal(1.0, holder.Value)
            Assert.Equal(AbstractUndoableCommand.CommandStatus.ExecutionFailed, command.Status)
            Assert.Equal(AbstractUndoableCommand.ErrorCodes.NewValueInvalid, command.GetErrorCode())
            Assert.Equal("The value cannot be negative.", New Formatter().GetErrorString(command.GetExecutionErrorCode()))
            Assert.False(command.CanUndo())
        End Sub

        <Fact>
        Public Sub UndoIsRefusedWhenItsCheckFails()
            Dim holder As New ValueHolder With {.Value = 1}
            Dim command As New SetValueCommand(holder, 5)
            command.Execute()
            ' Changing the value after execution makes the undo check fail, so the 7 must survive
            ' the refused Undo.
            holder.Value = 7

            Assert.False(command.CanUndo())
            Assert.Throws(Of InvalidOperationException)(Sub() command.Undo())
            Assert.Equal(7.0, holder.Value)
            Assert.Equal(AbstractUndoableCommand.ErrorCodes.NewToeInvalid, command.GetUndoErrorCode())
        End Sub

        <Fact>
        Public Sub CompoundRunsItsCommandsAndUndoesThemAllOrNone()
            Dim holder As New ValueHolder With {.Value = 1}, other As New ValueHolder With {.Value = 1}
            Dim compound As New CompoundCommand(New SetValueCommand(holder, 2), New SetValueCommand(other, 4))
            compound.Execute()
            Assert.Equal({2.0, 4.0}, {holder.Value, other.Value})
            compound.Undo()
            Assert.Equal({1.0, 1.0}, {holder.Value, other.Value})

            ' The second sub-command's check refuses -1, so nothing runs, holder stays 1, and the
            ' compound reports that sub-command's code.
            Dim refused As New CompoundCommand(New SetValueCommand(holder, 2), New SetValueCommand(holder, -1))
            Assert.Throws(Of InvalidOperationException)(Sub() refused.Execute())
            Assert.Equal(1.0, holder.Value)
            Assert.Equal(AbstractUndoableCommand.ErrorCodes.NewValueInvalid, refused.GetErrorCode())

            ' The second sub-command throws IOException, which reaches the caller as is. Holder
            ' ends at 1, not 2, so the first sub-command's change does not remain, and the status
            ' is ExecutionFailed.
            Dim failing As New CompoundCommand(New SetValueCommand(holder, 2), New SetValueCommand(holder, 3, throwOnExecute:=True))
            Assert.Throws(Of IO.IOException)(Sub() failing.Execute())
            Assert.Equal(1.0, holder.Value)
            Assert.Equal(AbstractUndoableCommand.CommandStatus.ExecutionFailed, failing.Status)
        End Sub

    End Class

End Namespace
