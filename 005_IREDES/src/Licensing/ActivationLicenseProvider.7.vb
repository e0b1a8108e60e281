' Enforces license limits for the provider from timer callbacks and loads RSA key parameters from
' XML. ExpiryChecker and UsageTracker each run on a Threading.Timer and take the shared SyncRoot
' lock, so day counting, usage counting and saving never interleave. Each saves the updated
' LicenseData, and once its limit is passed it records a result in LicenseRegistry, invalidates
' the stored license, stops its own timer, can show a message and can end the process.
' LicenseState is an RSA subclass whose FromXmlString fills its key fields element by element.
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports System.Xml

Namespace Licensing
Partial Friend Class ActivationLicenseProvider
    Inherits LicenseProvider

    Partial Private Class ExpiryChecker
        Friend CheckTimer As Threading.Timer
        Private License As LicenseInfo
        Private Status As LicenseData
        Friend Counters As UsageCounters
        Private Reported As Boolean
        Private TargetType As Type

        ''' <summary>
        ''' Timer callback with an unused state argument. It folds the whole days elapsed since
        ''' StartDate into GraceDays, then enforces the grace limit. Example: StartDate two days
        ''' ago, GraceDays 5, so GraceDays becomes 7 and StartDate moves to today's midnight.
        ''' </summary>
        Friend Sub CheckExpiry(state As Object)
            Dim previousDays As Integer, startDate As Date, remaining As Integer, message As String
            SyncLock SyncRoot
                previousDays = Status.GraceDays
                ' Days truncates, so less than a full day since StartDate gives 0 and this block
                ' is skipped, leaving StartDate unchanged.
                If previousDays <> Status.GraceDays + Math.Abs(Date.Now.Subtract(Status.StartDate).Days) Then
                    Dim currentTime = Date.Now
                    ' Days are only added when the clock is past StartDate; if the clock was set
                    ' back, nothing is added, but StartDate is still reset to today below.
                    If currentTime.CompareTo(Status.StartDate) > 0 Then Status.GraceDays += Math.Abs(Date.Now.Subtract(Status.StartDate).Days)
                    startDate = New Date(Date.Now.Year, Date.Now.Month, Date.Now.Day)
                    Status.StartDate = startDate
                    Diagnostics.LicenseRegistry.get_Instance().UpdateDaysUsed(Status.GraceDays)
                    ' Persists the new count and start date so the next run, or a restart,
                    ' continues from here.
                    SaveLicenseEverywhere(Status, TargetType, True, Nothing)
                End If
                ' The check is strict: with GracePeriodDays 30, the action starts at GraceDays 31.
                If Status.GraceDays > License.GracePeriodDays Then
                    ' Reported makes this instance add at most one to the shared UsageCount,
                    ' however often the timer fires afterwards.
                    If Reported = False Then
                        Counters.UsageCount += 1
                        Reported = True
                    End If
                    ' With Option40 set, enforcement waits until UsageCount reaches Threshold;
                    ' without it, any positive count is enough.
                    If (License.Option40 AndAlso Counters.Threshold <= Counters.UsageCount) OrElse (License.Option40 = False AndAlso Counters.UsageCount > 0) Then
                        ' Any exception raised during enforcement is swallowed, so the timer
                        ' callback never throws.
                        Try
                            If License IsNot Nothing AndAlso License.AllowTimeAdjust Then
                                Diagnostics.LicenseRegistry.get_Instance().SetResult(Diagnostics.LicenseResult.TimeAdjusted)
                            Else
                                Diagnostics.LicenseRegistry.get_Instance().SetResult(Diagnostics.LicenseResult.Expired)
                            End If

                            If Diagnostics.LicenseRegistry.get_Instance().GetLocation() = Diagnostics.LicenseLocation.HDD Then
                                Diagnostics.LicenseRegistry.get_Instance().InvalidateFile(Diagnostics.LicenseRegistry.get_Instance().GetLicensePath())
                            End If
                            If Diagnostics.LicenseRegistry.get_Instance().GetLocation() = Diagnostics.LicenseLocation.ExternalAssembly Then
                                Diagnostics.LicenseRegistry.get_Instance().InvalidateAssembly(Diagnostics.LicenseRegistry.get_Instance().GetLicensePath())
                            End If
                            ' Stops further callbacks so enforcement does not repeat on the next
                            ' tick.
                            CheckTimer.Dispose()
                            If License.AllowImport Then
                                remaining = License.GracePeriodDays - Status.GraceDays
                                ' Clamped so the message never shows a negative count; GraceDays
                                ' 31 against 30 gives -1, shown as 0.
                                If remaining < 0 Then remaining = 0
                                ' LoginUrl acts as a message template whose placeholder keys are
                                ' replaced with used, allowed and remaining days.
                                message = License.LoginUrl
                                message = message.Replace(LicenseFieldNames.FieldKey15, Status.GraceDays.ToString())
                                message = message.Replace(LicenseFieldNames.FieldKey18, License.GracePeriodDays.ToString())
                                message = message.Replace(LicenseFieldNames.FieldKey16, remaining.ToString())
                                If License.AllowPrint Then
                                    ' Starts a watcher timer that first fires after
                                    ' ExpiryTimerDelay and then every 30 seconds, stored in a
                                    ' shared field.
                                    If ExpiryTimerEnabled Then ExpiryWatcher.ShutdownTimer = New Threading.Timer(AddressOf New ExpiryWatcher().OnTimeout, Nothing, ExpiryTimerDelay, 30000)
                                    Try
                                        ' Disables input to the main window; a missing handle or
                                        ' failed call is ignored.
                                        EnableWindow(Process.GetCurrentProcess().MainWindowHandle, False)
                                    Catch
                                    End Try
                                End If
                                ' Runs before TerminateProcess below, so the message comes before
                                ' the process ends.
                                ShowMessage(message)
                            End If
                            If License.AllowPrint Then
                                Try
                                    ' Ends the process at once with exit code 1; no Finally blocks
                                    ' or shutdown handlers run.
                                    TerminateProcess(GetCurrentProcess(), 1)
                                Catch
                                End Try
                            End If
                        Catch
                        End Try
                    End If
                End If
            End SyncLock
        End Sub
    End Class

    Private Class UsageTracker
        ''' <summary>
        ''' Shared reference to the active tracker; Release clears it.
        ''' </summary>
        Friend Shared Instance As UsageTracker
        Friend ReportTimer As Threading.Timer
        Private _settings As LicenseInfo
        Private _state As LicenseData
        Friend _counters As UsageCounters
        Private _isCounted As Boolean
        Private _licenseType As Type
        Private _keyData As Byte() = New Byte() {}
        Private _ivData As Byte() = New Byte() {}
        ''' <summary>
        ''' Stops the report timer if one exists and drops the shared reference.
        ''' </summary>
        Public Sub Release()
            If ReportTimer IsNot Nothing Then ReportTimer.Dispose()
            Instance = Nothing
        End Sub
        Public Sub New(settings As LicenseInfo, state As LicenseData, licenseType As Type, keyData As Byte(), ivData As Byte())
            _settings = settings
            _state = state
            _licenseType = licenseType
            _keyData = keyData
            _ivData = ivData
        End Sub
        ''' <summary>
        ''' Timer callback that counts each tick in MaxSeats, saves it, and applies the same
        ''' enforcement steps as ExpiryChecker once the count reaches Option36.
        ''' </summary>
        Friend Sub TrackUsage(state As Object)
            Dim remaining As Integer, message As String
            SyncLock SyncRoot
                ' Increment, registry update and save all happen under the lock, so each tick adds
                ' exactly one.
                _state.MaxSeats += 1
                Diagnostics.LicenseRegistry.get_Instance().UpdateUsageCount(_state.MaxSeats)
                SaveLicenseEverywhere(_state, _licenseType, True, Nothing)
                ' Uses >=, unlike the strict day check: with Option36 10, the tenth tick triggers,
                ' and remaining below is 0.
                If _state.MaxSeats >= _settings.Option36 Then
                    ' Adds this tracker's one contribution to the shared counter.
                    If _isCounted = False Then
                        _counters.UsageCount += 1
                        _isCounted = True
                    End If
                    ' And binds tighter than OrElse, so this matches the explicitly grouped
                    ' condition in ExpiryChecker.
                    If _settings.Option40 AndAlso _counters.Threshold <= _counters.UsageCount OrElse _settings.Option40 = False AndAlso _counters.UsageCount > 0 Then
                        If _settings IsNot Nothing AndAlso _settings.AllowTimeAdjust Then
                            Diagnostics.LicenseRegistry.get_Instance().SetResult(Diagnostics.LicenseResult.TimeAdjusted)
                        Else
                            Diagnostics.LicenseRegistry.get_Instance().SetResult(Diagnostics.LicenseResult.Expired)
                        End If
                        If Diagnostics.LicenseRegistry.get_Instance().GetLocation() = Diagnostics.LicenseLocation.HDD Then
                            Diagnostics.LicenseRegistry.get_Instance().InvalidateFile(Diagnostics.LicenseRegistry.get_Instance().GetLicensePath())
                        End If
                        If Diagnostics.LicenseRegistry.get_Instance().GetLocation() = Diagnostics.LicenseLocation.ExternalAssembly Then
                            Diagnostics.LicenseRegistry.get_Instance().InvalidateAssembly(Diagnostics.LicenseRegistry.get_Instance().GetLicensePath())
                        End If
                        ' This block is not wrapped in Try, so an exception here leaves the lock
                        ' and reaches the timer thread.
                        ReportTimer.Dispose()
                        If _settings.AllowRoaming Then
                            remaining = _settings.Option36 - _state.MaxSeats
                            If remaining < 0 Then remaining = 0
                            ' Option61 is the message template; its placeholders get used, allowed
                            ' and remaining counts.
                            message = _settings.Option61
                            message = message.Replace(LicenseFieldNames.FieldKey25, _state.MaxSeats.ToString())
                            message = message.Replace(LicenseFieldNames.FieldKey26, _settings.Option36.ToString())
                            message = message.Replace(LicenseFieldNames.FieldKey17, remaining.ToString())
                            If _settings.AllowPrint Then
                                If ExpiryTimerEnabled Then ExpiryWatcher.ShutdownTimer = New Threading.Timer(AddressOf New ExpiryWatcher().OnTimeout, Nothing, ExpiryTimerDelay, 30000)
                                Try
                                    EnableWindow(Process.GetCurrentProcess().MainWindowHandle, False)
                                Catch
                                End Try
                            End If
                            ShowMessage(message)
                        End If
                        If _settings.AllowPrint Then
                            Try
                                TerminateProcess(GetCurrentProcess(), 1)
                            Catch
                            End Try
                        End If
                    End If
                End If
            End SyncLock
        End Sub
    End Class

    ''' <summary>
    ''' Links this class to the provider, so LicenseManager asks ActivationLicenseProvider for its
    ''' license.
    ''' </summary>
    <LicenseProvider(GetType(ActivationLicenseProvider))>
    Private Class LicenseValidator
        Private Sub ValidateLicense()
            ' LicenseManager.Validate throws a LicenseException when no valid license can be
            ' granted.
            LicenseManager.Validate(GetType(ActivationLicenseProvider))
        End Sub
    End Class

    ''' <summary>
    ''' Minimal License that only carries the owner and key it was built with.
    ''' </summary>
    Private Class ProviderLicense
        Inherits License
        Private _owner As Object
        Private _licenseKey As String
        Public Sub New(owner As Object, licenseKey As String)
            _owner = owner
            _licenseKey = licenseKey
        End Sub
        Public Overrides ReadOnly Property LicenseKey As String
            Get
                Return _licenseKey
            End Get
        End Property
        ''' <summary>
        ''' Has no work to do, since the class holds no disposable resources.
        ''' </summary>
        Public Overrides Sub Dispose()
        End Sub
    End Class

    Partial Friend Class LicenseState
        Inherits RSA
        Private Const PrivateKeyBlobType As Integer = 1
        Private Const PublicKeyBlobType As Integer = 2
        Friend Shared _defaultKeyBlob As Byte()
        Friend _keySize As Integer
        ''' <summary>
        ''' Key parameters are filled by FromXmlString; any element missing from the XML stays
        ''' Nothing.
        ''' </summary>
        Friend Modulus As LicenseKey2, Exponent As LicenseKey2, PrimeP As LicenseKey2, PrimeQ As LicenseKey2, DP As LicenseKey2, DQ As LicenseKey2, InverseQ As LicenseKey2, PrivateExponent As LicenseKey2
        Public Sub New()
            MyBase.New()
            ' Same value the other constructor yields for 2048 bits.
            _keySize = 256
        End Sub
        Public Sub New(keySize As Integer)
            ' Integer division turns a bit count into bytes: 2048 gives 256, and any remainder
            ' below 8 is dropped.
            _keySize = keySize \ &H8
        End Sub
        ''' <summary>
        ''' Resets every parameter, then walks the XML node by node with MoveToContent, which skips
        ''' whitespace, comments and processing instructions.
        ''' </summary>
        Public Overrides Sub FromXmlString(xmlString As String)
            Dim stringReader = New IO.StringReader(xmlString)
            Dim reader = New XmlTextReader(stringReader)
            With Me
                Dim nodeType As XmlNodeType, elementName As String
                ' Clearing first keeps values from an earlier load from surviving when the new XML
                ' omits them.
                .PrivateExponent = Nothing
                .InverseQ = Nothing
                .DQ = Nothing
                .DP = Nothing
                .PrimeQ = Nothing
                .PrimeP = Nothing
                .Exponent = Nothing
                .Modulus = Nothing
                Do
                    nodeType = reader.MoveToContent()
                    Select Case nodeType
                        ' MoveToContent returns None at the end of input, which ends the loop.
                        Case Xml.XmlNodeType.None
                            Exit Do
                        Case Xml.XmlNodeType.Element
                            elementName = reader.Name
                            ' Each call gets the current element name, one resource-string name
                            ' and the field to fill; a True result restarts the loop at the next
                            ' node.
                            If ReadRsaElement(reader, elementName, Internal2.ResourceStrings.GetString(1308), .Modulus) Then Continue Do
                            If ReadRsaElement(reader, elementName, Internal2.ResourceStrings.GetString(1312), .Exponent) Then Continue Do
                            If ReadRsaElement(reader, elementName, Internal2.ResourceStrings.GetString(1316), .PrimeP) Then Continue Do
                            If ReadRsaElement(reader, elementName, Internal2.ResourceStrings.GetString(1320), .PrimeQ) Then Continue Do
                            If ReadRsaElement(reader, elementName, Internal2.ResourceStrings.GetString(1324), .DP) Then Continue Do
                            If ReadRsaElement(reader, elementName, Internal2.ResourceStrings.GetString(1328), .DQ) Then Continue Do
                            If ReadRsaElement(reader, elementName, Internal2.ResourceStrings.GetString(1332), .InverseQ) Then Continue Do
                            If ReadRsaElement(reader, elementName, Internal2.ResourceStrings.GetString(908), .PrivateExponent) Then Continue Do
                            ' For an unmatched element, such as an enclosing root, ReadString
                            ' reads only its direct text and stops at child markup, so child
                            ' elements are visited next.
                            reader.ReadString()
                            Continue Do
                        Case Xml.XmlNodeType.EndElement
                            ' Consumes closing tags, such as that of an enclosing element.
                            reader.ReadEndElement()
                            Continue Do
                    End Select
                    ' Any other node type the reader stops on, such as a text node outside a
                    ' matched element, rejects the whole input.
                    Throw New ArgumentException
                Loop
            End With
        End Sub
    End Class
End Class
End Namespace
