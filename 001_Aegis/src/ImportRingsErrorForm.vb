''' <summary>
''' Keeps, in the nested class, a line number paired with a message, both fixed by its constructor
''' and exposed through read-only properties whose names are also published as PI_ string constants.
''' </summary>
Public Class ImportRingsErrorForm
    Private Class ht
        Public Sub New(lineNumber As Integer, message As String)
            mLineNumber = lineNumber
            mMessage = message
        End Sub

        Public Const PI_LINE_NUMBER = "LineNumber"
        Public ReadOnly Property LineNumber() As Integer
            Get
                Return mLineNumber
            End Get
        End Property
        Private mLineNumber As Integer

        Public Const PI_MESSAGE = "Message"
        Public ReadOnly Property Message() As String
            Get
                Return mMessage
            End Get
        End Property
        Private mMessage As String


    End Class

End Class
