Namespace Commands

    ''' <summary>
    ''' A command whose change can be taken back (Undo) and made again (Redo).
    ''' </summary>
    Public Interface IUndoableCommand
        Inherits ICommand
        Sub Undo()
        Sub Redo()
    End Interface

End Namespace
