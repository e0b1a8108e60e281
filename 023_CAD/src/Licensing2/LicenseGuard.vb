' Holds the state and shared routines of a license provider: a xorshift pseudo-random generator
' kept in four instance seeds, and shared code that finds, loads, checks and activates license
' records. CheckLicense gathers candidate records from the current-user registry, from a file
' beside an assembly and from lettered folders in the personal folder and on certain drives,
' keeping the one with the highest SerialNumber; when none gives usable key parts it builds new
' keys and saves a record. The two activation functions send a request holding a random 8-byte
' session id to a service, check the reply and, on success, replace the shared heartbeat object
' and start its periodic timer. On failure they set a status and, unless silent, call
' ReportInvalidLicense or ReportExpiredLicense, which can show a message, disable the main window
' and end the process. CipherKey and CipherIv are passed to every LoadEncrypted call here.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32

Namespace Licensing2
    Partial Class LicenseGuard
        Inherits System.ComponentModel.LicenseProvider

        ''' <summary>
        ''' Four-word xorshift state. Every generator method shifts the seeds down one slot and
        ''' derives a new _seedD, so each call uses exactly one 32-bit output.
        ''' </summary>
        Private _seedA As UInteger
        Private _seedB As UInteger
        Private _seedC As UInteger
        Private _seedD As UInteger
        ''' <summary>
        ''' _bitBuffer holds one generator output; _bitMask selects the bit NextBoolean reads next.
        ''' A mask of 1 means the buffer's bits are used up.
        ''' </summary>
        Private _bitBuffer As UInteger
        Private _bitMask As UInteger
        Friend Shared CipherKey() As Byte
        Friend Shared CipherIv() As Byte
        ''' <summary>
        ''' Time of the previous CheckClockRollback tick, compared against the next tick.
        ''' </summary>
        Private Shared _lastCheckTime As DateTime
        Private Shared _exitHandlerRegistered As Boolean
        Private Shared _cachedKeyOne As String
        Private Shared _cachedKeyTwo As String
        Private Shared _cachedKeyThree As String
        ''' <summary>
        ''' Filled from the loaded record's Email field (Base64 of UTF-16 text), or else from the
        ''' first non-empty of CachedBiosInfo, _secondaryLicenseName and CachedDiskSerial.
        ''' </summary>
        Private Shared CachedMachineId As String
        Private Shared _initialized As Boolean
        Private Shared _monitorStarted As Boolean
        Private Shared _syncLock As Object
        Private Shared _eventUnhooked As Boolean
        ''' <summary>
        ''' When _timerEnabled is set, the report routines start a shutdown timer whose first tick
        ''' comes after _timerDelay milliseconds.
        ''' </summary>
        Friend Shared _timerEnabled As Boolean
        Friend Shared _timerDelay As Integer
        ''' <summary>
        ''' Fallback base file name for LoadLicenseFromAssemblyLocation and a registry key name for
        ''' LoadLicenseFromRegistry.
        ''' </summary>
        Friend Shared CachedLicenseKey As String
        Friend Shared ComputedMachineKey As String
        Private Shared CachedDiskSerial As String
        Private Shared CachedBiosInfo As String
        Private Shared _secondaryLicenseName As String

        ''' <summary>
        ''' Returns a value from minValue up to but not including maxValue, and minValue when the
        ''' bounds are equal. For min 10, max 20 and low 31 seed bits of 2^30: 2^30 × 2^-31 = 0.5, ×
        ''' 10 = 5, giving 15.
        ''' </summary>
        Private Function NextRandomInRange(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
            If (minValue > maxValue) Then
                Throw New Exception(Features.StringLookup.sn(544))
            End If
            ' t comes from the oldest seed before the seeds shift down, as in the other generator
            ' methods.
            Dim t As UInteger = _seedA Xor (_seedA << 11)
            _seedA = _seedB
            _seedB = _seedC
            _seedC = _seedD
            Dim range As Int32 = maxValue - minValue
            ' A negative difference takes a different path: the full 32-bit output is scaled by
            ' 2^-32 and multiplied by the span computed as Long.
            If range < 0 Then
                _seedD = _seedD Xor (_seedD >> 19) Xor (t Xor (t >> 8))
                Return minValue + CInt(Math.Truncate(2.3283064365386963E-10 * _seedD * (CLng(maxValue) - CLng(minValue))))
            End If
            _seedD = _seedD Xor (_seedD >> 19) Xor (t Xor (t >> 8))
            ' Masking to 31 bits and scaling by 2^-31 gives a fraction in [0, 1). Multiplying by
            ' range and truncating keeps the offset between 0 and range - 1.
            Return minValue + CInt(Math.Truncate(4.656612873077393E-10 * CInt(_seedD And &H7FFFFFFFUI) * range))
        End Function

        ''' <summary>
        ''' Returns a value in [0, 1). The largest output, 2^31 - 1, times 2^-31 is still just below
        ''' 1.
        ''' </summary>
        Friend Function NextDouble() As Double
            Dim t As UInteger = _seedA Xor (_seedA << 11)
            _seedA = _seedB
            _seedB = _seedC
            _seedC = _seedD
            _seedD = _seedD Xor (_seedD >> 19) Xor (t Xor (t >> 8))
            Return 4.656612873077393E-10 * CInt(_seedD And &H7FFFFFFFUI)
        End Function

        ''' <summary>
        ''' Fills the buffer with generator output, four bytes per output with the low byte first.
        ''' It works on local copies of the seeds and stores them back at the end, so the state
        ''' moves on once for every four bytes, rounded up. A 10-byte buffer takes three outputs; an
        ''' empty buffer leaves the state as it was.
        ''' </summary>
        Friend Sub FillRandomBytes(ByVal buffer As Byte())
            Dim x As UInteger = _seedA
            Dim y As UInteger = _seedB
            Dim z As UInteger = _seedC
            Dim w As UInteger = _seedD
            Dim index As Integer = 0
            Dim t As UInteger
            ' With limit at Length - 3, the loop runs only while at least four bytes remain. For
            ' length 10 it runs at index 0 and 4 and stops at 8.
            Dim limit As Integer = buffer.Length - 3
            While index < limit
                t = x Xor (x << 11)
                x = y
                y = z
                z = w
                w = w Xor (w >> 19) Xor (t Xor (t >> 8))
                buffer(index) = CByte(w And 255UI)
                index += 1
                buffer(index) = CByte((w >> 8) And 255UI)
                index += 1
                buffer(index) = CByte((w >> 16) And 255UI)
                index += 1
                buffer(index) = CByte((w >> 24) And 255UI)
                index += 1
            End While
            ' One to three leftover bytes take the low bytes of one more output; the rest of that
            ' output is dropped.
            If index < buffer.Length Then
                t = x Xor (x << 11)
                x = y
                y = z
                z = w
                w = w Xor (w >> 19) Xor (t Xor (t >> 8))
                buffer(index) = CByte(w And 255UI)
                index += 1
                If index < buffer.Length Then
                    buffer(index) = CByte((w >> 8) And 255UI)
                    index += 1
                    If index < buffer.Length Then
                        buffer(index) = CByte((w >> 16) And 255UI)
                        index += 1
                        If index < buffer.Length Then
                            buffer(index) = CByte((w >> 24) And 255UI)
                        End If
                    End If
                End If
            End If
            _seedA = x
            _seedB = y
            _seedC = z
            _seedD = w
        End Sub

        ''' <summary>
        ''' Returns the whole new 32-bit output.
        ''' </summary>
        Friend Function NextUInt() As UInteger
            Dim t As UInteger = _seedA Xor (_seedA << 11)
            _seedA = _seedB
            _seedB = _seedC
            _seedC = _seedD
            _seedD = _seedD Xor (_seedD >> 19) Xor (t Xor (t >> 8))
            Return _seedD
        End Function

        ''' <summary>
        ''' The top bit is masked off, so the result lies between 0 and Int32.MaxValue.
        ''' </summary>
        Friend Function NextInt() As Integer
            Dim t As UInteger = _seedA Xor (_seedA << 11)
            _seedA = _seedB
            _seedB = _seedC
            _seedC = _seedD
            _seedD = _seedD Xor (_seedD >> 19) Xor (t Xor (t >> 8))
            Return CInt(_seedD And &H7FFFFFFFUI)
        End Function

        ''' <summary>
        ''' One output serves 32 calls. A refill reads bit 31, each later call shifts the mask right
        ''' one bit down to bit 0, and the call after that refills. The result is True when the
        ''' selected bit is clear.
        ''' </summary>
        Friend Function NextBoolean() As Boolean
            If (_bitMask = 1UI) Then
                Dim t As UInteger = _seedA Xor (_seedA << 11)
                _seedA = _seedB
                _seedB = _seedC
                _seedC = _seedD
                _seedD = _seedD Xor (_seedD >> 19) Xor (t Xor (t >> 8))
                _bitBuffer = _seedD
                _bitMask = 2147483648UI
                Return (_bitBuffer And _bitMask) = 0UI
            End If
            _bitMask = _bitMask >> 1
            Return (_bitBuffer And _bitMask) = 0UI
        End Function

        Private Sub ReservedHook()
        End Sub

        ''' <summary>
        ''' Timer handler. ToFileTimeUtc counts 100-ns units, so 10,000,000 is one second; two ticks
        ''' less than a second apart in either direction end the process with exit code 1.
        ''' </summary>
        Private Shared Sub CheckClockRollback(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
            If Math.Abs(DateTime.Now.ToFileTimeUtc() - _lastCheckTime.ToFileTimeUtc()) < 10000000L Then
                TerminateProcess(GetCurrentProcess(), 1)
            End If
            ' Reached only when the process goes on; stores the time for the next comparison.
            _lastCheckTime = DateTime.Now
        End Sub

        ''' <summary>
        ''' Compares length bytes from each array at the given offsets. A range that runs past
        ''' either array's end gives False instead of an exception, and a zero length gives True.
        ''' </summary>
        Private Shared Function BytesMatchAt(ByVal first As Byte(), ByVal second As Byte(), ByVal firstOffset As Integer, ByVal secondOffset As Integer, ByVal length As Integer) As Boolean
            If firstOffset + length > first.Length OrElse secondOffset + length > second.Length Then
                Return False
            End If
            For i As Int32 = 0 To length - 1
                If first(firstOffset + i) <> second(secondOffset + i) Then
                    Return False
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' AllowExport decides whether a message is shown, and FilePath is its text. With
        ''' CheckTamper set, the window is disabled before the message and the process ends after
        ''' it. Errors from EnableWindow and TerminateProcess are swallowed.
        ''' </summary>
        Private Shared Sub ReportExpiredLicense(ByVal license As LicenseData)
            If license.AllowExport Then
                Dim message As String = license.FilePath
                If license.CheckTamper Then
                    If _timerEnabled Then
                        ' Stored in the shared ShutdownTimer so it stays referenced; it first
                        ' fires after _timerDelay ms, then every 30000 ms.
                        ActivationTimerTarget.ShutdownTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf New ActivationTimerTarget().OnShutdownTick), Nothing, _timerDelay, 30000)
                    End If
                    Try
                        EnableWindow(Process.GetCurrentProcess().MainWindowHandle, False)
                    Catch
                    End Try
                End If
                ShowMessage(message)
            End If
            ' Checked apart from the message flag, so CheckTamper alone ends the process even when
            ' no message is shown.
            If license.CheckTamper Then
                Try
                    TerminateProcess(GetCurrentProcess(), 1)
                Catch
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Follows the same steps as ReportExpiredLicense, but uses IsNotified as the message flag
        ''' and Notes as the text.
        ''' </summary>
        Private Shared Sub ReportInvalidLicense(ByVal license As LicenseData)
            If license.IsNotified Then
                Dim message As String = license.Notes
                If license.CheckTamper Then
                    If _timerEnabled Then
                        ActivationTimerTarget.ShutdownTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf New ActivationTimerTarget().OnShutdownTick), Nothing, _timerDelay, 30000)
                    End If
                    Try
                        EnableWindow(Process.GetCurrentProcess().MainWindowHandle, False)
                    Catch
                    End Try
                End If
                ShowMessage(message)
            End If
            If license.CheckTamper Then
                Try
                    TerminateProcess(GetCurrentProcess(), 1)
                Catch
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Sends an activation request through ActivationClient, decrypts and verifies the reply,
        ''' and on success installs a new HeartbeatValidator. status is set only on failure:
        ''' InvalidToken for a rejection flag or a wrong packet type, ServerUnavailable for no
        ''' reply, failed decryption or verification, session mismatch or any exception. Request
        ''' layout: byte 0 = 0, bytes 1-8 session id, byte 9 appId length, bytes 10-13 payload
        ''' length, then appId, then payload. A 20-byte appId and 100-byte payload give 134 bytes,
        ''' with the payload at offset 34.
        ''' </summary>
        Friend Shared Function TryActivateLicense(ByVal key() As Byte, ByVal iv() As Byte, ByVal payload As Byte(), ByVal license As LicenseData, ByVal reportLicense As LicenseData, ByRef status As Licensing.HostAction, ByVal silent As Boolean) As Boolean
            Try
                REM Generovani nahodneho unikat. cisla
                Dim sessionId(7) As Byte
                Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
                    rng.GetBytes(sessionId)
                End Using
                Dim sessionValue As UInt64 = BitConverter.ToUInt64(sessionId, 0)
                Dim appId() As Byte = Encoding.Unicode.GetBytes(BuildLicenseKeySecondary(True, True, True, True, True, True, True))
                Dim payloadLength() As Byte = BitConverter.GetBytes(payload.Length)
                ' Convert.ToByte below throws for an appId longer than 255 bytes; the Catch then
                ' reports ServerUnavailable.
                Dim request(14 + appId.Length + payload.Length - 1) As Byte
                request(0) = 0
                Buffer.BlockCopy(sessionId, 0, request, 1, 8)
                REM Unikatni ID session
                request(9) = Convert.ToByte(appId.Length)
                REM Delka identifikatoru aplikace
                Buffer.BlockCopy(payloadLength, 0, request, 10, 4)
                REM Delka dat. packetu
                Buffer.BlockCopy(appId, 0, request, 14, appId.Length)
                REM Identifikace aplikace
                Buffer.BlockCopy(payload, 0, request, 14 + appId.Length, payload.Length)
                REM Vlastni data paket
                Dim client As New ActivationClient(license.ProductName)
                Dim response() As Byte = client.ActivateLicense(request)
                ' A raw reply whose first byte is 1 counts as rejection before any decryption.
                If response IsNot Nothing AndAlso response.Length > 0 AndAlso response(0) = 1 Then
                    status = Licensing.HostAction.InvalidToken
                    If silent = False Then
                        ReportInvalidLicense(reportLicense)
                    End If
                    Return False
                End If
                If response Is Nothing OrElse response.Length = 0 Then
                    status = Licensing.HostAction.ServerUnavailable
                    If silent = False Then
                        ReportExpiredLicense(reportLicense)
                    End If
                    Return False
                End If
                Dim decrypted() As Byte = {}
                ' The whole reply is decrypted in CBC mode with the given key and IV, using the
                ' algorithm that sj returns.
                Dim crypt As SymmetricAlgorithm = Features.StringLookup.sj()
                crypt.Mode = CipherMode.CBC
                Dim decryptor As ICryptoTransform = crypt.CreateDecryptor(key, iv)
                Dim msDecrypt As MemoryStream = New MemoryStream()
                Dim csDecrypt As CryptoStream = New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Write)
                csDecrypt.Write(response, 0, response.Length)
                ' FlushFinalBlock has to come before ToArray so the last block is written out; bad
                ' padding throws here and goes to the Catch.
                csDecrypt.FlushFinalBlock()
                decrypted = msDecrypt.ToArray()
                msDecrypt.Close()
                csDecrypt.Close()
                ' Signature checking is left to reportLicense; an unverified reply counts as
                ' ServerUnavailable.
                If reportLicense.VerifySignature(decrypted) Then
                    Dim ms As New MemoryStream(decrypted)
                    Dim br As New BinaryReader(ms)
                    ms.Position = 0
                    ' Layout after decryption: an Int32 length N, N bytes of file data, then the
                    ' global packet. A 100-byte result with N = 40 leaves 100 - 4 - 40 = 56 bytes.
                    Dim fileData() As Byte = br.ReadBytes(br.ReadInt32())
                    Dim globalDataPacket() As Byte = br.ReadBytes(CInt(ms.Length - 4L - fileData.Length))
                    br.Close()
                    ' An empty global packet, or one whose type byte is not 0, gives InvalidToken.
                    If globalDataPacket.Length > 0 AndAlso globalDataPacket(0) = 0 Then
                        REM Kontrola uid sess.
                        If BytesMatchAt(sessionId, globalDataPacket, 0, 1, 8) Then
                            Dim guidBytes() As Byte = New Byte(15) {}
                            Array.Copy(globalDataPacket, 9, guidBytes, 0, 16)
                            Dim sessionGuid As Guid = New Guid(guidBytes)
                            Dim prolongValue As Int32 = BitConverter.ToInt32(globalDataPacket, 25)
                            Dim reqTime As Int32 = BitConverter.ToInt32(globalDataPacket, 29)
                            ' The old validator's timer is released before the replacement, so two
                            ' heartbeat timers don't run together.
                            If HeartbeatValidator.Instance IsNot Nothing Then
                                HeartbeatValidator.Instance.ReleaseTimer()
                            End If
                            HeartbeatValidator.Instance = New HeartbeatValidator(sessionValue, appId, sessionGuid, prolongValue, license.ProductName, reqTime, reportLicense)
                            ' The interval is in seconds: 60 gives 60000 ms for both the first
                            ' delay and the period. With 0 the callback runs once at once and does
                            ' not repeat; a negative value throws and goes to the Catch.
                            HeartbeatValidator.Instance.CheckTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf HeartbeatValidator.Instance.OnHeartbeatTick), Nothing, reqTime * 1000, reqTime * 1000)
                            Return True
                        End If
                        status = Licensing.HostAction.ServerUnavailable
                        If silent = False Then
                            ReportExpiredLicense(reportLicense)
                        End If
                        Return False
                    End If
                    status = Licensing.HostAction.InvalidToken
                    If silent = False Then
                        ReportInvalidLicense(reportLicense)
                    End If
                    Return False
                End If
                status = Licensing.HostAction.ServerUnavailable
                If silent = False Then
                    ReportExpiredLicense(reportLicense)
                End If
                Return False
            Catch ex As Exception
                status = Licensing.HostAction.ServerUnavailable
                If silent = False Then
                    ReportExpiredLicense(reportLicense)
                End If
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Sends a final heartbeat with True on process exit. Exceptions are swallowed, so a failed
        ''' call does not surface during shutdown.
        ''' </summary>
        Private Shared Sub OnProcessExit(ByVal sender As Object, ByVal e As EventArgs)
            Try
                If HeartbeatClient.Instance IsNot Nothing Then
                    HeartbeatClient.Instance.OnHeartbeat(True)
                End If
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Follows the steps of TryActivateLicense over a NetTcpBinding channel to the address in
        ''' license.ProductVersion. The request carries the host name in place of a payload. The
        ''' reply is not decrypted; it is checked with LicenseData.ValidateLicense. The channel is
        ''' kept by the new HeartbeatClient.
        ''' </summary>
        Friend Shared Function TryActivateRemoteLicense(ByVal key() As Byte,
            ByVal iv() As Byte,
            ByVal license As LicenseData,
            ByVal reportLicense As LicenseData,
            ByRef status As Licensing.HostAction,
            ByVal silent As Boolean) As Boolean
            Try
                ' The flag makes sure the ProcessExit handler is added only once however often
                ' this runs; it is not guarded by a lock.
                If _exitHandlerRegistered = False Then
                    _exitHandlerRegistered = True
                    AddHandler AppDomain.CurrentDomain.ProcessExit, New EventHandler(AddressOf OnProcessExit)
                End If

                REM Generovani nahodneho unikat. cisla
                Dim sessionId(7) As Byte
                Using rng As RandomNumberGenerator = RandomNumberGenerator.Create()
                    rng.GetBytes(sessionId)
                End Using
                Dim sessionValue As UInt64 = BitConverter.ToUInt64(sessionId, 0)
                Dim appId() As Byte = Encoding.Unicode.GetBytes(BuildLicenseKeySecondary(True, True, True, True, True, True, True))
                Dim hostName() As Byte = Encoding.Unicode.GetBytes(Environment.MachineName)

                ' Layout: byte 0 = 0, bytes 1-8 session id, byte 9 appId length, appId, one
                ' host-name length byte, then the host name. A 20-byte appId and host "PC1" (6
                ' bytes in UTF-16) give 37 bytes. Names over 127 characters overflow the length
                ' byte and end in the Catch.
                Dim request(11 + appId.Length + hostName.Length - 1) As Byte
                request(0) = 0
                Buffer.BlockCopy(sessionId, 0, request, 1, 8)
                REM Unikatni ID session
                request(9) = Convert.ToByte(appId.Length)
                REM Delka identifikatoru aplikace
                Buffer.BlockCopy(appId, 0, request, 10, appId.Length)
                REM Identifikace aplikace
                REM Hostname
                request(10 + appId.Length) = Convert.ToByte(hostName.Length)
                Buffer.BlockCopy(hostName, 0, request, 10 + appId.Length + 1, hostName.Length)

                REM nettcp
                Dim endpoint As New System.ServiceModel.EndpointAddress(New Uri(license.ProductVersion),
                                                                        Array.Empty(Of System.ServiceModel.Channels.AddressHeader)())
                Dim channelFactoryPipe As New System.ServiceModel.ChannelFactory(Of IBytePipe)(New System.ServiceModel.NetTcpBinding(), endpoint)
                ' The proxy and factory are handed to HeartbeatClient below, which keeps them for
                ' later heartbeats.
                Dim pipeProxy As IBytePipe = channelFactoryPipe.CreateChannel()
                Dim response() As Byte = pipeProxy.ProcessBytes(request)

                ' Same handling as the local path: a first byte of 1 is a rejection, and a missing
                ' or empty reply is ServerUnavailable.
                If response IsNot Nothing AndAlso response.Length > 0 AndAlso response(0) = 1 Then
                    status = Licensing.HostAction.InvalidToken
                    If silent = False Then
                        ReportInvalidLicense(reportLicense)
                    End If
                    Return False
                End If
                If response Is Nothing OrElse response.Length = 0 Then
                    status = Licensing.HostAction.ServerUnavailable
                    If silent = False Then
                        ReportExpiredLicense(reportLicense)
                    End If
                    Return False
                End If
                Dim packet() As Byte = response
                ' The raw reply is checked with the shared LicenseData.ValidateLicense, not
                ' reportLicense.VerifySignature, and is parsed with the same layout as the
                ' decrypted local reply.
                If LicenseData.ValidateLicense(packet) Then
                    Dim ms As New MemoryStream(packet)
                    Dim br As New BinaryReader(ms)
                    ms.Position = 0
                    Dim fileData() As Byte = br.ReadBytes(br.ReadInt32())
                    Dim globalDataPacket() As Byte = br.ReadBytes(CInt(ms.Length - 4L - fileData.Length))
                    br.Close()
                    If globalDataPacket.Length > 0 AndAlso globalDataPacket(0) = 0 Then
                        REM Kontrola uid sess.
                        If BytesMatchAt(sessionId, globalDataPacket, 0, 1, 8) Then
                            Dim guidBytes() As Byte = New Byte(15) {}
                            Array.Copy(globalDataPacket, 9, guidBytes, 0, 16)
                            Dim sessionGuid As Guid = New Guid(guidBytes)
                            Dim prolongValue As Int32 = BitConverter.ToInt32(globalDataPacket, 25)
                            Dim reqTime As Int32 = BitConverter.ToInt32(globalDataPacket, 29)
                            ' The previous client is released before it is replaced, so only one
                            ' heartbeat timer runs.
                            If HeartbeatClient.Instance IsNot Nothing Then
                                HeartbeatClient.Instance.Release()
                            End If
                            HeartbeatClient.Instance = New HeartbeatClient(sessionValue, appId, sessionGuid, prolongValue, license.ProductVersion, reqTime, reportLicense, pipeProxy, channelFactoryPipe)
                            ' Interval in seconds, used as in the local path; the timer is stored
                            ' on the new instance.
                            HeartbeatClient.Instance.HeartbeatTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf HeartbeatClient.Instance.OnHeartbeat), Nothing, reqTime * 1000, reqTime * 1000)
                            Return True
                        End If
                        status = Licensing.HostAction.ServerUnavailable
                        If silent = False Then
                            ReportExpiredLicense(reportLicense)
                        End If
                        Return False
                    End If
                    status = Licensing.HostAction.InvalidToken
                    If silent = False Then
                        ReportInvalidLicense(reportLicense)
                    End If
                    Return False
                End If
                status = Licensing.HostAction.ServerUnavailable
                If silent = False Then
                    ReportExpiredLicense(reportLicense)
                End If
                Return False
            Catch ex As Exception
                status = Licensing.HostAction.ServerUnavailable
                If silent = False Then
                    ReportExpiredLicense(reportLicense)
                End If
                Return False
            End Try
        End Function

        ''' <summary>
        ''' Runs a silent license check, with the signature of a BackgroundWorker DoWork handler.
        ''' </summary>
        Private Shared Sub OnBackgroundWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
            CheckLicense(True)
        End Sub

        ''' <summary>
        ''' A non-silent call runs only once, guarded by _initialized; a silent call always runs.
        ''' Sources are read in order: registry, assembly folder and drive scan, then license file,
        ''' each keeping the record with the higher SerialNumber. Only a non-silent call parses the
        ''' record, so a silent call always rebuilds the keys and saves.
        ''' </summary>
        Friend Shared Sub CheckLicense(ByVal silent As Boolean)
            If (_initialized = False OrElse silent) Then
                _initialized = True
                Dim keyText As String = ""
                Dim loaded As Boolean = False
                Dim record As LicenseRecord = Nothing
                Try
                    ' The computed key names the registry key and the license file read below.
                    keyText = ComputeLicenseKey(False)
                    ReadRegistryLicense(record, Nothing, keyText)
                    LoadLicenseFromAssemblyLocation(record, Type.GetTypeFromHandle(h.TypeResolver.e53w34m968awCm9P85taUZe(33554491)), keyText)
                    ReadLicenseFile(record, Nothing, keyText)
                    If silent = False AndAlso record IsNot Nothing AndAlso record.Company IsNot Nothing AndAlso record.Company.Length > 0 Then
                        ' Company holds three backslash-separated key parts. Fewer than three
                        ' parts throws, the Catch swallows it, loaded stays False and the keys are
                        ' rebuilt.
                        Dim parts() As String = record.Company.Split(New Char() {"\"c}, StringSplitOptions.RemoveEmptyEntries)
                        _cachedKeyOne = parts(0).Trim()
                        _cachedKeyTwo = parts(1).Trim()
                        _cachedKeyThree = parts(2).Trim()
                        CachedMachineId = Encoding.Unicode.GetString(Convert.FromBase64String(record.Email))
                        loaded = True
                    End If
                Catch
                End Try

                ' When wp returns 1718264361, any loaded record is dropped and the keys are
                ' rebuilt as below.
                If wp() = 1718264361 Then
                    loaded = False
                End If

                If loaded = False Then
                    _cachedKeyOne = BuildLicenseKey(True, True, True, True, True, True, False)
                    _cachedKeyTwo = BuildLicenseKeyPrimary(True, True, True, True, True, True, False)
                    _cachedKeyThree = BuildLicenseKeySecondary(True, True, True, True, True, True, False)

                    ' Order of preference for the machine id; when all three are empty,
                    ' CachedMachineId keeps its earlier value.
                    If CachedBiosInfo IsNot Nothing AndAlso CachedBiosInfo.Length > 0 Then
                        CachedMachineId = CachedBiosInfo
                    ElseIf _secondaryLicenseName IsNot Nothing AndAlso _secondaryLicenseName.Length > 0 Then
                        CachedMachineId = _secondaryLicenseName
                    ElseIf CachedDiskSerial IsNot Nothing AndAlso CachedDiskSerial.Length > 0 Then
                        CachedMachineId = CachedDiskSerial
                    End If

                    ' A new record is made only when no source gave one, so fields that aren't
                    ' rewritten below are kept from the one found.
                    If record Is Nothing Then record = New LicenseRecord()

                    ' Joins the parts with the same separator string ReadRegistryLicense appends
                    ' to key names.
                    record.Company = _cachedKeyOne & Features.StringLookup.sn(548) & _cachedKeyTwo & Features.StringLookup.sn(548) & _cachedKeyThree
                    record.Email = Convert.ToBase64String(Encoding.Unicode.GetBytes(CachedMachineId))

                    SaveLicense(record, Type.GetTypeFromHandle(h.TypeResolver.e53w34m968awCm9P85taUZe(33554491)), False, keyText)
                End If

                ' The lock makes the check and set of _monitorStarted a single step, so the
                ' monitor starts at most once. It starts only after a non-silent call that loaded
                ' a record. The timer first fires after 500 ms and then every 500 ms.
                SyncLock _syncLock
                    If silent = False Then
                        If (loaded AndAlso _monitorStarted = False) Then
                            _monitorStarted = True
                            LicenseTimer.ActivationTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf LicenseTimer.TryStart), Nothing, 500, 500)
                            AddHandler Licensing.LicenseGate.Initialized, New Licensing.LicenseGate.CallbackHandler(AddressOf UnhookLicenseCheck)
                        End If
                    End If
                End SyncLock
            End If
        End Sub

        ''' <summary>
        ''' Removes itself from LicenseGate.Initialized on the first raise. RemoveHandler matches by
        ''' method and target, so a new delegate removes the one added in CheckLicense; the flag
        ''' stops repeat removal.
        ''' </summary>
        Private Shared Sub UnhookLicenseCheck()
            If _eventUnhooked = False Then
                _eventUnhooked = True
                Try
                    RemoveHandler Licensing.LicenseGate.Initialized, New Licensing.LicenseGate.CallbackHandler(AddressOf UnhookLicenseCheck)
                Catch
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Compares license.ServerName with up to three generated 29-character keys as six
        ''' 4-character groups at offsets 0, 5, 10, 15, 20 and 25, counting only groups whose flag
        ''' is set. The next key source is tried only while mismatches exceed GracePeriodDays. With
        ''' GracePeriodDays 1, two mismatches on the secondary key try the primary; zero there
        ''' stops, and with allowedMismatches 0 the result is True.
        ''' </summary>
        Private Shared Function IsLicenseValid(ByVal allowedMismatches As Integer, ByVal license As LicenseData) As Boolean
            Dim machineKey As String = BuildLicenseKeySecondary(license.AllowCopy, license.act, license.IsSubscription, license.CanExport, license.CanImport, license.AllowRemote, True)
            ' A first key of any other length fails at once. A later key of the wrong length keeps
            ' the earlier count and moves on to the next source.
            If machineKey.Length = 29 Then
                Dim mismatches As Integer = 0
                If (license.CanImport AndAlso license.ServerName.Substring(0, 4) <> machineKey.Substring(0, 4)) Then
                    mismatches += 1
                End If
                If (license.AllowCopy AndAlso license.ServerName.Substring(5, 4) <> machineKey.Substring(5, 4)) Then
                    mismatches += 1
                End If
                If (license.act AndAlso license.ServerName.Substring(10, 4) <> machineKey.Substring(10, 4)) Then
                    mismatches += 1
                End If
                If (license.IsSubscription AndAlso license.ServerName.Substring(15, 4) <> machineKey.Substring(15, 4)) Then
                    mismatches += 1
                End If
                If (license.CanExport AndAlso license.ServerName.Substring(20, 4) <> machineKey.Substring(20, 4)) Then
                    mismatches += 1
                End If
                If (license.AllowRemote AndAlso license.ServerName.Substring(25, 4) <> machineKey.Substring(25, 4)) Then
                    mismatches += 1
                End If

                If (license.GracePeriodDays - mismatches) < 0 Then
                    machineKey = BuildLicenseKeyPrimary(license.AllowCopy, license.act, license.IsSubscription, license.CanExport, license.CanImport, license.AllowRemote, True)
                    If machineKey.Length = 29 Then
                        mismatches = 0
                        If (license.CanImport AndAlso license.ServerName.Substring(0, 4) <> machineKey.Substring(0, 4)) Then
                            mismatches += 1
                        End If
                        If (license.AllowCopy AndAlso license.ServerName.Substring(5, 4) <> machineKey.Substring(5, 4)) Then
                            mismatches += 1
                        End If
                        If (license.act AndAlso license.ServerName.Substring(10, 4) <> machineKey.Substring(10, 4)) Then
                            mismatches += 1
                        End If
                        If (license.IsSubscription AndAlso license.ServerName.Substring(15, 4) <> machineKey.Substring(15, 4)) Then
                            mismatches += 1
                        End If
                        If (license.CanExport AndAlso license.ServerName.Substring(20, 4) <> machineKey.Substring(20, 4)) Then
                            mismatches += 1
                        End If
                        If (license.AllowRemote AndAlso license.ServerName.Substring(25, 4) <> machineKey.Substring(25, 4)) Then
                            mismatches += 1
                        End If
                    End If

                    If (license.GracePeriodDays - mismatches) < 0 Then
                        machineKey = BuildLicenseKey(license.AllowCopy, license.act, license.IsSubscription, license.CanExport, license.CanImport, license.AllowRemote, True)
                        If machineKey.Length = 29 Then
                            mismatches = 0
                            If (license.CanImport AndAlso license.ServerName.Substring(0, 4) <> machineKey.Substring(0, 4)) Then
                                mismatches += 1
                            End If
                            If (license.AllowCopy AndAlso license.ServerName.Substring(5, 4) <> machineKey.Substring(5, 4)) Then
                                mismatches += 1
                            End If
                            If (license.act AndAlso license.ServerName.Substring(10, 4) <> machineKey.Substring(10, 4)) Then
                                mismatches += 1
                            End If
                            If (license.IsSubscription AndAlso license.ServerName.Substring(15, 4) <> machineKey.Substring(15, 4)) Then
                                mismatches += 1
                            End If
                            If (license.CanExport AndAlso license.ServerName.Substring(20, 4) <> machineKey.Substring(20, 4)) Then
                                mismatches += 1
                            End If
                            If (license.AllowRemote AndAlso license.ServerName.Substring(25, 4) <> machineKey.Substring(25, 4)) Then
                                mismatches += 1
                            End If
                        End If

                        ' Last resort: an exact match with the default license text clears the
                        ' count, unless that text equals the lookup string sn(552).
                        If (license.GracePeriodDays - mismatches) < 0 Then
                            machineKey = GetDefaultLicenseText()
                            If license.ServerName = machineKey AndAlso machineKey <> Features.StringLookup.sn(552) Then
                                mismatches = 0
                            End If
                        End If
                    End If
                End If

                ' Fails when mismatches exceed allowedMismatches.
                If (allowedMismatches - mismatches) < 0 Then
                    Return False
                End If
            Else
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' Reads under ComputedMachineKey first when asked, then under CachedLicenseKey.
        ''' ReadRegistryLicense keeps the higher SerialNumber, so the result is the better of the
        ''' two.
        ''' </summary>
        Friend Shared Sub LoadLicenseFromRegistry(ByRef record As LicenseRecord, ByVal location As String, ByVal includeComputed As Boolean)
            If includeComputed Then
                ReadRegistryLicense(record, location, ComputedMachineKey)
            End If
            ReadRegistryLicense(record, location, CachedLicenseKey)
        End Sub

        ''' <summary>
        ''' Opens keys under HKEY_CURRENT_USER read-only. With no location it tries the
        ''' ProductKeyName path, then the ActivationUrlKey path. The string value named by sn(556)
        ''' is decrypted into a new record. Any exception is swallowed and leaves record as it was.
        ''' </summary>
        Friend Shared Sub ReadRegistryLicense(ByRef record As LicenseRecord, ByVal location As String, ByVal keyName As String)
            Try
                Dim productKey As String = ConfigKeys.ProductKeyName
                Dim activationKey As String = ConfigKeys.ActivationUrlKey
                Dim keySuffix As String = keyName & Features.StringLookup.sn(548)
                Dim rootKey As RegistryKey = Nothing
                rootKey = Registry.CurrentUser
                Dim licenseKey As RegistryKey = Nothing
                If location Is Nothing Then
                    licenseKey = rootKey.OpenSubKey(productKey & keySuffix, False)
                    If licenseKey Is Nothing Then
                        licenseKey = rootKey.OpenSubKey(activationKey & keySuffix, False)
                    End If
                Else
                    licenseKey = rootKey.OpenSubKey(location & keySuffix, False)
                End If
                If (licenseKey IsNot Nothing) Then
                    Dim newData As New LicenseRecord()
                    newData.LoadEncrypted(DirectCast(licenseKey.GetValue(Features.StringLookup.sn(556)), String), CipherKey, CipherIv)
                    ' The first record found is taken; the comparison below then sees equal
                    ' serials and keeps it.
                    If record Is Nothing Then
                        record = newData
                    End If
                    ' Only a strictly higher SerialNumber replaces the record; on a tie the
                    ' existing one stays.
                    If newData.SerialNumber > record.SerialNumber Then
                        record = newData
                    End If
                End If
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Two phases, each in its own Try, so a failure reading the assembly folder doesn't skip
        ''' the drive scan. An empty or missing fileName falls back to CachedLicenseKey.
        ''' </summary>
        Friend Shared Sub LoadLicenseFromAssemblyLocation(ByRef record As LicenseRecord, ByVal ownerType As Type, ByVal fileName As String)
            Dim baseFileName As String = CachedLicenseKey
            If (fileName IsNot Nothing AndAlso fileName.Length > 0) Then
                baseFileName = fileName
            End If

            Try
                ' The value sr gives for the owner's assembly is used as a file path, and its
                ' directory is searched for baseFileName.
                If Features.StringLookup.sr(ownerType.Assembly).ToString().Length > 0 AndAlso File.Exists(Features.StringLookup.sr(ownerType.Assembly).ToString()) Then
                    Dim candidate As New LicenseRecord()
                    Dim licenseText As String = ReadAsciiFileSafe(Path.GetDirectoryName(Features.StringLookup.sr(ownerType.Assembly).ToString()), baseFileName)
                    If licenseText IsNot Nothing AndAlso licenseText.Length > 0 Then
                        candidate.LoadEncrypted(licenseText, CipherKey, CipherIv)
                        If record Is Nothing Then
                            record = candidate
                        End If
                        If candidate.SerialNumber > record.SerialNumber Then
                            record = candidate
                        End If
                    End If
                End If
            Catch
            End Try

            Try
                ' Start letter: the first UTF-8 byte of the name; above 26 only its low 4 bits are
                ' kept; then 64 is added. "L" (76) gives 12 + 64 = 76, so the scan begins at "M".
                ' An empty name throws here and the outer Catch skips all scanning.
                Dim startLetter As Integer = Encoding.UTF8.GetBytes(baseFileName)(0)
                startLetter = startLetter And 255
                If startLetter > 26 Then
                    startLetter = startLetter And 15
                End If
                startLetter = startLetter + 64

                ' The personal folder is scanned first, then each ready drive whose format and
                ' type match two lookup strings. Each drive has its own Try, so one failing drive
                ' doesn't stop the loop.
                ScanDriveForLicense(Environment.GetFolderPath(Environment.SpecialFolder.Personal), baseFileName, startLetter, record)

                Dim allDrives As DriveInfo() = DriveInfo.GetDrives()
                For Each drive As DriveInfo In allDrives
                    Try
                        If drive.IsReady AndAlso drive.DriveFormat = Features.StringLookup.sn(560) AndAlso drive.DriveType.ToString().ToUpper() = Features.StringLookup.sn(564) Then
                            ScanDriveForLicense(drive.Name, baseFileName, startLetter, record)
                        End If
                    Catch
                    End Try
                Next
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Tries up to 26 letters, starting one past startLetter and wrapping from Z (90) to A
        ''' (65); from 76 it goes M to Z, then A to L. For the first letter with a matching folder
        ''' under rootPath, it reads the license file in the first such folder and stops, whether or
        ''' not that gives a record.
        ''' </summary>
        Private Shared Sub ScanDriveForLicense(ByVal rootPath As String, ByVal baseFileName As String, ByVal startLetter As Integer, ByRef record As LicenseRecord)
            Try
                Dim letter As Byte = CByte(startLetter And 255)
                For index As Integer = 0 To 25
                    letter = CByte(letter + 1)
                    If letter > 90 Then
                        letter = 65
                    End If
                    Dim searchRoot As String = rootPath
                    Dim asciiEncoding As Encoding = Encoding.ASCII
                    Dim folders As String()
                    Dim candidate As LicenseRecord
                    Dim licenseText As String
                    Dim letterBytes(0) As Byte
                    letterBytes(0) = letter
                    ' The folder pattern is the letter followed by the lookup string sn(568). Only
                    ' direct children of rootPath are searched, and an unreadable root ends the
                    ' scan through the outer Catch.
                    folders = Directory.GetDirectories(searchRoot, asciiEncoding.GetString(letterBytes) & Features.StringLookup.sn(568))
                    If folders IsNot Nothing AndAlso folders.Length > 0 Then
                        Try
                            candidate = New LicenseRecord()
                            licenseText = ReadAsciiFileSafe(folders(0), baseFileName)
                            If licenseText IsNot Nothing AndAlso licenseText.Length > 0 Then
                                candidate.LoadEncrypted(licenseText, CipherKey, CipherIv)
                                If record Is Nothing Then
                                    record = candidate
                                End If
                                If candidate.SerialNumber > record.SerialNumber Then
                                    record = candidate
                                End If
                            End If
                            ' The scan stops after the first matching letter, even when its file
                            ' is missing or empty.
                            Exit For
                        Catch
                            Exit For
                        End Try
                    End If
                Next
            Catch
            End Try
        End Sub

    End Class
End Namespace
