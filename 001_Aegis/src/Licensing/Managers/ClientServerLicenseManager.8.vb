' Runs periodic license monitoring. A timer handler gets the web server and registration status,
' refreshes certificates when the server is online, then uses the missing or expired modules to
' choose between reloading the stored license and the pause check. The pause check may stop
' monitoring and raise LicenseRenewFailed, and it always writes the current license to settings. A
' separate check renews licenses within the warning window and raises expiry warnings.
Imports System.Timers
Imports Aegis.Licensing.ClientHandlers
Imports Aegis.Licensing.EventArguments
Imports Aegis.Licensing.Exceptions
Imports Aegis.Licensing.Helpers
Imports Aegis.Licensing.Repositories
Imports calmeZo.Licensing.Client.Entities
Imports calmeZo.Licensing.Common.Entities
Imports calmeZo.Licensing.Common.Extensions
Imports calmeZo.Licensing.Common.Helpers
Imports Newtonsoft.Json
Imports Serilog
Imports UUBase.Licensing.Entities
Imports UUBase.Licensing.Exceptions
Imports Aegis.Settings

Namespace Licensing.Managers

    Partial Public Class ClientServerLicenseManager

        Private Async Function CheckLicensesAboutToExpireAsync() As Task
            ' The warning window is passed in days and a day count comes back; only a positive
            ' count builds a message.
            Dim daysToExpire As Integer = Await _licensingService.RenewLicensesAsync(CInt(_settings.LicenseSettings.WarningStart))
            Dim warningMessage As String = String.Empty
            If daysToExpire > 0 Then
                warningMessage = String.Format(My.Resources.UI_Strings.FiveWarningsBeforeLicenseExpire, daysToExpire, CInt(_settings.LicenseSettings.WarningStart))
            End If
            If Not String.IsNullOrWhiteSpace(warningMessage) Then
                ' AtStartup warns on every call. Daily warns only when the last warning's day of
                ' year is earlier than today's: last warning on day 40 and today day 41 warns, day
                ' 41 again does not.
                If (_settings.LicenseSettings.WarningFrequency = WarningFrequency.AtStartup) OrElse
                   (_settings.LicenseSettings.WarningFrequency = WarningFrequency.Daily AndAlso _settings.LicenseSettings.LastWarningMessage.DayOfYear < DateTime.Now.DayOfYear) Then
                    RaiseEvent LicenseExpiryWarningEvent(Nothing, New SimpleMessageEventArgs(warningMessage))
                End If
            End If
        End Function

        ''' <summary>
        ''' Both status calls are awaited before branching, but only the web server status selects
        ''' the path.
        ''' </summary>
        Private Async Function LicenseCheckTimerOnElapsed(sender As Object, e As ElapsedEventArgs) As Task
            Log.Debug("Check license connectivity changes.")
            Log.Debug("Checking web server status.")
            Dim webServerStatus = Await _licensingService.CheckWebServerStatusAsync()
            Log.Debug("Checking App Registration status")
            Dim registrationStatus = Await _licensingService.CheckRegistrationAsync()
            Log.Debug(String.Format("Web server status: {0}", webServerStatus))
            Select Case webServerStatus
                Case WebServerStatus.Online
                    '01. Update Web License cache.
                    Log.Debug("Web server is online. Update web license cache.")
                    Await _licensingService.ProcessCertificatesAsync()
                    '02. Check for additional Web licenses.
                    Dim missingModules = Await GetMissingOrExpiredModules()
                    ' If Analyzer is missing and Designer is not, only the license in settings is
                    ' reloaded. If Designer is missing, the pause check runs instead. Any other
                    ' result leaves settings as they are.
                    If missingModules.HasFlag(AegisLicenseModules.Analyzer) AndAlso Not missingModules.HasFlag(AegisLicenseModules.Designer) Then
                        _settings.SetLicense(Await GetCurrentAegisLicense())
                    ElseIf missingModules.HasFlag(AegisLicenseModules.Designer) Then
                        Await PauseMonitoringLicensesAsync()
                    End If
                Case WebServerStatus.Offline
                    Dim missingModules = Await GetMissingOrExpiredModules()
                    ' When offline, any missing module leads to the pause check, not only
                    ' Designer.
                    If missingModules <> AegisLicenseModules.None Then
                        Log.Debug("Missing or expired modules: {MissingModules}", GetMissingOrExpiredModules())
                        Await PauseMonitoringLicensesAsync()
                    End If
            End Select
        End Function

        Private Async Function PauseMonitoringLicensesAsync() As Task
            Dim isDesignerAvailable = Await _licensingService.HasAnalyzerOrDesignerOnlyLicenseAsync()
            Dim isAnalyzerAvailable = Await _licensingService.IsAnalyzerAvailableAsync()
            ' Pauses unless the first check is true and Analyzer is available or not in
            ' ModulesToMaintain; for example true, false, maintained pauses.
            If Not (isDesignerAvailable AndAlso (isAnalyzerAvailable OrElse Not ModulesToMaintain.HasFlag(AegisLicenseModules.Analyzer))) Then
                Log.Debug("Stop monitoring Licensing. There is enough time to fix the license situation.")
                PauseMonitoringLicenses()
                Log.Debug("Monitoring of licenses paused.")
                RaiseEvent LicenseRenewFailed(Me, New EventArgs())
            End If
            Log.Debug("Current license modules: {LicenseModules}", GetCurrentAegisLicenseModules())
            ' Runs whether or not monitoring paused.
            _settings.SetLicense(Await GetCurrentAegisLicense())
        End Function

    End Class

End Namespace
