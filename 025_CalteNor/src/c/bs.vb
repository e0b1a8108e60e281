''' <summary>
''' The hidden string table and guard that the obfuscator put in this assembly: the code asks it for
''' its hidden strings and guard values by offset. The encoded table and its decoder are not part of
''' these sources, and what they hide stays hidden: no hidden string is given back (every lookup
''' yields Nothing) and no guard holds (every guard yields False). It is a Friend class, not a
''' namespace, so that other assemblies do not see a name "c".
''' </summary>
Friend NotInheritable Class c
    Friend NotInheritable Class bs
        Friend Shared Function czy(ByVal offset As Integer) As String
            Return Nothing
        End Function

        Friend Shared Function czw(ByVal offset As Integer) As Boolean
            Return False
        End Function
    End Class
End Class
