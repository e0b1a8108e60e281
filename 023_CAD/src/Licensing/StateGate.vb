' Gates library use on the license check. Each query runs the licensing guard under its shared
' lock and then reports the outcome to the license gate. The result string is read back from the
' shared LastResult field, which is cleared first and filled by the guard during the call, so both
' steps must stay inside the lock. The two denial helpers show a notice and return False, so
' callers can return that value directly.
Namespace Licensing
Friend Class StateGate
    Friend Shared LastResult As String = ""

    Public Shared Function DenyWithNotice() As Boolean
        Licensing2.LicenseGuard.ShowMessage("This version of UU_CAD is run-time restricted. That means you can't create new objects thru code, After sometime, the new objects will also stop loading thru file. Contact Devdept software for enabling license of all run-time restricted limitations.")
        Return False
    End Function

    Public Shared Function DenyWithWarning() As Boolean
        Licensing2.LicenseGuard.ShowMessage("This version of UU_CAD is run-time restricted. That means you can't save and/or read files having Encrypted marker entities from this library. Contact Devdept software for enabling license of all run-time restricted limitations.")
        Return False
    End Function

    Public Shared Function GetLastResult() As String
        SyncLock Licensing2.LicenseGuard.SyncRoot
            ' Reset inside the lock so that a concurrent call cannot leave its value to be
            ' returned here.
            LastResult = ""
            Call New Licensing2.LicenseGuard().Execute(Nothing, GetType(Licensing2.LicenseGuard), Nothing, True, False, True, False, "", "", Nothing, False, False, False)
            ' Record, Notify and Commit are always called in this order for the same action after
            ' each query.
            LicenseGate.GetInstance().Record(HostAction.InstanceCreated)
            LicenseGate.GetInstance().Notify(HostAction.InstanceCreated)
            LicenseGate.GetInstance().Commit(HostAction.InstanceCreated)
            Return LastResult
        End SyncLock
    End Function

    ''' <summary>
    ''' Works like the parameterless overload, but passes a key that the guard builds from the six
    ''' mode flags.
    ''' </summary>
    Public Shared Function GetLastResult(e As Boolean, x As Boolean, y As Boolean, z As Boolean, as1 As Boolean, by As Boolean) As String
        SyncLock Licensing2.LicenseGuard.SyncRoot
            LastResult = ""
            Call New Licensing2.LicenseGuard().Execute(Nothing, GetType(Licensing2.LicenseGuard), Nothing, True, False, True, False, Licensing2.LicenseGuard.BuildLicenseKeyByMode(e, x, y, z, as1, by), "", Nothing, False, False, False)
            LicenseGate.GetInstance().Record(HostAction.InstanceCreated)
            LicenseGate.GetInstance().Notify(HostAction.InstanceCreated)
            LicenseGate.GetInstance().Commit(HostAction.InstanceCreated)
            Return LastResult
        End SyncLock
    End Function

    Public Shared Function IsLicenseValid(e As String) As Boolean
        SyncLock Licensing2.LicenseGuard.SyncRoot
            ' A Nothing result from the guard means invalid, and the gate is not told; only
            ' successful validations are recorded.
            If New Licensing2.LicenseGuard().Execute(Nothing, GetType(Licensing2.LicenseGuard), Nothing, True, False, False, True, e, "", Nothing, False, False, False) Is Nothing Then
                Return False
            End If
            LicenseGate.GetInstance().Record(HostAction.LicenseValidated)
            LicenseGate.GetInstance().Notify(HostAction.LicenseValidated)
            LicenseGate.GetInstance().Commit(HostAction.LicenseValidated)
            Return True
        End SyncLock
    End Function
End Class
End Namespace
