Namespace License

    ''' <summary>
    ''' The edition of the program that runs. The Xlite edition is another build of the program, with
    ''' its own licence; this build is not it, so what the program restricts for that edition doesn't apply.
    ''' </summary>
    Public Module Edition

        Public ReadOnly Property isXlite As Boolean
            Get
                Return False
            End Get
        End Property

    End Module

End Namespace
