' Handles the client's licensing at exit through the shared _licensingService: unregistering the
' client, checking designer and analyzer licenses back in, and reporting web server status.
' Check-in pauses license monitoring first. It then skips, fails as offline, or checks the
' designer in and confirms no designer-related license remains before restoring the current AEGIS
' license into _settings. Check-in reports its outcome only through the CheckInComplete and
' CheckInFailed events, not a return value.
Imports Aegis.Licensing.Managers
Imports Aegis.Settings
Imports calmeZo.Licensing.Common
Imports calmeZo.Licensing.Common.Extensions
Imports calmeZo.Licensing.Common.Interfaces
Imports Newtonsoft
Imports Serilog
Imports UU_CAD
Imports calmeZo.Utilities
Imports UUBase.Licensing
Imports UUBase.Licensing.Entities

Namespace Licensing.Managers
    Partial Public Class ClientServerLicenseManager
        ''' <summary>
        ''' Both statuses are queried one after the other. Unregistration runs only when the server
        ''' is online and the client is registered; otherwise the call completes without raising an
        ''' error.
        ''' </summary>
        Public Async Function UnRegisterClient() As Task
            Dim webServerStatus = Await _licensingService.CheckWebServerStatusAsync()
            Dim registrationStatus = Await _licensingService.CheckRegistrationAsync()
            If webServerStatus = WebServerStatus.Online AndAlso
                registrationStatus = RegistrationStatus.Registered Then
                Await _licensingService.UnregisterClientAsync()
            End If
        End Function

        Public Async Function CheckInAegisLicense(Optional forced As Boolean = False) As Task
            Log.Debug("Starting AEGIS license check-in...")
            Log.Debug("CheckInAegisLicense-currently monitoring licenses: {CurrentlyMonitoringLicenses}", CurrentlyMonitoringLicenses)

            ' Monitoring is paused before any check-in work, and this method never resumes it.
            If CurrentlyMonitoringLicenses Then
                PauseMonitoringLicenses()
            End If

            ' Not applies to the whole comparison, so check-in is skipped only when the option is
            ' not OnExit and forced is False; passing forced as True always proceeds.
            If Not _settings?.LicenseSettings.CheckInOptions = LicensingEnums.CheckInOptions.OnExit AndAlso Not forced Then
                Log.Debug("CheckInAegisLicense-check-in on exit is not enabled, licenses are not checked in.")

                ' CheckInComplete is raised even though nothing was checked in, so listeners
                ' waiting for it still continue.
                RaiseEvent CheckInComplete(Me, New EventArgs())
            Else
                Dim webServerStatus = Await _licensingService.CheckWebServerStatusAsync()
                Dim designerOnline = Await _licensingService.HasAnalyzerOrDesignerOnlyLicenseAsync()

                Log.Debug("CheckInAegisLicense-Creating new successful event token. webServer status is {@webServerStatus}.", webServerStatus)
                Log.Debug("CheckInAegisLicense-designerOnline {designerOnline}.", designerOnline)

                ' Failing as offline needs both conditions. An offline server with none of these
                ' licenses falls through and still attempts the designer check-in.
                If webServerStatus <> WebServerStatus.Online AndAlso
                   designerOnline Then
                    Log.Debug("CheckInAegisLicense-signing out of designer")

                    RaiseEvent CheckInFailed(Me, New CheckInFailedEventArgs(CheckInFailedEventArgs.FailureType.Offline))

                    Log.Debug("CheckInAegisLicense-designer check-in failed, user will be signed-out")
                Else
                    Log.Debug("CheckInAegisLicense-we checked in designer user.")

                    Await _licensingService.CheckInDesignerAsync()

                    ' The three license kinds are queried after the designer check-in to confirm
                    ' that it actually released them.
                    Dim hasAnalyzerLicense = Await _licensingService.HasAnalyzerOnlyLicenseAsync()
                    Dim hasDesignerAnalyzerLicense = Await _licensingService.HasDesignerAnalyzerLicenseAsync()
                    Dim hasDesignerLicense = Await _licensingService.HasDesignerOnlyLicenseAsync()

                    Log.Debug("Checking-in AEGIS licenses...")
                    Log.Debug("hasAnalyzerLicense: {hasAnalyzerLicense}", hasAnalyzerLicense)
                    Log.Debug("hasDesignerAnalyzerLicense: {hasDesignerAnalyzerLicense}", hasDesignerAnalyzerLicense)
                    Log.Debug("hasDesignerLicense: {hasDesignerLicense}", hasDesignerLicense)

                    'A designer-related license is still held after the check-in
                    If hasAnalyzerLicense OrElse hasDesignerAnalyzerLicense OrElse hasDesignerLicense Then
                        Log.Debug("CheckInAegisLicense-either sign-out of designer or log out of the program")

                        RaiseEvent CheckInFailed(Me, New CheckInFailedEventArgs(CheckInFailedEventArgs.FailureType.CanNotCheckIn))
                    Else
                        Log.Debug("CheckInAegisLicense-We can't check-in license. We either are not online or user's license key has timed out")

                        ' Only when none remain is the setting replaced with the license from
                        ' GetCurrentAegisLicense, before listeners are told the check-in
                        ' completed.
                        _settings.SetLicense(Await GetCurrentAegisLicense())

                        Log.Debug("CheckInAegisLicense-returned to original pre-checkout license")

                        RaiseEvent CheckInComplete(Me, New EventArgs())

                        Log.Debug("Finished CheckInAeigsLicense")
                    End If
                End If
            End If
        End Function

        ''' <summary>
        ''' Returns the server state unchanged, without triggering registration or check-in.
        ''' </summary>
        Public Async Function GetWebServerStatus() As Task(Of WebServerStatus)
            Log.Debug("Checking web server status...")

            Dim webServerStatus = Await _licensingService.CheckWebServerStatusAsync()

            Log.Debug("CheckInAegisLicense-Creating new successful event token. webServer status is {@webServerStatus}.", webServerStatus)

            Return webServerStatus
        End Function
    End Class
End Namespace
