Imports System.Threading
Imports Aegis.Licensing.EventArguments
Imports calmeZo.Licensing.Common.Extensions
Imports calmeZo.Licensing.Common.EventArguments
Imports calmeZo.Licensing.Client
Namespace Licensing.Managers

    Partial Public Class ClientServerLicenseManager

#Region "Analyzer"

        ''' <summary>
        ''' Checkout runs only when IsAnalyzerAvailable returns False; when it returns True the
        ''' method ends without doing anything.
        ''' </summary>
        Public Async Function AttemptLockAnalyzerLicense() As Task

            Dim hasWebServerResponded As Boolean = Await _LicensingClient.IsAnalyzerAvailable()
            Dim wsStatus As WebServerStatus

            If Not hasWebServerResponded Then
                wsStatus = Await _LicensingClient.CheckWebServerStatusAsync()

                Dim registrationStatus As RegistrationStatus = Await _LicensingClient.CheckRegistrationStatusAsync

                ' On failure the method returns before pausing monitoring, so monitoring keeps
                ' running and ModulesToMaintain stays unchanged.
                If wsStatus <> WebServerStatus.OK OrElse registrationStatus <> RegistrationStatus.Enabled Then
                    RaiseEvent SimpleMessageEvent(Me, New SimpleMessageEventArgs(My.Resources.UI_Strings.str_AegisIsNotConnectedWithTheServerAndAsSuchIsUnableToReturnAAnalyzerLicense))
                    Return
                End If

                ' Monitoring is paused here and not resumed in this method.
                PauseMonitoringLicenses()

                'Lock the Analyzer 
                ModulesToMaintain = ModulesToMaintain Or LicensingEnums.AegisLicenseModules.Analyzer
                ' The Or above adds Analyzer to any modules already flagged, and calling again
                ' leaves it set.
                Await _LicensingClient.CheckOutAnalyzerAsync
                ' The log check only writes a debug line; the service update runs either way.
                If Await IsDesignerAvailable() Then
                    If Not Await InternetExchangeServicesHaveAegisLogEnabled() Then
                        Logger.Debug(My.Resources.UI_Strings.str_GMPSLogIsNotEnabled)
                    End If
                    Await UpdateInternetExchangeServices()
                Else
                    Logger.Debug(My.Resources.UI_Strings.str_IXServiceLogIsNotEnabled)
                    Await UpdateLocalProcessingEngine()
                End If

            End If

        End Function

        Public Async Function AttemptUnlockAnalyzerLicense() As Task

            Dim wsStatus As WebServerStatus = Await _LicensingClient.CheckWebServerStatusAsync()

            Dim registrationStatus As RegistrationStatus = Await _LicensingClient.CheckRegistrationStatusAsync

            ' Both checks must pass before anything is paused or returned.
            If wsStatus <> WebServerStatus.OK OrElse registrationStatus <> RegistrationStatus.Enabled Then
                RaiseEvent SimpleMessageEvent(Me, New SimpleMessageEventArgs(My.Resources.UI_Strings.str_AegisIsNotConnectedWithTheServerAndAsSuchIsUnableToReturnAAnalyzerLicense))
                Return
            End If

            PauseMonitoringLicenses()

            'Unlock the Analyzer 
            LicenseModuleBeingRequested = LicensingEnums.AegisLicenseModules.Designer
            ' ModulesToMaintain is not changed here, so an Analyzer flag set earlier stays set.
            Await _LicensingClient.CheckInAnalyzerAsync()

            If Await IsDesignerAvailable() Then
                If Not Await InternetExchangeServicesHaveAegisLogEnabled() Then
                    Logger.Debug(My.Resources.UI_Strings.str_GMPSLogIsNotEnabled)
                End If
                Await UpdateInternetExchangeServices()
            Else
                Logger.Debug(My.Resources.UI_Strings.str_IXServiceLogIsNotEnabled)
                Await UpdateLocalProcessingEngine()
            End If

        End Function

        Private Async Function IsDesignerAvailable() As Task(Of Boolean)
            Return Await _LicensingClient.IsDesignerAvailable()
        End Function

#End Region


    End Class

End Namespace
