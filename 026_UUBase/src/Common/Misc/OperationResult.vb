Namespace Common

    ''' <summary>
    ''' The outcome of a check or an operation: its name, whether it passed and, when it did not,
    ''' the description of what went wrong.
    ''' </summary>
    Public Class OperationResult

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public Property Pass As Boolean
        Public Property Description As String

    End Class

End Namespace
