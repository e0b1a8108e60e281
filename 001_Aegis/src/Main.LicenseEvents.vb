' Connects this ribbon form to the licence managers' events once the form has been shown and the
' application is ready, then validates the current licence. ApplicationIsReady subscribes only to
' the manager that matches the licence type in force at that moment. ApplicationUsingHasp joins
' the client/server manager later if licensing switches to it. The handlers hop onto the UI thread
' with Invoke, then lock or unlock the window through AegisLicense_BlockPrivileges, show messages,
' or record when an expiry warning was shown. The LicenseEventsConnected flag is the shared state
' that keeps subscription to a single pass.
Imports Aegis.Licensing.Managers
Imports UUBase.Common
Imports Aegis.Licensing.EventArguments

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm
    Implements IParentForm, System.ComponentModel.INotifyPropertyChanged

	''' <summary>
	''' The base OnShown runs first, so the form is already visible before any licence work starts.
	''' If ApplicationReadyToContinue is False, no licence events are joined here.
	''' </summary>
	Protected Overrides Async Sub OnShown(e As EventArgs)

		MyBase.OnShown(e)

		' Pending window messages, such as the first paint, are processed before licence
		' validation begins.
		Application.DoEvents()

		If Me.ApplicationReadyToContinue Then
			Await Me.ApplicationIsReady()
		End If

	End Sub

    ''' <summary>
    ''' Only the first call does any work. Because the method is public it can be called again, but
    ''' later calls return at once without subscribing anything.
    ''' </summary>
    Public Async Function ApplicationIsReady() As Task

		If Not Me.LicenseEventsConnected Then

			' The flag is set before any handler is added. A second call, including one made while
			' CheckCurrentLicense is being awaited, therefore cannot add the handlers twice, which
			' would make each event run its handler twice.
			Me.LicenseEventsConnected = True

			AddHandler AegisLicenseManager.ConfigureAndUnlockLicensedApplicationAndDisplayErrorMessages, AddressOf ConfigAndUnlockLicensedApplication
			AddHandler AegisLicenseManager.ApplicationUnlocked, AddressOf OnLicensedAppUnlocked
			AddHandler AegisLicenseManager.LicenseErrorDialogRequested, AddressOf DisplayLicenseErrorMessage

            'Connect to listening events in the License Managers
            AddHandler Aegis.Licensing.Managers.AegisLicenseManager.UsingAegisClientServerLicensing, AddressOf ApplicationUsingHasp

            ' The choice is made once, from the licence type at this moment. For example, with
            ' Datamine only the two lock handlers are joined and no client/server events are
            ' joined.
            Select Case Licensing.Managers.AegisLicenseManager.LicenseType
                Case files.LicenseFileType.LicenseType.Aegis
                    ' A manual renewal failure and an automatic renewal failure both go to the
                    ' same revoke handler.
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.LicenseRenewFailed, AddressOf AegisLicensingManager_LicenseRevoked
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.CheckInComplete, AddressOf OnCheckInComplete
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.AutomaticLicenseRenewFailed, AddressOf AegisLicensingManager_LicenseRevoked
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.LicenseExpiryWarningEvent, AddressOf OnLicenseExpiryWarning
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.CheckInFailed, AddressOf AegisLicensingManager_StartReservationRenewalFailed
                Case files.LicenseFileType.LicenseType.Milarex
                    ' The request to set up a Vulcan licence reuses the browse button's click
                    ' handler, and a retry request reuses Main_SaveProject.
                    AddHandler AegisLicenseManager.MilarexVulcanLicenseManager.SetupVulcanLicenseRequested, AddressOf btn_browse_mining_API_path_Click
                    AddHandler AegisLicenseManager.MilarexVulcanLicenseManager.VulcanLicenseRetryRequested, AddressOf Main_SaveProject
                    AddHandler AegisLicenseManager.MilarexVulcanLicenseManager.VulcanLockApplicationRequested, AddressOf AegisLicensingDisabledEventHandler
                    AddHandler AegisLicenseManager.MilarexVulcanLicenseManager.ConfigureLicensedApplicationRequested, AddressOf CheckLicense
                Case files.LicenseFileType.LicenseType.Datamine
                    AddHandler AegisLicenseManager.DatamineLicenseManager.LockDatamineDesignerLicenseRequested, AddressOf mym_SynelinLicenseLockRequiredHandler
                    AddHandler AegisLicenseManager.DatamineLicenseManager.LockDatamineAnalyzerLicenseRequested, AddressOf mym_SynelinAnalyzerLicenseLockRequiredHandler
                Case files.LicenseFileType.LicenseType.Pantherware
                    AddHandler AegisLicenseManager.DongleLicenseManager.ClientDongleKeyRequested, AddressOf m_DongleMessageHandling
                    AddHandler AegisLicenseManager.DongleLicenseManager.DongleLicenseWarningDisplayRequest, AddressOf mys_AegisKeyStateDetected
                    AddHandler AegisLicenseManager.DongleLicenseManager.ConfigureLicensedApplicationRequested, AddressOf ConfigAndUnlockDongleLicensedApplication
                    AddHandler AegisLicenseManager.DongleLicenseManager.DisableAegisRequested, AddressOf m_DongleDisableAegis
                Case files.LicenseFileType.LicenseType.SelneVia

                ' Unrecognised license types get the same client-server handlers, while SelneVia
                ' gets none.
                Case Else
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.LicenseRenewFailed, AddressOf AegisLicensingManager_LicenseRevoked
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.CheckInComplete, AddressOf OnCheckInComplete
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.AutomaticLicenseRenewFailed, AddressOf AegisLicensingManager_LicenseRevoked
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.LicenseExpiryWarningEvent, AddressOf OnLicenseExpiryWarning
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.CheckInFailed, AddressOf AegisLicensingManager_StartReservationRenewalFailed
            End Select


            ' Validation runs only after every handler is attached, so events raised during
            ' validation already reach this form.
            Await Me.CheckCurrentLicense()

		End If

	End Function

    ''' <summary>Set once ApplicationIsReady has joined the licence managers' events.</summary>
    Private LicenseEventsConnected As Boolean

    ''' <summary>
    ''' The window is locked while the licence state is validated. When client/server licensing
    ''' grants no licence, and read-only mode was not chosen for the start, the licensing wizard is
    ''' offered.
    ''' </summary>
    Private Async Function CheckCurrentLicense() As Task
        Await ValidateLicenseAsync()
        ' The null-conditional operators make a missing GlobalSettings count as having no licence
        ' and no read-only choice. When client/server licensing is in use and GlobalSettings is
        ' Nothing, License is treated as Nothing and GetValueOrDefault gives False, so the wizard
        ' is offered.
        If AegisLicenseManager.GetUsingAegisLicense() AndAlso GlobalSettings?.License Is Nothing AndAlso
           Not (GlobalSettings?.LicenseSettings?.ReadOnlyModeOnStartup).GetValueOrDefault() Then
            ' This is the same call the Connect button makes.
            CompleteLicenseManagerSetup(True, True)
        End If
    End Function

    ''' <summary>
    ''' The Async Sub adapts the task-returning method to the manager's event signature.
    ''' </summary>
    Private Async Sub ConfigAndUnlockLicensedApplication(sender As Object, e As EventArgs)
        Await Me.ConfigAndUnlockLicensedApplicationAsync()
    End Sub

    ''' <summary>
    ''' The features follow the licence now held, and the window unlocks when there is one.
    ''' </summary>
    Private Function ConfigAndUnlockLicensedApplicationAsync() As Task
        ' Manager events may arrive off the UI thread. Invoke re-runs this method on the UI thread
        ' and waits for it, then the original call returns a completed task.
        If Me.InvokeRequired Then
            Me.Invoke(Sub() ConfigAndUnlockLicensedApplicationAsync())
            Return Task.CompletedTask
        End If
        ' mys_HandleLicenseRetrieved runs before the lock state is decided. Passing True locks the
        ' window, which happens whenever no licence is held, including when GlobalSettings is
        ' Nothing.
        mys_HandleLicenseRetrieved()
        AegisLicense_BlockPrivileges(GlobalSettings?.License Is Nothing)
        Return Task.CompletedTask
    End Function

    ''' <summary>The dongle or Vulcan manager found its licence valid: the window unlocks.</summary>
    Private Sub OnLicensedAppUnlocked(sender As Object, e As EventArgs)
        If Me.InvokeRequired Then
            Me.Invoke(Sub() OnLicensedAppUnlocked(sender, e))
            Return
        End If
        ' Passing False unlocks the window whatever licence state is stored.
        AegisLicense_BlockPrivileges(False)
    End Sub

    Private Sub DisplayLicenseErrorMessage(sender As Object, e As SimpleMessageEventArgs)
        If Me.InvokeRequired Then
            Me.Invoke(Sub() DisplayLicenseErrorMessage(sender, e))
            Return
        End If
        ' Passing Me as owner makes the error dialog modal to this form.
        MessageBox.Show(Me, e.Message, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Another licence type fell back to client/server licensing: its manager is new, so its
    ''' events are joined here.
    ''' </summary>
    Private Sub ApplicationUsingHasp(sender As Object, e As EventArgs)
        With AegisLicenseManager.ClientServerLicenseManager
            ' The same five handlers as the client/server case in ApplicationIsReady, attached to
            ' the manager that is current when this event fires.
            AddHandler .LicenseRenewFailed, AddressOf AegisLicensingManager_LicenseRevoked
            AddHandler .CheckInComplete, AddressOf OnCheckInComplete
            AddHandler .AutomaticLicenseRenewFailed, AddressOf AegisLicensingManager_LicenseRevoked
            AddHandler .LicenseExpiryWarningEvent, AddressOf OnLicenseExpiryWarning
            AddHandler .CheckInFailed, AddressOf AegisLicensingManager_StartReservationRenewalFailed
        End With
    End Sub

    ''' <summary>The licences were checked in: the window locks until a licence is borrowed again.</summary>
    Private Sub OnCheckInComplete(sender As Object, e As EventArgs)
        If Me.InvokeRequired Then
            Me.Invoke(Sub() OnCheckInComplete(sender, e))
            Return
        End If
        ' Passing True locks the window.
        AegisLicense_BlockPrivileges(True)
    End Sub

    ''' <summary>The warning of licences about to expire; the day it was shown is kept for the daily frequency.</summary>
    Private Sub OnLicenseExpiryWarning(sender As Object, e As SimpleMessageEventArgs)
        If Me.InvokeRequired Then
            Me.Invoke(Sub() OnLicenseExpiryWarning(sender, e))
            Return
        End If
        ' The message is shown even when LicenseSettings is Nothing, but in that case no time is
        ' recorded.
        m_notify(e.Message)
        If GlobalSettings?.LicenseSettings IsNot Nothing Then GlobalSettings.LicenseSettings.LastWarningMessage = Date.Now
    End Sub

    ''' <summary>The Connect button of the licensing ribbon opens the licensing wizard.</summary>
    Private Sub btn_aegis_license_connection_Click(sender As Object, e As EventArgs) Handles btn_aegis_license_connection.Click
        CompleteLicenseManagerSetup(True, True)
    End Sub

    Private Async Sub ConfigAndUnlockDongleLicensedApplication(sender As Object, e As EventArgs)

        Await Me.ConfigAndUnlockLicensedApplicationAsync()

        ' Periodic dongle checks start only after configuration and unlocking have finished on the
        ' UI thread.
        Aegis.Licensing.Managers.AegisLicenseManager.DongleLicenseManager.BeginPeriodicCheck()

    End Sub
End Class
