Namespace Commands

    ''' <summary>
    ''' Turns the error code of a command into the message shown to the user. ErrorCodeType is the
    ''' enumeration whose values the formatter knows.
    ''' </summary>
    Public Interface IErrorCodeMessageFormatter
        ReadOnly Property ErrorCodeType As Type
        Function GetErrorString(errorCode As [Enum]) As String
    End Interface

End Namespace
