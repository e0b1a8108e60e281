' Checks a license blob's signature against key material that is decrypted once from an embedded
' resource and kept in a shared cache. ValidateLicense first loads CachedLicense if it is empty,
' splits its input into signature and payload, and passes both with the cached state to
' VerifySignature. Any exception during validation makes the result False.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography

Namespace Licensing2
Partial Friend Class LicenseGuard
    Inherits LicenseProvider

    Partial Friend Class LicenseData
        ''' <summary>
        ''' Shared by every call, so the resource is read and decrypted only while this is Nothing.
        ''' </summary>
        Friend Shared CachedLicense As LicenseState

        <MethodImpl(MethodImplOptions.NoInlining)> _
        Friend Shared Function ValidateLicense(ByVal e() As Byte) As Boolean
            Try
                ' Load failures are swallowed here so validation still runs with whatever
                ' CachedLicense holds; an exception from VerifySignature then reaches the outer
                ' handler.
                Try
                    If CachedLicense Is Nothing Then
                        Dim reader As New System.IO.BinaryReader(GetType(LicenseGuard).Assembly.GetManifestResourceStream(Features.StringLookup.GetString(1016)))
                        reader.BaseStream.Position = 0
                        Dim encrypted() As Byte = reader.ReadBytes(CInt(reader.BaseStream.Length))
                        ' Replace with the real 256-bit decryption key.
                        Dim key() As Byte = New Byte(31) {}
                        ' Replace with the real 128-bit initialisation vector.
                        Dim iv() As Byte = New Byte(15) {}
                        Dim cipher As SymmetricAlgorithm = Features.StringLookup.CreateCipher()
                        cipher.Mode = CipherMode.CBC
                        Dim decryptor As ICryptoTransform = cipher.CreateDecryptor(key, iv)
                        Dim output As New System.IO.MemoryStream()
                        Dim decryptStream As New CryptoStream(output, decryptor, CryptoStreamMode.Write)
                        decryptStream.Write(encrypted, 0, encrypted.Length)
                        ' Processes the last block and strips padding; without it ToArray would
                        ' miss the final decrypted bytes.
                        decryptStream.FlushFinalBlock()
                        Dim decrypted() As Byte = output.ToArray
                        output.Close()
                        decryptStream.Close()
                        reader.Close()
                        CachedLicense = New LicenseState(1024)
                        ' Values are read in a fixed order that must match the layout of the
                        ' decrypted data.
                        Dim position As Integer = 0
                        CachedLicense.Modulus = New BigNumber(ReadLengthPrefixed(position, decrypted))
                        CachedLicense.Exponent = New BigNumber(ReadLengthPrefixed(position, decrypted))
                        ' The remaining six values are read only when at least two bytes are left
                        ' after the modulus and exponent; otherwise only those two are set.
                        If position < decrypted.Length - 1 Then
                            CachedLicense.PrimeP = New BigNumber(ReadLengthPrefixed(position, decrypted))
                            CachedLicense.PrimeQ = New BigNumber(ReadLengthPrefixed(position, decrypted))
                            CachedLicense.ExponentP = New BigNumber(ReadLengthPrefixed(position, decrypted))
                            CachedLicense.ExponentQ = New BigNumber(ReadLengthPrefixed(position, decrypted))
                            CachedLicense.Coefficient = New BigNumber(ReadLengthPrefixed(position, decrypted))
                            CachedLicense.PrivateExponent = New BigNumber(ReadLengthPrefixed(position, decrypted))
                        End If
                    End If
                Catch
                End Try
                If e Is Nothing Then Return False
                Dim input As New System.IO.MemoryStream(e)
                Dim inputReader As New System.IO.BinaryReader(input)
                input.Position = 0
                ' Input is a little-endian Int32 length, the signature, then the payload. For a
                ' 100-byte input with length 64, the payload is 100 - 4 - 64 = 32 bytes. A
                ' negative length throws and yields False.
                Dim signature() As Byte = inputReader.ReadBytes(inputReader.ReadInt32)
                Dim payload() As Byte = inputReader.ReadBytes(CInt(input.Length - 4 - signature.Length))
                inputReader.Close()
                If VerifySignature(CachedLicense, payload, signature) Then Return True Else Return False
            Catch
                Return False
            End Try
        End Function

    End Class

End Class
End Namespace
