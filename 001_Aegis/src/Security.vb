''' <summary>
''' The program's check that it runs on a verified system, which its drawing layers ask before they
''' draw. How a system is verified is hidden and not part of this build, so the check stays in force
''' and refuses: no system counts as verified.
''' </summary>
Public NotInheritable Class Security

    Private Sub New()
    End Sub

    ''' <summary>Whether this system is verified; with nothing to verify it by, it is not.</summary>
    Public Shared Function VerifySystem() As Boolean
        Return False
    End Function

End Class
