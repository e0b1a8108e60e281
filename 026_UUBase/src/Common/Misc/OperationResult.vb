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
        ''' <summary>A result passes unless told otherwise (an exploded slot gives back a bare result).</summary>
        Public Property Pass As Boolean = True
        Public Property Description As String

    End Class

End Namespace
