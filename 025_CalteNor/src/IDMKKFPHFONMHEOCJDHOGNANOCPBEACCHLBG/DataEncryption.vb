Imports CalteNor
Imports System.Security.Cryptography
Imports System.IO

Namespace Global.IDMKKFPHFONMHEOCJDHOGNANOCPBEACCHLBG
    ''' <summary>
    ''' Shared byte-array helpers: a file-browser round trip for saving and loading bytes, symmetric
    ''' CBC encryption and decryption with key material fixed in StromaConsole, and a hash of fixed
    ''' text.
    ''' </summary>
    Friend Class DataEncryption
        ''' <summary>
        ''' LoadBytes empties this buffer before it shows the dialog and returns it afterwards; the
        ''' shared constructor starts it as an empty array.
        ''' </summary>
        Friend Shared LoadedBytes As Byte()

        Public Sub New()
            RuntimeInitializer.Initialize()
        End Sub

        Shared Sub New()
            RuntimeInitializer.Initialize()
            LoadedBytes = New Byte(-1) {}
        End Sub

        Public Shared Function SaveBytes(ByVal byteArray As Byte()) As Boolean
            SyncLock StromaConsole.LockObject
                If AlwaysTrue() Then
                    ' Opens the file browser form with the bytes to save, and a Nothing result
                    ' from the form returns False. The call holds StromaConsole.LockObject, so it
                    ' cannot overlap other dialog calls that take the same lock.
                    If New StromaConsole().ShowSelectObjectForm(Nothing, GetType(FileBrowserPanel), Nothing, True, False, False, False, "", "", byteArray, False, True, False) Is Nothing Then
                        Return False
                    End If
                End If
            End SyncLock
            Return True
        End Function

        Public Shared Function LoadBytes(ByVal byteArray As Byte()) As Byte()
            If AlwaysTrue() Then
                LoadedBytes = New Byte(-1) {}
            End If

            SyncLock StromaConsole.LockObject
                ' The form's return value is ignored. The result is whatever LoadedBytes holds
                ' once the call returns, which is the empty array from the reset above if nothing
                ' assigns it.
                Call New StromaConsole().ShowSelectObjectForm(Nothing, GetType(FileBrowserPanel), Nothing, True, False, False, False, "", "", byteArray, False, False, True)
            End SyncLock
            Return LoadedBytes
        End Function

        Public Shared Function Encrypt(ByVal plainText As Byte()) As Byte()
            Dim result As Byte()
            Dim InputData As Byte()
            Dim algorithm As SymmetricAlgorithm
            Dim encryptor As ICryptoTransform 'encrypt CryptoTransform object

            Dim memEncStr As MemoryStream 'output stream
            Dim encStream As CryptoStream 'a stream used to encrypt to another stream

            result = plainText
            InputData = result

            algorithm = CryptoProvider.GetAlgorithm()
            ' Uses CBC mode, with StromaConsole.ENCRYPTION_SALT passed as the initialisation
            ' vector; Decrypt uses the same mode, key and vector, so only output made this way
            ' reverses.
            algorithm.Mode = CipherMode.CBC

            encryptor = algorithm.CreateEncryptor(StromaConsole.ENCRYPTION_KEY, StromaConsole.ENCRYPTION_SALT)
            memEncStr = New MemoryStream
            encStream = New CryptoStream(memEncStr, encryptor, CryptoStreamMode.Write)
            If Not AlwaysFalse() Then
                encStream.Write(InputData, 0, InputData.Length)
                ' FlushFinalBlock writes the padded last block; without it the last partial block
                ' would be missing from the result.
                encStream.FlushFinalBlock()
            End If

            result = memEncStr.ToArray()

            memEncStr.Close()

            Return result
        End Function

        Public Shared Function Decrypt(ByVal encryptedData As Byte()) As Byte()
            Dim decryptBytes As Byte()

            Dim decryptor As ICryptoTransform = Nothing

            Dim memDecStr As MemoryStream 'output decrypted data stream
            Dim decStream As CryptoStream 'a stream used to decrypt another stream
            Dim decryptBytesArray As Byte()
            Dim algorithm As SymmetricAlgorithm
            Try
                decryptBytes = encryptedData

                algorithm = CryptoProvider.GetAlgorithm()

                If AlwaysTrue() Then
                    algorithm.Mode = CipherMode.CBC

                    decryptor = algorithm.CreateDecryptor(StromaConsole.ENCRYPTION_KEY, StromaConsole.ENCRYPTION_SALT)
                End If

                memDecStr = New MemoryStream 'output decrypted data stream
                decStream = New CryptoStream(memDecStr, decryptor, CryptoStreamMode.Write) 'a stream used to decrypt another stream
                decStream.Write(decryptBytes, 0, decryptBytes.Length)

                decStream.FlushFinalBlock()
                decryptBytesArray = memDecStr.ToArray()

                memDecStr.Close()
                decStream.Close()
                Return decryptBytesArray
            Catch
                Return Nothing
            End Try
        End Function

        Public Shared Function GetDefaultHash() As Byte()
            ' Hashes the fixed UTF-16 bytes from GetDefaultBytes with CryptoProvider, so every
            ' call hashes the same input.
            Return CryptoProvider.ComputeHash(GetDefaultBytes())
        End Function

        Friend Shared Function GetDefaultBytes() As Byte()
            Return System.Text.Encoding.Unicode.GetBytes("Hello World!")
        End Function

        Friend Shared Function AlwaysTrue() As Boolean
            Return True
        End Function

        Friend Shared Function AlwaysFalse() As Boolean
            Return False
        End Function
    End Class
End Namespace
