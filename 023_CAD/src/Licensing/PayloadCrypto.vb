' Moves license payload bytes through the licensing guard and encrypts or decrypts byte arrays
' with the guard's shared key and IV. Saving and loading both run the guard under its shared lock
' and differ only in their trailing flags. Loading reads its result from the shared Payload field,
' so the guard must fill that field during the call. Encryption and decryption use the same cipher
' factory, CBC mode, key and IV, so each reverses the other.
Imports System.IO
Namespace Licensing
Friend Class PayloadCrypto

    ''' <summary>
    ''' Shared by all callers; holds whatever the guard left during the last load, and is empty
    ''' until then.
    ''' </summary>
    Friend Shared Payload() As Byte = {}

    Public Shared Function TrySavePayload(e() As Byte) As Boolean
        SyncLock Licensing2.LicenseGuard.SyncRoot
            If New Licensing2.LicenseGuard().Execute(Nothing, GetType(Licensing2.LicenseGuard), Nothing, True, False, False, False, "", "", e, False, True, False) Is Nothing Then
                Return False
            End If
            Return True
        End SyncLock
    End Function

    Public Shared Function LoadPayload(e() As Byte) As Byte()
        ' Cleared before the call so that a load producing nothing returns an empty array rather
        ' than an earlier payload.
        Payload = New Byte() {}
        SyncLock Licensing2.LicenseGuard.SyncRoot
            Call New Licensing2.LicenseGuard().Execute(Nothing, GetType(Licensing2.LicenseGuard), Nothing, True, False, False, False, "", "", e, False, False, True)
        End SyncLock
        Return Payload
    End Function

    Public Shared Function EncryptBytes(e() As Byte) As Byte()
        Dim nst As Byte() = e
        Dim ogtoencrypt As Byte() = nst
        Dim tdes As System.Security.Cryptography.SymmetricAlgorithm = Features.StringLookup.CreateCipher()
        tdes.Mode = Security.Cryptography.CipherMode.CBC
        Dim trans As System.Security.Cryptography.ICryptoTransform = tdes.CreateEncryptor(Licensing2.LicenseGuard.CipherKey, Licensing2.LicenseGuard.CipherIv)
        Dim memst As New IO.MemoryStream()
        Dim cryptst As New System.Security.Cryptography.CryptoStream(memst, trans, System.Security.Cryptography.CryptoStreamMode.Write)
        cryptst.Write(ogtoencrypt, 0, ogtoencrypt.Length)
        ' Writes the final padded block; without it the last partial block would be missing from
        ' the output.
        cryptst.FlushFinalBlock()
        nst = memst.ToArray()
        memst.Close()
        Return nst
    End Function

    Public Shared Function DecryptBytes(e() As Byte) As Byte()
        Try
            Dim shb() As Byte = e
            Dim decrShb() As Byte = Nothing
            Dim tdes As System.Security.Cryptography.SymmetricAlgorithm = Features.StringLookup.CreateCipher()
            tdes.Mode = Security.Cryptography.CipherMode.CBC
            Dim trans As System.Security.Cryptography.ICryptoTransform = tdes.CreateDecryptor(Licensing2.LicenseGuard.CipherKey, Licensing2.LicenseGuard.CipherIv)
            Dim memst As New IO.MemoryStream()
            Dim cryptst As New System.Security.Cryptography.CryptoStream(memst, trans, System.Security.Cryptography.CryptoStreamMode.Write)
            cryptst.Write(shb, 0, shb.Length)
            cryptst.FlushFinalBlock()
            decrShb = memst.ToArray()
            memst.Close()
            cryptst.Close()
            Return decrShb
        Catch
            Return Nothing
        End Try
    End Function

    Public Shared Function GetSeedBytes() As Byte()
        ' The seed is the UTF-16 bytes of the fixed text, passed through the lookup's byte
        ' transform.
        Return Features.StringLookup.TransformBytes(EncodeSeedText())
    End Function
    Friend Shared Function EncodeSeedText() As Byte()
        Return System.Text.Encoding.Unicode.GetBytes("HDD")
    End Function
End Class
End Namespace
