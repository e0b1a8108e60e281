' A user control that walks a client through three ordered checks against the licensing server:
' reaching the server, finding the needed certificates in the Windows store, and confirming
' registration. Each check has its own row, made of a label, a retry or fix link and a circular
' progress indicator. Connect is the entry point. Unless it is given a health check or runs inside
' the diagnosis form, it first tries a check-only pass, and if that passes it raises
' RegistrationCompleted straight away. Otherwise it runs the full chain, where a stage runs only
' if the one before it returned True, and a stage that succeeds starts the next row. Failures go
' out through DisplayErrorTextRequest, and each retry link resumes the chain from its own stage,
' with _healthCheck and the shared Settings instance carrying host data between stages.
Imports System.Net
Imports System.Net.NetworkInformation
Imports calmeZo.UI.Controls.Modules
Imports calmeZo.Licensing.Client.Services
Imports calmeZo.Licensing.Common.Base
Imports calmeZo.Licensing.Common.Extensions
Imports calmeZo.Licensing.Common.Services
Imports calmeZo.Licensing.Api.Models
Imports calmeZo.Utilities.Logging

Public Class ConnectionDiagnosticsStep

    ''' <summary>
    ''' Health check shared between stages. It comes from a host passed to Connect, is replaced by
    ''' ConnectToServerAsync once the server is reached, and is fetched by CheckCertificatesAsync
    ''' only when it is still Nothing.
    ''' </summary>
    Private _healthCheck As HealthCheck
    ''' <summary>
    ''' Passed as the extra format argument to every error message the stages show.
    ''' </summary>
    Private _hostServerErrorText As String
    ''' <summary>
    ''' Shared by all instances and filled on first use by the Log property.
    ''' </summary>
    Private Shared _log As Serilog.ILogger

    ''' <summary>
    ''' Initializes a new instance of the <see cref="ConnectionDiagnosticsStep"/> class.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' When True, Connect skips the check-only pass and always runs the full stages.
    ''' </summary>
    Public Property OpenedInConnectionDiagnosisForm As Boolean

    ''' <summary>
    ''' Creates the logger on first access and returns the same one afterwards.
    ''' </summary>
    Private Shared ReadOnly Property Log As Serilog.ILogger
        Get
            If _log Is Nothing Then
                _log = LogManager.GetLogger(Of ConnectionDiagnosticsStep)()
            End If
            Return _log
        End Get
    End Property

    ''' <summary>
    ''' Raised once all three stages pass, either from Connect or from one of the retry link
    ''' handlers.
    ''' </summary>
    Public Event RegistrationCompleted As EventHandler(Of EventArgs)
    ''' <summary>
    ''' Carries the failure message of a stage so the host can display it; the control itself only
    ''' switches labels, links and indicators.
    ''' </summary>
    Public Event DisplayErrorTextRequest As EventHandler(Of Licensing.EventArguments.SimpleMessageEventArgs)

    ''' <summary>
    ''' Used after the check-only pass succeeds. SetConnectText cascades into the certificate and
    ''' registration setters, which leave the rows with their done text and InProgress status. This
    ''' method then forces all three indicators to Success and makes them visible.
    ''' </summary>
    Private Sub ResetErrorStatus()
        SetConnectText(True, False)

        progress_certificates.Status = CircularProgressBarStatus.Success
        progress_certificates.Visible = True

        progress_connect.Status = CircularProgressBarStatus.Success
        progress_connect.Visible = True

        progress_register.Status = CircularProgressBarStatus.Success
        progress_register.Visible = True
    End Sub

    ''' <summary>
    ''' Each row setter calls the next row's setter with processing and showProgress False. Calling
    ''' one therefore puts every later row into its done text with a hidden indicator. The connect
    ''' indicator is always left visible and InProgress, whatever arguments are passed.
    ''' </summary>
    Private Sub SetConnectText(Optional visible As Boolean = True, Optional connecting As Boolean = True)
        lbl_connected_to_server.Visible = visible

        ' For example, SetConnectText(True, False) shows the connected-to-server text instead of
        ' the connecting text.
        lbl_connected_to_server.Text = If(connecting, My.Resources.UI_Strings.str_Connecting, My.Resources.UI_Strings.str_ConnectedToServer)
        lbl_retry_connection.Visible = False

        progress_connect.Visible = True
        ' InProgress is set while a stage is running, Success marks it passed, and Fail marks it failed.
        progress_connect.Status = CircularProgressBarStatus.InProgress

        SetCertificatesText(True, False, False)
    End Sub

    ''' <summary>
    ''' showProgress False hides the indicator, but its status is still set to InProgress, so it
    ''' shows as running once it is made visible again.
    ''' </summary>
    Private Sub SetCertificatesText(Optional visible As Boolean = True, Optional processing As Boolean = True, Optional showProgress As Boolean = True)
        lbl_certificates_installed.Visible = visible

        lbl_certificates_installed.Text = If(processing, My.Resources.UI_Strings.str_CheckingInstalledCertificates, My.Resources.UI_Strings.str_CertificatesInstalled)
        lbl_fix_certificates.Visible = False

        progress_certificates.Visible = showProgress
        progress_certificates.Status = CircularProgressBarStatus.InProgress

        ResetRegisterText(True, False, False)
    End Sub

    ''' <summary>
    ''' Last setter in the cascade, so it resets no other row.
    ''' </summary>
    Private Sub ResetRegisterText(Optional visible As Boolean = True, Optional processing As Boolean = True, Optional showProgress As Boolean = True)
        lbl_registered_with_server.Visible = visible

        lbl_registered_with_server.Text = If(processing, My.Resources.UI_Strings.str_CheckingRegistrationStatus, My.Resources.UI_Strings.str_RegisteredWithServer)
        lbl_retry_registration.Visible = False

        progress_register.Status = CircularProgressBarStatus.InProgress
        progress_register.Visible = showProgress
    End Sub

    ''' <summary>
    ''' An empty or whitespace value means the connect stage passed: the row becomes Success and the
    ''' certificate row starts with its progress visible. Any other value is raised as an error and
    ''' marks the row Fail. retry True hides the retry link. The label always ends visible.
    ''' </summary>
    Private Sub DisplayHostError(Optional value As String = "", Optional retry As Boolean = False)
        lbl_connected_to_server.Text = My.Resources.UI_Strings.str_ConnectedToServer

        If String.IsNullOrWhiteSpace(value) Then
            lbl_retry_connection.Visible = False
            progress_connect.Status = CircularProgressBarStatus.Success
            SetCertificatesText(True, True, True)
        Else
            RaiseEvent DisplayErrorTextRequest(Me, New Licensing.EventArguments.SimpleMessageEventArgs(value))

            lbl_retry_connection.Visible = Not retry
            progress_connect.Status = CircularProgressBarStatus.Fail
        End If

        lbl_connected_to_server.Visible = True
    End Sub

    ''' <summary>
    ''' Same pattern for the certificate row. On success it starts the registration row; on failure
    ''' the fix link is shown unless retry is True.
    ''' </summary>
    Private Sub DisplayCertificateError(Optional value As String = "", Optional retry As Boolean = False)
        lbl_certificates_installed.Text = My.Resources.UI_Strings.str_CertificatesInstalled

        If Not String.IsNullOrWhiteSpace(value) Then
            RaiseEvent DisplayErrorTextRequest(Me, New Licensing.EventArguments.SimpleMessageEventArgs(value))

            lbl_fix_certificates.Visible = Not retry
            progress_certificates.Status = CircularProgressBarStatus.Fail
        Else
            lbl_fix_certificates.Visible = False
            progress_certificates.Status = CircularProgressBarStatus.Success
            ResetRegisterText(True, True, True)
        End If

        lbl_certificates_installed.Visible = True
    End Sub

    ''' <summary>
    ''' Final row. Success only marks it done because no stage follows it.
    ''' </summary>
    Private Sub DisplayRegistrationError(Optional value As String = "", Optional retry As Boolean = False)
        lbl_registered_with_server.Text = My.Resources.UI_Strings.str_RegisteredWithServer

        If Not String.IsNullOrWhiteSpace(value) Then
            RaiseEvent DisplayErrorTextRequest(Me, New Licensing.EventArguments.SimpleMessageEventArgs(value))

            lbl_retry_registration.Visible = Not retry
            progress_register.Status = CircularProgressBarStatus.Fail
        Else
            lbl_retry_registration.Visible = False
            progress_register.Status = CircularProgressBarStatus.Success
        End If

        lbl_registered_with_server.Visible = True
    End Sub

    ''' <summary>
    ''' Example: with host Nothing and OpenedInConnectionDiagnosisForm False, the check-only pass
    ''' runs, and a True result finishes at once. When host is given, that pass is skipped and the
    ''' host's IP, URL and port are copied into Settings before the full stages run.
    ''' </summary>
    Public Async Function Connect(Optional host As HealthCheck = Nothing) As Task
        Log.Debug("")

        Dim result As Boolean
        If host Is Nothing AndAlso Not OpenedInConnectionDiagnosisForm Then
            result = Await CheckForHostUpdatesAsync()
        Else
            result = False
        End If

        If result Then
            ResetErrorStatus()
            RaiseEvent RegistrationCompleted(Me, New EventArgs)
            Return
        End If

        If host IsNot Nothing Then
            _healthCheck = host
            calmeZo.Licensing.Common.Base.Settings.Instance.LicensingIp = _healthCheck.LicensingIp
            calmeZo.Licensing.Common.Base.Settings.Instance.LicensingUrl = _healthCheck.LicensingUrl
            calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort = _healthCheck.PortNumber
        End If

        ' Puts the connect row back to connecting; the cascade also resets the two later rows.
        SetConnectText(True, True)

        ' Runs after the Settings update above and before the full stages call the client.
        LicensingService.ConfigureClientService(Log, "")

        ' AndAlso short-circuits, so a failed stage stops the chain and the later rows keep the
        ' state the cascade gave them.
        If Await ConnectToServerAsync() AndAlso
           Await CheckCertificatesAsync() AndAlso
           Await CheckRegistrationAsync() Then RaiseEvent RegistrationCompleted(Me, New EventArgs)
    End Function

    ''' <summary>
    ''' Check-only pass: it installs and registers nothing. It checks three things in order. The
    ''' server must be online. The master certificate, plus the signing and activation certificates
    ''' named in the health check, must be in the store. The registration status must be Registered.
    ''' It shows the error of the first failing check and returns False.
    ''' </summary>
    Private Async Function CheckForHostUpdatesAsync() As Task(Of Boolean)
        Log.Debug("")
        progress_connect.Status = CircularProgressBarStatus.InProgress
        SetConnectText(True, True)

        Dim healthCheck = Await LicensingService.Client.GetHealthCheckAsync()

        Dim serverStatus = Await LicensingService.Client.CheckWebServerStatusAsync()
        If serverStatus <> WebServerStatus.Online Then
            Log.Debug("")
            ' retry True hides the connection retry link for this message.
            DisplayHostError(String.Format(My.Resources.UI_Strings.str_AegisCannotFindAHostServerToConnectToPleaseGoBackAndTryAgain, _hostServerErrorText), True)
            Return False
        End If

        DisplayHostError("", False)
        progress_certificates.Status = CircularProgressBarStatus.InProgress

        ' Each certificate is looked up by the thumbprint of the certificate text from the server,
        ' and the lookup gives Nothing when it is not in the store.
        Dim signingCertificate = X509CertificateService.GetCertificateFromStoreByThumbprint(X509CertificateService.CertificateFromString(healthCheck.SigningCertificate).Thumbprint)
        Dim activationCertificate = X509CertificateService.GetCertificateFromStoreByThumbprint(X509CertificateService.CertificateFromString(healthCheck.ActivationCertificate).Thumbprint)

        If Not X509CertificateService.IsMasterCertificateInstalled() OrElse signingCertificate Is Nothing OrElse activationCertificate Is Nothing Then
            Log.Debug("")
            ' retry False keeps the fix-certificates link visible.
            DisplayCertificateError(String.Format(My.Resources.UI_Strings.str_WindowsIsMissingSomeCertificatesPleaseMakeSureToAcceptTheDialogsWhenYouRetryInstallation, _hostServerErrorText), False)
            Return False
        End If

        DisplayCertificateError("", False)
        progress_register.Status = CircularProgressBarStatus.InProgress

        Dim status = Await LicensingService.Client.CheckRegistrationAsync()
        If status <> RegistrationStatus.Registered Then
            Log.Debug("")
            ' retry True hides the registration retry link.
            DisplayRegistrationError(String.Format(My.Resources.UI_Strings.str_AegisWasUnableToRegisterWithTheServerPleaseGoBackAndTryAgain, _hostServerErrorText), True)
            Return False
        End If

        DisplayRegistrationError("", False)
        Log.Debug("")
        Return True
    End Function

    ''' <summary>
    ''' Proves the host is reachable before any server call. A cached health check is preferred over
    ''' Settings, and an IP over a URL: an IP is pinged, and a URL is resolved through DNS.
    ''' </summary>
    Private Async Function ConnectToServerAsync() As Task(Of Boolean)
        Log.Debug("Connecting to server...")
        progress_connect.Status = CircularProgressBarStatus.InProgress

        ' Declared outside the Try so the catch message can name the address that was tried; it
        ' stays empty if the failure happens before assignment.
        Dim address As String = String.Empty
        Try
            Dim ping As New Ping

            If _healthCheck IsNot Nothing Then
                If Not String.IsNullOrEmpty(_healthCheck.LicensingIp) Then
                    address = _healthCheck.LicensingIp
                    Await Task.Run(Sub() ping.Send(IPAddress.Parse(address)))
                Else
                    address = _healthCheck.LicensingUrl
                    Await Dns.GetHostEntryAsync(address)
                End If
            ElseIf Not String.IsNullOrEmpty(calmeZo.Licensing.Common.Base.Settings.Instance.LicensingIp) Then
                address = calmeZo.Licensing.Common.Base.Settings.Instance.LicensingIp
                Await Task.Run(Sub() ping.Send(IPAddress.Parse(address)))
            Else
                address = calmeZo.Licensing.Common.Base.Settings.Instance.LicensingUrl
                Await Dns.GetHostEntryAsync(address)
            End If
        Catch ex As Exception
            Log.Debug("Failed to resolve the licensing URL")

            Dim message = String.Format(My.Resources.UI_Strings.str_ErrorCouldnTResolve0PleaseCheckYourNetworkConfigurationAndTryAgain1, address, _hostServerErrorText)

            DisplayHostError(message, False)

            Return False
        End Try

        ' Keeps Settings pointed at the host that was just reached.
        If _healthCheck IsNot Nothing Then
            calmeZo.Licensing.Common.Base.Settings.Instance.LicensingIp = _healthCheck.LicensingIp
            calmeZo.Licensing.Common.Base.Settings.Instance.LicensingUrl = _healthCheck.LicensingUrl
            If _healthCheck IsNot Nothing Then
                calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort = _healthCheck.PortNumber
            End If
        End If

        ' The cached health check is replaced with a fresh one from the server, and the
        ' certificate stage then uses it.
        _healthCheck = Await LicensingService.Client.GetHealthCheckAsync()

        ' The address being reachable is not enough; the web server must also report Online.
        Dim serverStatus = Await LicensingService.Client.CheckWebServerStatusAsync()
        If serverStatus <> WebServerStatus.Online Then
            Log.Debug("Could not find the host server")

            Dim message = String.Format(My.Resources.UI_Strings.str_TheServerIsOfflinePleaseCheckToMakeSureItSTurnedOnAndBothItAndYourMachineAreConnectedToTheNetworkAndThenTryAgain0, _hostServerErrorText)

            DisplayHostError(message, False)

            Return False
        End If

        Log.Debug("Host server is online")
        DisplayHostError("", False)
        Return True
    End Function

    ''' <summary>
    ''' Installs the master certificate and asks the client to install the server certificates. It
    ''' then checks the master, signing and activation certificates in that order and reports the
    ''' first one that is missing with its own message.
    ''' </summary>
    Private Async Function CheckCertificatesAsync() As Task(Of Boolean)
        Log.Debug("Checking installed certificates")
        progress_certificates.Status = CircularProgressBarStatus.InProgress

        X509CertificateService.InstallMasterCertificate()

        ' Fetched only when no health check is cached yet.
        If _healthCheck Is Nothing Then
            _healthCheck = Await LicensingService.Client.GetHealthCheckAsync()
        End If

        LicensingService.Client.InstallServerCertificatesAsync(_healthCheck)

        Dim signingCertificate = X509CertificateService.GetCertificateFromStoreByThumbprint(X509CertificateService.CertificateFromString(_healthCheck.SigningCertificate).Thumbprint)
        Dim activationCertificate = X509CertificateService.GetCertificateFromStoreByThumbprint(X509CertificateService.CertificateFromString(_healthCheck.ActivationCertificate).Thumbprint)

        ' The messages below ask the user to accept the Windows dialogs when the fix is attempted.
        If Not X509CertificateService.IsMasterCertificateInstalled() Then
            Log.Debug("Master certificate is not installed")
            DisplayCertificateError(String.Format(My.Resources.UI_Strings.str_TheMasterCertificateWasNotInstalledPleaseAcceptTheWindowsDialogThatAppearsWhenYouAttemptToFixThisProblemTheyWillAskYouToInstallCertificates0, _hostServerErrorText), False)
            Return False
        End If

        If signingCertificate Is Nothing Then
            Log.Debug("Signing certificate is not installed")
            DisplayCertificateError(String.Format(My.Resources.UI_Strings.str_TheSigningCertificateWasNotInstalledPleaseAcceptTheWindowsDialogThatAppearsWhenYouAttemptToFixThisProblemTheyWillAskYouToInstallCertificates0, _hostServerErrorText), False)
            Return False
        End If

        If activationCertificate Is Nothing Then
            Log.Debug("")
            DisplayCertificateError(String.Format(My.Resources.UI_Strings.str_TheActivationCertificateWasNotInstalledPleaseAcceptTheWindowsDialogThatAppearsWhenYouAttemptToFixThisProblemTheyWillAskYouToInstallCertificates0, _hostServerErrorText), False)
            Return False
        End If

        Log.Debug("")
        DisplayCertificateError("", False)
        Return True
    End Function

    ''' <summary>
    ''' Tries to bring the client to Registered. NotRegistered only updates the license information.
    ''' Invalid or RegistrationExpired first unregisters and then updates. Registered and any other
    ''' status are left alone.
    ''' </summary>
    Private Async Function CheckRegistrationAsync() As Task(Of Boolean)
        Log.Debug("Registering the client")
        progress_register.Status = CircularProgressBarStatus.InProgress

        Dim status = Await LicensingService.Client.CheckRegistrationAsync()
        Select Case status
            Case RegistrationStatus.Registered

            Case RegistrationStatus.NotRegistered
                Await LicensingService.Client.UpdateLicenseInformationAsync()

            Case RegistrationStatus.Invalid, RegistrationStatus.RegistrationExpired
                Await LicensingService.Client.UnregisterClientAsync()
                Await LicensingService.Client.UpdateLicenseInformationAsync()
        End Select

        ' Queried again because the calls above can change the status, so the first result is not
        ' reused.
        status = Await LicensingService.Client.CheckRegistrationAsync()

        ' Banned and RegistrationMatchesDifferentServer get specific messages. Any other status
        ' that is not Registered gets the generic message below, with the status logged.
        If status = RegistrationStatus.Banned Then
            Log.Debug("")
            DisplayRegistrationError(String.Format(My.Resources.UI_Strings.str_YouHaveBeenMarkedAsBannedFromAccessingTheLicensingServerPleaseContactYourSystemAdministratorToFixThisIssue0, _hostServerErrorText), False)
            Return False
        End If

        If status = RegistrationStatus.RegistrationMatchesDifferentServer Then
            Log.Debug("")
            DisplayRegistrationError(String.Format(My.Resources.UI_Strings.str_PleaseAskYourNetworkAdministratorToPleaseDeleteComputerFromTheServerAndTryRegisteringAgain0, _hostServerErrorText), False)
            Return False
        End If

        If status <> RegistrationStatus.Registered Then
            Log.Debug(Of RegistrationStatus)("Client failed to register", status)
            DisplayRegistrationError(String.Format(My.Resources.UI_Strings.str_AegisWasUnableToRegisterYouWithTheLicenseServer0, _hostServerErrorText), False)
            Return False
        End If

        Log.Debug("Client is registered")
        DisplayRegistrationError("", False)
        Return True
    End Function

    ''' <summary>
    ''' Restarts from the connect stage. SetConnectText resets all three rows before the full chain
    ''' runs again.
    ''' </summary>
    Private Async Sub lbl_retry_connection_Click(sender As Object, e As EventArgs) Handles lbl_retry_connection.Click
        Log.Debug("")
        SetConnectText(True, True)

        If Await ConnectToServerAsync() AndAlso
           Await CheckCertificatesAsync() AndAlso
           Await CheckRegistrationAsync() Then RaiseEvent RegistrationCompleted(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Restarts from the certificate stage. SetCertificatesText resets its own row and the
    ''' registration row, and the connect row is left as it is.
    ''' </summary>
    Private Async Sub lbl_fix_certificates_Click(sender As Object, e As EventArgs) Handles lbl_fix_certificates.Click
        Log.Debug("")
        SetCertificatesText(True, True, True)

        If Await CheckCertificatesAsync() AndAlso
           Await CheckRegistrationAsync() Then RaiseEvent RegistrationCompleted(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Reruns only the registration stage after resetting its row.
    ''' </summary>
    Private Async Sub lbl_retry_registration_Click(sender As Object, e As EventArgs) Handles lbl_retry_registration.Click
        Log.Debug("")
        ResetRegisterText(True, True, True)

        If Await CheckRegistrationAsync() Then RaiseEvent RegistrationCompleted(Me, New EventArgs)
    End Sub
End Class
