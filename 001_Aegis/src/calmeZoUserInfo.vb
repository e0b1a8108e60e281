''' <summary>
''' The kind of user the program runs for (the help file is looked for in another folder for a highwall
''' breaker candidate). Nothing in the program sets another kind than the ordinary one.
''' </summary>
Public Module calmeZoUserInfo
    Public Const HIGHWALL_BREAKER_CANDIDATE_USER_TYPE As String = "HighwallBreakerCandidate"

    Public Property UserType As String = String.Empty
End Module
