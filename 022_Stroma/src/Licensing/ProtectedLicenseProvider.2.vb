' Supplies a xorshift pseudo-random generator whose four shared words _randomStateA to
' _randomStateD advance once per draw, plus license checks built on it. Two activation routines
' send an 8-byte random nonce and machine data to a server and accept the reply only if it echoes
' that nonce back. On success they replace a shared checker singleton and start a timer that runs
' every TTL seconds. Each failure sets licError and, unless inhouseMode is set, calls
' ShowErrorAndExit or ShowWarningAndExit. RefreshLicenseState merges stored licenses from the
' registry, files and drives, keeping the highest Revision, and regenerates and saves one when
' none is usable.
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32
Imports App.Licensing

Namespace Licensing

    Partial Friend Class ProtectedLicenseProvider
        Inherits System.ComponentModel.LicenseProvider

#Region "Variables"

        ''' <summary>
        ''' Single-bit cursor into _bitBuffer for NextBit. A fresh 32-bit word is drawn only when
        ''' this equals 1; the mask is then set to bit 31 and walks down one bit per call.
        ''' </summary>
        Private _bitMask As UInteger
#End Region

#Region "Random"

        ''' <summary>
        ''' Advances the generator one step and keeps the low 31 bits. Integer.MaxValue is rejected
        ''' by recursing, so results lie in 0 to 2147483646. For example, a new D of &amp;HFFFFFFFF
        ''' masks to &amp;H7FFFFFFF and triggers another draw.
        ''' </summary>
        Friend Function NextInt() As Integer
            ' Xorshift algorithm
            Dim t As UInteger = _randomStateA Xor (_randomStateA << 11)
            ' t must be taken from the old A before the words shift down one slot. D is then the
            ' only word built from new bits, and every Next method reads its output from D.
            _randomStateA = _randomStateB
            _randomStateB = _randomStateC
            _randomStateC = _randomStateD
            _randomStateD = _randomStateD Xor (_randomStateD >> 19) Xor (t Xor (t >> 8))
            ' Clearing bit 31 keeps the value within Integer range before CInt converts it.
            Dim value As UInteger = _randomStateD And &H7FFFFFFFUI
            ' Each retry consumes another generator step, so a rejected value still moves the
            ' shared state on.
            If value = &H7FFFFFFFUI Then Return NextInt()
            Return CInt(value)
        End Function
        ''' <summary>
        ''' Scales the low 31 bits of the new D by 1/2^31 and multiplies by maxValue, then
        ''' truncates. The result lies from 0 to maxValue-1, and 0 when maxValue is 0. For example,
        ''' low bits 2^30 give 0.5, and with maxValue 10 the result is 5. A negative maxValue throws
        ''' before the state moves.
        ''' </summary>
        Friend Function NextIntBelow(ByVal maxValue As Integer) As Integer
            If maxValue < 0 Then Throw New Exception(d.ResourceCrypto.DecryptString(152) & maxValue.ToString() & d.ResourceCrypto.DecryptString(156))
            Dim t As UInteger = _randomStateA Xor (_randomStateA << 11)
            _randomStateA = _randomStateB
            _randomStateB = _randomStateC
            _randomStateC = _randomStateD
            _randomStateD = _randomStateD Xor (_randomStateD >> 19) Xor (t Xor (t >> 8))
            Return CInt(Math.Truncate(4.656612873077393E-10 * (Integer.MaxValue And CInt(_randomStateD)) * maxValue))
        End Function
        ''' <summary>
        ''' Any raw result outside [minValue, maxValue] is replaced by maxValue, so callers always
        ''' get a value inside the bounds.
        ''' </summary>
        Friend Function NextIntInRange(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
            Dim randomNumber As Integer = NextRangeRaw(minValue, maxValue)
            If randomNumber < minValue OrElse randomNumber > maxValue Then Return maxValue
            Return randomNumber
        End Function
        ''' <summary>
        ''' Throws when minValue &gt; maxValue. Otherwise it adds a scaled fraction of the span to
        ''' minValue. For example, with min 10, max 20 and a fraction of 0.25, the result is 10 +
        ''' Truncate(2.5) = 12. In the normal path the fraction is below 1, so maxValue itself is
        ''' not reached.
        ''' </summary>
        Private Function NextRangeRaw(ByVal minValue As Integer, ByVal maxValue As Integer) As Integer
            If minValue > maxValue Then Throw New Exception(d.ResourceCrypto.DecryptString(160))
            Dim t As UInteger = _randomStateA Xor (_randomStateA << 11)
            _randomStateA = _randomStateB
            _randomStateB = _randomStateC
            _randomStateC = _randomStateD
            Dim range As Integer = maxValue - minValue
            ' A negative range means the Int32 subtraction wrapped. The span is then recomputed in
            ' Long and scaled by the full 32-bit D over 2^32 instead of 31 bits over 2^31.
            If range < 0 Then
                _randomStateD = _randomStateD Xor (_randomStateD >> 19) Xor (t Xor (t >> 8))
                Return minValue + CInt(Math.Truncate(2.3283064365386963E-10 * _randomStateD * (CLng(maxValue) - CLng(minValue))))
            End If
            _randomStateD = _randomStateD Xor (_randomStateD >> 19) Xor (t Xor (t >> 8))
            Return minValue + CInt(Math.Truncate(4.656612873077393E-10 * (Integer.MaxValue And CInt(_randomStateD)) * range))
        End Function
        ''' <summary>
        ''' Uses the low 31 bits of D divided by 2^31, giving 0 up to just under 1. For example, low
        ''' bits 2^30 give 0.5.
        ''' </summary>
        Friend Function NextDouble() As Double
            ' Returns a random double between 0 and 1
            Dim t As UInteger = _randomStateA Xor (_randomStateA << 11)
            _randomStateA = _randomStateB
            _randomStateB = _randomStateC
            _randomStateC = _randomStateD
            _randomStateD = _randomStateD Xor (_randomStateD >> 19) Xor (t Xor (t >> 8))
            Return 4.656612873077393E-10 * (Integer.MaxValue And CInt(_randomStateD))
        End Function
        ''' <summary>
        ''' Runs the same xorshift step on local copies of the four words and writes each output
        ''' word low byte first. Whole words fill groups of four bytes; one extra word supplies the
        ''' last one to three bytes, and its unused high bytes are dropped. An empty buffer writes
        ''' nothing and leaves the state unchanged.
        ''' </summary>
        Friend Sub FillRandomBytes(ByVal buffer As Byte())
            Dim y As UInteger = _randomStateA
            Dim z As UInteger = _randomStateB
            Dim w As UInteger = _randomStateC
            Dim x As UInteger = _randomStateD
            Dim i As Integer = 0
            ' Xorshift algorithm
            Dim t As UInteger
            ' limit = Length - 3 lets the loop run only while four bytes remain. For length 6,
            ' limit is 3: the loop writes bytes 0 to 3, stops at i = 4, and the tail writes bytes
            ' 4 and 5. For length 4, the loop runs once and the tail is skipped.
            Dim limit As Integer = buffer.Length - 3
            While i < limit
                t = y Xor (y << 11)
                y = z
                z = w
                w = x
                x = x Xor (x >> 19) Xor (t Xor (t >> 8))
                buffer(i) = CByte(x And &HFFUI)
                i += 1
                buffer(i) = CByte((x >> 8) And &HFFUI)
                i += 1
                buffer(i) = CByte((x >> 16) And &HFFUI)
                i += 1
                buffer(i) = CByte((x >> 24) And &HFFUI)
                i += 1
            End While
            ' Tail for lengths not divisible by 4. It draws one more word, and each nested test
            ' stops at the end of the buffer.
            If i < buffer.Length Then
                t = y Xor (y << 11)
                y = z
                z = w
                w = x
                x = x Xor (x >> 19) Xor (t Xor (t >> 8))
                buffer(i) = CByte(x And &HFFUI)
                i += 1
                If i < buffer.Length Then
                    buffer(i) = CByte((x >> 8) And &HFFUI)
                    i += 1
                    If i < buffer.Length Then
                        buffer(i) = CByte((x >> 16) And &HFFUI)
                        i += 1
                        If i < buffer.Length Then
                            buffer(i) = CByte((x >> 24) And &HFFUI)
                        End If
                    End If
                End If
            End If
            ' If the length of buffer is not evenly divisible by 4, it can be filled with the bytes from x.
            ' Xorshift complete
            _randomStateA = y
            ' Writing the locals back only after both phases keeps the shared sequence continuous.
            ' Without it, the next call would repeat the same words.
            _randomStateB = z
            _randomStateC = w
            _randomStateD = x
        End Sub
        ''' <summary>
        ''' Returns the full 32-bit D with no masking, so every UInteger value is possible.
        ''' </summary>
        Friend Function NextUIntRaw() As UInteger
            Dim t As UInteger = _randomStateA Xor (_randomStateA << 11)
            _randomStateA = _randomStateB
            _randomStateB = _randomStateC
            _randomStateC = _randomStateD
            _randomStateD = _randomStateD Xor (_randomStateD >> 19) Xor (t Xor (t >> 8))
            Return _randomStateD
        End Function
        ''' <summary>
        ''' Unlike NextInt, this keeps Integer.MaxValue: the low 31 bits are returned as they are,
        ''' covering 0 to 2147483647.
        ''' </summary>
        Friend Function NextPositiveInt() As Integer
            ' Xorshift algorithm
            Dim t As UInteger = _randomStateA Xor (_randomStateA << 11)
            _randomStateA = _randomStateB
            _randomStateB = _randomStateC
            _randomStateC = _randomStateD
            _randomStateD = _randomStateD Xor (_randomStateD >> 19) Xor (t Xor (t >> 8))
            Return Integer.MaxValue And CInt(_randomStateD)
        End Function
        ''' <summary>
        ''' Hands out one bit per call, most significant first, so one generator step serves 32
        ''' calls. It returns True when the selected bit is 0.
        ''' </summary>
        Friend Function NextBit() As Boolean
            If _bitMask = 1UI Then
                Dim t As UInteger = _randomStateA Xor (_randomStateA << 11)
                _randomStateA = _randomStateB
                _randomStateB = _randomStateC
                _randomStateC = _randomStateD
                _randomStateD = _randomStateD Xor (_randomStateD >> 19) Xor (t Xor (t >> 8))
                _bitBuffer = _randomStateD
                _bitMask = &H80000000UI
                Return (_bitBuffer And _bitMask) = 0UI
            End If
            ' Moves to the next lower bit of the buffered word. After bit 0 is used, the mask
            ' equals 1 and the next call draws a new word.
            _bitMask = _bitMask >> 1
            Return (_bitBuffer And _bitMask) = 0UI
        End Function
