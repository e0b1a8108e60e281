' Sends bytes to a license activation service at the given endpoint and returns its reply,
' building a new client per call.
Imports System.ServiceModel
Namespace Licensing
Friend Class KeyedTransform
    Public Shared Function TransformWithKey(e As String, x() As Byte) As Byte()
        Dim client As New Licensing2.LicenseGuard.ActivationClient(e)
        Return client.ActivateLicense(x)
    End Function

End Class
End Namespace
