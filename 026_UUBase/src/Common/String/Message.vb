Namespace Common.[String]

    ''' <summary>
    ''' A message for the user and how grave it is. Where the files name one kind in several ways,
    ''' the other names stand for the same value.
    ''' </summary>
    Public Class Message

        Public Enum MessageType
            ''' <summary>No message.</summary>
            None
            ''' <summary>For information only.</summary>
            Informed
            ''' <summary>A warning: the value is taken, but not endorsed.</summary>
            Unendorsed
            ''' <summary>An error: the value is refused.</summary>
            Blocking
            Empty = None
            [Nothing] = None
            warningMessage = Unendorsed
            [Error] = Blocking
            ErrorMessage = Blocking
        End Enum

        Public Sub New(messageString As String, typeOfMessage As MessageType)
            Me.MessageString = messageString
            Me.TypeOfMessage = typeOfMessage
        End Sub

        Public ReadOnly Property MessageString As String
        Public ReadOnly Property TypeOfMessage As MessageType

    End Class

End Namespace
