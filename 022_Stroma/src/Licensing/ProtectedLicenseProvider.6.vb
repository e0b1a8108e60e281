Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.IO
Imports System.Security.Cryptography
Imports System.ServiceModel
Imports System.Text
Imports System.Web.Services
Imports System.Web.Services.Description
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports App.Licensing

Namespace Licensing
Partial Friend Class ProtectedLicenseProvider
    Inherits LicenseProvider

#Region "    Methods for activation implementation     "

    Partial Friend Class LicenseData2
        ''' <summary>
        ''' Checks a response from the activation service against the expected token
        ''' </summary>
        ''' <param name="response">Response from activation service</param>
        ''' <returns>True if this response matches, false if not</returns>
        Friend Function MatchesToken(ByVal response As String) As Boolean
            If response = Global.d.ControlResources.lg(172) Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Create number from string response from activation service
        ''' </summary>
        ''' <param name="response">String response from service</param>
        ''' <returns>Integer of response</returns>
        Friend Function ParseInt(ByVal response As String) As Integer
            ' Convert.ToInt32 returns 0 for Nothing. It throws FormatException for non-numeric
            ' text and OverflowException for values outside the Integer range.
            Return Convert.ToInt32(response)
        End Function

        ''' <summary>
        ''' Response from activation service is Base64 encoded. It must be decoded 
        ''' and converted to unicode.
        ''' </summary>
        ''' <param name="response">Base64 encoded response</param>
        ''' <returns>Unicode response</returns>
        Friend Function DecodeBase64Text(ByVal response As String) As String
            ' An empty response returns an empty string without decoding. A Nothing response
            ' throws when Length is read.
            If response.Length = 0 Then
                Return ""
            End If
            ' Invalid Base64 throws FormatException. The bytes are read as UTF-16 little-endian,
            ' two per character, so 8 bytes give 4 characters, and Trim removes surrounding
            ' whitespace.
            Dim data() As Byte = Convert.FromBase64String(response)
            Return Encoding.Unicode.GetString(data, 0, data.Length).Trim
        End Function

        ''' <summary>
        ''' Create date from string response from activation service
        ''' </summary>
        ''' <param name="response">String response from service</param>
        ''' <returns>Date of response</returns>
        Friend Function ParseDate(ByVal response As String) As Date
            ' Expects the year in the first 4 characters, then 2 for the month and 2 for the day,
            ' and ignores any extra characters. Input shorter than 8 throws
            ' ArgumentOutOfRangeException, non-digits throw FormatException, and an impossible
            ' month or day throws from the Date constructor.
            Dim year As String = response.Substring(0, 4)
            Dim month As String = response.Substring(4, 2)
            Dim day As String = response.Substring(6, 2)
            Return New Date(Convert.ToInt32(year), Convert.ToInt32(month), Convert.ToInt32(day))
        End Function

#End Region

#Region "    Block 4 Implementation     "

        Friend Shared Function AlwaysTrue() As Boolean
            Return True
        End Function

        Friend Shared Function AlwaysFalse() As Boolean
            Return False
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Provides web service functions for activation. 
    ''' </summary>
    Friend Class ActivationInvoker
        Private _wrappedProxy As ActivationServiceClient

        Public Sub New(ByVal url As String)
            _wrappedProxy = New ActivationServiceClient(url)
        End Sub

        ''' <summary>
        ''' Activate a license request
        ''' </summary>
        ''' <param name="license">License to use for activation</param>
        ''' <returns>Response license from service</returns>
        Public Function SendActivation(ByVal license() As Byte) As Byte()
            ' Each call goes through the proxy made in the constructor. CheckExpiry builds a new
            ' invoker for every check.
            Return DirectCast(_wrappedProxy.Activate(license), Byte())
        End Function

    End Class

#Region "Partial Classes"

    ''' <remarks/>
    <WebServiceBindingAttribute(Name:="ActivationServiceSoap", [Namespace]:="http://tempuri.org/"), _
    System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategoryAttribute("code"), _
    GeneratedCodeAttribute("wsdl", "2.0.50727.42")> _
    Friend Class ActivationServiceClient
        Inherits SoapHttpClientProtocol

        Private _activateCallback As System.Threading.SendOrPostCallback

        Public Sub New(ByVal url As String)
            Me.Url = url
        End Sub

        Public Event ActivateCompleted As ActivateCompletedEventHandler

        ''' <remarks/>
        <SoapDocumentMethodAttribute("http://tempuri.org/Activate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=SoapBindingUse.Literal, ParameterStyle:=SoapParameterStyle.Wrapped)> _
        Public Function Activate(<XmlElementAttribute(DataType:="base64Binary")> ByVal license() As Byte) As <XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' Invoke takes the SOAP method name and the arguments in order, and results(0) holds
            ' the return value. The base64Binary attributes carry the byte arrays as Base64 text
            ' in the SOAP body.
            Dim results() As Object = Me.Invoke(Global.d.ControlResources.lg(928), New Object() {license})
            Return CType(results(0), Byte())
        End Function

        ''' <remarks/>
        Public Function BeginActivate(ByVal license() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke(Global.d.ControlResources.lg(928), New Object() {license}, callback, asyncState)
        End Function

        ''' <remarks/>
        Public Function EndActivate(ByVal asyncResult As System.IAsyncResult) As Byte()
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0), Byte())
        End Function

        ''' <remarks/>
        Public Overloads Sub ActivateAsync(ByVal license() As Byte)
            Me.ActivateAsyncWithState(license, Nothing)
        End Sub

        ''' <remarks/>
        Public Overloads Sub ActivateAsyncWithState(ByVal license() As Byte, ByVal userState As Object)
            If (Me._activateCallback Is Nothing) Then
                ' The delegate is created once and reused for every asynchronous call.
                Me._activateCallback = AddressOf Me.RaiseActivateCompleted
            End If
            Me.InvokeAsync(Global.d.ControlResources.lg(928), New Object() {license}, Me._activateCallback, userState)
        End Sub

        Private Sub RaiseActivateCompleted(ByVal arg As Object)
            ' With no handlers attached, no event arguments are built.
            If (Not (Me.ActivateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ActivateCompleted(Me, New ActivateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <remarks/>
        Public Sub CancelActivateAsync(ByVal userState As Object)
            Me.CancelAsync(userState)
        End Sub

    End Class

    ''' <remarks/>
    <GeneratedCodeAttribute("wsdl", "2.0.50727.42"), System.Diagnostics.DebuggerStepThrough(), System.ComponentModel.DesignerCategoryAttribute("code")> _
    Friend Class ActivateCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private _activateResults() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me._activateResults = results
        End Sub

        ''' <remarks/>
        Public ReadOnly Property GetResult() As Byte()
            Get
                ' Throws if the call failed or was cancelled, so results(0) is read only after
                ' success.
                Me.RaiseExceptionIfNecessary()
                Return CType(Me._activateResults(0), Byte())
            End Get
        End Property
    End Class

#End Region

    ''' <summary>
    ''' Holds the expiry timer and runs the license refresh once while in trial mode.
    ''' </summary>
    Private Class ExpiryTimerHolder

        Friend Shared ExpiryTimer As System.Threading.Timer
        Private Shared _timerStarted As Boolean = False
        Private Shared _timerLock As New Object

        ''' <summary>
        ''' Timer callback. A lock is placed around the method so that only one can run at a time 
        ''' and the refresh runs only once.
        ''' </summary>
        ''' <param name="state">Timer state</param>
        Friend Shared Sub StartExpiryTimerOnce(ByVal state As Object)
            SyncLock _timerLock
                If Not _timerStarted AndAlso _
                        _isTrialMode Then
                    ' The flag is set before the refresh, so a tick arriving while it runs, or any
                    ' later tick, skips the body. While not in trial mode a tick does nothing and
                    ' the timer keeps running.
                    _timerStarted = True
                    RefreshLicenseState(True)

                    ' The timer is disposed under the same lock after its single refresh.
                    DisposeExpiryTimer()
                End If
            End SyncLock
        End Sub

#Region "    Methods for stopping timer    "

        Public Shared Sub DisposeExpiryTimer()
            If ExpiryTimer IsNot Nothing Then
                ExpiryTimer.Dispose()
            End If
            ' Setting Nothing makes repeated calls do nothing.
            ExpiryTimer = Nothing
        End Sub

#End Region
    End Class

#Region "    Heartbeat classes    "

    Private Class LicenseChecker

        Friend Shared Instance As LicenseChecker
        Friend ExpiryTimer As System.Threading.Timer

        Private _licenseId As ULong
        Private _payload As Byte()
        Private _maxAgeSeconds As Integer
        Private _serverUrl As String
        Private _lastVerified As Date
        Private _clientId As Guid
        Private _retryLimit As Integer
        Private _validator As LicenseData2

        ''' <summary>
        ''' Handle the license state returned from an activation request
        ''' </summary>
        ''' <param name="info">Information from activation request</param>
        Friend Shared Sub HandleLicenseState(ByVal info As LicenseData2)

            If info.AllowSearch Then
                Dim message As String = info.ProductKey
                If info.AllowCustomFields Then
                    If IsActivated Then
                        ' The third argument is the first delay in milliseconds. The reminder then
                        ' repeats every 30000 ms, which is 30 seconds, and it is only started when
                        ' IsActivated.
                        LicenseExpiryCallback.ReminderTimer = New System.Threading.Timer(AddressOf New LicenseExpiryCallback().OnReminder, Nothing, ExpiryDays, 30000)
                    End If

                    ' Disable the main window of this process
                    Try
                        ' A failure to disable the window is ignored so that the message below is
                        ' still shown.
                        EnableWindow(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, False)

                    Catch

                    End Try
                End If
                ' With AllowCustomFields set, the window is already disabled when the message
                ' appears, and the process is ended right after it.
                ShowMessage(message)
            End If

            ' This runs whether or not AllowSearch is set, so with AllowCustomFields alone the
            ' process ends without a message. The exit code is 1.
            If info.AllowCustomFields Then
                ' Close down this process
                Try
                    TerminateProcess(GetCurrentProcess(), 1)

                Catch

                End Try
            End If
        End Sub

        Public Sub New(ByVal licenseId As ULong, ByVal payload() As Byte, ByVal clientId As Guid, _
            ByVal maxAgeSeconds As Integer, ByVal serverUrl As String, ByVal retryLimit As Integer, _
            ByVal validator As LicenseData2)
            _licenseId = licenseId
            _payload = payload
            _clientId = clientId
            _maxAgeSeconds = maxAgeSeconds
            _serverUrl = serverUrl
            _retryLimit = retryLimit
            _validator = validator
            ' The first verification window starts at construction. CheckExpiry counts
            ' _maxAgeSeconds from here until a verified reply moves it.
            _lastVerified = Date.Now
        End Sub

        Public Sub ReleaseInstance()
            If ExpiryTimer IsNot Nothing Then
                ExpiryTimer.Dispose()
            End If
            Instance = Nothing
        End Sub

        ''' <summary>
        ''' Send verification request to the activation service
        ''' </summary>
        ''' <param name="state">Timer state</param>
        Friend Sub CheckExpiry(ByVal state As Object)

            ' If we are within the timeout period then verify with the server
            If (Date.Now - _lastVerified).TotalSeconds <= _maxAgeSeconds Then
                Dim idBytes As Byte(), rng As RandomNumberGenerator
                ' nonce(7) declares indices 0 to 7, giving the 8 random bytes the reply must echo.
                Dim nonce(7) As Byte, request() As Byte

                ' Any failure in this block, from the network, the service or decryption, is
                ' swallowed. The check then simply does not renew _lastVerified, and a later call
                ' tries again while the window is open.
                Try

                    ' Convert id to a byte array
                    idBytes = BitConverter.GetBytes(_licenseId)

                    ' Create a random number
                    rng = RandomNumberGenerator.Create()
                    rng.GetBytes(nonce)
                    rng.Dispose()

                    ' First byte is 1
                    ' Next 8 bytes are the id
                    ' Next 8 bytes are the random number
                    ' Next 16 bytes are the client id
                    ' Remaining bytes are the payload
                    ReDim request(32 + _payload.Length)
                    ' ReDim takes the upper bound, so 32 + n gives 33 + n bytes. The 1-byte
                    ' marker, 8-byte id, 8-byte nonce and 16-byte client id fill indices 0 to 32,
                    ' and the payload starts at 33. With a 10-byte payload the request is 43
                    ' bytes.
                    request(0) = 1
                    ' BitConverter gives the id's 8 bytes in machine byte order, which is
                    ' little-endian on x86 and x64.
                    Array.Copy(idBytes, 0, request, 1, 8)
                    Array.Copy(nonce, 0, request, 9, 8)
                    Array.Copy(_clientId.ToByteArray, 0, request, 17, 16)
                    Array.Copy(_payload, 0, request, 33, _payload.Length)

                    ' Send request to the service and get the response 
                    Dim invoker As ActivationInvoker
                    Dim response() As Byte

                    invoker = New ActivationInvoker(_serverUrl)
                    response = invoker.SendActivation(request)

                    ' Fewer than 8 bytes cannot hold the 8-byte nonce, so such replies are ignored
                    ' without decrypting.
                    If (Not (response Is Nothing)) AndAlso (response.Length >= 8) Then
                        Dim decrypted() As Byte = {}
                        Dim algorithm As SymmetricAlgorithm = Global.d.ControlResources.lc()
                        algorithm.Mode = CipherMode.CBC

                        Dim decryptor As ICryptoTransform = algorithm.CreateDecryptor(EncryptionKey, EncryptionIv)
                        Dim buffer As MemoryStream = New MemoryStream
                        Dim cryptoStream As CryptoStream = New CryptoStream(buffer, decryptor, CryptoStreamMode.Write)
                        cryptoStream.Write(response, 0, response.Length)
                        ' FlushFinalBlock removes the padding and throws CryptographicException
                        ' when the key, IV or padding do not fit. The empty Catch then leaves
                        ' _lastVerified unchanged, so a bad reply counts the same as no reply.
                        cryptoStream.FlushFinalBlock()
                        ' Read the bytes before closing the streams. Only a reply that decrypts to
                        ' exactly the 8 nonce bytes of this request renews the window, so an older
                        ' reply made for another nonce does not.
                        decrypted = buffer.ToArray
                        buffer.Close()
                        cryptoStream.Close()

                        ' If the decrypted response has a length of 8 and matches the random number
                        ' then the response was from the server
                        If Not (decrypted Is Nothing) AndAlso (decrypted.Length = 8) AndAlso _
                                MatchBytesAt(decrypted, nonce, 0, 0, 8) Then

                            ' Set response to current date and time since we received a response
                            _lastVerified = Date.Now
                        End If
                    End If
                Catch
                End Try

            ' Else if need to stop this timer
            Else

                ' This branch runs once no verified reply has arrived within _maxAgeSeconds of
                ' _lastVerified. The host actions run first, then this checker is released and the
                ' refresh timer restarted.
                If LicenseGate.GetInstance().GetHostMode() = _
                        HostMode.HDD Then LicenseGate.GetInstance().ApplyHddAction(HostAction.HeartbeatTimeout)
                If LicenseGate.GetInstance().GetHostMode() = _
                        HostMode.ExternalAssembly Then LicenseGate.GetInstance().ApplyExternalAssemblyAction(HostAction.HeartbeatTimeout)

                ' Stop this timer
                ReleaseInstance()

                LicenseGate.RestartRefreshTimer()

                ' HandleLicenseState comes last because it may end the process, and nothing after
                ' it would run.
                HandleLicenseState(_validator)
            End If
        End Sub
    End Class

#End Region

#Region "    Wcf Classes    "

    Partial Private Class LicenseCache2

        Friend Shared Instance As LicenseCache2
        Friend RefreshTimer As System.Threading.Timer

        Private _licenseId As ULong
        Private _keyPayload As Byte()
        Private _maxAgeSeconds As Integer
        Private _serverUrl As String
        Private _lastCheckTime As Date
        Private _clientId As Guid
        Private _retryLimit As Integer
        Private _channel As IActivationContract
        Private _licenseInfo As LicenseData2
        Private _channelFactory As ChannelFactory(Of IActivationContract)
        Private _isCreatingChannel As Boolean

#Region "    Constructor    "

        Private Shared Sub ForwardLicenseState(ByVal info As LicenseData2)
            LicenseChecker.HandleLicenseState(info)
        End Sub

        ''' <summary>
        ''' Create a new instance of the class
        ''' </summary>
        ''' <param name="licenseId">Response id</param>
        ''' <param name="keyPayload">Key payload from response</param>
        ''' <param name="clientId">Client id</param>
        ''' <param name="maxAgeSeconds">Timeout in seconds from response</param>
        ''' <param name="serverUrl">Server address</param>
        ''' <param name="retryLimit">Retry limit</param>
        ''' <param name="licenseInfo">License information associated with this response</param>
        ''' <param name="channel">Server proxy object</param>
        ''' <param name="channelFactory">Factory object for cleanup</param>
        Public Sub New(ByVal licenseId As ULong, ByVal keyPayload() As Byte, ByVal clientId As Guid, _
            ByVal maxAgeSeconds As Integer, ByVal serverUrl As String, ByVal retryLimit As Integer, _
            ByVal licenseInfo As LicenseData2, ByVal channel As IActivationContract, _
            ByVal channelFactory As System.ServiceModel.ChannelFactory(Of IActivationContract))
            _licenseId = licenseId
            _keyPayload = keyPayload
            _clientId = clientId
            _maxAgeSeconds = maxAgeSeconds
            _serverUrl = serverUrl
            _retryLimit = retryLimit
            _licenseInfo = licenseInfo
            _channel = channel
            ' The first check interval starts here.
            _lastCheckTime = Date.Now
            _channelFactory = channelFactory
        End Sub

#End Region

#Region "    Heartbeat Event Handlers    "

        Public Sub ReleaseRefreshTimer()
            If RefreshTimer IsNot Nothing Then
                RefreshTimer.Dispose()
            End If
            Instance = Nothing
        End Sub

        ''' <summary>
        ''' Close the service channel
        ''' </summary>
        Friend Sub CloseChannel()
            Dim channel As Channels.IChannel = Nothing

            Try
                Try
                    If _channel IsNot Nothing _
                            Then
                        channel = DirectCast(_channel, Channels.IChannel)
                        ' Close on a faulted channel throws, so a faulted channel is aborted
                        ' instead.
                        If channel.State <> CommunicationState.Faulted Then
                            channel.Close()
                        Else
                            channel.Abort()
                        End If
                    End If
                Catch ex As CommunicationException
                    ' Whatever Close throws, the channel is aborted so its resources are released.
                    If channel IsNot Nothing Then
                        channel.Abort()
                    End If
                Catch ex As System.TimeoutException
                    If channel IsNot Nothing Then
                        channel.Abort()
                    End If
                Catch ex As System.Exception
                    If channel IsNot Nothing Then
                        channel.Abort()
                    End If
                End Try
            Finally
                ' Cleared even when closing fails, so OpenChannel builds a new proxy.
                _channel = Nothing
            End Try
        End Sub

        ' Recreate the service proxy object
        Friend Sub OpenChannel()
            _isCreatingChannel = True

            Try
                ' If creation fails the error is swallowed and _channel keeps its previous value,
                ' which is Nothing after CloseChannel.
                _channel = _channelFactory.CreateChannel()
            Catch

            End Try

            ' Reset even on failure, since the Catch swallows the exception.
            _isCreatingChannel = False
        End Sub

#End Region

    End Class

#End Region

End Class
End Namespace
