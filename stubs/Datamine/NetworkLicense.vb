Namespace DatamineLicensing

    ''' <summary>
    ''' The Synelin (Datamine) network licensing system, which hands out seats of a licence feature
    ''' to a window: IsSeatFree tells whether one is free, Lock takes it, Unlock gives it back.
    ''' Stand-in for the Datamine licence API, which this build cannot have: no seat is ever free,
    ''' so a lock is refused.
    ''' </summary>
    Public Class NetworkLicense

        Public Function IsSeatFree(windowHandle As IntPtr, feature As String) As Boolean
            Return False
        End Function

        Public Sub Lock(windowHandle As IntPtr, feature As String)
            If Not IsSeatFree(windowHandle, feature) Then
                Throw New NetworkLicenseException(String.Format("No Synelin {0} licence could be locked: the Synelin licensing system is not available on this machine.", feature))
            End If
        End Sub

        ''' <summary>Gives back a seat taken by Lock; none is ever taken here.</summary>
        Public Sub Unlock()
        End Sub

    End Class

    ''' <summary>No seat could be had from the licensing system.</summary>
    <Serializable>
    Public Class NetworkLicenseException
        Inherits Exception

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
