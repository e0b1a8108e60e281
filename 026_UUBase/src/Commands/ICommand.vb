Namespace Commands

    ''' <summary>
    ''' A command that checks itself before it runs: CanExecute is True when GetErrorCode reports
    ''' no error, and GetErrorCode names what stops it (or why its last run failed).
    ''' </summary>
    Public Interface ICommand
        ReadOnly Property CommandName As String
        Sub Execute()
        Function CanExecute() As Boolean
        Function GetErrorCode() As [Enum]
    End Interface

End Namespace
