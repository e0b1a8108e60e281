' Runs a wizard-style dialog that diagnoses the licensing-server connection, then checks out
' licenses, and reports the outcome to its caller through FormResult. Loading pauses license
' monitoring and starts the connection step. When that step reports that registration is complete,
' the checkout step is shown and asked to check out licenses. Status or error text from either
' step appears in a markup label, and links in that label contact support. Closing is intercepted:
' unless Finish was used or closeForm is already set, the close is cancelled, and the license
' state decides whether to retry, warn, offer read-only mode or close again with closeForm set.
Imports DevComponents.DotNetBar
Imports Aegis.Licensing
Imports Aegis.Licensing.EventArguments
Imports Aegis.Licensing.Managers

Imports calmeZo.Aegis.UI.Dialogs
Imports Serilog
Imports calmeZo.Utilities.Logging
Imports System.ComponentModel

''' <summary>
''' Aegis Licensing connection diagnosis/connection results form.
''' </summary>
Public Class AegisLicensingConnectionDiagnosisForm : Inherits ChildFormSuperClass


#Region "Local Properties and Variables"

    Private Shared _logger As ILogger

    ''' <summary>
    ''' Created on first use and shared by all instances of the form.
    ''' </summary>
    Private Shared ReadOnly Property Logger As ILogger
        Get
            If _logger Is Nothing Then
                _logger = LogManager.GetLogger(Of AegisLicensingConnectionDiagnosisForm)
            End If
            Return _logger
        End Get
    End Property


    ''' <summary>
    ''' Instance of this form
    ''' </summary>
    Private Shared _instance As AegisLicensingConnectionDiagnosisForm = Nothing

    ''' <summary>
    ''' Set just before each internal call to Close, so that the re-entrant OnClosing lets the close
    ''' go through instead of cancelling it again.
    ''' </summary>
    Private closeForm As Boolean

    ''' <summary>
    ''' Read-only to callers; the methods here write it through the auto-property's backing field
    ''' _FormResult. Finish sets OpenConnectionForm, and OnClosing may set Success, None,
    ''' ReadOnlyAegis or CloseAegis.
    ''' </summary>
    Public ReadOnly Property FormResult As LicensingEnums.Result

#End Region

    ''' <summary>
    ''' The settings are kept in _global so that OnClosing can store the user's read-only startup
    ''' choice.
    ''' </summary>
    Public Sub New(globalSettings As GlobalSettings)
        InitializeComponent()
        _global = globalSettings
    End Sub

#Region "Private Methods"

    ''' <summary>
    ''' Handles both the diagnostics step's error requests and the checkout step's checked-out
    ''' notice. Blank or whitespace text hides the label and leaves its previous text in place.
    ''' </summary>
    Private Sub ShowMessage(sender As Object, e As SimpleMessageEventArgs) Handles ConnectionDiagnosticsStep.DisplayErrorTextRequest, CheckoutResultsStep.LicensesCheckedOut

        If Not String.IsNullOrWhiteSpace(e.Message) Then
            lbl_error_text.Visible = True

        Else
            lbl_error_text.Visible = False
            Exit Sub
        End If


        Me.lbl_error_text.Text = e.Message

    End Sub

    ''' <summary>
    ''' Runs once the diagnostics step reports registration. It reveals the checkout step and its
    ''' header, hides any error text, and starts the checkout.
    ''' </summary>
    Private Sub DiagnosticPassed(sender As Object, e As EventArgs) Handles ConnectionDiagnosticsStep.RegistrationCompleted

        Logger.Debug("-=-=-  Diagnostic Passed Entry -=-=-")

        Me.CheckoutResultsStep.Visible = True

        Me.CheckoutResultsStep.ShowControl(True)

        Me.panel_licenses_header.Visible = True
        Me.lbl_error_text.Visible = False

        Me.CheckoutResultsStep.CheckoutLicenses()

    End Sub

    ''' <summary>
    ''' The result is set to Success here, which leaves OnClosing to decide from the live designer
    ''' and analyzer checks whether that result stands.
    ''' </summary>
    Private Sub DiagnosticFailed(sender As Object, e As SimpleMessageEventArgs) Handles CheckoutResultsStep.DisplayErrorTextRequest

        If Not String.IsNullOrWhiteSpace(e.Message) Then

            Me.lbl_error_text.Visible = True
            Me.lbl_error_text.Text = e.Message

        Else
            Me.lbl_error_text.Visible = False

        End If

        Logger.Debug("-=-=-  Diagnostic Failed Entry -=-=-")
        Logger.Debug("License checkout process failed")
        Logger.Debug("Is Designer Available: {0}", calmeZo.Licensing.Client.Services.LicensingService.Client.HasAnalyzerOrDesignerOnlyLicenseAsync())
        Logger.Debug("Is Analyzer Available: {0}", calmeZo.Licensing.Client.Services.LicensingService.Client.IsAnalyzerAvailableAsync())

        'When a failure is reported here, most of the time the dev master/analyzer licenses are available, however designer license is only expired/missing
        Logger.Debug("Available Modules: {0} ", AegisLicenseManager.ClientServerLicenseManager.ModulesToMaintain)

        Me.DiagnosticResultsPage.HelpButtonEnabled = eWizardButtonState.[False]
        _FormResult = LicensingEnums.Result.Success

    End Sub


    ''' <summary>
    ''' Finish marks the result OpenConnectionForm, which OnClosing lets through at once without any
    ''' license checks.
    ''' </summary>
    Private Sub Wizard1_FinishButtonClick(sender As Object, e As CancelEventArgs) Handles Wizard1.FinishButtonClick

        Logger.Debug("-=-=-  Connection Diagnosis Finish Button Click -=-=- ")

        _FormResult = LicensingEnums.Result.OpenConnectionForm

        Me.Close()


    End Sub

    ''' <summary>
    ''' Wired to the wizard's help button, which closes the form; the close still passes through
    ''' OnClosing's checks.
    ''' </summary>
    Private Sub Wizard1_CancelButtonClick(sender As Object, e As CancelEventArgs) Handles Wizard1.HelpButtonClick

        Me.Close()

    End Sub


