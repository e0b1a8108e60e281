' Wraps a license key provider in static helpers that check keys and payloads, resolve a value,
' and encrypt or decrypt byte arrays. LicenseChecker and PayloadCipher each create a new
' LicenseKeyProvider and call Evaluate with a different set of arguments while holding the
' provider's shared SyncLock. Afterwards they read the result from their own shared fields,
' LastValue and ResultBytes, which they reset beforehand. When a check succeeds, it reports to
' HostContext in the order Register, Confirm, Complete. Encrypt and Decrypt use a CBC cipher keyed
' by the provider's key and IV.
Namespace Protection
    Friend Enum KeySource
        <System.Reflection.Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
        Inbuilt = 0
        <System.Reflection.Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
        ExternalAssembly = 1
        <System.Reflection.Obfuscation(Exclude:=True, StripAfterObfuscation:=False)>
        HDD = 2
    End Enum

    Friend Class LicenseChecker
        ''' <summary>
        ''' Shared by all callers; it is reset to empty before an evaluation and returned
        ''' afterwards, inside the provider lock.
        ''' </summary>
        Friend Shared LastValue As String = ""

        Friend Shared Function IsEnabled() As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Gates the reset in both ResolveValue overloads and the check in IsRegistered; because it
        ''' returns False, those branches always run.
        ''' </summary>
        Friend Shared Function IsDisabled() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Shows a resource message and returns False, so a caller can return its result directly
        ''' as a failed check.
        ''' </summary>
        Public Shared Function FailWithNotice() As Boolean
            Licensing.LicenseKeyProvider.ShowMessage(Resources2.ResourceStrings.GetString(1196))
            Return False
        End Function

        Public Shared Function FailWithWarning() As Boolean
            Licensing.LicenseKeyProvider.ShowMessage(Resources2.ResourceStrings.GetString(1200))
            Return False
        End Function

        ''' <summary>
        ''' Clears LastValue, evaluates with an empty key, then registers and confirms the
        ''' license-key alert, and returns LastValue as it stands afterwards; holding the lock keeps
        ''' the reset and the read of concurrent calls from interleaving.
        ''' </summary>
        Public Shared Function ResolveValue() As String
            SyncLock Licensing.LicenseKeyProvider.[SyncLock]
                If Not IsDisabled() Then
                    LastValue = ""
                    Call New Licensing.LicenseKeyProvider().Evaluate(Nothing, GetType(LicensedProduct), Nothing, True, False, True, False, "", "", Nothing, False, False, False)
                    HostContext.GetInstance().Register(AlertKind.LicenseKey)
                    HostContext.GetInstance().Confirm(AlertKind.LicenseKey)
                End If
                ' Runs outside the gated branch, so the alert is completed even if the branch is
                ' skipped.
                HostContext.GetInstance().Complete(AlertKind.LicenseKey)
                Return LastValue
            End SyncLock
        End Function


        ''' <summary>
        ''' Like the parameterless overload, but the key is built from the six flags; the evaluation
        ''' and all three alert steps run unconditionally, and only the reset of LastValue is gated.
        ''' </summary>
        Public Shared Function ResolveValue(flag1 As Boolean, flag2 As Boolean, flag3 As Boolean, flag4 As Boolean, flag5 As Boolean, flag6 As Boolean) As String
            SyncLock Licensing.LicenseKeyProvider.[SyncLock]
                If Not IsDisabled() Then
                    LastValue = ""
                End If
                Call New Licensing.LicenseKeyProvider().Evaluate(Nothing, GetType(LicensedProduct), Nothing, True, False, True, False, Licensing.LicenseKeyProvider.BuildLicenseKey(flag1, flag2, flag3, flag4, flag5, flag6), "", Nothing, False, False, False)
                HostContext.GetInstance().Register(AlertKind.LicenseKey)
                HostContext.GetInstance().Confirm(AlertKind.LicenseKey)
                HostContext.GetInstance().Complete(AlertKind.LicenseKey)
                Return LastValue
            End SyncLock
        End Function


        Public Shared Function IsRegistered(key As String) As Boolean
            SyncLock Licensing.LicenseKeyProvider.[SyncLock]
                If Not IsDisabled() Then
                    ' A Nothing result means the key failed, and the alert steps are skipped; any
                    ' other result counts as registered.
                    If New Licensing.LicenseKeyProvider().Evaluate(Nothing, GetType(LicensedProduct), Nothing, True, False, False, True, key, "", Nothing, False, False, False) Is Nothing Then
                        Return False
                    End If
                    HostContext.GetInstance().Register(AlertKind.Registration)
                    HostContext.GetInstance().Confirm(AlertKind.Registration)
                    HostContext.GetInstance().Complete(AlertKind.Registration)
                End If
                Return True
            End SyncLock
        End Function

    End Class

    Friend Class PayloadCipher
        ''' <summary>
        ''' Starts empty, and LoadPayload resets it before each evaluation; callers receive this
        ''' same array, not a copy.
        ''' </summary>
        Friend Shared ResultBytes() As Byte = New Byte() {}

        Friend Shared Function IsActive() As Boolean
            Return True
        End Function

        Friend Shared Function IsInactive() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Returns False only when Evaluate returns Nothing; because IsActive is always True, the
        ''' evaluation always runs.
        ''' </summary>
        Public Shared Function IsValidPayload(payload() As Byte) As Boolean
            SyncLock Licensing.LicenseKeyProvider.[SyncLock]
                If IsActive() Then
                    If New Licensing.LicenseKeyProvider().Evaluate(Nothing, GetType(LicensedProduct), Nothing, True, False, False, False, "", "", payload, False, True, False) Is Nothing Then
                        Return False
                    End If
                End If
                Return True
            End SyncLock
        End Function

        ''' <summary>
        ''' Differs from IsValidPayload only in the last three Evaluate flags, and it returns
        ''' ResultBytes as left after the evaluation instead of a pass or fail result.
        ''' </summary>
        Public Shared Function LoadPayload(payload() As Byte) As Byte()
            If IsActive() Then
                ResultBytes = New Byte() {}
            End If
            SyncLock Licensing.LicenseKeyProvider.[SyncLock]
                Call New Licensing.LicenseKeyProvider().Evaluate(Nothing, GetType(LicensedProduct), Nothing, True, False, False, False, "", "", payload, False, False, True)
            End SyncLock
            Return ResultBytes
        End Function


        ''' <summary>
        ''' Throws on failure; unlike Decrypt, it does not catch exceptions.
        ''' </summary>
        Public Shared Function Encrypt(data() As Byte) As Byte()
            Dim source() As Byte = data
            Dim algorithm As System.Security.Cryptography.SymmetricAlgorithm = Resources2.ResourceStrings.CreateAlgorithm()

            algorithm.Mode = System.Security.Cryptography.CipherMode.CBC
            Dim encryptor As System.Security.Cryptography.ICryptoTransform
            encryptor = algorithm.CreateEncryptor(Licensing.LicenseKeyProvider.EncryptionKey, Licensing.LicenseKeyProvider.EncryptionIv)

            Dim buffer As New System.IO.MemoryStream()
            Dim cryptoStream As New System.Security.Cryptography.CryptoStream(buffer, encryptor, System.Security.Cryptography.CryptoStreamMode.Write)
            cryptoStream.Write(source, 0, source.Length)
            ' Writes the last padded block; without this call the output would lack its final
            ' block and would not decrypt.
            cryptoStream.FlushFinalBlock()

            Dim result() As Byte = buffer.ToArray()
            buffer.Close()
            Return result
        End Function


        Public Shared Function Decrypt(data() As Byte) As Byte()
            Try
                Dim source() As Byte = data

                Dim algorithm As System.Security.Cryptography.SymmetricAlgorithm = Resources2.ResourceStrings.CreateAlgorithm()

                algorithm.Mode = System.Security.Cryptography.CipherMode.CBC
                Dim decryptor As System.Security.Cryptography.ICryptoTransform
                decryptor = algorithm.CreateDecryptor(Licensing.LicenseKeyProvider.EncryptionKey, Licensing.LicenseKeyProvider.EncryptionIv)

                Dim buffer As New System.IO.MemoryStream()
                Dim cryptoStream As New System.Security.Cryptography.CryptoStream(buffer, decryptor, System.Security.Cryptography.CryptoStreamMode.Write)
                cryptoStream.Write(source, 0, source.Length)
                cryptoStream.FlushFinalBlock()

                Dim result() As Byte = buffer.ToArray()
                buffer.Close()
                ' Closing the crypto stream after the buffer has already been read does not affect
                ' the returned result.
                cryptoStream.Close()
                Return result

            Catch
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Derives key bytes by passing the UTF-16 little-endian encoding of a resource string to
        ''' DeriveKey.
        ''' </summary>
        Public Shared Function GetKeyBytes() As Byte()
            Return Resources2.ResourceStrings.DeriveKey(GetLabelBytes())
        End Function

        Friend Shared Function GetLabelBytes() As Byte()
            Return System.Text.Encoding.Unicode.GetBytes(Resources2.ResourceStrings.GetString(368))
        End Function
    End Class
End Namespace
