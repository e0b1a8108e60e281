' Locks and unlocks the analyzer licence against the licensing service, keeping the
' ModulesToMaintain flags in step with what is checked out. Both public methods first require the
' web server to be online and the client registered, and otherwise raise
' LicenseErrorDialogRequested and return with nothing changed. After that they pause monitoring,
' change the module flags, check the analyzer out or in, then either re-check server licences or
' pause monitoring asynchronously, depending on IsDesignerAvailable.
Imports System.Threading
Imports Aegis.Licensing.EventArguments
Imports calmeZo.Licensing.Common.Extensions
Imports calmeZo.Licensing.Common.EventArguments
Imports calmeZo.Licensing.Client
Namespace Licensing.Managers

    Partial Public Class ClientServerLicenseManager

#Region "Analyzer"

        ''' <summary>
        ''' Does any work only when IsAnalyzerAvailableAsync returns False; when it returns True the
        ''' method returns without touching flags or checkout.
        ''' </summary>
        Public Async Function AttemptLockAnalyzerLicense() As Task

            Dim hasWebServerResponded As Boolean = Await _licensingService.IsAnalyzerAvailableAsync()
            Dim wsStatus As WebServerStatus

            If Not hasWebServerResponded Then
                wsStatus = Await _licensingService.CheckWebServerStatusAsync()

                Dim registrationStatus As RegistrationStatus = Await _licensingService.CheckRegistrationAsync()

                ' Either failure, for example server online but unregistered, raises the dialog
                ' event before monitoring is paused, so no state changes.
                If wsStatus <> WebServerStatus.Online OrElse registrationStatus <> RegistrationStatus.Registered Then
                    RaiseEvent LicenseErrorDialogRequested(Me, New SimpleMessageEventArgs(My.Resources.UI_Strings.str_AegisIsNotConnectedWithTheServerAndAsSuchIsUnableToReturnAAnalyzerLicense))
                    Return
                End If

                PauseMonitoringLicenses()

                'Lock the Analyzer 
                ModulesToMaintain = ModulesToMaintain Or LicensingEnums.AegisLicenseModules.Analyzer
                ' The Or above adds Analyzer to the flags already kept, so a set Designer flag
                ' stays set. The checkout then requests only the analyzer module.
                Await _licensingService.CheckOutAsync(New calmeZo.Licensing.Common.Models.LicenseModules With {.AnalyzerModule = AnalyzerModule.AnalyzerModule})
                ' The branch follows the service's report of an analyzer-or-designer-only licence.
                If Await IsDesignerAvailable() Then
                    If Not Log.IsEnabled(Serilog.Events.LogEventLevel.Debug) Then
                        Log.Debug(My.Resources.UI_Strings.str_GMPSLogIsNotEnabled)
                    End If
                    Await CheckWebServerLicensesAvailable()
                Else
                    Log.Debug(My.Resources.UI_Strings.str_IXServiceLogIsNotEnabled)
                    Await PauseMonitoringLicensesAsync()
                End If

            End If

        End Function

        Public Async Function AttemptUnlockAnalyzerLicense() As Task

            ' Unlike locking, the status check here always runs, with no prior availability test.
            Dim wsStatus As WebServerStatus = Await _licensingService.CheckWebServerStatusAsync()

            Dim registrationStatus As RegistrationStatus = Await _licensingService.CheckRegistrationAsync()

            If wsStatus <> WebServerStatus.Online OrElse registrationStatus <> RegistrationStatus.Registered Then
                RaiseEvent LicenseErrorDialogRequested(Me, New SimpleMessageEventArgs(My.Resources.UI_Strings.str_AegisIsNotConnectedWithTheServerAndAsSuchIsUnableToReturnAAnalyzerLicense))
                Return
            End If

            PauseMonitoringLicenses()

            'Unlock the Analyzer 
            ModulesToMaintain = LicensingEnums.AegisLicenseModules.Designer
            ' Only the designer is maintained from here on, so the monitor does not borrow the
            ' returned analyzer again.
            Await _licensingService.CheckInAnalyzerAsync()

            If Await IsDesignerAvailable() Then
                If Not Log.IsEnabled(Serilog.Events.LogEventLevel.Debug) Then
                    Log.Debug(My.Resources.UI_Strings.str_GMPSLogIsNotEnabled)
                End If
                Await CheckWebServerLicensesAvailable()
            Else
                Log.Debug(My.Resources.UI_Strings.str_IXServiceLogIsNotEnabled)
                Await PauseMonitoringLicensesAsync()
            End If

        End Function

        ''' <summary>
        ''' Passes the service's result through unchanged.
        ''' </summary>
        Private Async Function IsDesignerAvailable() As Task(Of Boolean)
            Return Await _licensingService.HasAnalyzerOrDesignerOnlyLicenseAsync()
        End Function

#End Region


    End Class

End Namespace
