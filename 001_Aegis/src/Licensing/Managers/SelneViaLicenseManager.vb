Imports calmeZo.Licensing.Api
Imports calmeZo.Licensing.Client
Imports calmeZo.Licensing.Common
Imports calmeZo.Licensing.Formatters
Imports calmeZo.Licensing.Helpers
Imports Aegis.Licensing.EventArguments
Imports calmeZo.Utilities.Logging
Imports Serilog
Imports UU = UUBase.Licensing

Namespace Licensing.Managers
    ''' <summary>
    ''' Holds the designer and analyzer seat locks for the application and reports the licensing
    ''' outcome through events.
    ''' </summary>
    Public Class SelneViaLicenseManager

        Private license_checker As UU.Interfaces.ISelneViaLicense
        Private Settings As Aegis.Settings.IGlobalSettings

        Private Shared _logger As ILogger

        Public Sub New(settings As Aegis.Settings.IGlobalSettings)
            Me.Settings = settings
        End Sub

        ''' <summary>
        ''' The logger is created on first use and then reused for all instances.
        ''' </summary>
        Private Shared ReadOnly Property logger As ILogger
            Get
                If _logger Is Nothing Then
                    _logger = LogManager.GetLogger(Of SelneViaLicenseManager)()
                End If
                Return _logger
            End Get
        End Property

        Private _designerSelneViaLicenseLock As UU.Interfaces.ISelneViaLicense

        Public ReadOnly Property DesignerSelneViaLicenseLock As UU.Interfaces.ISelneViaLicense
            Get
                Return _designerSelneViaLicenseLock
            End Get
        End Property

#Region "Events"

        ''' <summary>
        ''' This event is raised at any point when the license manager has detected a problem with the user's license assignment.
        ''' EG: Failed counter signature checks and signature mismatches.
        ''' </summary>
        Public Event AegisLicenseIssueOccured As EventHandler(Of EventArgs)

        ''' <summary>
        ''' Triggered when the free trial countdown begins (ie: mining application didn't establish immediately across both MPM and IPM)
        ''' </summary>
        Public Event UnlockAndConfigureLicensedApplicationRequested As EventHandler(Of SimpleMessageEventArgs)

#End Region

        ''' <summary>
        ''' Locks a designer seat, then an analyzer seat, stores the resulting licence and asks the
        ''' application to unlock. A designer failure stops here without storing a licence or
        ''' requesting unlock. An analyzer failure still stores the designer-only licence and
        ''' requests unlock.
        ''' </summary>
        Public Sub UseSelneViaLicensing(Optional designer_license_lock As UU.Interfaces.ISelneViaLicense = Nothing, Optional analyzer_license_lock As UU.Interfaces.ISelneViaLicense = Nothing)
            Dim lic As UU.Entities.AegisLicense

            logger.Debug("Licensing Step #1")

            ' The splash screen may be absent, so status updates are skipped rather than failing
            ' the licensing run.
            If Global.ad.Main.Main5 IsNot Nothing Then
                Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Attempting_to_Lock_Designer_License
                Global.ad.Main.Main5.TopMost = False
            End If

            lic = New UU.Entities.AegisLicense

            Try

                logger.Debug("Detected unused designer facility. Connecting now")
                ' A supplied lock is used as given. Otherwise a new SelneViaLicense is created.
                _designerSelneViaLicenseLock = If(designer_license_lock Is Nothing, New UU.Entities.SelneViaLicense(), designer_license_lock)
                logger.Debug("Locking a designer license")
                _designerSelneViaLicenseLock.Lock(UU.Entities.SelneViaLicense.AegisFeature.Designer)
                logger.Debug("Locking a designer license")
                If Global.ad.Main.Main5 IsNot Nothing Then
                    Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Designer_License_Locked
                End If

                ' A failed lock is seen through IsFeatureLocked as well as through exceptions.
                ' Both paths raise the issue event and return before any licence is set.
                If Not _designerSelneViaLicenseLock.IsFeatureLocked Then
                    logger.Debug($"Unable to obtain a free designer trial session")
                    RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs)
                    Exit Sub
                Else

                    ' The designer seat enables basic use and block model viewing only. Block
                    ' model evaluation stays off.
                    lic.CurrentDesignerLicense.Basic = True
                    lic.CurrentDesignerLicense.BlockModelView = True
                    lic.CurrentDesignerLicense.BlockModelEvaluation = False
                End If
            Catch ex As Exception
                logger.Debug($"Error locking network designer license: {ex.ToString}")
                RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs)
                Exit Sub
            End Try


            If DesignerSelneViaLicenseLock Is Nothing OrElse Not DesignerSelneViaLicenseLock.IsFeatureLocked Then
                GoTo Step3
            Else
                logger.Debug("Searching for analyzer license")
                If Global.ad.Main.Main5 IsNot Nothing Then
                    Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Searching_for_an_Analyzer_License
                End If
            End If

            ' Analyzer errors are only logged, so the designer licence is still applied and the
            ' unlock is still requested.
            Try
                logger.Debug("License:441 Free analysis only license options are not enabled")
                'We haven't configured a license yet, but let's check for any free analysis offers...
                license_checker = If(analyzer_license_lock Is Nothing, New UU.Entities.SelneViaLicense(), analyzer_license_lock)

                logger.Debug("Locking analyzer")
                If Global.ad.Main.Main5 IsNot Nothing Then
                    Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Attempting_to_Lock_an_Analyzer
                End If
                license_checker.Lock(UU.Entities.SelneViaLicense.AegisFeature.Analyzer)
                If license_checker.IsFeatureLocked Then
                    logger.Debug("Analyzer locked!")
                    If Global.ad.Main.Main5 IsNot Nothing Then
                        Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Analyzer_License_Locked
                    End If

                    'This is a hack! We are running in trial mode and we have locked the analyzer as we're running in RP2. So we only let the user continue the free trial but we don't let them modify geometry...
                    '...in theory this will no longer be an issue once we move the free trial ability to iPM/MPM.
                    With lic
                        ' A new AegisLicense may have no analyzer options, so they are created
                        ' before any flag is set.
                        If .CurrentAnalyzerLicense Is Nothing Then
                            .CurrentAnalyzerLicense = New UU.Entities.AegisLicense.AnalyzerOptions()
                        End If
                        .CurrentAnalyzerLicense.Comparisons = True
                        .CurrentAnalyzerLicense.Fields = True
                        .CurrentAnalyzerLicense.AdvancedIsosurface = True
                        .CurrentAnalyzerLicense.AdvancedCosting = True
                        .CurrentAnalyzerLicense.Break = True
                    End With
                End If
            Catch ex As Exception
                logger.Debug($"license:473 Eror getting anaylzer only licenses: {ex.ToString}")
            End Try

Step3:
            Settings.SetLicense(lic)


            ' Raised only after the licence is stored, so handlers see the configured options. The
            ' message is empty.
            RaiseEvent UnlockAndConfigureLicensedApplicationRequested(Me, New SimpleMessageEventArgs(String.Empty))

        End Sub

        ''' <summary>
        ''' Always True.
        ''' </summary>
        Friend Shared Function ApplicationAllowsAnalyzers() As Boolean
            Return True
        End Function

        ''' <summary>
        ''' Always False.
        ''' </summary>
        Friend Shared Function ApplicationAllowsTrial() As Boolean
            Return False
        End Function

    End Class


End Namespace
