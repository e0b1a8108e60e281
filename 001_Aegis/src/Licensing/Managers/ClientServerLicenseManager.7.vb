Imports Aegis.Core
Imports Aegis.DI
Imports Aegis.Licensing.Common
Imports Aegis.Licensing.Helpers
Imports Aegis.My.Resources
Imports Aegis.Settings
Imports Aegis.Web
Imports calmeZo.Licensing
Imports calmeZo.Licensing.Common
Imports calmeZo.Licensing.Common.Extensions
Imports calmeZo.Licensing.Common.Models
Imports Newtonsoft.Json
Imports Serilog
Imports UUBase.Licensing.Entities
Imports System.ServiceModel
Imports System.ComponentModel
Imports calmeZo.Utilities
Imports calmeZo.Aegis.Base.Enums
Namespace Licensing.Managers
Partial Public Class ClientServerLicenseManager


    Private Async Function AreServerModulesAvailable() As Task(Of Boolean)

        Dim analyzerRequired = ModulesToMaintain.HasFlag(LicensingEnums.AegisLicenseModules.Analyzer)

        ' Designer is always needed: without it the result is False whatever Analyzer's state, and
        ' Analyzer is never queried.
        If Await _lov.IsDesignerAvailable Then

            ' OrElse short-circuits, so IsAnalyzerAvailable is awaited only when Analyzer is in
            ' ModulesToMaintain.
            Return Not analyzerRequired OrElse (analyzerRequired AndAlso Await _lov.IsAnalyzerAvailable)

        Else

            Return False

        End If

    End Function

    Private Async Function CheckServerLicense() As Task

        If Await AreServerModulesAvailable() Then

            _log.Debug(UI_Strings.str_FetchingAvailableLicenseDetails)

            _log.Debug(UI_Strings.str_FetchingAvailableLicenseDetails)
            Await _lov.RefreshLicensesAsync

        Else

            Dim status = Await _lov.CheckWebServerStatusAsync

            ' When offline nothing is checked out and the stored licence is left as it was.
            If status = WebServerStatus.Offline Then
                _log.Debug(UI_Strings.str_ServerNotAvailable)
            Else

                _log.Debug("Checking for missing or expired modules")

                Dim missingModules = Await GetMissingOrExpiredModules()

                ' An empty result is reported as Designer, so the logged checkout set is never
                ' None.
                If missingModules = LicensingEnums.AegisLicenseModules.None Then
                    missingModules = LicensingEnums.AegisLicenseModules.Designer
                End If

                _log.Debug(String.Format("Modules to check out: {0}", missingModules))

                Dim serverModules = Await GetMissingOrExpiredServerModules()

                If AppGlobals.Splash IsNot Nothing Then
                    AppGlobals.Splash.StatusMessage = UI_Strings.str_CheckingOutLicenses
                End If

                Await _lov.CheckOutModulesAsync(serverModules)

                ' The licence is re-read after checkout so it holds the newly checked-out modules.
                _lic.SetLicense(Await GetCurrentAegisLicense())

            End If

        End If

    End Function

    Private Async Function CheckWebServerLicensesAvailable() As Task

        _log.Debug("Current license modules: {Modules}", Await GetCurrentAegisLicenseModules())

        If AppGlobals.Splash IsNot Nothing Then
            AppGlobals.Splash.StatusMessage = UI_Strings.str_CheckoutSuccess
        End If

        _lic.SetLicense(Await GetCurrentAegisLicense())

        Dim wss = Await _lov.CheckWebServerStatusAsync

        ' Renewal is on only for an Online status; any other status turns it off.
        _low.AutomaticallyRenewLicenses = wss = WebServerStatus.Online

        ' Guard against starting a second monitor on repeated calls.
        If Not CurrentlyMonitoringLicenses Then
            StartMonitoringLicenses(ModulesToMaintain)
        End If

        _log.Debug(UI_Strings.str_CheckingAvailableWebServerLicenses)

        _log.Debug(UI_Strings.str_AnalyzerAvailableOnServer, (Not Await _lov.IsAnalyzerAvailable) AndAlso _lic.LicenseSettings.DefaultModules.HasFlag(LicensingEnums.AegisLicenseModules.Analyzer))

        RaiseEvent ServerNotAvailable(Me, New EventArgs)

    End Function


End Class
End Namespace
