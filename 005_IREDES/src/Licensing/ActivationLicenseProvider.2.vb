' Combines a small xorshift pseudo-random generator with the license activation and storage logic
' of the provider. The generator methods all advance the same four state words, StateWordA to
' StateWordD, and StateWordE with _bitMask feeds NextBit, so every call shifts the sequence that
' later calls see. Activation builds a packet of a zero byte, 8 random challenge bytes, a
' length-prefixed key string and either a payload or the machine name, then sends it through
' ActivationClient or a NetTcp WCF channel. A signed reply that echoes the challenge yields a
' license id, a duration and a retry interval, which are stored in a shared LicenseSession or
' LicenseCache whose timer revalidates periodically. Failures set errorCode to 10 or 11 and,
' unless the call is automatic, go through ReportWarning or ReportError. LoadLicense reads stored
' license data from the registry and other stores, derives the user, company, product and
' activation values, and writes them back when they are rebuilt.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.IO
Imports System.Security.Cryptography
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Text
Imports System.Threading

Namespace Licensing

    Partial Friend Class ActivationLicenseProvider
        Inherits LicenseProvider

        ''' <summary>
        ''' Selects the bit of StateWordE that NextBit tests next. The value 1 means the lowest bit
        ''' was just used, so the next call draws a fresh word.
        ''' </summary>
        Private _bitMask As UInteger

        ''' <summary>
        ''' Prefers the assembly path reported by the context's type-resolution service. A null
        ''' context, or a service that returns none, falls through to the assembly's CodeBase or
        ''' module path. Only the directory part is returned.
        ''' </summary>
        Friend Shared Function GetLicenseDirectory(ByVal context As LicenseContext) As String
            Dim directory As String = Nothing
            If context IsNot Nothing Then
                ' The requested service is cast to ITypeResolutionService. If the context has no
                ' such service, resolver stays Nothing and the fallback below is used.
                Dim resolver As ITypeResolutionService = CType(context.GetService(Type.GetTypeFromHandle(j.TypeHandleResolver.e53w34m968awCm9P85taUZe(16777365))), ITypeResolutionService)
                If resolver IsNot Nothing Then
                    directory = Path.GetDirectoryName(resolver.GetPathOfAssembly(Type.GetTypeFromHandle(j.TypeHandleResolver.e53w34m968awCm9P85taUZe(33554465)).Assembly.GetName()))
                End If
            End If
            If directory IsNot Nothing Then
                Return directory
            End If
            ' CodeBase is a URI-style string. When it starts with the prefix held in resource
            ' string 540, that prefix is stripped to leave a file path. Otherwise the module's
            ' FullyQualifiedName gives the path.
            directory = Type.GetTypeFromHandle(j.TypeHandleResolver.e53w34m968awCm9P85taUZe(33554465)).Assembly.CodeBase
            If directory.StartsWith(c.ResourceStrings.hn(540)) Then
                directory = directory.Replace(c.ResourceStrings.hn(540), "")
            Else
                directory = Type.GetTypeFromHandle(j.TypeHandleResolver.e53w34m968awCm9P85taUZe(33554465)).Module.FullyQualifiedName
            End If
            Return Path.GetDirectoryName(directory)
        End Function

        ''' <summary>
        ''' Only StateWordA depends on the seed, and B, C and D are reset to fixed constants, so
        ''' equal seeds always replay the same sequence. Masking the Long keeps a negative seed's
        ''' bit pattern, e.g. -1 becomes 4294967295. StateWordE and _bitMask are not reset here.
        ''' </summary>
        Friend Sub SeedGenerator(ByVal seed As Integer)
            StateWordA = CUInt(CLng(seed) And &HFFFFFFFFL)
            StateWordB = 842502087UI
            StateWordC = 3579807591UI
            StateWordD = 273326509UI
        End Sub

        ''' <summary>
        ''' Performs one xorshift step: t = A xor (A &lt;&lt; 11), the words shift down one place,
        ''' and the new D = D xor (D &gt;&gt; 19) xor t xor (t &gt;&gt; 8). The low 31 bits of D
        ''' give a result in 0 to 2147483646. The single value 2147483647 is rejected by drawing
        ''' again recursively.
        ''' </summary>
        Friend Function NextPositiveInt() As Integer
            Dim t As UInt32 = StateWordA Xor (StateWordA << 11)
            StateWordA = StateWordB
            StateWordB = StateWordC
            StateWordC = StateWordD
            StateWordD = (StateWordD Xor (StateWordD >> 19)) Xor (t Xor (t >> 8))
            Dim value As UInt32 = StateWordD And 2147483647UI
            If value = 2147483647UI Then
                Return NextPositiveInt()
            End If
            Return CInt(value)
        End Function

        'generates values
        Friend Function NextBelow(ByVal z As Integer) As Integer
            'validate parameter
            If z < 0 Then
                ' Only negative bounds are rejected. z = 0 is accepted and always yields 0.
                Throw New Exception(c.ResourceStrings.hn(544) & z.ToString() & c.ResourceStrings.hn(548))
            End If
            ' Same state step as NextPositiveInt, repeated inline, so this call advances the
            ' shared sequence by one word.
            Dim t As UInt32 = StateWordA Xor (StateWordA << 11)
            StateWordA = StateWordB
            StateWordB = StateWordC
            StateWordC = StateWordD
            StateWordD = (StateWordD Xor (StateWordD >> 19)) Xor (t Xor (t >> 8))

            ' 4.656612873077393E-10 is 1/2^31, so the 31-bit value becomes a fraction in [0,1)
            ' that is then scaled by z. Example: z = 10 and a masked value of 1073741824 (2^30)
            ' give 0.5 * 10 = 5. Results run from 0 to z - 1.
            Return CInt(Fix(4.656612873077393E-10 * (StateWordD And &H7FFFFFFFUI) * z))
        End Function

        ''' <summary>
        ''' Draws from NextInRange, which yields minValue up to just below maxValue. Any value
        ''' outside minValue..maxValue is replaced by maxValue instead of being returned.
        ''' </summary>
        Friend Function NextBetween(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
            'Get the next integer value
            Dim z As Integer = NextInRange(minValue, maxValue)
            If z < minValue OrElse z > maxValue Then
                Return maxValue
            End If
            Return z
        End Function

        'generates values
        Private Function NextInRange(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
            ' An inverted range throws. minValue = maxValue gives range 0, so the result is
            ' minValue.
            If minValue > maxValue Then
                Throw New Exception(c.ResourceStrings.hn(552))
            End If

            ' Advances the state once before the range math. Both branches below read the new
            ' StateWordD.
            Dim t As UInt32 = StateWordA Xor (StateWordA << 11)
            StateWordA = StateWordB
            StateWordB = StateWordC
            StateWordC = StateWordD
            StateWordD = (StateWordD Xor (StateWordD >> 19)) Xor (t Xor (t >> 8))

            ' The difference is taken in Long so extreme bounds cannot overflow. For example,
            ' Integer.MinValue to Integer.MaxValue gives 4294967295, which takes the branch using
            ' all 32 bits scaled by 1/2^32. Example of the normal branch: min -10, max 10 gives
            ' range 20, and a masked value of 2^30 gives -10 + 10 = 0.
            Dim range As Long = CLng(maxValue) - minValue

            'Check if range is representable in positive part of int32
            If range > Integer.MaxValue Then
                'If not, work with long values
                Return CInt(minValue + CLng(Fix(2.3283064365386963E-10 * StateWordD * (CLng(maxValue) - CLng(minValue)))))
            End If

            'Grab lowest 31 bits.
            Return minValue + CInt(Fix(4.656612873077393E-10 * (StateWordD And &H7FFFFFFFUI) * range))
        End Function

        ''' <summary>
        ''' Returns a double in [0,1) from the low 31 bits of one new word. The largest result is
        ''' (2^31 - 1) / 2^31, just below 1.
        ''' </summary>
        Friend Function NextDouble() As Double
            'Get the next random int32 value
            Dim t As UInt32 = StateWordA Xor (StateWordA << 11)
            StateWordA = StateWordB
            StateWordB = StateWordC
            StateWordC = StateWordD
            StateWordD = (StateWordD Xor (StateWordD >> 19)) Xor (t Xor (t >> 8))

            Return 4.656612873077393E-10 * (StateWordD And &H7FFFFFFFUI)
        End Function

        ''' <summary>
        ''' Copies the state to locals, writes each generated word as 4 bytes with the low byte
        ''' first, and stores the locals back at the end. An empty buffer skips both the loop and
        ''' the tail, so the state is left unchanged.
        ''' </summary>
        Friend Sub FillBytes(ByVal buffer As Byte())
            'Cache member variables for speed
            Dim x As UInt32 = StateWordA
            Dim y As UInt32 = StateWordB
            Dim z As UInt32 = StateWordC
            Dim w As UInt32 = StateWordD

            Dim i As Int32 = 0
            Dim t As UInt32

            ' The bound Length - 3 guarantees four free slots. For a 10-byte buffer, i = 0 and i =
            ' 4 run here and the tail starts at i = 8.
            While i < buffer.Length - 3
                'Generate 4 bytes.
                t = x Xor (x << 11)
                x = y
                y = z
                z = w
                w = w Xor (w >> 19) Xor (t Xor (t >> 8))
                buffer(i) = CByte(w And &HFFUI)
                buffer(i + 1) = CByte((w >> 8) And &HFFUI)
                buffer(i + 2) = CByte((w >> 16) And &HFFUI)
                buffer(i + 3) = CByte(w >> 24)

                i += 4
            End While

            'Fill up any remaining bytes in the buffer.
            If i < buffer.Length Then
                'Generate 4 bytes.
                t = x Xor (x << 11)
                ' One more word covers the 1 to 3 leftover bytes. Its unused high bytes are
                ' discarded, e.g. with 2 leftovers only bytes 0 and 1 of w are written.
                x = y
                y = z
                z = w
                w = w Xor (w >> 19) Xor (t Xor (t >> 8))

                buffer(i) = CByte(w And &HFFUI)
                i += 1
                If i < buffer.Length Then
                    buffer(i) = CByte((w >> 8) And &HFFUI)
                    i += 1
                    If i < buffer.Length Then
                        buffer(i) = CByte((w >> 16) And &HFFUI)
                        i += 1
                        If i < buffer.Length Then
                            buffer(i) = CByte(w >> 24)
                        End If
                    End If
                End If
            End If

            'Store the last state values.
            StateWordA = x
            ' Writing the locals back is what advances the shared generator. Without these stores,
            ' the next call would repeat the same words.
            StateWordB = y
            StateWordC = z
            StateWordD = w
        End Sub

        ''' <summary>
        ''' Returns all 32 bits of the new word, 0 to 4294967295, with no rejection.
        ''' </summary>
        Friend Function NextUInt() As UInt32
            Dim t As UInt32 = StateWordA Xor (StateWordA << 11)
            StateWordA = StateWordB
            StateWordB = StateWordC
            StateWordC = StateWordD
            StateWordD = (StateWordD Xor (StateWordD >> 19)) Xor (t Xor (t >> 8))
            Return StateWordD
        End Function

        ''' <summary>
        ''' Keeps the low 31 bits. Unlike NextPositiveInt, it can return 2147483647 because nothing
        ''' is redrawn.
        ''' </summary>
        Friend Function NextMaskedInt() As Int32
            Dim t As UInt32 = StateWordA Xor (StateWordA << 11)
            StateWordA = StateWordB
            StateWordB = StateWordC
            StateWordC = StateWordD
            StateWordD = (StateWordD Xor (StateWordD >> 19)) Xor (t Xor (t >> 8))
            Return CInt(StateWordD And &H7FFFFFFFUI)
        End Function

        ''' <summary>
        ''' Hands out the 32 bits of one word one at a time, from bit 31 down to bit 0, and returns
        ''' True when the tested bit is clear. A new word is drawn only after the mask has reached
        ''' 1.
        ''' </summary>
        Friend Function NextBit() As Boolean
            If _bitMask = 1UI Then
                'Step 1. Generate a uint Value.
                Dim t As UInt32 = StateWordA Xor (StateWordA << 11)
                StateWordA = StateWordB
                StateWordB = StateWordC
                StateWordC = StateWordD
                StateWordD = (StateWordD Xor (StateWordD >> 19)) Xor (t Xor (t >> 8))
                ' The word is cached in StateWordE because StateWordD changes whenever another
                ' generator method runs. The following 31 calls keep reading this cached word.
                StateWordE = StateWordD
                _bitMask = &H80000000UI
                Return (StateWordE And _bitMask) = 0UI
            End If
            _bitMask = _bitMask >> 1
            Return (StateWordE And _bitMask) = 0UI
        End Function

        ''' <summary>
        ''' Has no body, so calling it has no effect.
        ''' </summary>
        Private Sub Reserved()
        End Sub

        ''' <summary>
        ''' Has the signature of a System.Timers.Timer Elapsed handler. File-time ticks are 100 ns,
        ''' so 10000000 is one second. If the current time is within one second of LastCheckTime in
        ''' either direction, e.g. 0.4 s apart, the process is ended with exit code 1. Otherwise the
        ''' current time is recorded for the next tick.
        ''' </summary>
        Private Shared Sub CheckClockRollback(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
            If Math.Abs(DateTime.Now.ToFileTimeUtc() - LastCheckTime.ToFileTimeUtc()) < 10000000L Then
                TerminateProcess(GetCurrentProcess(), 1)
            End If

            LastCheckTime = DateTime.Now
        End Sub

        ''' <summary>
        ''' Both ranges are bounds-checked first, so an overrun returns False instead of throwing.
        ''' lengthCheck 0 returns True. The activation methods use it to compare the 8 challenge
        ''' bytes with reply bytes 1 to 8.
        ''' </summary>
        Private Shared Function BytesEqualAt(ByVal source() As Byte, ByVal target() As Byte, ByVal offsetSource As Integer, ByVal offsetTarget As Integer, ByVal lengthCheck As Integer) As Boolean
            If (offsetSource + lengthCheck) > source.Length OrElse (offsetTarget + lengthCheck) > target.Length Then
                Return False
            End If

            Dim counter As Integer = 0
            Dim sourceIndex As Integer = offsetSource
            Dim targetIndex As Integer = offsetTarget
            While counter < lengthCheck
                If source(sourceIndex) <> target(targetIndex) Then
                    Return False
                End If
                counter += 1
                sourceIndex += 1
                targetIndex += 1
            End While
            Return True
        End Function

        ''' <summary>
        ''' The message, the optional shutdown timer and the window disabling depend on
        ''' AllowCrashReports. Termination depends only on AllowPrint, so a license with AllowPrint
        ''' but not AllowCrashReports ends the process without showing anything. With both flags
        ''' set, the message is shown before TerminateProcess is called.
        ''' </summary>
        Private Shared Sub ReportError(ByVal info As LicenseInfo)
            If info.AllowCrashReports Then
                Dim errorMessage As String = info.Option63
                If info.AllowPrint Then
                    If ExpiryTimerEnabled Then
                        Dim watcher As New ExpiryWatcher()
                        ' The timer first fires after ExpiryTimerDelay ms and then every 30000 ms.
                        ' It is kept in the shared ShutdownTimer field, so a later report replaces
                        ' the previous timer reference.
                        ExpiryWatcher.ShutdownTimer = New Threading.Timer(New TimerCallback(AddressOf watcher.OnTimeout), Nothing, ExpiryTimerDelay, 30000)
                    End If
                    Try
                        'Disable input
                        EnableWindow(Process.GetCurrentProcess().MainWindowHandle, False)
                    Catch
                    End Try
                End If
                ' Text comes from Option63, and errors from EnableWindow above are swallowed so
                ' that this call is still reached.
                ShowMessage(errorMessage)
            End If

            If info.AllowPrint Then
                Try
                    TerminateProcess(GetCurrentProcess(), 1)
                Catch
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Follows the same flow as ReportError, but it is gated on AllowBeta and shows the
        ''' AboutUrl text. Termination again depends only on AllowPrint.
        ''' </summary>
        Private Shared Sub ReportWarning(ByVal info As LicenseInfo)
            If info.AllowBeta Then
                Dim errorMessage As String = info.AboutUrl
                If info.AllowPrint Then
                    If ExpiryTimerEnabled Then
                        Dim watcher As New ExpiryWatcher()
                        ExpiryWatcher.ShutdownTimer = New Threading.Timer(New TimerCallback(AddressOf watcher.OnTimeout), Nothing, ExpiryTimerDelay, 30000)
                    End If
                    Try
                        'Disable input
                        EnableWindow(Process.GetCurrentProcess().MainWindowHandle, False)
                    Catch
                    End Try
                End If
                ShowMessage(errorMessage)
            End If

            If info.AllowPrint Then
                Try
                    TerminateProcess(GetCurrentProcess(), 1)
                Catch
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Sends a packet laid out as: byte 0 = 0, bytes 1-8 the random challenge, byte 9 the key
        ''' length, bytes 10-13 the payload length as Int32, then the UTF-16 key and the payload.
        ''' For a 58-byte key and a 100-byte payload this is 172 bytes, with the payload starting at
        ''' offset 72. Leading reply byte 1 and a non-zero answer byte map to 10; any other failure,
        ''' including exceptions, maps to 11.
        ''' </summary>
        Friend Shared Function ValidateLicenseViaClient(ByVal keyBytes As Byte(), ByVal ivBytes As Byte(), ByVal payload As Byte(), ByVal requestInfo As LicenseInfo, ByVal replyInfo As LicenseInfo, ByRef errorCode As Global.Diagnostics.LicenseResult, ByVal automatic As Boolean) As Boolean
            Try
                Dim rng As RandomNumberGenerator = RandomNumberGenerator.Create()
                Dim challengeBytes As Byte() = New Byte(7) {}
                rng.GetBytes(challengeBytes)
                Dim currentRandomOfChallenge As UInt64 = BitConverter.ToUInt64(challengeBytes, 0)
                ' A key longer than 255 bytes makes Convert.ToByte below throw. The catch then
                ' returns code 11.
                Dim currentChallengeBytes As Byte() = Encoding.Unicode.GetBytes(BuildLicenseKeyLegacy(True, True, True, True, True, True, True))
                Dim messageOfChallenge As Byte() = BitConverter.GetBytes(payload.Length)
                ' New Byte(n) has n + 1 elements, so this is exactly 14 + key + payload bytes.
                Dim bytesToTransfer As Byte() = New Byte(13 + currentChallengeBytes.Length + payload.Length) {}
                bytesToTransfer(0) = CByte(0)
                Array.Copy(challengeBytes, 0, bytesToTransfer, 1, 8)
                bytesToTransfer(9) = Convert.ToByte(currentChallengeBytes.Length)
                Array.Copy(messageOfChallenge, 0, bytesToTransfer, 10, 4)
                Array.Copy(currentChallengeBytes, 0, bytesToTransfer, 14, currentChallengeBytes.Length)
                Array.Copy(payload, 0, bytesToTransfer, 14 + currentChallengeBytes.Length, payload.Length)
                Dim communicate As New ActivationClient(requestInfo.Option02)
                Dim replyMessage As Byte() = communicate.Activate2(bytesToTransfer)
                ' A leading byte of 1 in the raw, still encrypted reply is treated as a refusal.
                ' It is checked before any decryption and maps to code 10 and the warning report.
                If replyMessage IsNot Nothing AndAlso replyMessage.Length > 0 AndAlso replyMessage(0) = 1 Then
                    errorCode = CType(10, Global.Diagnostics.LicenseResult)
                    If Not automatic Then
                        ReportWarning(replyInfo)
                    End If
                    Return False
                End If

                If replyMessage Is Nothing OrElse replyMessage.Length = 0 Then
                    errorCode = CType(11, Global.Diagnostics.LicenseResult)
                    If Not automatic Then
                        ReportError(replyInfo)
                    End If
                    Return False
                End If

                Dim decodedReply As Byte() = New Byte(-1) {}
                ' The reply is decrypted in CBC mode with the caller's key and IV, using the
                ' SymmetricAlgorithm returned by hj. A padding or length error throws and ends in
                ' the catch with code 11.
                Dim AES As SymmetricAlgorithm = c.ResourceStrings.hj()
                AES.Mode = CipherMode.CBC
                Dim transform As ICryptoTransform = AES.CreateDecryptor(keyBytes, ivBytes)
                Dim streamEncrypt As New MemoryStream()
                Dim decryptStream As New CryptoStream(streamEncrypt, transform, CryptoStreamMode.Write)
                decryptStream.Write(replyMessage, 0, replyMessage.Length)
                decryptStream.FlushFinalBlock()
                decodedReply = streamEncrypt.ToArray()
                streamEncrypt.Close()
                decryptStream.Close()
                ' Only a decrypted reply that passes replyInfo's signature check is parsed. A
                ' failed check falls to code 11 at the end.
                If replyInfo.VerifySignature(decodedReply) Then
                    Dim replyStream As New MemoryStream(decodedReply)
                    Dim reader As New BinaryReader(replyStream)
                    replyStream.Position = 0
                    ' Decrypted layout: an Int32 length L, then L signature bytes, then the
                    ' answer. The answer length is total - 4 - L, e.g. 300 - 4 - 128 = 168 bytes.
                    Dim signedEncodedFromSon As Byte() = reader.ReadBytes(reader.ReadInt32())
                    Dim answerWithoutSignature As Byte() = reader.ReadBytes(CInt((replyStream.Length - 4 - signedEncodedFromSon.Length)))
                    reader.Close()
                    ' Answer layout: byte 0 = 0 for success, bytes 1-8 echo the challenge, 9-24
                    ' the license Guid, 25-28 the duration and 29-32 the retry interval. An answer
                    ' shorter than 33 bytes makes BitConverter throw, which leads to code 11.
                    If answerWithoutSignature.Length > 0 AndAlso answerWithoutSignature(0) = 0 Then
                        If BytesEqualAt(challengeBytes, answerWithoutSignature, 0, 1, 8) Then
                            Dim b As Byte() = New Byte(15) {}
                            Array.Copy(answerWithoutSignature, 9, b, 0, 16)
                            Dim receivedLicenseId As New Guid(b)
                            Dim duration As Integer = BitConverter.ToInt32(answerWithoutSignature, 25)
                            Dim tryFrequency As Integer = BitConverter.ToInt32(answerWithoutSignature, 29)
                            ' The previous session's timer is released before the shared instance
                            ' is replaced, so only the new session's timer keeps revalidating.
                            If LicenseSession.Instance IsNot Nothing Then
                                LicenseSession.Instance.ReleaseTimer()
                            End If

                            LicenseSession.Instance = New LicenseSession(currentRandomOfChallenge, currentChallengeBytes, receivedLicenseId, duration, requestInfo.Option02, tryFrequency, replyInfo)
                            ' The interval is given in seconds and converted to ms. For example,
                            ' tryFrequency 60 fires after 60000 ms and then every 60000 ms.
                            LicenseSession.Instance._validationTimer = New Threading.Timer(New TimerCallback(AddressOf LicenseSession.Instance.ValidateOnTimer), Nothing, tryFrequency * 1000, tryFrequency * 1000)
                            Return True
                        End If
                        ' The answer was accepted but did not echo this call's challenge, so it is
                        ' treated as an error (11), not a refusal.
                        errorCode = CType(11, Global.Diagnostics.LicenseResult)
                        If Not automatic Then
                            ReportError(replyInfo)
                        End If
                        Return False
                    End If
                    ' A non-zero first answer byte is a refusal and yields code 10 with the
                    ' warning path.
                    errorCode = CType(10, Global.Diagnostics.LicenseResult)
                    If Not automatic Then
                        ReportWarning(replyInfo)
                    End If
                    Return False
                End If
                errorCode = CType(11, Global.Diagnostics.LicenseResult)
                If Not automatic Then
                    ReportError(replyInfo)
                End If
                Return False
            Catch
                ' Any exception, including network, conversion and decryption failures, is
                ' reported as code 11.
                errorCode = CType(11, Global.Diagnostics.LicenseResult)
                If Not automatic Then
                    ReportError(replyInfo)
                End If
                Return False
            End Try
        End Function

        ''' <summary>
        ''' On process exit, the shared cache gets one final ValidateLicense(True) call. Exceptions
        ''' are swallowed so that they cannot disturb the exit.
        ''' </summary>
        Private Shared Sub OnProcessExit(ByVal sender As Object, ByVal e As EventArgs)
            Try
                If LicenseCache.Instance IsNot Nothing Then
                    LicenseCache.Instance.ValidateLicense(True)
                End If
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Sends a packet laid out as: byte 0 = 0, bytes 1-8 the challenge, byte 9 the key length,
        ''' the UTF-16 key, one byte for the machine-name length, then the UTF-16 machine name. A
        ''' 58-byte key and a 12-byte name give 81 bytes. Reply handling and error codes match
        ''' ValidateLicenseViaClient, but the result is kept in LicenseCache.
        ''' </summary>
        Friend Shared Function ValidateLicenseViaService(ByVal keyBytes As Byte(), ByVal ivBytes As Byte(), ByVal requestInfo As LicenseInfo, ByVal replyInfo As LicenseInfo, ByRef errorCode As Global.Diagnostics.LicenseResult, ByVal automatic As Boolean) As Boolean
            Try
                If Not IsLicenseValid Then
                    ' The IsLicenseValid flag makes the ProcessExit handler subscribe only on the
                    ' first call, so repeated activations do not add duplicate handlers.
                    IsLicenseValid = True
                    AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf OnProcessExit
                End If

                Dim rng As RandomNumberGenerator = RandomNumberGenerator.Create()
                Dim challengeBytes As Byte() = New Byte(7) {}
                rng.GetBytes(challengeBytes)
                Dim currentRandomOfChallenge As UInt64 = BitConverter.ToUInt64(challengeBytes, 0)
                Dim currentChallengeBytes As Byte() = Encoding.Unicode.GetBytes(BuildLicenseKeyLegacy(True, True, True, True, True, True, True))
                Dim machineNameBytes As Byte() = Encoding.Unicode.GetBytes(Environment.MachineName)
                Dim bytesToTransfer As Byte() = New Byte(10 + currentChallengeBytes.Length + machineNameBytes.Length) {}
                bytesToTransfer(0) = CByte(0)
                Array.Copy(challengeBytes, 0, bytesToTransfer, 1, 8)
                bytesToTransfer(9) = Convert.ToByte(currentChallengeBytes.Length)
                Array.Copy(currentChallengeBytes, 0, bytesToTransfer, 10, currentChallengeBytes.Length)
                ' A machine name longer than 255 bytes in UTF-16 makes Convert.ToByte throw. The
                ' catch then returns code 11.
                bytesToTransfer(10 + currentChallengeBytes.Length) = Convert.ToByte(machineNameBytes.Length)
                Array.Copy(machineNameBytes, 0, bytesToTransfer, 11 + currentChallengeBytes.Length, machineNameBytes.Length)
                ' Option03 must be a valid absolute URI, otherwise the Uri constructor throws and
                ' the method returns code 11.
                Dim address As New EndpointAddress(New Uri(requestInfo.Option03), New AddressHeader() {})
                Dim channelFactory As New ChannelFactory(Of ILicenseService)(New NetTcpBinding(), address)
                Dim communicate As ILicenseService = channelFactory.CreateChannel()
                Dim replyMessage As Byte() = communicate.EIGwTGOrLkVIf0FnPhJw9iR(bytesToTransfer)
                If replyMessage IsNot Nothing AndAlso replyMessage.Length > 0 AndAlso replyMessage(0) = 1 Then
                    errorCode = CType(10, Global.Diagnostics.LicenseResult)
                    If Not automatic Then
                        ReportWarning(replyInfo)
                    End If
                    Return False
                End If

                If replyMessage Is Nothing OrElse replyMessage.Length = 0 Then
                    errorCode = CType(11, Global.Diagnostics.LicenseResult)
                    If Not automatic Then
                        ReportError(replyInfo)
                    End If
                    Return False
                End If

                ' The reply bytes go straight to the shared LicenseInfo.ValidateLicense check,
                ' without the CBC decryption step used in ValidateLicenseViaClient.
                Dim decodedReply As Byte() = replyMessage
                If LicenseInfo.ValidateLicense(decodedReply) Then
                    Dim replyStream As New MemoryStream(decodedReply)
                    Dim reader As New BinaryReader(replyStream)
                    replyStream.Position = 0
                    Dim signedEncodedFromSon As Byte() = reader.ReadBytes(reader.ReadInt32())
                    Dim answerWithoutSignature As Byte() = reader.ReadBytes(CInt((replyStream.Length - 4 - signedEncodedFromSon.Length)))
                    reader.Close()
                    If answerWithoutSignature.Length > 0 AndAlso answerWithoutSignature(0) = 0 Then
                        If BytesEqualAt(challengeBytes, answerWithoutSignature, 0, 1, 8) Then
                            Dim b As Byte() = New Byte(15) {}
                            Array.Copy(answerWithoutSignature, 9, b, 0, 16)
                            Dim receivedLicenseId As New Guid(b)
                            Dim duration As Integer = BitConverter.ToInt32(answerWithoutSignature, 25)
                            Dim tryFrequency As Integer = BitConverter.ToInt32(answerWithoutSignature, 29)
                            ' The old cache is disposed before the shared instance is replaced, so
                            ' its timer and channel do not linger beside the new one.
                            If LicenseCache.Instance IsNot Nothing Then
                                LicenseCache.Instance.Dispose2()
                            End If

                            ' The open channel and its factory are handed to the cache along with
                            ' the license data. The cache's own ValidateLicense, called by the
                            ' timer and at process exit, runs with them.
                            LicenseCache.Instance = New LicenseCache(currentRandomOfChallenge, currentChallengeBytes, receivedLicenseId, duration, requestInfo.Option03, tryFrequency, replyInfo, communicate, channelFactory)
                            ' The first tick and every later tick come tryFrequency seconds apart.
                            LicenseCache.Instance._validationTimer = New Threading.Timer(New TimerCallback(AddressOf LicenseCache.Instance.ValidateLicense), Nothing, tryFrequency * 1000, tryFrequency * 1000)
                            Return True
                        End If
                        errorCode = CType(11, Global.Diagnostics.LicenseResult)
                        If Not automatic Then
                            ReportError(replyInfo)
                        End If
                        Return False
                    End If
                    errorCode = CType(10, Global.Diagnostics.LicenseResult)
                    If Not automatic Then
                        ReportWarning(replyInfo)
                    End If
                    Return False
                End If
                errorCode = CType(11, Global.Diagnostics.LicenseResult)
                If Not automatic Then
                    ReportError(replyInfo)
                End If
                Return False
            Catch
                errorCode = CType(11, Global.Diagnostics.LicenseResult)
                If Not automatic Then
                    ReportError(replyInfo)
                End If
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Runs on the BackgroundWorker's DoWork thread and performs the re-check form of
        ''' LoadLicense.
        ''' </summary>
        Private Shared Sub OnBackgroundWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
            LoadLicense(True)
        End Sub

        ''' <summary>
        ''' Runs when IsTrialMode is False or checkPassList is True. It sets IsTrialMode at once, so
        ''' later calls with False return immediately. Stored data is read from every store, then
        ''' either parsed into UserName, CompanyName, ProductCode and ActivationKey, or rebuilt and
        ''' saved back.
        ''' </summary>
        Friend Shared Sub LoadLicense(ByVal checkPassList As Boolean)
            If IsTrialMode = False OrElse checkPassList = True Then
                IsTrialMode = True
                Dim list As String = ""
                Dim haveWeDoneXMLAuto As Boolean = False
                Dim data As LicenseData = Nothing
                Try
                    list = BuildHardwareKey(False)
                    ' Each store may replace data. ReadRegistryValue keeps whichever candidate has
                    ' the higher Checksum.
                    ReadRegistryValue(data, Nothing, list)
                    LoadFromAllLocations(data, Type.GetTypeFromHandle(j.TypeHandleResolver.e53w34m968awCm9P85taUZe(33554473)), list)
                    LoadFromCommonAppData(data, Nothing, list)

                    If checkPassList = False AndAlso data IsNot Nothing AndAlso data.CompanyName IsNot Nothing AndAlso data.CompanyName.Length > 0 Then
                        ' The stored CompanyName field must split into at least three non-empty
                        ' parts, e.g. "a\b\c". Fewer parts throw in the indexing below, and the
                        ' catch leaves haveWeDoneXMLAuto False, which forces a rebuild.
                        Dim thePassList As String() = data.CompanyName.Split(New Char() {"\"c}, StringSplitOptions.RemoveEmptyEntries)
                        UserName = thePassList(0).Trim()
                        CompanyName = thePassList(1).Trim()
                        ProductCode = thePassList(2).Trim()
                        ' ContactEmail holds the activation key as Base64 of UTF-16 bytes, which
                        ' is the inverse of the encoding used when saving below.
                        ActivationKey = Encoding.Unicode.GetString(Convert.FromBase64String(data.ContactEmail))
                        haveWeDoneXMLAuto = True
                    End If
                Catch
                End Try

                ' When GetProbeResult returns the fixed value 1718264361, the values parsed above
                ' are discarded and rebuilt.
                If GetProbeResult() = 1718264361 Then
                    haveWeDoneXMLAuto = False
                End If

                ' Rebuilds the three values from the key builders. ActivationKey takes the first
                ' non-empty value of ServerNonce, ContactEmail and SessionToken; if all three are
                ' empty, it keeps whatever value it already had.
                If haveWeDoneXMLAuto = False Then
                    UserName = BuildLicenseKey(True, True, True, True, True, True, False)
                    CompanyName = BuildLicenseKeyAlt(True, True, True, True, True, True, False)
                    ProductCode = BuildLicenseKeyLegacy(True, True, True, True, True, True, False)
                    If ServerNonce IsNot Nothing AndAlso ServerNonce.Length > 0 Then
                        ActivationKey = ServerNonce
                    ElseIf ContactEmail IsNot Nothing AndAlso ContactEmail.Length > 0 Then
                        ActivationKey = ContactEmail
                    ElseIf SessionToken IsNot Nothing AndAlso SessionToken.Length > 0 Then
                        ActivationKey = SessionToken
                    End If
                    If data Is Nothing Then
                        data = New LicenseData()
                    End If
                    ' The three values are joined with resource string 556 between them. The read
                    ' path above splits on backslashes.
                    data.CompanyName = UserName & c.ResourceStrings.hn(556) & CompanyName & c.ResourceStrings.hn(556) & ProductCode
                    data.ContactEmail = Convert.ToBase64String(Encoding.Unicode.GetBytes(ActivationKey))
                    SaveLicenseEverywhere(data, Type.GetTypeFromHandle(j.TypeHandleResolver.e53w34m968awCm9P85taUZe(33554473)), False, list)
                End If

                ' Only the initial (False) call that successfully parsed stored values starts the
                ' 500 ms check timer and subscribes to Initialized. IsDesignerMode ensures this
                ' happens once, and the lock serialises that check with other users of
                ' ContextLock.
                SyncLock ContextLock
                    If checkPassList = False Then
                        If haveWeDoneXMLAuto AndAlso IsDesignerMode = False Then
                            IsDesignerMode = True
                            LicenseCheckTimer._checkTimer = New Threading.Timer(New TimerCallback(AddressOf LicenseCheckTimer.EnableCheck), Nothing, 500, 500)
                            AddHandler Global.Diagnostics.LicenseRegistry.Initialized, AddressOf UnhookLicenseChanged
                        End If
                    End If
                End SyncLock
            End If
        End Sub

        ''' <summary>
        ''' Removes this handler from Initialized the first time it runs. IsBusy stops any later
        ''' call from trying the removal again, and exceptions are ignored.
        ''' </summary>
        Private Shared Sub UnhookLicenseChanged()
            If IsBusy = False Then
                IsBusy = True
                Try
                    RemoveHandler Global.Diagnostics.LicenseRegistry.Initialized, AddressOf UnhookLicenseChanged
                Catch
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Each enabled flag selects one 4-character group of a 29-character key at offsets 0, 5,
        ''' 10, 15, 20 and 25, and the group is compared with Option23 at the same offset. Option23
        ''' must be long enough for every offset read, or Substring throws. ConnectTimeout is the
        ''' mismatch count tolerated before the Alt key, then BuildLicenseKey, then GetKeyPrefix are
        ''' tried in turn.
        ''' </summary>
        Private Shared Function IsLicenseValid2(ByVal totalMatch As Integer, ByVal c1 As LicenseInfo) As Boolean
            Dim key As String = BuildLicenseKeyLegacy(c1.AllowOffline, c1.AutoRenew, c1.Option17, c1.Option09, c1.Option11, c1.Option12, True)
            If key.Length = 29 Then
                Dim currentMatch As Integer = 0
                If c1.Option11 Then
                    If Not c1.Option23.Substring(0, 4) = key.Substring(0, 4) Then currentMatch += 1
                End If
                If c1.AllowOffline Then
                    If Not c1.Option23.Substring(5, 4) = key.Substring(5, 4) Then currentMatch += 1
                End If
                If c1.AutoRenew Then
                    If Not c1.Option23.Substring(10, 4) = key.Substring(10, 4) Then currentMatch += 1
                End If
                If c1.Option17 Then
                    If Not c1.Option23.Substring(15, 4) = key.Substring(15, 4) Then currentMatch += 1
                End If
                If c1.Option09 Then
                    If Not c1.Option23.Substring(20, 4) = key.Substring(20, 4) Then currentMatch += 1
                End If
                If c1.Option12 Then
                    If Not c1.Option23.Substring(25, 4) = key.Substring(25, 4) Then currentMatch += 1
                End If

                ' Example: ConnectTimeout 1 with two differing groups gives 1 - 2 < 0, so the next
                ' key form is tried. If a later key is not 29 characters long, the earlier count
                ' stands.
                If c1.ConnectTimeout - currentMatch < 0 Then
                    key = BuildLicenseKeyAlt(c1.AllowOffline, c1.AutoRenew, c1.Option17, c1.Option09, c1.Option11, c1.Option12, True)
                    If key.Length = 29 Then
                        currentMatch = 0
                        If c1.Option11 Then
                            If Not c1.Option23.Substring(0, 4) = key.Substring(0, 4) Then currentMatch += 1
                        End If
                        If c1.AllowOffline Then
                            If Not c1.Option23.Substring(5, 4) = key.Substring(5, 4) Then currentMatch += 1
                        End If
                        If c1.AutoRenew Then
                            If Not c1.Option23.Substring(10, 4) = key.Substring(10, 4) Then currentMatch += 1
                        End If
                        If c1.Option17 Then
                            If Not c1.Option23.Substring(15, 4) = key.Substring(15, 4) Then currentMatch += 1
                        End If
                        If c1.Option09 Then
                            If Not c1.Option23.Substring(20, 4) = key.Substring(20, 4) Then currentMatch += 1
                        End If
                        If c1.Option12 Then
                            If Not c1.Option23.Substring(25, 4) = key.Substring(25, 4) Then currentMatch += 1
                        End If
                    End If
                    If c1.ConnectTimeout - currentMatch < 0 Then
                        key = BuildLicenseKey(c1.AllowOffline, c1.AutoRenew, c1.Option17, c1.Option09, c1.Option11, c1.Option12, True)
                        If key.Length = 29 Then
                            currentMatch = 0
                            If c1.Option11 Then
                                If Not c1.Option23.Substring(0, 4) = key.Substring(0, 4) Then currentMatch += 1
                            End If
                            If c1.AllowOffline Then
                                If Not c1.Option23.Substring(5, 4) = key.Substring(5, 4) Then currentMatch += 1
                            End If
                            If c1.AutoRenew Then
                                If Not c1.Option23.Substring(10, 4) = key.Substring(10, 4) Then currentMatch += 1
                            End If
                            If c1.Option17 Then
                                If Not c1.Option23.Substring(15, 4) = key.Substring(15, 4) Then currentMatch += 1
                            End If
                            If c1.Option09 Then
                                If Not c1.Option23.Substring(20, 4) = key.Substring(20, 4) Then currentMatch += 1
                            End If
                            If c1.Option12 Then
                                If Not c1.Option23.Substring(25, 4) = key.Substring(25, 4) Then currentMatch += 1
                            End If
                        End If
                        ' As the last fallback, an exact match between Option23 and GetKeyPrefix
                        ' clears the count, unless that prefix equals resource string 560.
                        If c1.ConnectTimeout - currentMatch < 0 Then
                            key = GetKeyPrefix()
                            If c1.Option23 = key AndAlso key <> c.ResourceStrings.hn(560) Then
                                currentMatch = 0
                            End If
                        End If
                    End If
                End If

                ' The final test uses totalMatch, not ConnectTimeout. For example, totalMatch 2
                ' with two mismatches gives 0 and returns True, while three mismatches return
                ' False.
                If totalMatch - currentMatch < 0 Then Return False
            Else
                ' If the first key is not 29 characters long, the method returns False without
                ' trying any fallback.
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' The alternate name is read before the default. Because ReadRegistryValue replaces data
        ''' only on a strictly higher Checksum, a tie keeps the alternate entry.
        ''' </summary>
        Friend Shared Sub ReadRegistryLicense(ByRef data As LicenseData, ByVal location As String, ByVal includeAlternate As Boolean)
            If includeAlternate Then
                ReadRegistryValue(data, location, AlternateFileName)
            End If
            ReadRegistryValue(data, location, DefaultFileName)
        End Sub

        ''' <summary>
        ''' Opens a read-only HKCU subkey named location + keyName + resource 556. When location is
        ''' Nothing, FieldKey01 is tried first and FieldKey03 second. The value named by resource
        ''' 116 is decrypted into a candidate, which replaces data if data is Nothing or the
        ''' candidate's Checksum is higher (e.g. 7 over 5, but not 5 over 5). Any failure leaves
        ''' data unchanged.
        ''' </summary>
        Friend Shared Sub ReadRegistryValue(ByRef data As LicenseData, ByVal location As String, ByVal keyName As String)
            Try
                Dim prodKey As String = LicenseFieldNames.FieldKey01
                Dim demoKey As String = LicenseFieldNames.FieldKey03

                Dim keySuffix As String = keyName & c.ResourceStrings.hn(556)
                Dim baseLoopKey As Microsoft.Win32.RegistryKey = Nothing

                baseLoopKey = Microsoft.Win32.Registry.CurrentUser
                Dim licenseKey As Microsoft.Win32.RegistryKey = Nothing
                If location Is Nothing Then
                    licenseKey = baseLoopKey.OpenSubKey(prodKey & keySuffix, False)
                    If licenseKey Is Nothing Then
                        licenseKey = baseLoopKey.OpenSubKey(demoKey & keySuffix, False)
                    End If
                Else
                    licenseKey = baseLoopKey.OpenSubKey(location & keySuffix, False)
                End If

                If licenseKey IsNot Nothing Then
                    Dim candidate As New LicenseData()
                    candidate.DecryptAndLoad(DirectCast(licenseKey.GetValue(c.ResourceStrings.hn(116)), String), EncryptionKey, EncryptionIv)
                    If data Is Nothing Then
                        data = candidate
                    End If
                    ' When data was just set to the candidate, this compares the candidate with
                    ' itself and changes nothing.
                    If candidate.Checksum > data.Checksum Then
                        data = candidate
                    End If
                End If

            Catch
            End Try
        End Sub

    End Class

End Namespace
