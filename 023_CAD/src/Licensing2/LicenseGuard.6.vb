' Keeps a license valid through periodic heartbeat requests and enforces what happens when it
' lapses or fails. Both heartbeat classes build a packet from a type byte, the client id, a fresh
' 8-byte random challenge, the product Guid and a payload. They refresh a last-success timestamp
' only when the reply proves it matches that challenge. Once more than the allowed seconds pass
' without such a reply, they stop their timer, record HeartbeatLost for the active key source and
' apply a failure license state. LicenseRetryHandler counts a failure and, by seat-sharing rules,
' sets a host action and may disable the window, show a message and end the process. The timer and
' Instance fields are expected to be assigned before the callbacks run.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.ServiceModel

Namespace Licensing2
Partial Friend Class LicenseGuard
    Inherits LicenseProvider

    Partial Private Class HeartbeatValidator
        Private ClientId As ULong
        Private Payload As Byte()
        ''' <summary>
        ''' Maximum age in seconds of the last successful reply, checked on every tick, rather than
        ''' the tick period itself.
        ''' </summary>
        Private CheckIntervalSeconds As Int32
        Private ServerUrl As String
        ''' <summary>
        ''' Moves forward only when a decrypted reply equals the challenge sent; any failed or
        ''' rejected attempt leaves it unchanged.
        ''' </summary>
        Private _lastValidated As DateTime
        Private ProductId As Guid
        Private _failureHandler As LicenseData

        ''' <summary>
        ''' Timer callback; the state argument is ignored. Each tick either handles a lapse or sends
        ''' one challenge request.
        ''' </summary>
        Friend Sub OnHeartbeatTick(ByVal e As Object)
            ' With CheckIntervalSeconds 300, a last success 301 s ago takes the lapse path; at
            ' exactly 300 s another request is still sent.
            If (DateTime.Now - _lastValidated).TotalSeconds > CheckIntervalSeconds Then
                ' The lapse is recorded only in the slot that matches the current key source;
                ' other sources get no source-specific action.
                If Licensing.LicenseGate.GetInstance().GetKeySource() = Licensing.KeySource.HDD Then
                    Licensing.LicenseGate.GetInstance().SetHddAction(Licensing.HostAction.HeartbeatLost)
                End If
                If Licensing.LicenseGate.GetInstance().GetKeySource() = Licensing.KeySource.ExternalAssembly Then
                    Licensing.LicenseGate.GetInstance().SetAssemblyAction(Licensing.HostAction.HeartbeatLost)
                End If

                ReleaseTimer()
                Licensing.LicenseGate.NotifyLicenseChanged()
                ApplyLicenseState(_failureHandler)
            Else
                Try
                    Dim bytes55 = BitConverter.GetBytes(ClientId)
                    Dim random55 = RandomNumberGenerator.Create()
                    ' A new random challenge per request means only a reply that decrypts to these
                    ' exact eight bytes counts.
                    Dim bytes56 = New Byte(7) {}
                    random55.GetBytes(bytes56)
                    ' The upper bound is 32 + length, so the array holds 33 + length bytes. Byte 0
                    ' is the type, bytes 1-8 the id, 9-16 the challenge, 17-32 the Guid, then the
                    ' payload; a 10-byte payload gives 43 bytes.
                    Dim bytes21 = New Byte(32 + Payload.Length) {}
                    bytes21(0) = 1
                    Array.Copy(bytes55, 0, bytes21, 1, 8)
                    Array.Copy(bytes56, 0, bytes21, 9, 8)
                    Array.Copy(ProductId.ToByteArray(), 0, bytes21, 17, 16)
                    Array.Copy(Payload, 0, bytes21, 33, Payload.Length)
                    Dim iv As New ActivationClient(ServerUrl)
                    Dim bytes22 = iv.ActivateLicense(bytes21)
                    ' Replies of fewer than 8 bytes are ignored, so repeated short replies lead to
                    ' a lapse once the interval passes.
                    If bytes22 IsNot Nothing AndAlso bytes22.Length >= 8 Then
                        Dim bytes30 As Byte() = New Byte(-1) {}
                        Dim sma = Features.StringLookup.CreateAlgorithm()
                        sma.Mode = CipherMode.CBC
                        ' Decrypts with the shared LicenseGuard key and IV in CBC mode. Bad
                        ' padding throws from FlushFinalBlock and is swallowed by the empty Catch.
                        Dim iczc3 = sma.CreateDecryptor(LicenseGuard.CipherKey, LicenseGuard.CipherIv)

                        Dim msz2 = New MemoryStream()
                        Dim csy4 = New CryptoStream(msz2, iczc3, CryptoStreamMode.Write)
                        csy4.Write(bytes22, 0, bytes22.Length)
                        csy4.FlushFinalBlock()
                        bytes30 = msz2.ToArray()

                        msz2.Close()
                        csy4.Close()

                        ' Success requires exactly 8 decrypted bytes equal to the challenge.
                        If (bytes30 IsNot Nothing AndAlso bytes30.Length = 8) AndAlso (LicenseGuard.BytesMatchAt(bytes30, bytes56, 0, 0, 8)) Then
                            _lastValidated = DateTime.Now
                        End If
                    End If

                Catch
                End Try
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Runs the same challenge protocol as HeartbeatValidator over a reusable WCF channel. It
    ''' reconnects after any send or parse failure instead of failing at once.
    ''' </summary>
    Private Class HeartbeatClient
        Friend Shared Instance As HeartbeatClient

        Friend HeartbeatTimer As System.Threading.Timer
        Private _clientId As ULong
        Private _payload As Byte()
        Private _intervalSeconds As Int32
        Private _endpoint As String
        Private _lastResponse As DateTime
        Private _productId As Guid
        Private _graceSeconds As Int32
        Private _channel As IBytePipe
        Private _onFailure As LicenseData
        Private _channelFactory As ChannelFactory(Of IBytePipe)
        ''' <summary>
        ''' True while a channel is being created; OnHeartbeat skips ticks during that time, because
        ''' timer callbacks can overlap on pool threads.
        ''' </summary>
        Private _isConnecting As Boolean

        ''' <summary>
        ''' Routes failures through HeartbeatValidator's shared handler so both heartbeat paths
        ''' apply the same state.
        ''' </summary>
        Private Shared Sub RaiseFailure(ByVal e As LicenseData)
            HeartbeatValidator.ApplyLicenseState(e)
        End Sub

        Public Sub New(ByVal clientId As ULong, ByVal payload As Byte(), ByVal productId As Guid, ByVal intervalSeconds As Int32, ByVal endpoint As String, ByVal graceSeconds As Int32, ByVal onFailure As LicenseData, ByVal channel As IBytePipe, ByVal channelFactory As ChannelFactory(Of IBytePipe))
            _clientId = clientId
            _payload = payload
            _productId = productId
            _intervalSeconds = intervalSeconds
            _endpoint = endpoint
            _graceSeconds = graceSeconds
            _onFailure = onFailure
            _channel = channel
            ' Starting at construction gives the first full interval for a reply before a lapse is
            ' declared.
            _lastResponse = DateTime.Now
            _channelFactory = channelFactory
        End Sub

        ''' <summary>
        ''' Clearing the shared Instance lets a new client be created after this one stops.
        ''' </summary>
        Public Sub Release()
            If HeartbeatTimer IsNot Nothing Then HeartbeatTimer.Dispose()
            Instance = Nothing
        End Sub

        ''' <summary>
        ''' Healthy channels are closed gracefully; faulted ones are aborted, since WCF Close on a
        ''' faulted channel throws. Any error while closing falls back to Abort, and _channel is
        ''' always cleared so the next tick opens a fresh channel.
        ''' </summary>
        Friend Sub CloseChannel()
            Dim IChannel As System.ServiceModel.Channels.IChannel = Nothing
            Try
                If (_channel IsNot Nothing) = True Then
                    IChannel = _channel
                    If IChannel.State <> CommunicationState.Faulted Then
                        IChannel.Close()
                    Else
                        IChannel.Abort()
                    End If
                End If
            Catch ex As System.ServiceModel.CommunicationException
                If (IChannel IsNot Nothing) = True Then
                    IChannel.Abort()
                End If
            Catch ex As TimeoutException
                If (IChannel IsNot Nothing) = True Then
                    IChannel.Abort()
                End If
            Catch ex As Exception
                If (IChannel IsNot Nothing) = True Then
                    IChannel.Abort()
                End If
            Finally
                Me._channel = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' A failed CreateChannel leaves _channel as Nothing, and OnHeartbeat then skips that tick.
        ''' </summary>
        Friend Sub OpenChannel()
            _isConnecting = True
            Try
                _channel = _channelFactory.CreateChannel()
            Catch ex As Exception

            End Try
            _isConnecting = False
        End Sub

        Friend Sub OnHeartbeat(ByVal e As Object)
            ' Same lapse rule as OnHeartbeatTick, measured from the last accepted reply or from
            ' construction.
            If (DateTime.Now - _lastResponse).TotalSeconds > _intervalSeconds Then
                If Licensing.LicenseGate.GetInstance().GetKeySource() = Licensing.KeySource.HDD Then
                    Licensing.LicenseGate.GetInstance().SetHddAction(Licensing.HostAction.HeartbeatLost)
                End If
                If Licensing.LicenseGate.GetInstance().GetKeySource() = Licensing.KeySource.ExternalAssembly Then
                    Licensing.LicenseGate.GetInstance().SetAssemblyAction(Licensing.HostAction.HeartbeatLost)
                End If

                Release()
                Licensing.LicenseGate.NotifyLicenseChanged()
                RaiseFailure(_onFailure)
            Else


                If _isConnecting Then Exit Sub

                If _channel Is Nothing Then OpenChannel()
                If _channel Is Nothing Then Exit Sub
                Try
                    Dim bytes55 = BitConverter.GetBytes(_clientId)
                    Dim random55 = RandomNumberGenerator.Create()
                    Dim bytes56 = New Byte(7) {}
                    random55.GetBytes(bytes56)
                    Dim bytes21 = New Byte(32 + _payload.Length) {}
                    ' A Boolean True timer state marks the request as type 2; any other state,
                    ' including Nothing, sends type 1.
                    If TypeOf e Is Boolean AndAlso Convert.ToBoolean(e) Then
                        bytes21(0) = 2
                    Else
                        bytes21(0) = 1
                    End If

                    Array.Copy(bytes55, 0, bytes21, 1, 8)
                    Array.Copy(bytes56, 0, bytes21, 9, 8)
                    Array.Copy(_productId.ToByteArray(), 0, bytes21, 17, 16)
                    Array.Copy(_payload, 0, bytes21, 33, _payload.Length)

                    Dim bytes37() As Byte = _channel.ProcessBytes(bytes21)
                    If bytes37 IsNot Nothing AndAlso bytes37.Length >= 8 Then
                        Dim bytes28() As Byte = bytes37
                        ' The reply must pass LicenseData.ValidateLicense before its contents are
                        ' read at all.
                        If (LicenseData.ValidateLicense(bytes28) = True) Then

                            Dim msz3 As New MemoryStream(bytes28)
                            Dim read5 As New BinaryReader(msz3)
                            msz3.Position = 0
                            ' Reply layout is an Int32 length n, then n bytes, then the rest as
                            ' temp1. A 100-byte reply with n = 60 gives temp1 = 100 - 4 - 60 = 36
                            ' bytes.
                            Dim temp0 As Byte() = read5.ReadBytes(read5.ReadInt32())
                            Dim temp1 As Byte() = read5.ReadBytes(CInt(msz3.Length - 4 - temp0.Length))
                            read5.Close()

                            ' temp1 must start with the 8-byte challenge, followed from offset 8
                            ' by the 16 Guid bytes; only then is the reply accepted.
                            If (LicenseGuard.BytesMatchAt(bytes56, temp1, 0, 0, 8) = True AndAlso LicenseGuard.BytesMatchAt(_productId.ToByteArray(), temp1, 0, 8, 16) = True) Then
                                _lastResponse = DateTime.Now
                            End If
                        End If
                    End If

                Catch
                    ' On any error the channel is rebuilt for the next tick; _lastResponse stays
                    ' unchanged, so persistent errors still end in a lapse.
                    Try
                        CloseChannel()
                        OpenChannel()
                    Catch
                    End Try
                End Try
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Shared counter that LicenseRetryHandler compares with a threshold to decide on enforcement.
    ''' </summary>
    Private Class RetryState
        Friend Threshold As Int32
        Friend FailureCount As Int32
    End Class

    Private Class LicenseRetryHandler
        Friend Shared Instance As LicenseRetryHandler
        Friend RetryTimer As System.Threading.Timer
        Friend _retryState As RetryState
        Private _hasCounted As Boolean
        Private _license As LicenseData
        Private _assembly As Assembly

        Public Sub New(ByVal license As LicenseData, ByVal assembly As Assembly)
            _assembly = assembly
            _license = license
        End Sub

        Public Sub Release()
            If RetryTimer IsNot Nothing Then RetryTimer.Dispose()
            Instance = Nothing
        End Sub

        ''' <summary>
        ''' One-shot callback: it disposes its own timer first, so later ticks do not repeat
        ''' enforcement.
        ''' </summary>
        Friend Sub OnRetryTick(ByVal e As Object)
            Try
                RetryTimer.Dispose()
            Catch
            End Try

            ' Counts at most one failure per handler, even if the callback runs more than once.
            If _hasCounted = False Then
                _retryState.FailureCount += 1
                _hasCounted = True
            End If

            Try
                ' With seat sharing, enforcement starts when FailureCount reaches Threshold, e.g.
                ' Threshold 3 acts at count 3, not 2. Without seat sharing, the first counted
                ' failure triggers it.
                If (_license.AllowSeatSharing = True AndAlso _retryState.Threshold <= _retryState.FailureCount) OrElse
                (_license.AllowSeatSharing = False AndAlso _retryState.FailureCount > 0) Then
                    ' An upgradable license gets UpgradeAvailable instead of LicenseInvalid as the
                    ' host action.
                    If (_license IsNot Nothing) = True AndAlso _license.CanUpgrade = True Then
                        Licensing.LicenseGate.GetInstance().SetAction(Licensing.HostAction.UpgradeAvailable)
                    Else
                        Licensing.LicenseGate.GetInstance().SetAction(Licensing.HostAction.LicenseInvalid)
                    End If
                    ' Copies the chosen action into the slot for the current key source.
                    If Licensing.LicenseGate.GetInstance().GetKeySource() = Licensing.KeySource.HDD Then
                        Licensing.LicenseGate.GetInstance().SetHddAction(Licensing.LicenseGate.GetInstance().GetAction())
                    End If
                    If Licensing.LicenseGate.GetInstance().GetKeySource() = Licensing.KeySource.ExternalAssembly Then
                        Licensing.LicenseGate.GetInstance().SetAssemblyAction(Licensing.LicenseGate.GetInstance().GetAction())
                    End If
                    If _license.IsProtected = True Then

                        If _license.CheckTamper = True Then
                            If LicenseGuard._timerEnabled Then
                                ' The shutdown timer first fires after LicenseGuard._timerDelay ms
                                ' and then every 30000 ms until its callback disposes it.
                                ActivationTimerTarget.ShutdownTimer = New System.Threading.Timer(AddressOf New ActivationTimerTarget().OnShutdownTick, Nothing, LicenseGuard._timerDelay, 30000)
                            End If
                            Try
                                LicenseGuard.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, False)
                            Catch

                            End Try
                        End If
                        ' The message shown is the license's HardwareId value.
                        Dim msg As String = _license.HardwareId
                        LicenseGuard.ShowMessage(msg)
                    End If
                    ' With CheckTamper set, the process is ended with exit code 1, whether or not
                    ' the license is protected.
                    If _license.CheckTamper = True Then
                        Try
                            LicenseGuard.TerminateProcess(LicenseGuard.GetCurrentProcess(), 1)
                        Catch
                        End Try
                    End If
                End If
            Catch
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' Holds the delayed-shutdown timer shared with LicenseRetryHandler; its callback disposes that
    ''' timer and ends the process with exit code 1.
    ''' </summary>
    Private Class ActivationTimerTarget
        Friend Shared ShutdownTimer As System.Threading.Timer

        Friend Sub OnShutdownTick(ByVal e As Object)
            ShutdownTimer.Dispose()
            Try
                LicenseGuard.TerminateProcess(LicenseGuard.GetCurrentProcess(), 1)
            Catch
            End Try
        End Sub
    End Class

    Partial Private Class ExpiryWatcher
        ''' <summary>
        ''' Stores license data, a record, a type and byte arrays for expiry handling. Release stops
        ''' its cleanup timer and clears the shared Instance.
        ''' </summary>
        Friend Shared Instance As ExpiryWatcher
        Friend CleanupTimer As System.Threading.Timer
        Friend Usage As RetryState
        Private _counted As Boolean
        Private _license As LicenseData
        Private _validator As LicenseRecord
        Private _licenseType As Type
        Private _salt As Byte()
        Private _nonce As Byte()

        Public Sub New(ByVal license As LicenseData, ByVal validator As LicenseRecord, ByVal licenseType As Type, ByVal salt As Byte(), ByVal nonce As Byte())
            ' These empty arrays are replaced by the arguments below, so the fields end up holding
            ' whatever is passed, including Nothing.
            _salt = New Byte(-1) {}
            _nonce = New Byte(-1) {}


            _license = license
            _validator = validator
            _licenseType = licenseType
            _salt = salt
            _nonce = nonce
        End Sub


        Public Sub Release()
            If CleanupTimer IsNot Nothing Then CleanupTimer.Dispose()
            Instance = Nothing
        End Sub

    End Class
End Class
End Namespace
