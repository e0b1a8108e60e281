' Acquires a license through an external Vulcan license object and steps the application through
' setup, unlock and lock by raising events rather than acting directly. UseMilarexLicensing
' records the restart flag and raises SetupVulcanLicenseRequested; VulcanLicenseSetup runs an init
' worker whose completion either stores a license built by GetLicense in the global settings or
' reports an issue. LicenseConfigured starts a separate check worker and may request an unlock;
' that worker's completion sets _licenseAcquired, which AfterApplicationDisabled later passes on
' in its retry event. _milarexLicense is shared by both workers, and each step updates the splash
' status only when it exists.
Imports Aegis.Extensions
Imports Aegis.Licensing.EventArguments
Imports Aegis.Settings
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Logging
Imports Newtonsoft.Json
Imports Serilog
Imports UUBase.Licensing.Interfaces
Imports KC = calmeZo.GlobalResources.Constants

Namespace Licensing.Managers
  Public Class MilarexVulcanLicenseManager
#Region "Declarations"
    ''' <summary>
    ''' Shared by the setup and check paths; once set it is reused by later calls unless a caller
    ''' passes another license object.
    ''' </summary>
    Private _milarexLicense As IVulcanLicense
    ''' <summary>
    ''' Only the check worker is kept in a field, so its completion handler can clear it; the setup
    ''' worker lives only in a local.
    ''' </summary>
    Private _licenseCheckWorker As IBackgroundWorker
    Private _restartAfterSetup As Boolean
    Private _globalSettings As IGlobalSettings
    ''' <summary>
    ''' Becomes True on any completion of the check worker, including cancelled or failed runs, and
    ''' is never set back to False here.
    ''' </summary>
    Private _licenseAcquired As Boolean

    Private Shared _logger As ILogger

    Public Sub New(globalSettings As IGlobalSettings)
      _globalSettings = globalSettings
    End Sub

    ''' <summary>
    ''' Creates the shared logger on first access, so every instance of the class uses the same one.
    ''' </summary>
    Private Shared ReadOnly Property Logger As ILogger
      Get
        If _logger Is Nothing Then
          _logger = LogManager.GetLogger(Of MilarexVulcanLicenseManager)()
        End If
        Return _logger
      End Get
    End Property

#End Region 'Declarations


#Region "Events"
    Public Event UnlockApplicationRequested As EventHandler(Of EventArgs)
    Public Event ConfigureLicensedApplicationRequested As EventHandler(Of EventArgs)
    Public Event AegisLicenseIssueOccured As EventHandler(Of EventArgs)
    Public Event VulcanLockApplicationRequested As EventHandler(Of EventArgs)
    Public Event SetupVulcanLicenseRequested As EventHandler(Of EventArgs)
    Public Event VulcanLicenseRetryRequested As EventHandler(Of SaveProjectEventArgs)
#End Region 'Events


#Region "Methods"
    Public Sub UseMilarexLicensing(ByVal start_application As Boolean)
      ' Kept for LicenseConfigured, which uses it to decide whether to request an unlock when
      ' the start's splash is not there.
      _restartAfterSetup = start_application
      Logger.Debug(KC.IREDESLoggingMessages.VulcanLicenseSearchStart)
      ' The start's splash may not be shown, so status updates are skipped rather than failing.
      If Global.ad.Main.Main5 IsNot Nothing Then
        Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Searching_for_Vulcan_API
        Global.ad.Main.Main5.TopMost = False
      End If
      RaiseEvent SetupVulcanLicenseRequested(Me, New EventArgs())
    End Sub

    Public Sub VulcanLicenseSetup(
      Optional ByVal vulcan_license As IVulcanLicense = Nothing,
      Optional ByVal worker As IBackgroundWorker = Nothing)
      If vulcan_license IsNot Nothing Then
        _milarexLicense = vulcan_license
      End If
      If _milarexLicense Is Nothing Then
        _milarexLicense = New UUBase.Licensing.Entities.Milarex.VulcanLicense()
      End If
      ' An injected worker replaces the default init worker; the default is built around the same
      ' _milarexLicense that the completion handler checks afterwards.
      Dim licenseSetupWorker As IBackgroundWorker = If(worker Is Nothing, New UUBase.Licensing.Entities.Milarex.VulcanInitWorker(_milarexLicense), worker)
      AddHandler licenseSetupWorker.WorkerCompleted, AddressOf _licenseSetupWorker_RunWorkerCompleted
      licenseSetupWorker.BeginRunningAsyncWorker(-1)
    End Sub

    ''' <summary>
    ''' Action to perform after the IREDES Designer has successfully obtained the
    ''' Milarex Vulcan DLL license and thus has had to return to the EULA state to restart the application.
    ''' </summary>
    Public Sub AfterApplicationDisabled()
      Logger.Debug(KC.IREDESLoggingMessages.AfterApplicationDisabled)
      If Global.ad.Main.Main5 IsNot Nothing Then
        Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Launching_License_Dialog
        Global.ad.Main.Main5.TopMost = False
      End If
      Logger.Debug(KC.IREDESLoggingMessages.RestartApplication)
      ' Until the check worker has completed, the flag is still False, so the retry request then
      ' carries False.
      RaiseEvent VulcanLicenseRetryRequested(Me, New SaveProjectEventArgs(_licenseAcquired))
    End Sub

    ''' <summary>
    ''' Starts the search for the license
    ''' </summary>
    Public Sub LicenseConfigured(
      Optional ByVal vulcan_license As IVulcanLicense = Nothing,
      Optional ByVal worker As IBackgroundWorker = Nothing)
      ' When no usable license exists, this returns without starting a worker, so no lock request
      ' or change to _licenseAcquired follows from it.
      _startLicenseAsyncSearch(vulcan_license, worker)
      ' The search above is already started either way; only the unlock request is skipped when no
      ' restart was requested and the start's splash is not there.
      If Not _restartAfterSetup AndAlso Global.ad.Main.Main5 Is Nothing Then
        Return
      End If
      RaiseEvent UnlockApplicationRequested(Me, New EventArgs())
    End Sub

    ''' <summary>
    ''' Raises the same lock event that the check worker's completion raises, letting callers
    ''' outside this class trigger it.
    ''' </summary>
    Public Sub LockApplicationRequested()
      RaiseEvent VulcanLockApplicationRequested(Me, New EventArgs())
    End Sub
