' UndoRedoInteractionObject stands in the root namespace UUBase, beside AbstractUndoableCommand.

''' <summary>
''' Keeps the commands that a screen has executed, so that they can be undone and redone in turn.
''' ActionPerformed is raised after each execute, undo and redo, so that listeners can read
''' UndoableActionsAvailable and RedoableActionsAvailable again. SuspendRaisingEvents is a flag
''' that derived classes set while they change many things at once.
''' </summary>
Public Class UndoRedoInteractionObject

    Public Event ActionPerformed(sender As Object)

    Private ReadOnly _undoStack As New Stack(Of AbstractUndoableCommand)
    Private ReadOnly _redoStack As New Stack(Of AbstractUndoableCommand)

    Public Property SuspendRaisingEvents As Boolean

    Public ReadOnly Property UndoableActionsAvailable As Boolean
        Get
            Return _undoStack.Count > 0
        End Get
    End Property

    Public ReadOnly Property RedoableActionsAvailable As Boolean
        Get
            Return _redoStack.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' Executes the command; with addToUndoStack it can be undone afterwards, and the commands
    ''' that were undone can no longer be redone. A command that throws is not kept.
    ''' </summary>
    Public Sub ExecuteAction(action As AbstractUndoableCommand, addToUndoStack As Boolean)
        action.Execute()
        If addToUndoStack Then
            _undoStack.Push(action)
            _redoStack.Clear()
        End If
        RaiseEvent ActionPerformed(Me)
    End Sub

    ''' <summary>Undoes the last executed command; it can be redone afterwards.</summary>
    Public Sub Undo()
        If _undoStack.Count = 0 Then Return
        UndoAction(_undoStack.Peek())
        _redoStack.Push(_undoStack.Pop())
        RaiseEvent ActionPerformed(Me)
    End Sub

    ''' <summary>Redoes the last undone command; it can be undone again afterwards.</summary>
    Public Sub Redo()
        If _redoStack.Count = 0 Then Return
        RedoAction(_redoStack.Peek())
        _undoStack.Push(_redoStack.Pop())
        RaiseEvent ActionPerformed(Me)
    End Sub

    Protected Overridable Sub UndoAction(action As AbstractUndoableCommand)
        action.Undo()
    End Sub

    Protected Overridable Sub RedoAction(action As AbstractUndoableCommand)
        action.Redo()
    End Sub

End Class
