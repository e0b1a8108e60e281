Namespace Features
    ''' <summary>
    ''' The hidden string table and guard that the obfuscator put in this assembly: the code asks it
    ''' for its hidden strings and guard values by offset. The encoded table and its decoder are not
    ''' part of these sources, and what they hide stays hidden: no hidden string is given back (every
    ''' lookup yields an empty string, so a resource looked up under it is not found) and no guard
    ''' holds (every guard yields False).
    ''' </summary>
    Friend NotInheritable Class StringLookup

        Private Sub New()
        End Sub

        Friend Shared Function sn(ByVal offset As Integer) As String
            Return String.Empty
        End Function

        Friend Shared Function sl(ByVal offset As Integer) As Boolean
            Return False
        End Function

    End Class
End Namespace
