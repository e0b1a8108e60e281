' Parses license field text, calls a SOAP activation service and periodically revalidates an
' activated license, shutting the application down when revalidation lapses.
' LicenseSession.ValidateOnTimer sends the license id, a fresh 8-byte random nonce, the product
' Guid and the license data through ActivationClient and ActivationSoapClient. It decrypts the
' reply and refreshes the last-validated time only when the reply is exactly that nonce. Once more
' than the allowed age passes without a refresh, it reports, stops validation and hands the stored
' LicenseInfo to ApplyStatus, which can show a message, disable the main window and end the
' process. LicenseCheckTimer and LicenseCache keep shared state (timers, lock object, shared
' Instance fields, a WCF channel) guarded or reset by their helper methods.
Option Explicit On
Imports System.Threading
Imports System.Security.Cryptography
Imports System.IO
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Text
Imports System.ComponentModel
Imports System.Web.Services.Protocols
Imports Diagnostics

Namespace Licensing

    Partial Friend Class ActivationLicenseProvider
        Inherits System.ComponentModel.LicenseProvider

        '
        ' ActivationLicenseProvider
        '

#Region "Cases/Functions"

        '
        ' LicenseInfo
        '
        Partial Friend Class LicenseInfo

            Friend Function ParseBool(ByVal value As String) As Boolean

                ' Returns True only on an exact match with the resource string at index 116; every
                ' other value gives False.
                If value = Internal2.ResourceStrings.hn(116) Then
                    Return True
                End If

                Return False

            End Function

            Friend Function ParseInt(ByVal value As String) As Integer

                ' Convert.ToInt32 returns 0 for Nothing, throws FormatException for non-numeric
                ' text and OverflowException outside the Int32 range; none of these is caught
                ' here.
                Return Convert.ToInt32(value)

            End Function

            Friend Function DecodeText(ByVal value As String) As String

                ' An empty string skips decoding and yields ""; Nothing fails on .Length.
                If value.Length <> 0 Then
                    ' Text that is not valid Base64 throws FormatException to the caller.
                    Dim bytes As Byte() = Convert.FromBase64String(value)
                    ' The bytes are read as UTF-16 little-endian, two bytes per character: for
                    ' example "QQA=" decodes to 41 00, giving "A", and surrounding whitespace is
                    ' then trimmed.
                    Return Encoding.Unicode.GetString(bytes, 0, bytes.Length).Trim()
                End If

                Return ""

            End Function

            Friend Function ParseDate(ByVal value As String) As Date

                ' Expects a yyyyMMdd layout: characters 0 to 3 are the year, 4 to 5 the month, 6
                ' to 7 the day, and anything after index 7 is ignored. Input shorter than 8
                ' characters throws ArgumentOutOfRangeException from Substring.
                Dim year As String = value.Substring(0, 4)
                Dim month As String = value.Substring(4, 2)
                Dim day As String = value.Substring(6, 2)

                ' A month or day out of range also throws ArgumentOutOfRangeException, here from
                ' the Date constructor.
                Return New Date(Convert.ToInt32(year), Convert.ToInt32(month), Convert.ToInt32(day))

            End Function

            Friend Shared Function ReturnTrue() As Boolean

                Return True

            End Function

            Friend Shared Function ReturnFalse() As Boolean

                Return False

            End Function

        End Class

        '
        ' ActivationClient
        '
        Friend Class ActivationClient

            ''' <summary>
            ''' Held as Object and cast back to ActivationSoapClient on each call.
            ''' </summary>
            Private _client As Object

            Public Sub New(ByVal url As String)

                ' Each ActivationClient builds its own proxy for the given URL, and
                ' ValidateOnTimer creates a new client on every tick.
                _client = New ActivationSoapClient(url)

            End Sub

            Public Function Activate2(ByVal license As Byte()) As Byte()

                ' Synchronous call: the calling thread blocks until the reply arrives or the proxy
                ' times out, and any failure propagates to the caller.
                Return CType(_client, ActivationSoapClient).Activate(license)

            End Function

        End Class

        '
        ' ActivationSoapClient
        '
        <System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.42"), _
         System.Web.Services.WebServiceBindingAttribute(Name:="ActivationServiceSoap", [Namespace]:="http://tempuri.org/"), _
         System.Diagnostics.DebuggerStepThroughAttribute(), _
         System.ComponentModel.DesignerCategoryAttribute("code")> _
        Friend Class ActivationSoapClient
            Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

            ''' <summary>
            ''' Created lazily on the first ActivateAsync call and reused for every later
            ''' asynchronous call.
            ''' </summary>
            Private _activateCompletedCallback As System.Threading.SendOrPostCallback

            Public Event ActivateCompleted As ActivateCompletedEventHandler

            Public Sub New(ByVal url As String)

                MyBase.New()
                ' Set after the base constructor so every request goes to the URL passed in.
                Me.Url = url

            End Sub

            <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Activate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
            Public Function Activate(<System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal license() As Byte) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()

                ' The operation name comes from resource index 1304, the same index BeginActivate
                ' and ActivateAsync use, so all three call styles reach one operation.
                Dim methodName As String = Internal2.ResourceStrings.hn(1304)
                ' The byte array is serialized as base64Binary, and results(0) carries the
                ' returned bytes.
                Dim results() As Object = Me.Invoke(methodName, New Object() {license})
                Return CType(results(0), Byte())

            End Function

            Public Function BeginActivate(ByVal license() As Byte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult

                Dim methodName As String = Internal2.ResourceStrings.hn(1304)
                ' Must be paired with EndActivate using the IAsyncResult returned here.
                Return Me.BeginInvoke(methodName, New Object() {license}, callback, asyncState)

            End Function

            Public Function EndActivate(ByVal asyncResult As System.IAsyncResult) As Byte()

                Dim results() As Object = Me.EndInvoke(asyncResult)
                Return CType(results(0), Byte())

            End Function

            Public Overloads Sub ActivateAsync(ByVal license() As Byte)

                ' Passes no user state, so the completion event reports Nothing as UserState.
                Me.ActivateAsync(license, Nothing)

            End Sub

            Public Overloads Sub ActivateAsync(ByVal license() As Byte, ByVal userState As Object)

                If Me._activateCompletedCallback Is Nothing Then
                    Me._activateCompletedCallback = AddressOf Me.OnActivateCompleted
                End If

                Dim methodName As String = Internal2.ResourceStrings.hn(1304)
                ' When the call finishes, the base class invokes the stored callback, which raises
                ' ActivateCompleted.
                Me.InvokeAsync(methodName, New Object() {license}, Me._activateCompletedCallback, userState)

            End Sub

            Private Sub OnActivateCompleted(ByVal arg As Object)

                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Repackages the untyped completion arguments so handlers can read Result as a
                ' byte array.
                RaiseEvent ActivateCompleted(Me, New ActivateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))

            End Sub

            Public Sub CancelActivateAsync(ByVal userState As Object)

                ' Cancels only the pending call started with this same userState object.
                Me.CancelAsync(userState)

            End Sub

        End Class

        '
        ' ActivateCompletedEventArgs
        '
        <System.ComponentModel.DesignerCategoryAttribute("code"), _
         System.Diagnostics.DebuggerStepThroughAttribute(), _
         System.CodeDom.Compiler.GeneratedCodeAttribute("wsdl", "2.0.50727.42")> _
        Friend Class ActivateCompletedEventArgs
            Inherits System.ComponentModel.AsyncCompletedEventArgs

            Private _results() As Object

            Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)

                MyBase.New(exception, cancelled, userState)
                Me._results = results

            End Sub

            Public ReadOnly Property Result() As Byte()
                Get
                    ' Throws if the call failed or was cancelled, so Result yields bytes only for
                    ' a successful call.
                    Me.RaiseExceptionIfNecessary()
                    Return CType(Me._results(0), Byte())
                End Get
            End Property

        End Class

        '
        ' LicenseCheckTimer
        '
        Private Class LicenseCheckTimer

            ''' <summary>
            ''' DisposeTimer disposes this timer and clears it to Nothing.
            ''' </summary>
            Friend Shared _checkTimer As System.Threading.Timer

            Private Shared _checkEnabled As Boolean
            Private Shared _syncRoot As Object

            '
            ' EnableCheck
            '
            Friend Shared Sub EnableCheck(ByVal t As Object)

                ' Monitor.Enter sets bEnter only once the lock is held, so the Finally block exits
                ' only a lock that was actually taken.
                Dim bEnter As Boolean = False

                Try
                    '
                    ' Enter Monitor
                    '
                    System.Threading.Monitor.Enter(_syncRoot, bEnter)

                    ' After the flag is set, later calls do nothing. While IsBusy is False the
                    ' flag stays False, so a later call can try again.
                    If Not _checkEnabled Then

                        If IsBusy Then

                            ' The flag is set before LoadLicense runs, so if LoadLicense throws
                            ' there is no retry and the timer is not disposed; the Finally block
                            ' still releases the lock.
                            _checkEnabled = True
                            LoadLicense(True)

                            ' Stops further timer ticks once the one-time load has run.
                            DisposeTimer()

                        End If

                    End If

                Finally
                    '
                    ' Free Monitor
                    '
                    If bEnter Then
                        System.Threading.Monitor.Exit(_syncRoot)
                    End If

                End Try

            End Sub

            '
            ' DisposeTimer
            '
            Public Shared Sub DisposeTimer()

                ' Can be called repeatedly, because a second call finds the field already Nothing.
                If Not _checkTimer Is Nothing Then
                    _checkTimer.Dispose()
                End If

                _checkTimer = Nothing

            End Sub

            Shared Sub New()

                _checkEnabled = False
                ' The shared constructor creates the lock object before any EnableCheck call can
                ' use it.
                _syncRoot = New Object

            End Sub

        End Class

        '
        ' LicenseSession
        '
        Private Class LicenseSession

            Friend Shared Instance As LicenseSession
            Friend _validationTimer As System.Threading.Timer

            Private _licenseId As ULong
            Private _licenseData As Byte()
            Private _maxAgeSeconds As Integer
            Private _activationUrl As String
            ''' <summary>
            ''' Time of the last successful service round-trip; the constructor starts it, and a
            ''' matching reply resets it.
            ''' </summary>
            Private _lastValidated As Date
            Private _productId As System.Guid
            Private _version As Integer
            Private _status As LicenseInfo

            '
            ' ApplyStatus
            '
            Friend Shared Sub ApplyStatus(ByVal info As LicenseInfo)

                ' AllowFeedback controls the message and AllowPrint controls window disabling and
                ' process termination. With both False nothing happens, and with only AllowPrint
                ' the process ends without a message.
                If info.AllowFeedback Then

                    Dim message As String = info.Option64

                    If info.AllowPrint Then

                        If ExpiryTimerEnabled Then
                            ' The shutdown timer first fires after ExpiryTimerDelay milliseconds
                            ' and then every 30000 ms (30 s), calling OnTimeout on a new
                            ' ExpiryWatcher.
                            ExpiryWatcher.ShutdownTimer = New System.Threading.Timer(New TimerCallback(AddressOf (New ExpiryWatcher()).OnTimeout), Nothing, ExpiryTimerDelay, 30000)
                        End If

                        Try
                            ' Disables input to the main window; failures are ignored, for example
                            ' when the process has no main window.
                            EnableWindow(Process.GetCurrentProcess().MainWindowHandle, False)
                        Catch
                        End Try

                    End If

                    ShowMessage(message)

                End If

                If info.AllowPrint Then
                    Try
                        ' Ends the current process with exit code 1 after the message step,
                        ' whatever AllowFeedback was; errors are swallowed.
                        TerminateProcess(GetCurrentProcess(), 1)
                    Catch
                    End Try
                End If

            End Sub

            Sub New(ByVal licenseId As ULong, _
                      ByVal licenseData As Byte(), _
                      ByVal productId As System.Guid, _
                      ByVal maxAgeSeconds As Integer, _
                      ByVal activationUrl As String, _
                      ByVal version As Integer, _
                      ByVal status As LicenseInfo)

                Me._licenseId = licenseId
                Me._licenseData = licenseData
                Me._productId = productId
                Me._maxAgeSeconds = maxAgeSeconds
                Me._activationUrl = activationUrl
                Me._version = version
                Me._status = status
                ' The age check counts from construction, so the first deadline is _maxAgeSeconds
                ' after the session is created.
                _lastValidated = Date.Now

            End Sub
            '
            ' ReleaseTimer
            '
            Public Sub ReleaseTimer()

                If Not _validationTimer Is Nothing Then
                    _validationTimer.Dispose()
                End If

                ' Clears the shared Instance whether or not it refers to this object; the
                ' _validationTimer field keeps its disposed reference.
                Instance = Nothing

            End Sub
            '
            ' ValidateOnTimer()
            '
            Friend Sub ValidateOnTimer(ByVal s As Object)

                '
                ' timeout to call the Activation Service
                '
                If (Date.Now - _lastValidated).TotalSeconds > _maxAgeSeconds Then

                    ' Reached only when the gap is strictly greater: with _maxAgeSeconds 3600, a
                    ' gap of 3601 s lands here, while exactly 3600 s still tries the service. At
                    ' most one of the two activation-type checks can match.
                    If LicenseRegistry.Instance.GetActivationType() = ActivationType.HDD Then
                        LicenseRegistry.Instance.PrintMessageInHD(LicenseResult.ActivationServiceNotAvailable)
                    End If

                    If LicenseRegistry.Instance.GetActivationType() = ActivationType.ExternalAssembly Then
                        LicenseRegistry.Instance.PrintMessageExternal(LicenseResult.ActivationServiceNotAvailable)
                    End If

                    ' final cancel request
                    ReleaseTimer()

                    ' Once both timer and validation are stopped, the stored status is applied and
                    ' Return skips the network call.
                    LicenseRegistry.StopValidation()

                    ApplyStatus(_status)

                    Return

                End If

                ' Any failure below (network, cast, decryption) is swallowed, leaving
                ' _lastValidated unchanged, so repeated failures end in the expiry branch.
                Try

                    ' BitConverter writes the ULong as 8 bytes in machine byte order.
                    Dim boardSerialNumber As Byte() = BitConverter.GetBytes(_licenseId)
                    ' The 8 random bytes act as a nonce, and the reply counts only if it decrypts
                    ' to exactly these bytes.
                    Dim rand As RandomNumberGenerator = RandomNumberGenerator.Create()
                    Dim pwd As Byte() = New Byte(7) {}
                    rand.GetBytes(pwd)
                    ' A VB upper bound of 32 + length gives 33 + length elements: with 100 data
                    ' bytes the bound is 132, so there are 133 bytes and the last copy fills
                    ' indexes 33 to 132.
                    Dim inputLicense(32 + _licenseData.Length) As Byte

                    ' Layout: byte 0 is the fixed value 1, 1 to 8 the license id, 9 to 16 the
                    ' nonce, 17 to 32 the Guid and 33 onward the license data.
                    inputLicense(0) = 1

                    Array.Copy(boardSerialNumber, 0, inputLicense, 1, 8)
                    Array.Copy(pwd, 0, inputLicense, 9, 8)
                    Array.Copy(_productId.ToByteArray(), 0, inputLicense, 17, 16)
                    Array.Copy(_licenseData, 0, inputLicense, 33, _licenseData.Length)

                    Dim LicenseActivator As New ActivationClient(_activationUrl)
                    Dim ReturnedLicense() As Byte = LicenseActivator.Activate2(inputLicense)

                    ' A missing reply or one shorter than 8 bytes leaves the clock unchanged
                    ' without raising an error.
                    If Not ReturnedLicense Is Nothing Then

                        If ReturnedLicense.Length >= 8 Then

                            Dim DecryptedClearBoardSerialANDPassword() As Byte = New Byte() {}

                            ' Decrypts with the algorithm from hj() in CBC mode using
                            ' EncryptionKey and EncryptionIv. Bad padding makes FlushFinalBlock
                            ' throw, and the outer Catch absorbs it.
                            Dim provider As SymmetricAlgorithm = Internal2.ResourceStrings.hj()
                            provider.Mode = CipherMode.CBC
                            Dim transform As ICryptoTransform = provider.CreateDecryptor(EncryptionKey, EncryptionIv)
                            Dim ms As New MemoryStream
                            Dim cs As New CryptoStream(ms, transform, CryptoStreamMode.Write)
                            cs.Write(ReturnedLicense, 0, ReturnedLicense.Length)
                            cs.FlushFinalBlock()
                            ' Read after FlushFinalBlock so the last decrypted block is included.
                            DecryptedClearBoardSerialANDPassword = ms.ToArray()
                            ms.Close()
                            cs.Close()

                            If Not DecryptedClearBoardSerialANDPassword Is Nothing Then

                                If DecryptedClearBoardSerialANDPassword.Length = 8 Then

                                    ' 8 = password lenght
                                    If BytesEqualAt(DecryptedClearBoardSerialANDPassword, pwd, 0, 0, 8) Then

                                        ' A correct echo of the nonce resets the age window.
                                        _lastValidated = Date.Now

                                    End If

                                End If

                            End If

                        End If

                    End If

                Catch
                End Try

            End Sub

        End Class

        '
        ' LicenseCache
        '
        Partial Private Class LicenseCache

            Friend Shared Instance As LicenseCache
            Friend _validationTimer As System.Threading.Timer

            Private MachineId As ULong
            Private ExtraData As Byte()
            Private CheckIntervalSeconds As Integer
            Private _activationUrl As String
            Private LastCheckTime As Date
            Private LicenseId As System.Guid
            Private _version As Integer
            ''' <summary>
            ''' WCF proxy created from _channelFactory; CloseChannel treats it as an IChannel.
            ''' </summary>
            Private Validator As ILicenseService
            Private License As LicenseInfo
            Private _channelFactory As System.ServiceModel.ChannelFactory(Of ILicenseService)
            ''' <summary>
            ''' True only while CreateChannel is running.
            ''' </summary>
            Private IsDisabled As Boolean

            Private Shared Sub ApplyStatusFromValidator(ByVal info As LicenseInfo)

                ' Delegates to LicenseSession.ApplyStatus, so the message, window and termination
                ' rules are the same.
                LicenseSession.ApplyStatus(info)

            End Sub

            Public Sub New(ByVal machine As ULong, _
                      ByVal extra As Byte(), _
                      ByVal licenseGuid As System.Guid, _
                      ByVal checkInterval As Integer, _
                      ByVal activationUrl As String, _
                      ByVal version As Integer, _
                      ByVal info As LicenseInfo, _
                      ByVal service As ILicenseService, _
                      ByVal channelFactory As System.ServiceModel.ChannelFactory(Of ILicenseService))

                Me.MachineId = machine
                Me.ExtraData = extra
                Me.LicenseId = licenseGuid
                Me.CheckIntervalSeconds = checkInterval
                Me._activationUrl = activationUrl
                Me._version = version
                Me.License = info
                Me.Validator = service
                Me.LastCheckTime = Date.Now
                Me._channelFactory = channelFactory

            End Sub

            ''' <summary>
            ''' Same pattern as LicenseSession.ReleaseTimer: it disposes the timer and clears the
            ''' shared Instance but leaves the channel open.
            ''' </summary>
            Public Sub Dispose2()

                If Not _validationTimer Is Nothing Then
                    _validationTimer.Dispose()
                End If

                Instance = Nothing

            End Sub

            Friend Sub CloseChannel()

                Dim channel As IChannel = Nothing

                Try
                    If Not Validator Is Nothing Then
                        ' If the proxy is not an IChannel this cast throws, channel stays Nothing,
                        ' and nothing is aborted.
                        channel = CType(Validator, IChannel)
                        If channel.State <> CommunicationState.Faulted Then
                            ' Close is used only when the channel is not faulted, because a
                            ' faulted channel can only be aborted.
                            channel.Close()
                        Else
                            channel.Abort()
                        End If
                    End If
                Catch ex As CommunicationException
                    If Not channel Is Nothing Then
                        channel.Abort()
                    End If
                Catch ex As TimeoutException
                    If Not channel Is Nothing Then
                        channel.Abort()
                    End If
                Catch ex As Exception
                    If Not channel Is Nothing Then
                        channel.Abort()
                    End If
                Finally
                    ' Cleared in every case, so CreateChannel must run before Validator is used
                    ' again.
                    Validator = Nothing
                End Try

            End Sub

            Friend Sub CreateChannel()

                IsDisabled = True

                Try
                    ' A failed creation is swallowed, and Validator keeps whatever value it had
                    ' before.
                    Validator = _channelFactory.CreateChannel()
                Catch
                End Try

                IsDisabled = False

            End Sub

        End Class

#End Region

    End Class

    ' End 'ActivationLicenseProvider

End Namespace