#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Queries designer availability, then analyzer availability, and ORs the flag of each
    ''' available module into the result. When neither is available, the enum's zero value is
    ''' returned.
    ''' </summary>
    Public Async Function GetAvailableLicenseModules() As Task(Of LicensingEnums.AegisLicenseModules)

        Dim analyzer_status As Boolean
        Dim designer_status As Boolean

        Dim avail_licenseModules As New LicensingEnums.AegisLicenseModules

        designer_status = Await calmeZo.Licensing.Client.Services.LicensingService.Client.HasAnalyzerOrDesignerOnlyLicenseAsync()

        If designer_status Then

            avail_licenseModules = avail_licenseModules Or LicensingEnums.AegisLicenseModules.Designer
        End If

        analyzer_status = Await calmeZo.Licensing.Client.Services.LicensingService.Client.IsAnalyzerAvailableAsync()

        If analyzer_status Then

            avail_licenseModules = avail_licenseModules Or LicensingEnums.AegisLicenseModules.Analyzer
        End If

        Return avail_licenseModules

    End Function


#End Region


#Region "Overrides"

    ''' <summary>
    ''' Monitoring is paused before the diagnosis starts. ConnectionFailedSetup resets the checkout
    ''' step before each Connect call, a pairing that OnClosing repeats whenever it retries.
    ''' </summary>
    Protected Overrides Async Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)

        Logger.Debug("-=-=-  Connection Diagnosis Form Load -=-=-")

        Me.DiagnosticResultsPage.HelpButtonEnabled = eWizardButtonState.[True]

        AegisLicenseManager.ClientServerLicenseManager.PauseMonitoringLicenses()

        Me.CheckoutResultsStep.ConnectionFailedSetup()

        Await Me.ConnectionDiagnosticsStep.Connect(Nothing)

    End Sub

    ''' <summary>
    ''' Because this is an Async Sub, e.Cancel only affects the close if it is set before the first
    ''' Await. Everything after that Await runs once the closing event has already been decided.
    ''' </summary>
    Protected Overrides Async Sub OnClosing(e As CancelEventArgs)
        MyBase.OnClosing(e)

        If Me.FormResult = LicensingEnums.Result.OpenConnectionForm Then
            Exit Sub
        End If

        ' A close not started by this form's own code is cancelled here, so the checks below run
        ' with the form still open.
        If Not Me.closeForm Then
            e.Cancel = True
        End If

        Logger.Debug("-=-=-  Connection Diagnosis Form Closing -=-=-")

        ' Only the Analyzer flag of this value is read below, where it triggers the
        ' proceed-without-analyzer prompt.
        Dim licensingAvailable As LicensingEnums.AegisLicenseModules = Await AegisLicenseManager.ClientServerLicenseManager.GetMissingOrExpiredModules()

        ' A Success result is reset to None and the diagnosis restarts whenever the designer check
        ' fails at this point.
        If Me.FormResult = LicensingEnums.Result.Success AndAlso Not Await calmeZo.Licensing.Client.Services.LicensingService.Client.HasAnalyzerOrDesignerOnlyLicenseAsync() Then

            Logger.Information("Licenses were checked out but the designer license is missing or expired.")

            _FormResult = LicensingEnums.Result.None
            Me.DiagnosticResultsPage.HelpButtonEnabled = eWizardButtonState.[True]

            AegisDialogFactory.LicensesExpiredInLicensingFormDialog(Me)

            Me.CheckoutResultsStep.ConnectionFailedSetup()

            Await Me.ConnectionDiagnosticsStep.Connect(Nothing)
            Exit Sub

        End If

        Dim designer_status As Boolean = Await calmeZo.Licensing.Client.Services.LicensingService.Client.HasAnalyzerOrDesignerOnlyLicenseAsync()

        ' The re-entrant close arrives here with closeForm set. The prompt and licenses_valid
        ' branches are then skipped, and only the Success default can be applied.
        If designer_status OrElse Me.closeForm Then

            If licensingAvailable.HasFlag(LicensingEnums.AegisLicenseModules.Analyzer) AndAlso Not Me.closeForm Then

                ' OK accepts the missing analyzer and closes with Success. Cancel restarts the
                ' diagnosis and leaves the cancelled close in effect.
                If MessageBox.Show(Me, My.Resources.UI_Strings.str_YourAnalyzerLicenseHasExpiredWouldYouLikeToProceedWithoutIt, My.Resources.UI_Strings.str_Warning, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then

                    _FormResult = LicensingEnums.Result.Success
                    Me.closeForm = True
                    Me.Close()

                Else

                    Me.CheckoutResultsStep.ConnectionFailedSetup()

                    Await Me.ConnectionDiagnosticsStep.Connect(Nothing)

                End If

                Exit Sub

            End If

            ' Example: designer check true, FormResult Success and closeForm False. Here closeForm
            ' is set and Close re-enters this method, which then falls to the ElseIf and keeps
            ' Success.
            Dim licenses_valid As Boolean = Await calmeZo.Licensing.Client.Services.LicensingService.Client.HasAnalyzerOrDesignerOnlyLicenseAsync() AndAlso Me.FormResult <> LicensingEnums.Result.OpenConnectionForm

            If licenses_valid AndAlso Not Me.closeForm Then

                Me.closeForm = True
                Me.Close()
                Exit Sub

            ElseIf Me.closeForm AndAlso Me.FormResult = Nothing Then

                _FormResult = LicensingEnums.Result.Success

            End If

            Logger.Debug("-=-=-  Connection Diagnosis Form Closed -=-=-")

        Else

            Logger.Information("License server connected but no designer license is available, offering read-only mode.")

            ' Cancel restarts the diagnosis with the form still open. Ignore records ReadOnlyAegis
            ' and Abort records CloseAegis. Any other result closes the form with FormResult
            ' unchanged.
            Dim result As (dlg_result As DialogResult, is_checked As Boolean) = AegisDialogFactory.ReadOnlyAegisDialog()

            If result.dlg_result = Windows.Forms.DialogResult.Cancel Then

                Logger.Debug("User rejected readonly mode. Analyzer features should still be enabled")

                Me.CheckoutResultsStep.ConnectionFailedSetup()

                Await Me.ConnectionDiagnosticsStep.Connect(Nothing)

                Exit Sub

            ElseIf result.dlg_result = Windows.Forms.DialogResult.Ignore Then

                Logger.Debug("Connecting to license server, user set  readonly mode. Analyzer features should be disabled")
                Logger.Debug("IsChecked: {0}", result.is_checked)

                ' The checkbox value is saved only when both the settings and their license
                ' settings exist.
                If _global?.LicenseSettings IsNot Nothing Then
                    _global.LicenseSettings.ReadOnlyModeOnStartup = result.is_checked
                End If

                _FormResult = LicensingEnums.Result.ReadOnlyAegis

            ElseIf result.dlg_result = Windows.Forms.DialogResult.Abort Then

                Logger.Debug("User chose to close Aegis")

                _FormResult = LicensingEnums.Result.CloseAegis

            End If

            ' Setting closeForm first makes the re-entrant OnClosing skip cancelling the close.
            Me.closeForm = True
            Me.Close()

        End If

    End Sub

#End Region


    ''' <summary>
    ''' Any link clicked in the error text starts the support contact flow; the link's own details
    ''' are not read.
    ''' </summary>
    Private Async Sub lbl_error_text_MarkupLinkClick(sender As Object, e As MarkupLinkClickEventArgs) Handles lbl_error_text.MarkupLinkClick

        Await AegisLicenseManager.ClientServerLicenseManager.ContactSupport()

    End Sub

End Class
