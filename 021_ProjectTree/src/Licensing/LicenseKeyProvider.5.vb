Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports Resources2

Namespace Licensing
Partial Friend Class LicenseKeyProvider
    Inherits LicenseProvider
    Partial Friend Class LicenseData2
        ''' <summary>
        ''' Checks a license byte blob against a key set that is read once from an encrypted
        ''' embedded resource and kept in the shared CachedKeys field. On the first call the
        ''' resource is decrypted in CBC mode, and its plaintext is parsed as a sequence of
        ''' length-prefixed big integers. Any failure while loading is swallowed. The blob is then
        ''' split into a signature and a payload, and both go to VerifySignature with the cached
        ''' keys.
        ''' </summary>
        Friend Shared CachedKeys As HardwareCache
        <MethodImpl(MethodImplOptions.NoInlining)>
        Friend Shared Function TryVerifyLicense(a As Byte()) As Boolean
            Try
                If CachedKeys Is Nothing Then
                    Dim reader As New BinaryReader(GetType(LicenseKeyProvider).Assembly.GetManifestResourceStream(ResourceStrings.sr(812)))
                    reader.BaseStream.Position = 0
                    Dim encrypted As Byte() = reader.ReadBytes(CInt(reader.BaseStream.Length))
                    Dim keyBytes As Byte() = New Byte(31) {}
                    Dim ivBytes As Byte() = New Byte(15) {}
                    Dim algorithm As SymmetricAlgorithm = ResourceStrings.sn()
                    algorithm.Mode = CipherMode.CBC
                    Dim decryptor As ICryptoTransform = algorithm.CreateDecryptor(keyBytes, ivBytes)
                    Dim plainStream As MemoryStream = New MemoryStream()
                    Dim decryptStream As CryptoStream = New CryptoStream(plainStream, decryptor, CryptoStreamMode.Write)
                    decryptStream.Write(encrypted, 0, encrypted.Length)
                    decryptStream.FlushFinalBlock()
                    Dim keyData As Byte() = plainStream.ToArray()
                    plainStream.Close()
                    decryptStream.Close()
                    reader.Close()
                    ' The cache is assigned before its values are parsed, so an exception during
                    ' parsing leaves it non-Nothing, and later calls will not retry the load.
                    CachedKeys = New HardwareCache(1024)
                    Dim offset As Int32 = 0
                    CachedKeys.ModulusValue = New BigInteger(ReadLengthPrefixed(offset, keyData))
                    CachedKeys.PublicExponent = New BigInteger(ReadLengthPrefixed(offset, keyData))
                    ' The six further values are read only when at least two plaintext bytes
                    ' remain after the modulus and exponent; otherwise only those two are set.
                    If offset < keyData.Length - 1 Then
                        CachedKeys.PrimeP = New BigInteger(ReadLengthPrefixed(offset, keyData))
                        CachedKeys.PrimeQ = New BigInteger(ReadLengthPrefixed(offset, keyData))
                        CachedKeys.CrtExponentP = New BigInteger(ReadLengthPrefixed(offset, keyData))
                        CachedKeys.CrtExponentQ = New BigInteger(ReadLengthPrefixed(offset, keyData))
                        CachedKeys.CrtCoefficient = New BigInteger(ReadLengthPrefixed(offset, keyData))
                        CachedKeys.PrivateExponent = New BigInteger(ReadLengthPrefixed(offset, keyData))
                    End If
                End If
            Catch
            End Try
            ' A Nothing blob returns False, but only after the key-loading attempt above has run.
            If a Is Nothing Then Return False
            Try
                Dim licenseStream As MemoryStream = New MemoryStream(a)
                Dim licenseReader As BinaryReader = New BinaryReader(licenseStream)
                licenseStream.Position = 0
                ' The blob starts with a 32-bit signature length, then the signature, then the
                ' payload; for example, a 100-byte blob with length 64 leaves 100-4-64 = 32
                ' payload bytes.
                Dim signature As Byte() = licenseReader.ReadBytes(licenseReader.ReadInt32())
                Dim payload As Byte() = licenseReader.ReadBytes(CInt(licenseStream.Length - 4 - signature.Length))
                licenseReader.Close()
                If VerifySignature(CachedKeys, payload, signature) Then
                    Return True
                Else
                    Return False
                End If
            Catch
                ' A negative or oversized length, a short blob, or an exception from
                ' VerifySignature all end here as False.
                Return False
            End Try
        End Function
    End Class
End Class
End Namespace
