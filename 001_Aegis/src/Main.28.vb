Imports Aegis.Licensing.Managers
Imports UUBase.Common

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm
    Implements IParentForm, System.ComponentModel.INotifyPropertyChanged

	Protected Overrides Async Sub OnShown(e As EventArgs)

		MyBase.OnShown(e)

		' Pending window messages are processed here so the form can finish drawing before the
		' license work begins.
		Application.DoEvents()

		' If startup is not ready, nothing is connected here, and ApplicationIsReady must be
		' called later to connect the license events.
		If Me.ApplicationReadyToContinue Then
			Await Me.ApplicationIsReady()
		End If

	End Sub

    Public Async Function ApplicationIsReady() As Task

		If Not Me.LicenseEventsConnected Then

			' The flag is set before any handler is added or any await, so a second call, whether
			' from OnShown or another caller, never subscribes twice and each handler runs once
			' per event.
			Me.LicenseEventsConnected = True

			AddHandler AegisLicenseManager.ConfigureAndUnlockLicensedApplicationAndDisplayErrorMessages, AddressOf ConfigAndUnlockLicensedApplication
			AddHandler AegisLicenseManager.ApplicationUnlocked, AddressOf OnLicensedAppUnlocked
			AddHandler AegisLicenseManager.LicenseErrorDialogRequested, AddressOf DisplayLicenseErrorMessage

            'Connect to listening events in the License Managers
            AddHandler Aegis.Licensing.Managers.AegisLicenseManager.UsingAegisClientServerLicensing, AddressOf ApplicationUsingHasp

            ' Only the license type current on the first call gets its handlers, because the flag
            ' stops any later run of this block.
            Select Case Licensing.Managers.AegisLicenseManager.LicenseType
                Case files.LicenseFileType.LicenseType.ClientServer
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.LicenseRenewFailed, AddressOf OnLicenseRenewFailed
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.CheckInComplete, AddressOf OnCheckInComplete
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.AutomaticLicenseRenewFailed, AddressOf OnAutomaticLicenseRenewFailed
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.LicenseExpiryWarningEvent, AddressOf OnLicenseExpiryWarning
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.CheckInFailed, AddressOf OnCheckInFailedEvent
                Case files.LicenseFileType.LicenseType.Vulcan
                    AddHandler AegisLicenseManager.MilarexVulcanLicenseManager.SetupVulcanLicenseRequested, AddressOf OpenVulcanWindow
                    AddHandler AegisLicenseManager.MilarexVulcanLicenseManager.VulcanLicenseRetryRequested, AddressOf VulcanSaveProjectAndLockApplication
                    AddHandler AegisLicenseManager.MilarexVulcanLicenseManager.VulcanLockApplicationRequested, AddressOf VulcanLockApplication
                    AddHandler AegisLicenseManager.MilarexVulcanLicenseManager.ConfigureLicensedApplicationRequested, AddressOf ConfigAndUnlockVulcanLicensedApplication
                Case files.LicenseFileType.LicenseType.Datamine
                    AddHandler AegisLicenseManager.DatamineLicenseManager.LockDatamineDesignerLicenseRequested, AddressOf LockDatamineDesignerLicense
                    AddHandler AegisLicenseManager.DatamineLicenseManager.LockDatamineAnalyzerLicenseRequested, AddressOf LockDatamineAnalyzerLicense
                Case files.LicenseFileType.LicenseType.Dongle
                    AddHandler AegisLicenseManager.DongleLicenseManager.ClientDongleKeyRequested, AddressOf GetClientProjectDetailsOnDongleCheck
                    AddHandler AegisLicenseManager.DongleLicenseManager.DongleLicenseWarningDisplayRequest, AddressOf ShowDongleWarning
                    AddHandler AegisLicenseManager.DongleLicenseManager.ConfigureLicensedApplicationRequested, AddressOf ConfigAndUnlockDongleLicensedApplication
                    AddHandler AegisLicenseManager.DongleLicenseManager.DisableAegisRequested, AddressOf UnlockApplicationOnDongleExpiry
                Case files.LicenseFileType.LicenseType.Standalone

                ' Unrecognised license types get the same client-server handlers, while Standalone
                ' gets none.
                Case Else
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.LicenseRenewFailed, AddressOf OnLicenseRenewFailed
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.CheckInComplete, AddressOf OnCheckInComplete
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.AutomaticLicenseRenewFailed, AddressOf OnAutomaticLicenseRenewFailed
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.LicenseExpiryWarningEvent, AddressOf OnLicenseExpiryWarning
                    AddHandler Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.CheckInFailed, AddressOf OnCheckInFailedEvent
            End Select


            ' The check runs only after every handler is connected, so events it raises reach this
            ' form.
            Await Me.CheckCurrentLicense()

		End If

	End Function

    Private Async Sub ConfigAndUnlockDongleLicensedApplication(sender As Object, e As EventArgs)

        Await Me.ConfigAndUnlockLicensedApplicationAsync()

        ' Periodic dongle checks start only after configuration and unlock have finished, since
        ' that call is awaited first.
        Aegis.Licensing.Managers.AegisLicenseManager.DongleLicenseManager.BeginPeriodicCheck()

    End Sub
End Class
