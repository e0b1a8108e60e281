Namespace Common.Serialization

    ''' <summary>
    ''' A file, or a part of one, that didn't read through. Recovered holds what was read of the
    ''' object up to the fault, so a caller may keep it (a recovered project, a partly read page).
    ''' </summary>
    Public Class LoadingException(Of T)
        Inherits Exception

        Public Sub New(recovered As T, message As String)
            Me.New(recovered, message, Nothing)
        End Sub

        Public Sub New(recovered As T, message As String, innerException As Exception)
            MyBase.New(message, innerException)
            Me.Recovered = recovered
        End Sub

        Public ReadOnly Property Recovered As T

    End Class

End Namespace
