' Runs a licensing wizard that moves the user through server selection, connection diagnostics,
' licence checkout and results, and then decides on close which mode the application starts in.
' Control enters through the wizard's Next, Back, Finish and Help buttons, through events raised
' by the step controls (host found, checkout requested, licences checked out, error text), and
' through the Load and FormClosing handlers. These handlers share the form's flags, the host found
' by the network scan and the global licence settings. FormClosing cancels every close until
' _readOnlyOptionPressed is set, so each path that really ends the wizard sets that flag and calls
' Close again, which re-enters the handler.
Imports Aegis.Licensing
Imports Aegis.Licensing.EventArguments
Imports calmeZo.Licensing.Api.Models
Imports calmeZo.Licensing.Client
Imports calmeZo.Licensing.Client.Services
Imports calmeZo.Licensing.Common.Services
Imports calmeZo.UI.Controls.Buttons
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.UI.Controls.Modules
Imports Serilog
Imports calmeZo.Licensing.Common.Extensions
Imports calmeZo.Aegis.UI.Dialogs
Imports calmeZo.Licensing.Api.Enumerations
Imports calmeZo.UI.Controls
Imports calmeZo.Aegis.UI.Controls.Licensing.ReadOnly
Imports calmeZo.Aegis.UI.Controls.Licensing.ReadOnly.Events
Imports calmeZo.Utilities.Logging
Imports calmeZo.Licensing.Common.Base
Imports Aegis.My.Resources
Imports System.Security.Cryptography.X509Certificates
Imports Aegis.Licensing.LicensingEnums
Imports Aegis.Licensing.Managers
Imports DevComponents.DotNetBar