#End Region 'Methods


#Region "Methods (private)"
    ''' <summary>
    ''' Creates the license from the Vulcan license
    ''' </summary>
    Private Shadows Function GetLicense(
      ByVal milarex_license As IVulcanLicense
      ) As UUBase.Licensing.Entities.AegisLicense
      Dim license As UUBase.Licensing.Entities.AegisLicense
      ' Returns Nothing for an invalid system; the setup completion handler tests IsSystemValid
      ' before calling, so on that path a license is always built.
      If Not milarex_license.IsSystemValid Then
        Return Nothing
      End If

      Logger.Debug(KC.IREDESLoggingMessages.VulcanLicenseFound)

      If Global.ad.Main.Main5 IsNot Nothing Then
        Global.ad.Main.Main5.StatusMessage = KC.IREDESLoggingMessages.VulcanLicenseFound
      End If
      Logger.Debug(KC.IREDESLoggingMessages.CreateIREDESLicense)

      license = New UUBase.Licensing.Entities.AegisLicense()
      ' Basic and BlockModelView follow the designer flag, while BlockModelEvaluation is always
      ' cleared whatever the external license says.
      Dim designer_license_available = milarex_license.IsValidDesignerLicenseAvailable
      license.CurrentDesignerLicense.Basic = designer_license_available
      license.CurrentDesignerLicense.BlockModelView = designer_license_available
      license.CurrentDesignerLicense.BlockModelEvaluation = False
      Dim analyzer_license_available = milarex_license.IsValidAnalyzerLicenseAvailable
      ' Inside this branch the flag is True, so all five analyzer options are switched on; when it
      ' is False the analyzer options keep whatever the new AegisLicense starts with.
      If analyzer_license_available Then
        If license.CurrentAnalyzerLicense Is Nothing Then
          license.CurrentAnalyzerLicense = New UUBase.Licensing.Entities.AegisLicense.AnalyzerOptions()
        End If
        license.CurrentAnalyzerLicense.Comparisons = analyzer_license_available
        license.CurrentAnalyzerLicense.Fields = analyzer_license_available
        license.CurrentAnalyzerLicense.AdvancedIsosurface = analyzer_license_available
        license.CurrentAnalyzerLicense.AdvancedCosting = analyzer_license_available
        license.CurrentAnalyzerLicense.Break = analyzer_license_available
      End If
      Return license
    End Function

    Private Sub _startLicenseAsyncSearch(
      Optional ByVal vulcan_license As IVulcanLicense = Nothing,
      Optional ByVal worker As IBackgroundWorker = Nothing)
      If vulcan_license IsNot Nothing Then
        _milarexLicense = vulcan_license
      End If
      ' A missing license and an invalid one log the same message and end the search before a
      ' worker is created.
      If _milarexLicense Is Nothing Then
        Logger.Debug(KC.IREDESLoggingMessages.CreateAndStartVulcanLicenseFinder)
        Return
      End If
      If Not _milarexLicense.IsSystemValid Then
        Logger.Debug(KC.IREDESLoggingMessages.CreateAndStartVulcanLicenseFinder)
        Return
      End If
      If worker IsNot Nothing Then
        _licenseCheckWorker = worker
      Else
        _licenseCheckWorker = New UUBase.Licensing.Entities.Milarex.VulcanLicenseCheckWorker(_milarexLicense)
      End If
      ' The worker must be stored before attaching the handler because the completion handler
      ' clears this field.
      AddHandler _licenseCheckWorker.WorkerCompleted, AddressOf LicenseSearchWorker_RunWorkerCompleted
      ' The check worker is started with 30000, whereas the setup worker is started with -1.
      _licenseCheckWorker.BeginRunningAsyncWorker(30000)
    End Sub

#End Region 'Methods (private)


#Region "EventHandlers"
    ''' <summary>
    ''' Event handler for the <see cref="UUBase.Licensing.Interfaces.IBackgroundWorker.WorkerCompleted"/> event in the <see cref="M:VulcanLicenseSetup()"/>.
    ''' </summary>
    Private Sub _licenseSetupWorker_RunWorkerCompleted(
      ByVal sender_rwc As Object,
      ByVal e_rwc As System.ComponentModel.RunWorkerCompletedEventArgs
      )
      ' A worker error skips the license checks entirely and is reported only as a license issue.
      If e_rwc.Error IsNot Nothing Then
        Logger.Debug(String.Format(KC.IREDESLoggingMessages.LicenseSearchWorkerError, e_rwc.Error.ToString()))
        RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs())
      Else
        If e_rwc.Result IsNot Nothing Then
          Logger.Debug(e_rwc.Result.ToString())
        End If
        ' Both a valid system and a designer license are required; an analyzer license on its own
        ' leads to the issue event.
        If _milarexLicense.IsSystemValid AndAlso _milarexLicense.IsValidDesignerLicenseAvailable Then
          Dim license = GetLicense(_milarexLicense)
          ' The license is stored before the configure event is raised, so its handlers can read
          ' it from the global settings.
          _globalSettings.SetLicense(license)
          RaiseEvent ConfigureLicensedApplicationRequested(Me, New EventArgs())
        Else
          RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs())
        End If
      End If
    End Sub

    Private Sub LicenseSearchWorker_RunWorkerCompleted(
      ByVal sender_rwc As Object,
      ByVal e_rwc As System.ComponentModel.RunWorkerCompletedEventArgs
      )
      If e_rwc.Cancelled Then
        Logger.Debug(KC.IREDESLoggingMessages.VulcanLicenseCheckAsyncCancelled)
      End If
      If e_rwc.Error IsNot Nothing Then
        Logger.Debug(KC.IREDESLoggingMessages.VulcanLicenseCheckAsyncError)
      End If
      ' A missing result is only logged; cancelled, failed and empty runs all continue to the same
      ' outcome below.
      If e_rwc.Error Is Nothing AndAlso Not e_rwc.Cancelled AndAlso e_rwc.Result Is Nothing Then
        Logger.Debug(KC.IREDESLoggingMessages.VulcanLicenseCheckAsyncNullReturnValue)
      End If
      Logger.Debug(KC.IREDESLoggingMessages.VulcanLicenseCheckAsyncComplete)
      ' Only the reference is dropped; the completion handler stays attached to the finished
      ' worker object.
      _licenseCheckWorker = Nothing
      ' Set regardless of the cancelled and error states checked above, so the retry event reports
      ' True after any completed check.
      _licenseAcquired = True
      RaiseEvent VulcanLockApplicationRequested(Me, New EventArgs())
    End Sub
#End Region 'EventHandlers
  End Class

End Namespace
