' Periodic license checks run from timer callbacks. Both heartbeat classes build the same request,
' a marker byte, the 8-byte client id, an 8-byte random nonce, the 16-byte installation GUID and
' the payload, and move LastVerified forward only when the reply echoes the nonce.
' LicenseHeartbeat checks through a local encrypt and decrypt round trip, while RemoteHeartbeat
' sends through a WCF IPayloadService channel that it opens and recycles itself. When LastVerified
' falls more than IntervalSeconds behind, either class raises a HeartbeatLost alert for the
' current key source, stops its timer and resets host and license state. LicenseExpiryHandler
' counts expiry ticks in a RetryCounter and, once the limit is reached, alerts, may show a message
' and ends the process, with ShutdownCallback as a timed fallback.
Imports System.IO
Imports System.Security.Cryptography

Namespace Licensing
    Partial Friend Class LicenseKeyProvider
        Inherits System.ComponentModel.LicenseProvider

        Partial Private Class LicenseHeartbeat
            Private ClientId As ULong
            Private Payload As Byte()
            Private IntervalSeconds As Integer
            Private KeyMaterial As String
            ''' <summary>
            ''' Time of the last reply that passed the nonce check; the staleness test at the start
            ''' of VerifyHeartbeat measures from it.
            ''' </summary>
            Private LastVerified As DateTime
            Private InstallationId As Guid
            Private License As LicenseData2

            ''' <summary>
            ''' Timer callback; state is not used. A stale check ends monitoring. Otherwise one
            ''' request is built, encrypted with KeyMaterial, then decrypted with the provider's
            ''' EncryptionKey and EncryptionIv, and accepted only when the result is exactly the
            ''' 8-byte nonce just generated.
            ''' </summary>
            Friend Sub VerifyHeartbeat(state As [Object])
                ' Example: with IntervalSeconds 300 and the last good check 301 seconds ago, 301 >
                ' 300, so the heartbeat counts as lost; at exactly 300 seconds it does not.
                If (DateTime.Now - LastVerified).TotalSeconds > IntervalSeconds Then
                    ' Each key source gets its own alert call; a source that is neither HDD nor
                    ' ExternalAssembly gets no alert, but monitoring is still torn down.
                    If Protection.HostContext.Current().GetKeySource() = Protection.KeySource.HDD Then
                        Protection.HostContext.Current().RaiseHddAlert(Protection.AlertKind.HeartbeatLost)
                    End If
                    If Protection.HostContext.Current().GetKeySource() = Protection.KeySource.ExternalAssembly Then
                        Protection.HostContext.Current().RaiseAssemblyAlert(Protection.AlertKind.HeartbeatLost)
                    End If
                    ' The timer is stopped before state is reset, and Return skips sending for
                    ' this tick.
                    StopTimer()
                    Protection.HostContext.Reset()
                    ResetLicenseState(License)
                    Return
                End If
                Try
                    Dim nidLongBytes As Byte() = BitConverter.GetBytes(ClientId)
                    Dim rnd As RandomNumberGenerator = RandomNumberGenerator.Create()
                    ' A fresh nonce on each tick means only a reply produced for this request can
                    ' match it.
                    Dim ranBytes As Byte() = New Byte(7) {}
                    rnd.GetBytes(ranBytes)
                    ' The length is 33 + Payload.Length: 1 marker byte, 8 id bytes at offset 1, 8
                    ' nonce bytes at 9, 16 GUID bytes at 17, and the payload from 33. A 10-byte
                    ' payload gives 43 bytes.
                    Dim toSend As Byte() = New Byte(33 + Payload.Length - 1) {}
                    toSend(0) = 1
                    Array.Copy(nidLongBytes, 0, toSend, 1, 8)
                    Array.Copy(ranBytes, 0, toSend, 9, 8)
                    Array.Copy(InstallationId.ToByteArray(), 0, toSend, 17, 16)
                    Array.Copy(Payload, 0, toSend, 33, Payload.Length)
                    Dim aesProvider As _
                                New KeyedEncryptor(KeyMaterial)
                    Dim newData As Byte() = aesProvider.Encrypt(toSend)
                    ' Outputs shorter than 8 bytes are ignored, leaving LastVerified unchanged.
                    If newData IsNot Nothing AndAlso _
                       newData.Length >= 8 Then
                        Dim result As Byte() = New Byte(-1) {}
                        Dim aes As SymmetricAlgorithm = Resources2.ResourceStrings.CreateAlgorithm()
                        aes.Mode = CipherMode.CBC
                        Dim dec As ICryptoTransform = aes.CreateDecryptor(LicenseKeyProvider.EncryptionKey, LicenseKeyProvider.EncryptionIv)
                        Dim memStreamDecrypt As New MemoryStream()
                        Dim strmDecrypt As New CryptoStream(memStreamDecrypt, dec, _
                                                            CryptoStreamMode.Write)

                        strmDecrypt.Write(newData, 0, newData.Length)
                        ' FlushFinalBlock processes the last block and its padding before ToArray
                        ' reads the plaintext; a padding or length error throws here and lands in
                        ' the empty Catch.
                        strmDecrypt.FlushFinalBlock()

                        result = memStreamDecrypt.ToArray()

                        memStreamDecrypt.Close()
                        strmDecrypt.Close()

                        If result IsNot Nothing Then
                            ' Only an exact 8-byte plaintext counts. Any other length leaves
                            ' LastVerified unchanged, so repeated mismatches reach the stale
                            ' branch once the interval passes.
                            If result.Length = 8 Then
                                Dim headerMatch As Boolean = LicenseKeyProvider.MetHeaderMatch(result, ranBytes, 0, 0, 8)
                                If headerMatch Then
                                    LastVerified = DateTime.Now
                                End If

                            End If
                        End If
                    End If
                Catch

                End Try
                Return
            End Sub
        End Class

        ''' <summary>
        ''' Sends the same request layout over an IPayloadService channel and accepts a reply only
        ''' if it passes TryVerifyLicense and echoes both the nonce and the installation id.
        ''' </summary>
        Private Class RemoteHeartbeat
            Friend Shared Instance As RemoteHeartbeat
            Friend CheckTimer As System.Threading.Timer
            Private ClientId As ULong
            Private Payload As Byte()
            Private IntervalSeconds As Integer
            Private ServerKey As String
            Private LastVerified As DateTime
            Private InstallationId As Guid
            Private RetryLimit As Integer
            Private Channel As IPayloadService
            Private License As LicenseData2
            Private ChannelFactory As System.ServiceModel.ChannelFactory(Of IPayloadService)
            ''' <summary>
            ''' This is True only while OpenChannel runs, so an overlapping timer tick returns
            ''' instead of creating a second channel.
            ''' </summary>
            Private _connecting As Boolean

            ''' <summary>
            ''' Delegates to LicenseHeartbeat's shared reset, so both heartbeat kinds clear license
            ''' state the same way.
            ''' </summary>
            Private Shared Sub ResetLicenseState(licenseData As LicenseData2)
                LicenseHeartbeat.ResetLicenseState(licenseData)
            End Sub

            Public Sub New(id As ULong, data As Byte(), installId As Guid, interval As Integer, key As String, retries As Integer, licenseData As LicenseData2, service As IPayloadService, factory As System.ServiceModel.ChannelFactory(Of IPayloadService))
                ClientId = id
                Payload = data
                InstallationId = installId
                IntervalSeconds = interval
                ServerKey = key
                RetryLimit = retries
                License = licenseData
                Channel = service
                ' Starting LastVerified at construction gives a full IntervalSeconds before the
                ' staleness check can fire.
                LastVerified = DateTime.Now
                ChannelFactory = factory
            End Sub

            ''' <summary>
            ''' Disposes the timer when one is present and clears the shared Instance even when no
            ''' timer was set.
            ''' </summary>
            Public Sub StopTimer()
                If CheckTimer IsNot Nothing Then
                    CheckTimer.Dispose()
                End If
                Instance = Nothing
            End Sub

            ''' <summary>
            ''' Closes a healthy channel gracefully and aborts a faulted one, because Close on a
            ''' faulted WCF channel throws; any exception during Close also falls back to Abort.
            ''' </summary>
            Friend Sub CloseChannel()
                Dim channelObject As System.ServiceModel.Channels.IChannel = Nothing
                Try
                    Try
                        If Channel IsNot Nothing Then
                            channelObject = DirectCast(Channel, System.ServiceModel.Channels.IChannel)
                            If channelObject.State <> System.ServiceModel.CommunicationState.Faulted Then
                                channelObject.Close()
                            Else
                                channelObject.Abort()
                            End If
                        End If
                    Catch ex As System.ServiceModel.CommunicationException
                        If channelObject IsNot Nothing Then
                            channelObject.Abort()
                        End If
                    Catch ex As TimeoutException
                        If channelObject IsNot Nothing Then
                            channelObject.Abort()
                        End If
                    Catch ex As Exception
                        If channelObject IsNot Nothing Then
                            channelObject.Abort()
                        End If
                    End Try
                Finally
                    ' Runs whatever happened above, so the next SendHeartbeat sees Nothing and
                    ' opens a new channel.
                    Channel = Nothing
                End Try
            End Sub

            ''' <summary>
            ''' Failures are swallowed, leaving Channel as Nothing; SendHeartbeat then returns early
            ''' on this tick and tries again on the next.
            ''' </summary>
            Friend Sub OpenChannel()
                _connecting = True
                Try
                    Channel = ChannelFactory.CreateChannel()
                Catch
                End Try
                _connecting = False
            End Sub

            ''' <summary>
            ''' Timer callback. A Boolean True state sets the marker byte to 2, and any other state
            ''' sets it to 1. It runs the staleness check, makes sure a channel exists, sends the
            ''' request, and refreshes LastVerified only on a verified, matching reply.
            ''' </summary>
            Friend Sub SendHeartbeat(state As [Object])
                If (DateTime.Now - LastVerified).TotalSeconds > IntervalSeconds Then
                    If Protection.HostContext.Current().GetKeySource() = Protection.KeySource.HDD Then
                        Protection.HostContext.Current().RaiseHddAlert(Protection.AlertKind.HeartbeatLost)
                    End If
                    If Protection.HostContext.Current().GetKeySource() = Protection.KeySource.ExternalAssembly Then
                        Protection.HostContext.Current().RaiseAssemblyAlert(Protection.AlertKind.HeartbeatLost)
                    End If
                    StopTimer()
                    Protection.HostContext.Reset()
                    ResetLicenseState(License)
                    Return
                End If
                ' Skips this tick while another call is opening the channel.
                If _connecting Then
                    Return
                End If
                If Channel Is Nothing Then
                    OpenChannel()
                End If
                ' A failed open leaves nothing to send, so the tick ends without touching
                ' LastVerified.
                If Channel Is Nothing Then
                    Return
                End If
                Try
                    Dim nidLongBytes As Byte() = BitConverter.GetBytes(ClientId)

                    Dim rnd As RandomNumberGenerator = RandomNumberGenerator.Create()
                    Dim ranBytes As Byte() = New Byte(7) {}
                    rnd.GetBytes(ranBytes)


                    Dim toSend As Byte() = New Byte(33 + Payload.Length - 1) {}
                    If TypeOf state Is [Boolean] AndAlso DirectCast(state, Boolean) Then
                        toSend(0) = 2
                    Else
                        toSend(0) = 1
                    End If
                    Array.Copy(nidLongBytes, 0, toSend, 1, 8)
                    Array.Copy(ranBytes, 0, toSend, 9, 8)
                    Array.Copy(InstallationId.ToByteArray(), 0, toSend, 17, 16)
                    Array.Copy(Payload, 0, toSend, 33, Payload.Length)
                    ' A Nothing reply, or one shorter than 8 bytes, is ignored.
                    Dim encBytes As Byte() = Channel.Process(toSend)
                    If encBytes IsNot Nothing AndAlso encBytes.Length >= 8 Then
                        Dim newData As Byte() = encBytes
                        If LicenseData2.TryVerifyLicense(newData) Then
                            Dim memStreamInSend As New MemoryStream(newData)
                            Dim srSend As New BinaryReader(memStreamInSend)
                            memStreamInSend.Position = 0
                            ' The reply starts with an Int32 length followed by that many prefix
                            ' bytes; everything after them is the data block.
                            Dim sendPrefix As Byte() = srSend.ReadBytes(srSend.ReadInt32())

                            ' The remaining length is the total minus the 4-byte length field and
                            ' the prefix. Example: a 100-byte reply with a 20-byte prefix leaves
                            ' 100 - 4 - 20 = 76 data bytes.
                            Dim data As Byte() = srSend.ReadBytes(CInt(memStreamInSend.Length - 4 - sendPrefix.Length))

                            srSend.Close()
                            ' Going by the offsets passed, the nonce is checked against data from
                            ' index 0 and the 16-byte installation id against data from index 8;
                            ' both must match.
                            If MetHeaderMatch(ranBytes, data, 0, 0, 8) AndAlso _
                               MetHeaderMatch(InstallationId.ToByteArray(), data, 0, 8, 16) Then
                                LastVerified = DateTime.Now
                            End If
                        End If
                    End If
                Catch
                    ' Any failure recycles the channel, so a faulted connection is replaced before
                    ' the next tick; errors from the recycle are swallowed too.
                    Try
                        CloseChannel()
                        OpenChannel()
                    Catch
                    End Try
                End Try
                Return

            End Sub
        End Class

        ''' <summary>
        ''' A mutable counter object. LicenseExpiryHandler increments AttemptCount and compares it
        ''' with MaxAttempts, so handlers that hold the same RetryCounter share one count.
        ''' </summary>
        Private Class RetryCounter
            Friend MaxAttempts As Integer
            Friend AttemptCount As Integer
        End Class

        Private Class LicenseExpiryHandler
            Friend Shared Instance As LicenseExpiryHandler
            Friend ExpiryTimer As System.Threading.Timer
            Friend Counter As RetryCounter
            ''' <summary>
            ''' Lets each handler add at most one to the count, however many ticks it receives.
            ''' </summary>
            Private _attemptCounted As Boolean
            Private License As LicenseData2
            Private _ownerAssembly As System.Reflection.Assembly

            Public Sub New(licenseData As LicenseData2, ownerAssembly As System.Reflection.Assembly)
                _ownerAssembly = ownerAssembly
                License = licenseData
            End Sub

            Public Sub StopTimer()
                If ExpiryTimer IsNot Nothing Then
                    ExpiryTimer.Dispose()
                End If
                Instance = Nothing
            End Sub

            ''' <summary>
            ''' Expiry timer callback. It disposes its own timer first so it runs once, then counts
            ''' the attempt. When the limit is reached it alerts, optionally shows ProductTier
            ''' through ShowMessage with the main window disabled, and ends the process when
            ''' AllowRepair is set.
            ''' </summary>
            Friend Sub OnExpiryTick(state As [Object])
                Try
                    ExpiryTimer.Dispose()
                Catch

                End Try
                If Not _attemptCounted Then
                    Counter.AttemptCount += 1
                    _attemptCounted = True
                End If
                Try
                    ' With AllowLogging, the action waits until AttemptCount reaches MaxAttempts;
                    ' without it, any count above zero triggers. Example: with MaxAttempts 3 and
                    ' AllowLogging set, it triggers only when the shared count reaches 3.
                    If (License.AllowLogging AndAlso Counter.MaxAttempts <= Counter.AttemptCount) OrElse (Not _
                        License.AllowLogging AndAlso Counter.AttemptCount > 0) Then
                        ' AllowSync selects SyncLicenseExpired over LicenseExpired; the chosen
                        ' alert is then read back with GetAlert for the key-source alerts.
                        If License IsNot Nothing AndAlso License.AllowSync Then
                            Protection.HostContext.Current().SetAlert(Protection.AlertKind.SyncLicenseExpired)
                        Else
                            Protection.HostContext.Current().SetAlert(Protection.AlertKind.LicenseExpired)
                        End If
                        If Protection.HostContext.Current().GetKeySource() = Protection.KeySource.HDD Then
                            Protection.HostContext.Current().RaiseHddAlert(Protection.HostContext.Current().GetAlert())
                        End If
                        If Protection.HostContext.Current().GetKeySource() = Protection.KeySource.ExternalAssembly Then
                            Protection.HostContext.Current().RaiseAssemblyAlert(Protection.HostContext.Current().GetAlert())
                        End If
                        If License.AllowOverride Then
                            If License.AllowRepair Then
                                ' The shutdown timer first fires after
                                ' LicenseKeyProvider.RetryCount milliseconds and then every 30000
                                ' ms, so the process still ends even if ShowMessage below has not
                                ' returned.
                                If LicenseKeyProvider.IsLoaded Then
                                    ShutdownCallback.ShutdownTimer = New System.Threading.Timer(New System.Threading.TimerCallback(AddressOf New ShutdownCallback().OnShutdownTick), Nothing, LicenseKeyProvider.RetryCount, 30000)
                                End If
                                Try
                                    ' Disabling the main window blocks input to it while the
                                    ' message is shown; any failure here is ignored.
                                    LicenseKeyProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, False)
                                Catch
                                End Try
                            End If

                            Dim closerString As String = License.ProductTier
                            ShowMessage(closerString)
                        End If
                        ' AllowRepair also ends the process with exit code 1 right after the
                        ' message, whether or not AllowOverride is set.
                        If License.AllowRepair Then
                            Try
                                LicenseKeyProvider.TerminateProcess(LicenseKeyProvider.GetCurrentProcess(), 1)
                            Catch
                            End Try
                        End If

                    End If
                Catch

                End Try
                Return
            End Sub
        End Class

        ''' <summary>
        ''' A timer target that ends the process; the timer is kept in a shared field so the
        ''' callback can reach and dispose it.
        ''' </summary>
        Private Class ShutdownCallback
            Friend Shared ShutdownTimer As System.Threading.Timer

            Friend Sub OnShutdownTick(state As [Object])
                ' Disposing first stops the 30000 ms period from firing again if TerminateProcess
                ' fails.
                ShutdownTimer.Dispose()
                Try
                    LicenseKeyProvider.TerminateProcess(LicenseKeyProvider.GetCurrentProcess(), 1)
                Catch
                End Try
            End Sub
        End Class

        Partial Private Class ExpiryWatcher
            ''' <summary>
            ''' The shared Instance and the CheckTimer are handled like RemoteHeartbeat's: StopTimer
            ''' disposes the timer and clears Instance.
            ''' </summary>
            Friend Shared Instance As ExpiryWatcher
            Friend CheckTimer As System.Threading.Timer
            Friend Counter As RetryCounter
            Private _renewing As Boolean
            Private License As LicenseData2
            Private Source As LicenseData
            Private ProviderType As Type
            ''' <summary>
            ''' These empty defaults are replaced by the constructor's key and signature arrays.
            ''' </summary>
            Private PublicKey As Byte() = New Byte(-1) {}
            Private Signature As Byte() = New Byte(-1) {}

            Public Sub New(licenseData As LicenseData2, sourceData As LicenseData, licenseType As Type, keyBytes As Byte(), signatureBytes As Byte())
                License = licenseData
                Source = sourceData
                ProviderType = licenseType
                PublicKey = keyBytes
                Signature = signatureBytes
            End Sub

            Public Sub StopTimer()
                If CheckTimer IsNot Nothing Then
                    CheckTimer.Dispose()
                End If
                Instance = Nothing
            End Sub
        End Class
    End Class
End Namespace