Partial Public Class AegisLicensingWizard

    ''' <summary>
    ''' Set only by the LicensesCheckedOut callback and cleared again in FormClosing when no
    ''' analyzer or designer-only licence is found; exposed through CheckoutSuccessfull.
    ''' </summary>
    Private _checkoutSuccessfulFlag As Boolean
    ''' <summary>
    ''' Outcome the caller reads after the wizard closes; the closing paths set it to ReadOnlyAegis,
    ''' Ok, CloseAegis or None, and it keeps its default otherwise.
    ''' </summary>
    Private _formResult As LicensingEnums.Result

    ''' <summary>
    ''' Last host reported by the network scan; it is passed back to Connect and compared with the
    ''' stored settings on Next, and is Nothing until HostFound fires.
    ''' </summary>
    Private _connectionDiagnosticsResult As HealthCheck

    ''' <summary>
    ''' Also acts as the permission to close: FormClosing cancels the close while this is False and
    ''' skips the licence check once it is True.
    ''' </summary>
    Private _readOnlyOptionPressed As Boolean
    ''' <summary>
    ''' Comes from showLicenseWizard; it makes Load stop right after configuring the scan control,
    ''' and it sends Next on page index 1 through the same-server check.
    ''' </summary>
    Private _forceServerSelection As Boolean
    Private _serverChangeRequested As Boolean
    Private _skipLicenseCheckOnClose As Boolean

    Private Shared _log As ILogger

    ''' <summary>
    ''' Created on first use and cached in the shared field, so all instances share one logger.
    ''' </summary>
    Private Shared ReadOnly Property Log As ILogger
        Get
            If _log Is Nothing Then
                _log = LogManager.GetLogger(Of AegisLicensingWizard)()
            End If
            Return _log
        End Get
    End Property

    ''' <summary>
    ''' showLicenseWizard keeps the user on the server page; without checkOutLicense, closing the
    ''' wizard checks no licence.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings, checkOutLicense As Boolean, showLicenseWizard As Boolean)
        InitializeComponent()
        _global = globalSettings
        _forceServerSelection = showLicenseWizard
        _skipLicenseCheckOnClose = Not checkOutLicense
    End Sub

    Public ReadOnly Property CheckoutSuccessfull As Boolean
        Get
            Return _checkoutSuccessfulFlag
        End Get
    End Property

    Public ReadOnly Property FormResult As LicensingEnums.Result
        Get
            Return _formResult
        End Get
    End Property

    ''' <summary>
    ''' Focusing the connection error label hides it and disables Next on the connect page.
    ''' </summary>
    Private Sub _connecting_lbl_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl_connecting_error_text.GotFocus
        Log.Debug("")
        lbl_connecting_error_text.Visible = False
        page_connect.NextButtonEnabled = eWizardButtonState.False
    End Sub

    ''' <summary>
    ''' Invoke runs the label update on the form's UI thread. Both labels are hidden first, so a
    ''' blank or whitespace message clears the old error, and any other message shows the same text
    ''' on both pages.
    ''' </summary>
    Private Sub _handle_console_messages(ByVal sender As System.Object, ByVal e As SimpleMessageEventArgs) Handles ConnectionDiagnosticsStep1.DisplayErrorTextRequest, CheckoutResultsStep1.DisplayErrorTextRequest
        Invoke(Sub()
                   lbl_connecting_error_text.Visible = False
                   lbl_results_error_text.Visible = False
                   If Not String.IsNullOrWhiteSpace(e.Message) Then
                       lbl_connecting_error_text.Visible = True
                       lbl_connecting_error_text.Text = e.Message
                       lbl_results_error_text.Visible = True
                       lbl_results_error_text.Text = e.Message
                   End If
               End Sub)
    End Sub

    ''' <summary>
    ''' Keeps the found host for later Connect calls and disables Next on the server page.
    ''' </summary>
    Private Sub _handle_server_scanning_console_messages(ByVal sender As System.Object, ByVal e As calmeZo.Licensing.Api.Models.HealthCheck) Handles ScanNetworkControlStep1.HostFound
        Log.Debug("")
        _connectionDiagnosticsResult = e
        page_select_server.NextButtonEnabled = eWizardButtonState.False
    End Sub

    ''' <summary>
    ''' Next is re-enabled each time the server page is displayed, so the disable from HostFound
    ''' lasts only until the page is shown again.
    ''' </summary>
    Private Sub _server_step_onEnter(ByVal sender As Object, ByVal e As EventArgs) Handles page_select_server.AfterPageDisplayed
        Log.Debug("Enter on SERVER_STEP")
        page_select_server.NextButtonEnabled = eWizardButtonState.True
    End Sub

    ''' <summary>
    ''' Marks checkout as done: shows or hides the message, clears the wait cursor, enables Finish
    ''' and sets the success flag that FormClosing checks. DoEvents processes pending messages so
    ''' the change is painted at once.
    ''' </summary>
    Private Sub Form_RunCheckoutSuccessfullCallback(sender As Object, e As SimpleMessageEventArgs) Handles CheckoutResultsStep1.LicensesCheckedOut
        Invoke(Sub()
                   Dim message As SimpleMessageEventArgs = e
                   Log.Debug("")
                   If Not String.IsNullOrWhiteSpace(message.Message) Then
                       Log.Debug("", message.Message)
                   End If

                   If String.IsNullOrWhiteSpace(message.Message) Then
                       lbl_results_error_text.Visible = False
                   Else
                       lbl_results_error_text.Visible = True
                       lbl_results_error_text.Text = message.Message
                   End If
                   'instantly show gui since everything is loaded
                   UseWaitCursor = False
                   Wizard1.FinishButtonControl.Enabled = True
                   _checkoutSuccessfulFlag = True
                   Application.DoEvents()
               End Sub)
    End Sub

    ''' <summary>
    ''' Displaying the checkout page starts checkout by itself, so reaching it from Load or from
    ''' Back starts checkout without Next being pressed.
    ''' </summary>
    Private Sub _checkoutstep_onenter(sender As Object, e As EventArgs) Handles page_checkout.AfterPageDisplayed
        Log.Debug("Enter on CHECKOUT_STEP")
        CheckoutStep1.CheckoutLicenses()
    End Sub

    ''' <summary>
    ''' The settings form is shown modeless, owned by the wizard, and edits the same LicenseSettings
    ''' object the wizard uses.
    ''' </summary>
    Private Sub On_HelpButtonClick(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Wizard1.HelpButtonClick
        Log.Debug("Opening LicenseOptions")
        Dim settings As New AegisLicensingSettingsForm(_global.LicenseSettings)
        settings.Show(Me)
    End Sub

    ''' <summary>
    ''' Action of the Connect button in the new-host warning. It returns to the connect page with
    ''' Next enabled and reports ButtonPressed.Cancel, which is why the caller's "=
    ''' ButtonPressed.Cancel" branch is the one that unregisters and reconnects.
    ''' </summary>
    Private Function _connectionDiagnosticsCancel() As CustomActionResult
        page_connect.NextButtonEnabled = eWizardButtonState.True
        Wizard1.SelectedPage = page_connect
        Return New CustomActionResult(True, ButtonPressed.Cancel)
    End Function

    ''' <summary>
    ''' Finish only closes; FormClosing decides the result.
    ''' </summary>
    Private Sub _handle_Form_FinishButtonClick_Event(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Wizard1.FinishButtonClick
        Me.Close()
    End Sub

    ''' <summary>
    ''' ReadOnlyModeOnStartup is only ever set to True here, never cleared. The flag is set before
    ''' Close so that FormClosing lets the close through without a licence check.
    ''' </summary>
    Private Sub _readOnlyOptionSelector_readOnlyModeRequested(ByVal sender As Object, e As ReadOnlyModeRequestEventArgs) Handles ReadOnlyOptionSelector1.OnReadOnlyModeRequested
        Log.Debug("ReadOnlyOption By default: {@ReadOnlyOptionByDefault}", e.ReadOnlyModeByDefault)
        If e.ReadOnlyModeByDefault Then
            _global.LicenseSettings.ReadOnlyModeOnStartup = True
        End If
        _formResult = LicensingEnums.Result.ReadOnlyAegis
        Log.Debug("User choice: ReadOnlyOption has been chosen, closing the wizard and starting readonly mode")
        _readOnlyOptionPressed = True
        Close()
    End Sub

    ''' <summary>
    ''' Cancels the wizard's own back step and moves back one page by hand, never below index 0.
    ''' Landing on the connect page reruns diagnostics with no host. Landing on the checkout page
    ''' preselects the module combo: the Analyzer flag in DefaultModules selects
    ''' DesignerAndAnalyzer, otherwise Designer.
    ''' </summary>
    Private Async Sub _page_changing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Wizard1.BackButtonClick
        e.Cancel = True
        If Wizard1.SelectedPageIndex > 0 Then
            Wizard1.SelectedPageIndex -= 1
        End If
        If Wizard1.SelectedPage Is page_connect Then
            page_connect.NextButtonEnabled = eWizardButtonState.True
            Await ConnectionDiagnosticsStep1.Connect(Nothing)
        ElseIf Wizard1.SelectedPage Is page_checkout Then
            CheckoutStep1.cbo_checkout.SelectedEnumValue = If(_global.LicenseSettings.DefaultModules.HasFlag(AegisLicenseModules.Analyzer), CheckoutStep.Modules.DesignerAndAnalyzer, CheckoutStep.Modules.Designer)
        End If
    End Sub

    ''' <summary>
    ''' In an Async Sub the form reads e.Cancel when the handler reaches its first Await, so the
    ''' cancel must be set before any Await. A close is always cancelled here unless
    ''' _readOnlyOptionPressed is True.
    ''' </summary>
    Private Async Sub _manage_close(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Log.Debug("")
        If Not _readOnlyOptionPressed Then
            e.Cancel = True
        End If
        If Not _skipLicenseCheckOnClose AndAlso Not _readOnlyOptionPressed Then
            ' The set of missing or expired modules; only the analyzer-expired branch below uses
            ' it.
            Dim m As AegisLicenseModules = Await AegisLicenseManager.ClientServerLicenseManager.GetMissingOrExpiredModules()
            ' First case: checkout succeeded, but the client still has no analyzer or
            ' designer-only licence. The handler shows the expired dialog, resets the result and
            ' the flag, enables Finish on page index 4, and then retries the connection or the
            ' checkout depending on the current page. The wizard stays open.
            If _checkoutSuccessfulFlag AndAlso Not Await calmeZo.Licensing.Client.Services.LicensingService.Client.HasAnalyzerOrDesignerOnlyLicenseAsync() Then
                Log.Information("")
                AegisDialogFactory.LicensesExpiredInLicensingFormDialog(Me)
                _formResult = LicensingEnums.Result.None
                _checkoutSuccessfulFlag = False
                Wizard1.WizardPages(4).FinishButtonEnabled = eWizardButtonState.True
                If Wizard1.SelectedPage Is page_connect Then
                    Log.Information("")
                    Await ConnectionDiagnosticsStep1.Connect(_connectionDiagnosticsResult)
                ElseIf Wizard1.SelectedPage Is page_results Then
                    CheckoutResultsStep1.ConnectionFailedSetup()
                    CheckoutStep1.CheckoutLicenses()
                End If
            ElseIf Await calmeZo.Licensing.Client.Services.LicensingService.Client.HasAnalyzerOrDesignerOnlyLicenseAsync() Then
                If m.HasFlag(AegisLicenseModules.Analyzer) Then
                    If MessageBox.Show(Me, UI_Strings.str_YourAnalyzerLicenseHasExpiredWouldYouLikeToProceedWithoutIt, UI_Strings.str_Warning, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) = DialogResult.Yes Then
                        Log.Information("Form result is: {@FormResult}", _formResult)
                        _formResult = LicensingEnums.Result.Ok
                        _readOnlyOptionPressed = True
                        Close()
                    ElseIf Wizard1.SelectedPage Is page_results Then
                        Wizard1.SelectedPage.FinishButtonEnabled = eWizardButtonState.True
                        Await HandleOnNextButtonClick()
                    End If
                Else
                    Log.Information("Form result is: {@FormResult}", _formResult)
                    _formResult = LicensingEnums.Result.Ok
                    _readOnlyOptionPressed = True
                    Close()
                End If
                ' Returning here skips the ServerType save below. That save runs only on the
                ' re-entered close, when the licence check is skipped, or after the first case.
                Return
            Else
                ' Third case: no licence at all. ReadOnlyAegisDialog returns the pressed button
                ' and a read-only-at-startup choice. Cancel keeps the wizard open, Ignore means
                ' read-only mode, and Abort means CloseAegis. Any other button closes with
                ' _formResult unchanged.
                Log.Information("User can run only designer without the analyzer - showing expired licenses dialog")
                Dim result As (DialogResult, Boolean) = AegisDialogFactory.ReadOnlyAegisDialog()
                If result.Item1 = DialogResult.Cancel Then
                    'user pressed cancel - no new information; stay in wizard
                    Log.Information("PopUp cancelled - staying in the wizard")
                    If Wizard1.SelectedPage Is page_results Then
                        Await HandleOnNextButtonClick()
                    End If
                    Return
                ElseIf result.Item1 = DialogResult.Ignore Then
                    Log.Information("")
                    Log.Information("Result of the execution of readonly dialog => readonly mode: {ReadonlyOption}", result.Item2)
                    ' The startup choice is stored only when settings exist; either way the result
                    ' becomes ReadOnlyAegis.
                    If Not IsNothing(_global?.LicenseSettings) Then
                        _global.LicenseSettings.ReadOnlyModeOnStartup = result.Item2
                    End If
                    Me._formResult = LicensingEnums.Result.ReadOnlyAegis
                ElseIf result.Item1 = DialogResult.Abort Then
                    Log.Information("Result of the execution of readonly dialog => close Aegis")
                    _formResult = LicensingEnums.Result.CloseAegis
                End If
                Log.Information("Form result is: {@FormResult}", _formResult)
                _readOnlyOptionPressed = True
                Close()
                Return
            End If
        End If
        ' Copies the server type chosen in the scan control into the settings on every pass that
        ' reaches this point, including the final re-entered close.
        _global.LicenseSettings.ServerType = Me.ScanNetworkControlStep1.ServerType
        Log.Debug("Setting LicenseSettings.ServerType = {ServerType}")
        Log.Debug("Setting LicenseSettings.DefaultModules = Modules.Analyzer", _global.LicenseSettings.DefaultModules)
        Log.Debug("Setting LicenseSettings.CheckInOptions = CheckInAfterC3d", _global.LicenseSettings.CheckInOptions)
        UseWaitCursor = False
    End Sub

    ''' <summary>
    ''' Initial checkout: reconnects with no host and resets the results view. It checks out
    ''' licences only when some module is missing or expired. For example, if
    ''' GetMissingOrExpiredModules returns None, only ProcessCertificatesAsync runs.
    ''' </summary>
    Private Async Function HandleOnNextButtonClick() As Task
        Log.Debug("Starting Initial Checkout process")
        Await ConnectionDiagnosticsStep1.Connect(Nothing)
        CheckoutResultsStep1.ConnectionFailedSetup()
        Log.Debug("")
        Dim modulesStr As AegisLicenseModules = Await AegisLicenseManager.ClientServerLicenseManager.GetMissingOrExpiredModules()
        If modulesStr <> AegisLicenseModules.None Then
            Log.Debug("", modulesStr)
            CheckoutStep1.CheckoutLicenses()
        Else
            Log.Debug("")
            Await calmeZo.Licensing.Client.Services.LicensingService.Client.ProcessCertificatesAsync()
        End If
        Log.Debug("")
    End Function

    ''' <summary>
    ''' Load always configures the scan control. When server selection is not forced, it queries the
    ''' server status, health check and registration. It jumps to the checkout page only if the
    ''' server is Online, the client is Registered, the master certificate is installed and both
    ''' health-check certificates are found in the store. A missing health check leaves the wizard
    ''' on its first page.
    ''' </summary>
    Private Async Sub _check_server_configuration(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Log.Debug("")
        Await ScanNetworkControlStep1.Configure(_global)
        If _forceServerSelection Then
            Return
        End If
        Dim serverStatus As WebServerStatus = Await calmeZo.Licensing.Client.Services.LicensingService.Client.CheckWebServerStatusAsync()
        Dim configuration As HealthCheck = Await calmeZo.Licensing.Client.Services.LicensingService.Client.GetHealthCheckAsync()
        Log.Debug("", serverStatus)
        If configuration Is Nothing Then
            Return
        End If
        Log.Debug("", configuration.ToString())
        ' Both certificates are parsed from the health check and looked up by thumbprint; a
        ' Nothing result from the lookup counts as not installed.
        Dim signingCertificate As X509Certificate2 = X509CertificateService.CertificateFromString(configuration.SigningCertificate)
        Dim installedSigningCertificate As X509Certificate2 = X509CertificateService.GetCertificateFromStoreByThumbprint(signingCertificate.Thumbprint)
        Dim activationCertificate As X509Certificate2 = X509CertificateService.CertificateFromString(configuration.ActivationCertificate)
        Dim installedActivationCertificate As X509Certificate2 = X509CertificateService.GetCertificateFromStoreByThumbprint(activationCertificate.Thumbprint)
        Dim registration As RegistrationStatus = Await calmeZo.Licensing.Client.Services.LicensingService.Client.CheckRegistrationAsync()
        Log.Debug("", registration)
        If serverStatus = WebServerStatus.Online AndAlso registration = RegistrationStatus.Registered AndAlso X509CertificateService.IsMasterCertificateInstalled() AndAlso installedSigningCertificate IsNot Nothing AndAlso installedActivationCertificate IsNot Nothing Then
            Log.Debug("")
            Wizard1.SelectedPage = page_checkout
        Else
            Log.Debug("")
            Log.Debug("", serverStatus)
            Log.Debug("", installedSigningCertificate IsNot Nothing AndAlso installedActivationCertificate IsNot Nothing)
            Log.Debug("", registration)
        End If
    End Sub

    ''' <summary>
    ''' Clicking the markup link on the connection label, or anywhere on the results label, opens
    ''' support contact.
    ''' </summary>
    Private Async Sub _contact_support(ByVal sender As Object, ByVal e As EventArgs) Handles lbl_connecting_error_text.MarkupLinkClick, lbl_results_error_text.Click
        Log.Debug("")
        Await AegisLicenseManager.ClientServerLicenseManager.ContactSupport()
    End Sub

    ''' <summary>
    ''' The page switch runs on the UI thread and enables Finish before the results control's
    ''' checkout is awaited.
    ''' </summary>
    Private Async Function _midformResults() As Task
        Invoke(Sub()
                   Log.Debug("")
                   Wizard1.SelectedPage = page_results
                   CheckoutResultsStep1.ShowControl(True)
                   page_results.FinishButtonEnabled = eWizardButtonState.True
               End Sub)
        Await CheckoutResultsStep1.CheckoutLicenses()
    End Function

    ''' <summary>
    ''' Next has three cases: the forced server check on page index 1, the server page, and the
    ''' checkout page. Any other page uses the wizard's normal navigation.
    ''' </summary>
    Private Async Sub _handle_next_button_click(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Wizard1.NextButtonClick
        Log.Debug("")
        Log.Debug("", _forceServerSelection)
        Log.Debug("", _serverChangeRequested)
        Log.Debug("", Wizard1.SelectedPageIndex)
        ' Cancels the normal page step and compares the scanned host with the stored licensing
        ' settings.
        If (_forceServerSelection OrElse _serverChangeRequested) AndAlso Wizard1.SelectedPageIndex = 1 Then
            e.Cancel = True
            Dim licensingIp As String = calmeZo.Licensing.Common.Base.Settings.Instance.LicensingIp
            Dim licensingUrl As String = calmeZo.Licensing.Common.Base.Settings.Instance.LicensingUrl
            Dim apiPort As Integer = calmeZo.Licensing.Common.Base.Settings.Instance.ApiPort
            Dim sameIp As Boolean = String.Equals(_connectionDiagnosticsResult.LicensingIp, licensingIp)
            Dim sameUrl As Boolean = String.Equals(_connectionDiagnosticsResult.LicensingUrl, licensingUrl)
            Dim samePort As Boolean = _connectionDiagnosticsResult.PortNumber = apiPort
            ' Same server requires a matching port, plus either a matching URL or a matching,
            ' non-empty scanned IP. Example: the URL differs, the IP matches and the port equals
            ' ApiPort, so the result is True. If the scanned IP is empty, a differing URL alone
            ' gives False.
            Dim sameServer As Boolean = If(_connectionDiagnosticsResult Is Nothing OrElse (Not sameUrl AndAlso (Not sameIp OrElse String.IsNullOrEmpty(_connectionDiagnosticsResult.LicensingIp))), False, samePort)
            Log.Debug("", licensingUrl)
            Log.Debug("", apiPort)
            Log.Debug("", sameUrl)
            Log.Debug("", samePort)
            Log.Debug("", sameServer)
            ' Same server: reconnect to the scanned host without unregistering.
            If sameServer Then
                Log.Debug("")
                page_connect.NextButtonEnabled = eWizardButtonState.True
                Wizard1.SelectedPage = page_connect
                Log.Debug("")
                Await ConnectionDiagnosticsStep1.Connect(_connectionDiagnosticsResult)
            Else
                ' Different server: warn that existing licences become invalid. Choosing Connect
                ' unregisters the client first and then connects to the scanned host.
                Log.Debug("")
                Dim buttons As New List(Of CustomButtonDefinition) From {
                    New CustomButtonDefinition(UI_Strings.str_Connect, AddressOf _connectionDiagnosticsCancel),
                    New CustomButtonDefinition(calmeZo.GlobalResources.Localizable.Dialogs.str_Cancel, CustomMessageBox.CloseFunction())
                }
                If CustomMessageBox.Show(Me, UI_Strings.str_Warning, UI_Strings.str_ConnectingToANewHostWillInvalidateAnyLicensesYouHaveCheckedOutWithTheCurrentServerYouWillNeedToObtainANewValidLicenseFromTheNewServerWouldYouLikeToProceed, MessageType.Question, buttons, CustomMessageBox.CloseFunction(), Nothing, buttons(0), True, FormStartPosition.CenterParent).Result = ButtonPressed.Cancel Then
                    page_connect.NextButtonEnabled = eWizardButtonState.True
                    Wizard1.SelectedPage = page_connect
                    Await AegisLicenseManager.ClientServerLicenseManager.UnRegisterClient()
                    Await ConnectionDiagnosticsStep1.Connect(_connectionDiagnosticsResult)
                End If
            End If
        ElseIf Wizard1.SelectedPage Is page_select_server Then
            page_connect.NextButtonEnabled = eWizardButtonState.True
            Await AegisLicenseManager.ClientServerLicenseManager.UnRegisterClient()
            Await ConnectionDiagnosticsStep1.Connect(_connectionDiagnosticsResult)
        ElseIf Wizard1.SelectedPage Is page_checkout Then
            lbl_results_error_text.Visible = False
            CheckoutStep1.CheckoutLicenses()
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Raised by the checkout step; it moves the wizard to the results page and runs the results
    ''' checkout.
    ''' </summary>
    Private Async Sub _results_step_requested(sender As Object, args As EventArgs) Handles CheckoutStep1.LicenseCheckoutRequested
        Await _midformResults()
    End Sub

End Class
