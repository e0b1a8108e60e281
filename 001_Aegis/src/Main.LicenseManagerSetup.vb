' Finishes licence setup for the main ribbon form. CompleteLicenseManagerSetup shows the licensing
' wizard modally and then acts on its result: it either checks the licence back in, switches to
' read-only, or loads the current licence modules into settings before unlocking the application.
' CheckDesignerLicense later acts on the flag that the read-only branch sets. Both methods share
' myCheckDesignerLicense, so CheckDesignerLicense only does its re-check after the wizard has
' chosen read-only mode.
Imports System.ComponentModel
Imports DevComponents
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports Aegis.Licensing
Imports Aegis.Licensing.Managers
Imports UUBase.Licensing.Entities
Imports calmeZo.Licensing.Client.Services

Partial Public Class Main
    Inherits Office2007RibbonForm

#Region "Private methods"

    ''' <summary>
    ''' Kept in a field so that FormResult and CheckoutSuccessfull can be read after ShowDialog
    ''' returns.
    ''' </summary>
    Private myLicensingWizard As AegisLicensingWizard
    ''' <summary>Set when read-only mode was chosen in the wizard, so the designer licence is checked once more.</summary>
    Private myCheckDesignerLicense As Boolean
    ''' <summary>
    ''' Set just before Close() in CheckDesignerLicense, which marks that close as forced by the
    ''' licence check.
    ''' </summary>
    Private myForceClose As Boolean

    Private Async Sub CompleteLicenseManagerSetup(Optional ShowLicenseWizard As Boolean = False, Optional CheckOutLicense As Boolean = False)

        Logger.Debug("Displaying license wizard")
        RemoveHandler AegisLicenseManager.ClientServerLicenseManager.CheckInComplete, AddressOf OnCheckInComplete
        RemoveHandler AegisLicenseManager.ClientServerLicenseManager.CheckInFailed, AddressOf AegisLicensingManager_StartReservationRenewalFailed
        myLicensingWizard = New AegisLicensingWizard(GlobalSettings, CheckOutLicense, ShowLicenseWizard)
        ' Monitoring is paused before the modal dialog and is not resumed here in every branch.
        AegisLicenseManager.ClientServerLicenseManager.PauseMonitoringLicenses()
        Logger.Debug("Showing dialog for license wizard")
        myLicensingWizard.ShowDialog(If(ActiveForm IsNot Nothing, ActiveForm, Me))
        AddHandler AegisLicenseManager.ClientServerLicenseManager.CheckInComplete, AddressOf OnCheckInComplete
        AddHandler AegisLicenseManager.ClientServerLicenseManager.CheckInFailed, AddressOf AegisLicensingManager_StartReservationRenewalFailed

        Dim CheckDesignerAvailable As Boolean = Await LicensingService.Client.HasAnalyzerOrDesignerOnlyLicenseAsync()
        Logger.Debug("CheckDesignerAvailable set to {0}", CheckDesignerAvailable)

        ' CloseAegis and ReadOnlyAegis are checked first, so they win no matter whether checkout
        ' succeeded.
        If myLicensingWizard.FormResult = LicensingEnums.Result.CloseAegis Then
            Logger.Debug("")
            Await AegisLicenseManager.ClientServerLicenseManager.CheckInAegisLicense(True)

        ElseIf myLicensingWizard.FormResult = LicensingEnums.Result.ReadOnlyAegis Then
            Logger.Debug("")
            AegisLicense_BlockPrivileges(True)
            myCheckDesignerLicense = True
            ' The licence is checked in even in read-only mode; the flag set above makes
            ' CheckDesignerLicense check the designer licence once more.
            Await AegisLicenseManager.ClientServerLicenseManager.CheckInAegisLicense(True)

        ElseIf Not myLicensingWizard.CheckoutSuccessfull AndAlso ShowLicenseWizard AndAlso CheckDesignerAvailable Then
            Logger.Debug("")
            If Not AegisLicenseManager.ClientServerLicenseManager.CurrentlyMonitoringLicenses Then
                AegisLicenseManager.ClientServerLicenseManager.StartMonitoringLicenses(LicensingEnums.AegisLicenseModules.None)
            End If
            AegisLicenseManager.ClientServerLicenseManager.ModulesToMaintain = Await AegisLicenseManager.ClientServerLicenseManager.GetCurrentAegisLicenseModules()
            If GlobalSettings IsNot Nothing Then
                GlobalSettings.SetLicense(Await AegisLicenseManager.ClientServerLicenseManager.GetCurrentAegisLicense())
            End If
            Await ConfigAndUnlockLicensedApplicationAsync()

        Else
            Logger.Debug("No showing of license wizard")
            With GlobalSettings.LicenseSettings
                .DefaultModules = Await AegisLicenseManager.ClientServerLicenseManager.GetCurrentAegisLicenseModules()
            End With
            AegisLicenseManager.ClientServerLicenseManager.MaintainCertificates(LicensingEnums.AegisLicenseModules.None)
            AegisLicenseManager.ClientServerLicenseManager.ModulesToMaintain = Await AegisLicenseManager.ClientServerLicenseManager.GetCurrentAegisLicenseModules()
            If GlobalSettings IsNot Nothing Then
                GlobalSettings.SetLicense(Await AegisLicenseManager.ClientServerLicenseManager.GetCurrentAegisLicense())
            End If
            Logger.Debug("Exiting Aegis")
            ' Automatic renewal is switched on only in this branch.
            calmeZo.Licensing.Common.Base.Settings.Instance.AutomaticallyRenewLicenses = True
            Await ConfigAndUnlockLicensedApplicationAsync()
        End If
    End Sub

    Private Async Sub CheckDesignerLicense()

        Logger.Debug("")
        If myCheckDesignerLicense Then
            Logger.Debug("")
            ' The flag is cleared first, so any later call takes the Else path and closes the
            ' form.
            myCheckDesignerLicense = False
            If Await AegisLicenseManager.ClientServerLicenseManager.HasValidDesignerLicense() Then
                Exit Sub
            End If
            If AegisLicenseManager.ClientServerLicenseManager.CurrentlyMonitoringLicenses Then
                AegisLicenseManager.ClientServerLicenseManager.PauseMonitoringLicenses()
            End If
            Logger.Debug("")
            ' The licence is cleared before unlocking, so the application is configured with no
            ' licence.
            GlobalSettings.SetLicense(Nothing)
            Logger.Debug("")
            Await ConfigAndUnlockLicensedApplicationAsync()
        Else
            Logger.Debug("")
            myForceClose = True
            Close()
        End If
        Logger.Debug("")
    End Sub

#End Region

End Class