#End Region
#Region "Ilexapp"

        Private Sub NoOp()
        End Sub
        ''' <summary>
        ''' Timer handler comparing now with the previous tick in 100-nanosecond file-time units,
        ''' where 10000000 is one second. When the readings differ by less than one second in either
        ''' direction, the process is ended with exit code 1. For example, ticks at 12:00:00.0 and
        ''' 12:00:00.4 differ by 4000000 and terminate the process. _lastCheckTime is updated only
        ''' when the process survives.
        ''' </summary>
        Private Shared Sub CheckClockRollback(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
            If Math.Abs(Date.Now.ToFileTimeUtc() - _lastCheckTime.ToFileTimeUtc()) < 10000000L Then
                TerminateProcess(GetCurrentProcess(), 1)
            End If
            _lastCheckTime = Date.Now
        End Sub
        ''' <summary>
        ''' Compares length bytes of key from start with data from offset. It returns False instead
        ''' of throwing when either range runs past its array, and True for length 0 within bounds.
        ''' The activation routines use it to compare nonce bytes 0 to 7 with challenge bytes 1 to
        ''' 8.
        ''' </summary>
        Private Shared Function MatchBytesAt(ByVal key As Byte(), ByVal data As Byte(), ByVal start As Integer, ByVal offset As Integer, ByVal length As Integer) As Boolean
            If start + length > key.Length OrElse offset + length > data.Length Then
                Return False
            End If
            For i As Integer = 0 To length - 1
                If key(start + i) <> data(offset + i) Then
                    Return False
                End If
            Next
            Return True
        End Function
        ''' <summary>
        ''' Shows ProductCode only when AllowSnapshots is set. With AllowCustomFields, it first
        ''' optionally starts the reminder timer, whose due time ExpiryDays System.Threading.Timer
        ''' reads as milliseconds and whose period is 30 seconds. It then disables the main window,
        ''' ignoring errors such as a missing handle. After the message, AllowCustomFields alone
        ''' decides whether the process is terminated.
        ''' </summary>
        Private Shared Sub ShowErrorAndExit(ByVal lc As LicenseData2)
            If lc.AllowSnapshots Then
                Dim message As String = lc.ProductCode
                If lc.AllowCustomFields Then
                    If IsActivated Then
                        Dim callback As New LicenseExpiryCallback()
                        LicenseExpiryCallback.ReminderTimer = New System.Threading.Timer(AddressOf callback.OnReminder, Nothing, ExpiryDays, 30000)
                    End If
                    Try
                        EnableWindow(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, False)
                    Catch
                    End Try
                End If
                ShowMessage(message)
            End If
            If lc.AllowCustomFields Then
                Try
                    TerminateProcess(GetCurrentProcess(), 1)
                Catch
                End Try
            End If

        End Sub
        ''' <summary>
        ''' Same sequence as ShowErrorAndExit, but gated by AllowEncryption and showing
        ''' SignatureText. Termination still depends only on AllowCustomFields.
        ''' </summary>
        Private Shared Sub ShowWarningAndExit(ByVal lc As LicenseData2)
            If lc.AllowEncryption Then
                Dim message As String = lc.SignatureText
                If lc.AllowCustomFields Then
                    If IsActivated Then
                        Dim callback As New LicenseExpiryCallback()
                        LicenseExpiryCallback.ReminderTimer = New System.Threading.Timer(AddressOf callback.OnReminder, Nothing, ExpiryDays, 30000)
                    End If
                    Try
                        EnableWindow(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, False)
                    Catch
                    End Try
                End If
                ShowMessage(message)
            End If
            If lc.AllowCustomFields Then
                Try
                    TerminateProcess(GetCurrentProcess(), 1)
                Catch
                End Try
            End If

        End Sub
        ''' <summary>
        ''' Activates through ActivationInvoker and requires the reply to be decrypted with the
        ''' given key and IV. The nonce rb is sent to the server and must come back in the reply;
        ''' its UInt64 form wa goes to the new LicenseChecker. Any exception, including a short
        ''' reply or bad padding, ends in the Catch below and is reported as KeyNotFound.
        ''' </summary>
        Friend Shared Function ValidateLicenseResponse(ByVal encryptionKey As Byte(), ByVal encryptionVector As Byte(), ByVal utilName As Byte(), ByVal lc As LicenseData2, ByVal pc As LicenseData2, ByRef licError As HostAction, ByVal inhouseMode As Boolean) As Boolean
            Try
                Dim rb() As Byte = New Byte(7) {}
                Using rr As RandomNumberGenerator = RandomNumberGenerator.Create()
                    rr.GetBytes(rb)
                End Using
                Dim wa As ULong = BitConverter.ToUInt64(rb, 0)
                Dim machineName As Byte() = System.Text.Encoding.Unicode.GetBytes(BuildKeyV3(True, True, True, True, True, True, True))
                Dim utilenbytes As Byte() = BitConverter.GetBytes(utilName.Length)
                ' Request layout: byte 0 is 0, bytes 1 to 8 hold the nonce, byte 9 the machine-key
                ' length, bytes 10 to 13 the Int32 utilName length, then the machine key and
                ' utilName. New Byte(13+m+u) allocates exactly 14+m+u bytes. For example, m = 58
                ' and u = 10 give 82 bytes, with utilName at offsets 72 to 81. Convert.ToByte
                ' throws if the machine key exceeds 255 bytes.
                Dim licneccontent As Byte() = New Byte(13 + machineName.Length + utilName.Length) {}
                licneccontent(0) = 0
                Array.Copy(rb, 0, licneccontent, 1, 8)
                licneccontent(9) = Convert.ToByte(machineName.Length)
                Array.Copy(utilenbytes, 0, licneccontent, 10, 4)
                Array.Copy(machineName, 0, licneccontent, 14, machineName.Length)
                Array.Copy(utilName, 0, licneccontent, 14 + machineName.Length, utilName.Length)
                Dim db As New ActivationInvoker(lc.ProductName)
                Dim xqn As Byte() = db.SendActivation(licneccontent)
                ' A reply whose first byte is 1 means the server refused for capacity and maps to
                ' ServerLimit. A null or empty reply maps to KeyNotFound; the null test must come
                ' first for this branch to be safe.
                If xqn IsNot Nothing AndAlso xqn.Length > 0 AndAlso xqn(0) = CByte(1) Then
                    licError = HostAction.ServerLimit
                    If Not inhouseMode Then
                        ShowWarningAndExit(pc)
                    End If
                    Return False
                ElseIf xqn Is Nothing OrElse xqn.Length = 0 Then
                    licError = HostAction.KeyNotFound
                    If Not inhouseMode Then
                        ShowErrorAndExit(pc)
                    End If
                    Return False
                End If
                Dim ufm As Byte() = New Byte() {}
                Dim fsq As SymmetricAlgorithm = d.ResourceCrypto.CreateAlgorithm()
                fsq.Mode = CipherMode.CBC
                ' The whole reply is decrypted into memory with a CBC decryptor from the shared
                ' algorithm before verification.
                Dim encryptor As ICryptoTransform = fsq.CreateDecryptor(encryptionKey, encryptionVector)
                Dim leo As New MemoryStream
                Dim lem As New CryptoStream(leo, encryptor, CryptoStreamMode.Write)
                lem.Write(xqn, 0, xqn.Length)
                ' FlushFinalBlock processes the last block and strips padding. A wrong key, IV or
                ' length makes it throw, and the outer Catch turns that into KeyNotFound.
                lem.FlushFinalBlock()
                ufm = leo.ToArray
                leo.Close()
                lem.Close()
                If pc.VerifyResponse(ufm) Then
                    Dim responseStream As New MemoryStream(ufm)
                    Dim reader As New BinaryReader(responseStream)
                    responseStream.Position = 0
                    Dim licenseLength As Integer = reader.ReadInt32()
                    Dim responseLicense As Byte() = reader.ReadBytes(licenseLength)
                    ' Reply layout: an Int32 license length, the license bytes, then everything
                    ' left as the challenge. For example, a 100-byte reply with a 60-byte license
                    ' leaves 36 challenge bytes.
                    Dim responseChallenge As Byte() = reader.ReadBytes(CInt(responseStream.Length - 4 - responseLicense.Length))
                    reader.Close()
                    ' Challenge layout: byte 0 is a status that must be 0, bytes 1 to 8 echo the
                    ' nonce, 9 to 24 hold a GUID, 25 to 28 a client count and 29 to 32 the TTL. A
                    ' challenge shorter than 33 bytes throws in ToInt32 and is treated as
                    ' KeyNotFound.
                    If responseChallenge.Length > 0 AndAlso responseChallenge(0) = CByte(0) Then
                        ' A nonce mismatch rejects replies that were not produced for this
                        ' request.
                        If MatchBytesAt(rb, responseChallenge, 0, 1, 8) = True Then
                            Dim machineID As Byte() = New Byte(15) {}
                            ' Bytes aus dem Challenge Kopieren
                            Array.Copy(responseChallenge, 9, machineID, 0, 16)
                            Dim vn As New Guid(machineID)
                            Dim vo As Integer = BitConverter.ToInt32(responseChallenge, 25) 'Clients
                            Dim vu As Integer = BitConverter.ToInt32(responseChallenge, 29) 'TTL
                            ' The previous checker is released before it is replaced, so only one
                            ' instance is live at a time.
                            If LicenseChecker.Instance IsNot Nothing Then
                                LicenseChecker.Instance.ReleaseInstance()
                            End If
                            LicenseChecker.Instance = New LicenseChecker(wa, machineName, vn, vo, lc.ProductName, vu, pc)
                            ' TTL is in seconds and scaled to milliseconds for both due time and
                            ' period. For example, a TTL of 60 runs CheckExpiry every 60000 ms.
                            LicenseChecker.Instance.ExpiryTimer = New System.Threading.Timer(AddressOf LicenseChecker.Instance.CheckExpiry, Nothing, vu * 1000, vu * 1000)
                            Return True
                        Else
                            licError = HostAction.KeyNotFound
                            If Not inhouseMode Then
                                ShowErrorAndExit(pc)
                            End If
                            Return False
                        End If
                    Else
                        licError = HostAction.ServerLimit
                        If Not inhouseMode Then
                            ShowWarningAndExit(pc)
                        End If
                        Return False
                    End If

                Else
                    licError = HostAction.KeyNotFound
                    If Not inhouseMode Then
                        ShowErrorAndExit(pc)
                    End If
                    Return False
                End If
            Catch
                ' Every unexpected failure, including network errors, lands here and is reported
                ' like a missing key.
                licError = HostAction.KeyNotFound
                If Not inhouseMode Then
                    ShowErrorAndExit(pc)
                End If
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Runs at process exit once registered. It makes a final ValidateLicense(True) call on the
        ''' cache singleton and swallows errors so shutdown continues.
        ''' </summary>
        Private Shared Sub OnProcessExit(ByVal sender As Object, ByVal e As EventArgs)
            Try
                If LicenseCache2.Instance IsNot Nothing Then
                    LicenseCache2.Instance.ValidateLicense(True)
                End If
            Catch
            End Try
        End Sub
        ''' <summary>
        ''' Remote variant that calls a NetTcp service at the URI in lc.ProductVersion. The reply is
        ''' not decrypted here; it is checked with the shared LicenseData2.VerifyLicense instead of
        ''' pc.VerifyResponse. The reply and challenge are then parsed as in
        ''' ValidateLicenseResponse.
        ''' </summary>
        Friend Shared Function ValidateLicenseRemote(ByVal encryptionKey As Byte(), ByVal encryptionVector As Byte(), ByVal lc As LicenseData2, ByVal pc As LicenseData2, ByRef licError As HostAction, ByVal inhouseMode As Boolean) As Boolean
            Try
                ' The flag keeps the exit handler from being added more than once across repeated
                ' activations.
                If Not _exitHookAttached Then
                    _exitHookAttached = True
                    AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf OnProcessExit
                End If
                Dim rb() As Byte = New Byte(7) {}
                Using rr As RandomNumberGenerator = RandomNumberGenerator.Create()
                    rr.GetBytes(rb)
                End Using
                Dim wa As ULong = BitConverter.ToUInt64(rb, 0)
                Dim machineName As Byte() = System.Text.Encoding.Unicode.GetBytes(BuildKeyV3(True, True, True, True, True, True, True))
                Dim utilname As Byte() = System.Text.Encoding.Unicode.GetBytes(Environment.MachineName)
                ' Layout: byte 0 is 0, bytes 1 to 8 hold the nonce, byte 9 the machine-key length,
                ' then the key, then a one-byte machine-name length and the UTF-16 machine name.
                ' New Byte(10+m+u) gives exactly 11+m+u bytes. For example, the name PC01 takes 8
                ' bytes. Each length must fit in a byte, or Convert.ToByte throws into the Catch.
                Dim licneccontent As Byte() = New Byte(10 + machineName.Length + utilname.Length) {}
                licneccontent(0) = 0
                Array.Copy(rb, 0, licneccontent, 1, 8)
                licneccontent(9) = Convert.ToByte(machineName.Length)
                Array.Copy(machineName, 0, licneccontent, 10, machineName.Length)
                licneccontent(10 + machineName.Length) = Convert.ToByte(utilname.Length)
                Array.Copy(utilname, 0, licneccontent, 11 + machineName.Length, utilname.Length)
                Dim endPoint As New System.ServiceModel.EndpointAddress(New Uri(lc.ProductVersion), New System.ServiceModel.Channels.AddressHeader(-1) {})
                Dim myCFactory As New System.ServiceModel.ChannelFactory(Of IActivationContract)(New System.ServiceModel.NetTcpBinding(), endPoint)
                Dim myc As IActivationContract = myCFactory.CreateChannel()
                ' The channel stays open after this call because the new LicenseCache2 below
                ' receives both the channel and its factory for later refreshes.
                Dim result As Byte() = myc.EIGwTGOrLkVIf0FnPhJw9iR(licneccontent)
                If result IsNot Nothing AndAlso result.Length > 0 AndAlso result(0) = CByte(1) Then
                    licError = HostAction.ServerLimit
                    If Not inhouseMode Then
                        ShowWarningAndExit(pc)
                    End If
                    Return False
                ElseIf result Is Nothing OrElse result.Length = 0 Then
                    licError = HostAction.KeyNotFound
                    If Not inhouseMode Then
                        ShowErrorAndExit(pc)
                    End If
                    Return False
                End If
                Dim lceb As Byte() = result
                If LicenseData2.VerifyLicense(lceb) Then
                    Dim responseStream As MemoryStream = New MemoryStream(lceb)
                    Dim reader As New BinaryReader(responseStream)
                    responseStream.Position = 0
                    Dim licenseLength As Integer = reader.ReadInt32()
                    Dim responseLicense As Byte() = reader.ReadBytes(licenseLength)
                    Dim responseChallenge As Byte() = reader.ReadBytes(CInt(responseStream.Length - 4 - responseLicense.Length))
                    reader.Close()
                    If responseChallenge.Length > 0 AndAlso responseChallenge(0) = CByte(0) Then
                        If MatchBytesAt(rb, responseChallenge, 0, 1, 8) = True Then
                            Dim machineID As Byte() = New Byte(15) {}
                            ' Bytes aus dem Challenge Kopieren
                            Array.Copy(responseChallenge, 9, machineID, 0, 16)
                            Dim endPoint2 As New Guid(machineID)
                            Dim clients As Integer = BitConverter.ToInt32(responseChallenge, 25)
                            Dim TTL As Integer = BitConverter.ToInt32(responseChallenge, 29)
                            ' Only the old instance's refresh timer is released before the new
                            ' instance replaces it.
                            If LicenseCache2.Instance IsNot Nothing Then
                                LicenseCache2.Instance.ReleaseRefreshTimer()
                            End If
                            LicenseCache2.Instance = New LicenseCache2(wa, machineName, endPoint2, clients, lc.ProductVersion, TTL, pc, myc, myCFactory)
                            ' ValidateLicense runs every TTL seconds, which is also the first
                            ' delay.
                            LicenseCache2.Instance.RefreshTimer = New System.Threading.Timer(AddressOf LicenseCache2.Instance.ValidateLicense, Nothing, TTL * 1000, TTL * 1000)
                            Return True
                        Else
                            licError = HostAction.KeyNotFound
                            If Not inhouseMode Then
                                ShowErrorAndExit(pc)
                            End If
                            Return False
                        End If
                    Else
                        licError = HostAction.ServerLimit
                        If Not inhouseMode Then
                            ShowWarningAndExit(pc)
                        End If
                        Return False
                    End If
                Else
                    licError = HostAction.KeyNotFound
                    If Not inhouseMode Then
                        ShowErrorAndExit(pc)
                    End If
                    Return False
                End If
            Catch
                licError = HostAction.KeyNotFound
                If Not inhouseMode Then
                    ShowErrorAndExit(pc)
                End If
                Return False
            End Try
        End Function
        ''' <summary>
        ''' BackgroundWorker entry point. It forces a refresh with threadstart True on the worker
        ''' thread.
        ''' </summary>
        Private Shared Sub OnBackgroundWork(ByVal sender As Object, ByVal e As DoWorkEventArgs)
            RefreshLicenseState(True)
        End Sub
        ''' <summary>
        ''' Runs on the first call, or on every call with threadstart True. Each reader may replace
        ''' profi only with a license of higher Revision. With threadstart True, the identity
        ''' parsing is skipped, so NewValfound stays False and a generated license is always saved.
        ''' </summary>
        Friend Shared Sub RefreshLicenseState(ByVal threadstart As Boolean)
            If Not _initialized OrElse threadstart Then
                _initialized = True
                Dim aParamIVC As String = ""
                Dim NewValfound As Boolean = False
                Dim profi As LicenseData = Nothing
                Try
                    aParamIVC = BuildLicenseKey(False)
                    ReadRegistryLicense(profi, Nothing, aParamIVC)
                    ReadLicenseFromLocations(profi, Type.GetTypeFromHandle(j.TypeHandles.GetTypeHandle(33554486)), aParamIVC)
                    LoadLicenseFromCommonData(profi, Nothing, aParamIVC)
                    ' IdentityText must split on backslashes into at least three parts. Fewer
                    ' parts throw, the error is swallowed and NewValfound stays False, so a new
                    ' license is generated.
                    If Not threadstart AndAlso profi IsNot Nothing AndAlso profi.IdentityText IsNot Nothing AndAlso profi.IdentityText.Length > 0 Then
                        Dim words() As String
                        Dim chars(0) As Char
                        chars(0) = "\"c
                        words = profi.IdentityText.Split(chars, StringSplitOptions.RemoveEmptyEntries)
                        LicenseOwner = words(0).Trim
                        LicenseEdition = words(1).Trim
                        LicenseSerial = words(2).Trim
                        ActivationKey = Encoding.Unicode.GetString(Convert.FromBase64String(profi.KeyText))
                        NewValfound = True
                    End If
                Catch
                End Try
                ' When ReadCheckValue returns the value compared here, any stored identity is
                ' discarded and replaced by generated values.
                If ReadCheckValue() = 1718264361 Then
                    NewValfound = False
                End If
                If Not NewValfound Then
                    LicenseOwner = BuildKeyV1(True, True, True, True, True, True, False)
                    LicenseEdition = BuildKeyV2(True, True, True, True, True, True, False)
                    LicenseSerial = BuildKeyV3(True, True, True, True, True, True, False)
                    ' The activation key is taken from the first non-empty of _activationCode,
                    ' _cachedKeyC and _cachedKeyB. If all are empty, ActivationKey keeps its
                    ' current value.
                    If _activationCode IsNot Nothing AndAlso _activationCode.Length > 0 Then
                        ActivationKey = _activationCode
                    ElseIf _cachedKeyC IsNot Nothing AndAlso _cachedKeyC.Length > 0 Then
                        ActivationKey = _cachedKeyC
                    ElseIf _cachedKeyB IsNot Nothing AndAlso _cachedKeyB.Length > 0 Then
                        ActivationKey = _cachedKeyB
                    End If
                    If profi Is Nothing Then
                        profi = New LicenseData
                    End If
                    profi.IdentityText = LicenseOwner & d.ResourceCrypto.DecryptString(164) & LicenseEdition & d.ResourceCrypto.DecryptString(164) & LicenseSerial
                    profi.KeyText = Convert.ToBase64String(Encoding.Unicode.GetBytes(ActivationKey))
                    SaveLicense(profi, Type.GetTypeFromHandle(j.TypeHandles.GetTypeHandle(33554486)), False, aParamIVC)
                End If
                ' Inside the lock, _isRevoked ensures the 500 ms timer and the Refreshed
                ' subscription are created only once, and only on a non-thread call that found a
                ' stored identity.
                SyncLock _stateLock
                    If Not threadstart Then
                        If NewValfound AndAlso Not _isRevoked Then
                            _isRevoked = True
                            ExpiryTimerHolder.ExpiryTimer = New System.Threading.Timer(AddressOf ExpiryTimerHolder.StartExpiryTimerOnce, Nothing, 500, 500)
                            AddHandler LicenseGate.Refreshed, AddressOf UnsubscribeMonitor
                        End If
                    End If
                End SyncLock
            End If
        End Sub
        ''' <summary>
        ''' On the first Refreshed event, sets _isTrialMode and unsubscribes itself. Any later call
        ''' exits at the flag.
        ''' </summary>
        Private Shared Sub UnsubscribeMonitor()
            If _isTrialMode Then Exit Sub
            _isTrialMode = True
            Try
                RemoveHandler LicenseGate.Refreshed, AddressOf UnsubscribeMonitor
            Catch
            End Try
        End Sub
        ''' <summary>
        ''' Counts mismatches, called abuse, between CompanyName and a 29-character generated key.
        ''' Six four-character groups are compared at offsets 0, 5, 10, 15 and 20 (characters 4, 9,
        ''' 14, 19 and 24 are never compared) and at 25. Each group is checked only when its flag is
        ''' set, in the order AllowNetworkUse, AllowRedistribution, RequiresActivation, CanUpgrade,
        ''' AllowEmbedding, AllowMultiUser. A BuildKeyV3 result that is not 29 characters long
        ''' returns False at once. A CompanyName shorter than 29 characters makes Substring throw,
        ''' and nothing here catches it.
        ''' </summary>
        Private Shared Function ValidateKeyMatchBudget(ByVal abi As Integer, ByVal usl As LicenseData2) As Boolean
            Dim ProfiChr As String = BuildKeyV3(usl.AllowRedistribution, usl.RequiresActivation, usl.CanUpgrade, usl.AllowEmbedding, usl.AllowNetworkUse, usl.AllowMultiUser, True)
            If ProfiChr.Length = 29 Then
                Dim abuse As Integer = 0
                If usl.AllowNetworkUse Then
                    If usl.CompanyName.Substring(0, 4) <> ProfiChr.Substring(0, 4) Then
                        abuse += 1
                    End If
                End If
                If usl.AllowRedistribution Then
                    If usl.CompanyName.Substring(5, 4) <> ProfiChr.Substring(5, 4) Then
                        abuse += 1
                    End If
                End If
                If usl.RequiresActivation Then
                    If usl.CompanyName.Substring(10, 4) <> ProfiChr.Substring(10, 4) Then
                        abuse += 1
                    End If
                End If
                If usl.CanUpgrade Then
                    If usl.CompanyName.Substring(15, 4) <> ProfiChr.Substring(15, 4) Then
                        abuse += 1
                    End If
                End If
                If usl.AllowEmbedding Then
                    If usl.CompanyName.Substring(20, 4) <> ProfiChr.Substring(20, 4) Then
                        abuse += 1
                    End If
                End If
                If usl.AllowMultiUser Then
                    If usl.CompanyName.Substring(25, 4) <> ProfiChr.Substring(25, 4) Then
                        abuse += 1
                    End If
                End If
                ' When mismatches exceed GracePeriodDays, the count is redone against BuildKeyV2.
                ' If BuildKeyV2 is not 29 characters, abuse keeps the BuildKeyV3 count.
                If usl.GracePeriodDays - abuse < 0 Then
                    ProfiChr = BuildKeyV2(usl.AllowRedistribution, usl.RequiresActivation, usl.CanUpgrade, usl.AllowEmbedding, usl.AllowNetworkUse, usl.AllowMultiUser, True)
                    If ProfiChr.Length = 29 Then
                        abuse = 0
                        If usl.AllowNetworkUse Then
                            If usl.CompanyName.Substring(0, 4) <> ProfiChr.Substring(0, 4) Then
                                abuse += 1
                            End If
                        End If
                        If usl.AllowRedistribution Then
                            If usl.CompanyName.Substring(5, 4) <> ProfiChr.Substring(5, 4) Then
                                abuse += 1
                            End If
                        End If
                        If usl.RequiresActivation Then
                            If usl.CompanyName.Substring(10, 4) <> ProfiChr.Substring(10, 4) Then
                                abuse += 1
                            End If
                        End If
                        If usl.CanUpgrade Then
                            If usl.CompanyName.Substring(15, 4) <> ProfiChr.Substring(15, 4) Then
                                abuse += 1
                            End If
                        End If
                        If usl.AllowEmbedding Then
                            If usl.CompanyName.Substring(20, 4) <> ProfiChr.Substring(20, 4) Then
                                abuse += 1
                            End If
                        End If
                        If usl.AllowMultiUser Then
                            If usl.CompanyName.Substring(25, 4) <> ProfiChr.Substring(25, 4) Then
                                abuse += 1
                            End If
                        End If
                    End If
                    ' Third attempt against BuildKeyV1, under the same rule.
                    If usl.GracePeriodDays - abuse < 0 Then
                        ProfiChr = BuildKeyV1(usl.AllowRedistribution, usl.RequiresActivation, usl.CanUpgrade, usl.AllowEmbedding, usl.AllowNetworkUse, usl.AllowMultiUser, True)
                        If ProfiChr.Length = 29 Then
                            abuse = 0
                            If usl.AllowNetworkUse Then
                                If usl.CompanyName.Substring(0, 4) <> ProfiChr.Substring(0, 4) Then
                                    abuse += 1
                                End If
                            End If
                            If usl.AllowRedistribution Then
                                If usl.CompanyName.Substring(5, 4) <> ProfiChr.Substring(5, 4) Then
                                    abuse += 1
                                End If
                            End If
                            If usl.RequiresActivation Then
                                If usl.CompanyName.Substring(10, 4) <> ProfiChr.Substring(10, 4) Then
                                    abuse += 1
                                End If
                            End If
                            If usl.CanUpgrade Then
                                If usl.CompanyName.Substring(15, 4) <> ProfiChr.Substring(15, 4) Then
                                    abuse += 1
                                End If
                            End If
                            If usl.AllowEmbedding Then
                                If usl.CompanyName.Substring(20, 4) <> ProfiChr.Substring(20, 4) Then
                                    abuse += 1
                                End If
                            End If
                            If usl.AllowMultiUser Then
                                If usl.CompanyName.Substring(25, 4) <> ProfiChr.Substring(25, 4) Then
                                    abuse += 1
                                End If
                            End If
                        End If
                        ' As a last resort, CompanyName must equal GetKeyName exactly, and
                        ' GetKeyName must differ from the decrypted string, for abuse to reset to
                        ' 0.
                        If usl.GracePeriodDays - abuse < 0 Then
                            ProfiChr = GetKeyName()
                            If usl.CompanyName = ProfiChr AndAlso ProfiChr <> d.ResourceCrypto.DecryptString(168) Then
                                abuse = 0
                            End If
                        End If
                    End If
                End If
                ' abi is the final budget. For example, with GracePeriodDays 1, two BuildKeyV3
                ' mismatches fall back to BuildKeyV2. If that finds one mismatch, 1 - 1 = 0 stops
                ' the fallback; abi 0 then returns False and abi 2 returns True.
                If abi - abuse < 0 Then
                    Return False
                End If
            Else
                Return False
            End If

            Return True
        End Function
        ''' <summary>
        ''' Reads the DerivedKey entry first. Because a later entry replaces profi only on a
        ''' strictly higher Revision, the DerivedKey copy wins when the revisions are equal.
        ''' </summary>
        Friend Shared Sub ReadLicenseFromRegistry(ByRef profi As LicenseData, ByVal basePath As String, ByVal useDerived As Boolean)
            If useDerived Then
                ReadRegistryLicense(profi, basePath, DerivedKey)
            End If
            ReadRegistryLicense(profi, basePath, LicenseKey)
        End Sub
        ''' <summary>
        ''' Looks only under HKEY_CURRENT_USER. Without basePath it tries the primary path and falls
        ''' back to the secondary path only if the key is absent. The subkey name is keyName plus a
        ''' decrypted suffix. Any failure, such as a missing value or a failed Load, leaves profi
        ''' unchanged.
        ''' </summary>
        Friend Shared Sub ReadRegistryLicense(ByRef profi As LicenseData, ByVal basePath As String, ByVal keyName As String)
            Try
                Dim primaryPath As String = LicenseSettings.PrimaryRegistryPath
                Dim fallbackPath As String = LicenseSettings.FallbackRegistryPath
                Dim subKeyName As String = keyName & d.ResourceCrypto.DecryptString(164)
                Dim root As RegistryKey = Nothing
                root = Registry.CurrentUser
                Dim key As RegistryKey = Nothing
                If basePath Is Nothing Then
                    key = root.OpenSubKey(primaryPath & subKeyName, False)
                    If key Is Nothing Then
                        key = root.OpenSubKey(fallbackPath & subKeyName, False)
                    End If
                Else
                    key = root.OpenSubKey(basePath & subKeyName, False)
                End If
                If key IsNot Nothing Then
                    Dim loaded As New LicenseData()
                    loaded.Load(DirectCast(key.GetValue(d.ResourceCrypto.DecryptString(172)), String), EncryptionKey, EncryptionIv)
                    If profi Is Nothing Then
                        profi = loaded
                    End If
                    ' Revision decides between sources, and an equal revision keeps the license
                    ' already held.
                    If loaded.Revision > profi.Revision Then
                        profi = loaded
                    End If
                End If
            Catch
            End Try
        End Sub
        ''' <summary>
        ''' fileName defaults to LicenseKey unless path is non-empty. The first source is the file
        ''' beside the assembly that defines CmpType, read through SafeReadFile.
        ''' </summary>
        Friend Shared Sub ReadLicenseFromLocations(ByRef profi As LicenseData, ByVal CmpType As System.Type, ByVal path As String)
            Dim fileName As String = LicenseKey
            If path IsNot Nothing AndAlso path.Length > 0 Then
                fileName = path
            End If
            Try
                If d.ResourceCrypto.GetLocation(CmpType.Assembly).ToString().Length > 0 AndAlso File.Exists(d.ResourceCrypto.GetLocation(CmpType.Assembly).ToString()) Then
                    Dim loaded As New LicenseData()
                    Dim content As String = SafeReadFile(System.IO.Path.GetDirectoryName(d.ResourceCrypto.GetLocation(CmpType.Assembly).ToString()), fileName)
                    If content IsNot Nothing AndAlso content.Length > 0 Then
                        loaded.Load(content, EncryptionKey, EncryptionIv)
                        If profi Is Nothing Then
                            profi = loaded
                        End If
                        If loaded.Revision > profi.Revision Then
                            profi = loaded
                        End If
                    End If
                End If
            Catch
            End Try
            Try
                ' Derives a number from the first UTF-8 byte of fileName for
                ' ReadLicenseFromDrives. Bytes above 26 keep their low four bits, and 64 is added.
                ' For example, &H4B becomes 11 and then 75. An empty fileName throws here, and the
                ' whole drive scan is skipped.
                Dim driveLetter As Integer = Encoding.UTF8.GetBytes(fileName)(0)
                driveLetter = driveLetter And 255
                If driveLetter > 26 Then
                    driveLetter = driveLetter And 15
                End If
                driveLetter += 64
                ' The personal documents folder is searched before any drive.
                ReadLicenseFromDrives(Environment.GetFolderPath(Environment.SpecialFolder.Personal), fileName, driveLetter, profi)
                Dim drives As DriveInfo() = DriveInfo.GetDrives()
                For Each drive As DriveInfo In drives
                    Try
                        ' Only ready drives whose format and type name match the decrypted strings
                        ' are searched. Errors are caught per drive so one failing drive does not
                        ' stop the rest.
                        If drive.IsReady AndAlso drive.DriveFormat = d.ResourceCrypto.DecryptString(176) AndAlso drive.DriveType.ToString().ToUpper() = d.ResourceCrypto.DecryptString(180) Then
                            ReadLicenseFromDrives(drive.Name, fileName, driveLetter, profi)
                        End If
                    Catch
                    End Try
                Next
            Catch
            End Try
        End Sub
#End Region
    End Class

End Namespace
