' Transforms a byte array with a keyed encryptor built from a string key.
Namespace Protection
    Friend Class RequestSigner

        Friend Shared Function IsReady() As Boolean
            Return True
        End Function

        Friend Shared Function IsNotReady() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Creates a new encryptor on each call, so no state is carried from one request to the
        ''' next.
        ''' </summary>
        Public Shared Function SignRequest(key As String, data As Byte()) As Byte()

            Dim encryptor As New Licensing.LicenseKeyProvider.KeyedEncryptor(key)
            Return encryptor.Transform(data)
        End Function
    End Class
End Namespace
