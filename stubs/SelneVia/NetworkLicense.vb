Namespace SelneViaLicensing

    ''' <summary>
    ''' The SelneVia network licensing system, which hands out seats of a licence feature: Lock
    ''' takes one. Stand-in for the SelneVia licence API, which this build cannot have: no seat is
    ''' ever free, so a lock is refused.
    ''' </summary>
    Public Class NetworkLicense

        Public Function IsSeatFree(feature As String) As Boolean
            Return False
        End Function

        Public Sub Lock(feature As String)
            If Not IsSeatFree(feature) Then
                Throw New NetworkLicenseException(String.Format("No SelneVia {0} licence could be locked: the SelneVia licensing system is not available on this machine.", feature))
            End If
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
