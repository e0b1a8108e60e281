Namespace k

    ''' <summary>
    ''' The string table that the obfuscator put in this program: the code asks it for its hidden
    ''' strings by offset. The encoded table and its decoder are not part of these sources, and what
    ''' they hide stays hidden, so no hidden string is given back: every lookup yields an empty
    ''' string (a resource looked up under it is not found).
    ''' </summary>
    Friend NotInheritable Class agb

        Private Sub New()
        End Sub

        Friend Shared Function awqd(offset As Integer) As String
            Return String.Empty
        End Function

        ''' <summary>The table's hidden flags, asked for by offset: none is given back, so each is False.</summary>
        Friend Shared Function awqb(offset As Integer) As Boolean
            Return False
        End Function

    End Class

End Namespace
