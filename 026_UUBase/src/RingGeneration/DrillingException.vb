Namespace RingGeneration

    ''' <summary>A ring, hole or slot could not be drilled; the message says why.</summary>
    <Serializable>
    Public Class DrillingException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    ''' <summary>Priming rules could not be met by charges that are already in a blast.</summary>
    <Serializable>
    Public Class ViolatePrimingException
        Inherits Exception

        Public Sub New()
            MyBase.New("The priming rules cannot be applied to charges that are in a blast.")
        End Sub
    End Class

    ''' <summary>The charges of a blast could not be sequenced or timed; the message says why.</summary>
    <Serializable>
    Public Class SequencingException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
