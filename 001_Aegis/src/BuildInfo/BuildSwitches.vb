' Exposes two constant build flags, the first always true, the second always false.
Imports Aegis
Namespace Global.BuildInfo
Friend Class BuildSwitches
    Friend Shared Function FirstSwitch() As Boolean
        Return True
    End Function
    Friend Shared Function SecondSwitch() As Boolean
        Return False
    End Function
End Class
End Namespace
