' Keeps licences monitored on a repeating timer and reports licensing outcomes to listeners
' through events. The constructor builds the timer from the licensing library settings, and
' Elapsed is wired to CheckInUnusedLicenses. StartMonitoringLicenses and PauseMonitoringLicenses
' start and stop that timer and keep the CurrentlyMonitoringLicenses flag in step with it. A
' single logger is shared across all instances.
Imports calmeZo.Licensing.Client
Imports calmeZo.Licensing.Common.Base
Imports calmeZo.Licensing.Common.Base.Interfaces
Imports calmeZo.Licensing.Client.Helper
Imports calmeZo.Licensing.Api
Imports calmeZo.Licensing.Common
Imports calmeZo.Licensing.Client.Services.Interfaces
Imports calmeZo.Utilities
Imports Serilog
Imports System.Reflection
Imports System.ServiceModel
Imports Aegis.Licensing.LicensingEnums
Imports Aegis.Licensing.EventArguments
Imports Aegis.Settings

Namespace Licensing.Managers
    Partial Public Class ClientServerLicenseManager

#Region "Events"

        Public Event LicenseRenewFailed As EventHandler(Of EventArgs)

        Public Event CheckInComplete As EventHandler(Of EventArgs)
        Public Event AutomaticLicenseRenewFailed As EventHandler(Of EventArgs)

        Public Event LicenseExpiryWarningEvent As EventHandler(Of SimpleMessageEventArgs)

        Public Event ValidLicenseObtained As EventHandler(Of EventArgs)

        Public Event LicenseErrorDialogRequested As EventHandler(Of SimpleMessageEventArgs)
        Public Event CheckInFailed As CheckInFailedEventHandler

#End Region

#Region "Private variables"

        Private ReadOnly _settings As IGlobalSettings

        Private ReadOnly _licenseManagerTimer As System.Timers.Timer

        Private ReadOnly _licensingService As ILicensingService
        Private ReadOnly _licensingLibSettings As ISettings

        Private Shared _log As ILogger

#End Region

#Region "Constructor"

        ''' <summary>
        ''' The monitoring timer checks the licences every ClientTimerTriggerTime minutes of the
        ''' licensing settings once StartMonitoringLicenses starts it.
        ''' </summary>
        Public Sub New(settings As IGlobalSettings, licensingService As ILicensingService, licensingLibSettings As ISettings)
            _settings = settings
            _licensingService = licensingService
            _licensingLibSettings = licensingLibSettings
            ' Values below one are raised to one minute, and the result is converted to
            ' milliseconds. For example, a trigger time of 0 gives 60000 ms and a trigger time of
            ' 5 gives 300000 ms. The timer stays idle until StartMonitoringLicenses calls Start.
            _licenseManagerTimer = New System.Timers.Timer(Math.Max(1, licensingLibSettings.ClientTimerTriggerTime) * 60000.0)
            ' Elapsed fires on a thread-pool thread, so the handler runs off the caller's thread.
            AddHandler _licenseManagerTimer.Elapsed, AddressOf CheckInUnusedLicenses
        End Sub

#End Region

#Region "Properties"

        Private Shared ReadOnly Property Log As ILogger
            Get
                ' The logger is created on first access and then reused by every instance, because
                ' the field is Shared.
                If _log Is Nothing Then
                    _log = Logging.LogManager.GetLogger("")
                End If
                Return _log
            End Get
        End Property

        ''' <summary>
        ''' The module(s) to actively maintain licenses for
        ''' </summary>
        Public Property ModulesToMaintain As AegisLicenseModules

        ''' <summary>
        ''' The property is read-only from outside; the class changes it by writing the backing
        ''' field _CurrentlyMonitoringLicenses directly.
        ''' </summary>
        Public ReadOnly Property CurrentlyMonitoringLicenses As Boolean

#End Region

#Region "Public methods"

        ''' <summary>
        ''' Gets the currently configured licensing server
        ''' </summary>
        Public Function GetServerURL() As String


            Return _licensingLibSettings.LicensingUrl

        End Function

        ''' <summary>
        ''' Pauses the license monitoring
        ''' </summary>
        Public Sub PauseMonitoringLicenses()

            ' When monitoring is not running, the call does nothing, so pausing twice is harmless.
            If CurrentlyMonitoringLicenses Then

                Log.Debug("License maintaining timer paused.")

                _licenseManagerTimer.Stop()

                _CurrentlyMonitoringLicenses = False

            End If

        End Sub


        Public Sub StartMonitoringLicenses(Optional modules As AegisLicenseModules = AegisLicenseModules.None)

            Log.Debug("Starting scheduled license monitoring")

            ' None means the existing ModulesToMaintain is kept. Any other value replaces it
            ' before the timer starts.
            If modules <> AegisLicenseModules.None Then ModulesToMaintain = modules

            Log.Debug("")

            _licenseManagerTimer.Start()

            ' The flag is set after Start, so it reports true only once the timer is running.
            _CurrentlyMonitoringLicenses = True

        End Sub

        Public Sub DisposeResources()

            If _licensingLibSettings IsNot Nothing Then
                ' The settings object must implement IDisposable at run time, or DirectCast throws
                ' InvalidCastException.
                DirectCast(_licensingLibSettings, IDisposable).Dispose()
            End If


        End Sub

        Private Sub StartMonitoring()

            ' The status message is set only when Main5 exists, which avoids a null reference.
            If Global.ad.Main.Main5 IsNot Nothing Then
                Global.ad.Main.Main5.StatusMessage = "Checking for available updates"
            End If

            Log.Debug("Generating (automatic) license renew started")

            Log.Debug("Renew.OK")
            ' The event is always raised here after logging, with empty EventArgs.
            RaiseEvent AutomaticLicenseRenewFailed(Me, New EventArgs())

        End Sub

#End Region

#Region "Nested types"

        ''' <summary>
        ''' Carries which kind of check-in failure occurred, so listeners can react differently to
        ''' each kind.
        ''' </summary>
        Public Class CheckInFailedEventArgs
            Inherits EventArgs

            Public Property TypeOfFailure As FailureType

            Public Sub New(typeOfFailure As FailureType)
                Me.TypeOfFailure = typeOfFailure
            End Sub

            ''' <summary>
            ''' CanNotCheckIn is stored as 0 and Offline as 1.
            ''' </summary>
            Public Enum FailureType As Integer
                CanNotCheckIn = 0
                Offline = 1
            End Enum

        End Class

#End Region

    End Class
End Namespace
