' Obtains client licenses from a licensing server and records the result in settings.
' CheckServerLicense asks AreServerModulesAvailable whether an analyzer-or-designer-only license
' covers the required modules. If it does, only certificates are processed; otherwise, unless the
' web server is offline, missing or expired server modules are checked out and the new license is
' stored. CheckWebServerLicensesAvailable stores the current license, ties automatic renewal to
' server status, starts monitoring and raises ValidLicenseObtained.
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


    ''' <summary>
    ''' False without an analyzer-or-designer-only license; with one, True unless ModulesToMaintain
    ''' includes Analyzer and the analyzer is unavailable, e.g. Analyzer required but unavailable
    ''' gives False.
    ''' </summary>
    Private Async Function AreServerModulesAvailable() As Task(Of Boolean)

        Dim analyzerRequired = ModulesToMaintain.HasFlag(LicensingEnums.AegisLicenseModules.Analyzer)

        If Await _licensingService.HasAnalyzerOrDesignerOnlyLicenseAsync() Then

            Return Not analyzerRequired OrElse (analyzerRequired AndAlso Await _licensingService.IsAnalyzerAvailableAsync())

        Else

            Return False

        End If

    End Function

    Private Async Function CheckServerLicense() As Task

        If Await AreServerModulesAvailable() Then

            Log.Debug(UI_Strings.str_FetchingAvailableLicenseDetails)

            Log.Debug(UI_Strings.str_FetchingAvailableLicenseDetails)
            Await _licensingService.ProcessCertificatesAsync()

        Else

            Dim status = Await _licensingService.CheckWebServerStatusAsync

            ' Offline only logs; any other status goes on to check out licenses.
            If status = WebServerStatus.Offline Then
                Log.Debug(UI_Strings.str_ServerNotAvailable)
            Else

                Log.Debug("Checking for missing or expired modules")

                Dim missingModules = Await GetMissingOrExpiredModules()

                ' With nothing missing or expired, Designer is reported instead of None.
                If missingModules = LicensingEnums.AegisLicenseModules.None Then
                    missingModules = LicensingEnums.AegisLicenseModules.Designer
                End If

                Log.Debug(String.Format("Modules to check out: {0}", missingModules))

                Dim serverModules = Await GetMissingOrExpiredServerModules()

                If Global.ad.Main.Main5 IsNot Nothing Then
                    Global.ad.Main.Main5.StatusMessage = UI_Strings.str_CheckingOutLicenses
                End If

                ' The license is read again after checkout so settings reflect the checked-out
                ' modules.
                Await _licensingService.CheckOutAsync(serverModules)

                _settings.SetLicense(Await GetCurrentAegisLicense())

            End If

        End If

    End Function

    Private Async Function CheckWebServerLicensesAvailable() As Task

        Log.Debug("Current license modules: {Modules}", Await GetCurrentAegisLicenseModules())

        If Global.ad.Main.Main5 IsNot Nothing Then
            Global.ad.Main.Main5.StatusMessage = UI_Strings.str_CheckoutSuccess
        End If

        _settings.SetLicense(Await GetCurrentAegisLicense())

        Dim wss = Await _licensingService.CheckWebServerStatusAsync

        ' Renewal is on only for Online; Offline or any other status turns it off.
        _licensingLibSettings.AutomaticallyRenewLicenses = wss = WebServerStatus.Online

        If Not CurrentlyMonitoringLicenses Then
            StartMonitoringLicenses(ModulesToMaintain)
        End If

        Log.Debug(UI_Strings.str_CheckingAvailableWebServerLicenses)

        ' The logged value is True only when the server lacks the analyzer yet the default modules
        ' include Analyzer.
        Log.Debug(UI_Strings.str_AnalyzerAvailableOnServer, (Not Await _licensingService.IsAnalyzerAvailableAsync()) AndAlso _settings.LicenseSettings.DefaultModules.HasFlag(LicensingEnums.AegisLicenseModules.Analyzer))

        ' Raised last, once the license is stored and monitoring is set up.
        RaiseEvent ValidLicenseObtained(Me, New EventArgs)

    End Function


End Class
End Namespace
