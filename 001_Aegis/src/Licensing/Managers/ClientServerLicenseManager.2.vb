Imports System.IO
Imports calmeZo.Licensing.Api
Imports calmeZo.Licensing.Client
Imports calmeZo.Licensing.Common.Base
Imports calmeZo.Licensing.Common.Base.Interfaces
Imports calmeZo.Licensing.Common.Extensions
Imports calmeZo.Licensing.Common
Imports calmeZo.Licensing.Common.Services
Imports calmeZo.Utilities

Namespace Licensing.Managers

  Partial Public Class ClientServerLicenseManager

#Region "Public Methods"

    ''' <summary>
    ''' Chooses how the application is licensed at startup: it falls back to the demo state, or
    ''' confirms registration with a licence server and then runs the module and licence checks. It
    ''' first makes sure the master certificate is installed. When no server address is configured,
    ''' it looks for a local server through the server settings database. It then reads the server
    ''' and registration status, repairs the registration if needed, and reads both again. Every
    ''' path that cannot confirm a licence ends in UseDemoLicense and leaves early.
    ''' </summary>
    Public Async Function UseAegisClientServerLicensing() As Task

      Dim localSettings As calmeZo.Licensing.Common.Base.Settings
      Dim status As WebServerStatus
      Dim registrationStatus As RegistrationStatus

      Log.Debug("Using client/server licensing.")

      ' The status form is only updated when it exists; clearing TopMost stops it from staying
      ' above other windows during the checks.
      If Global.ad.Main.Main5 IsNot Nothing Then

        Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_UsingClientServerLicense
        Global.ad.Main.Main5.TopMost = False

      End If

      Log.Debug("Checking master certificate.")

      ' The certificate check runs before the read-only exit, so the certificate is installed even
      ' when no licence is requested.
      If Not X509CertificateService.IsMasterCertificateInstalled() Then

        Log.Debug("Installing master certificate.")
        X509CertificateService.InstallMasterCertificate()

      End If

      ' Read-only startup skips every server call. The same check is repeated after the expiry
      ' check further down.
      If _settings?.LicenseSettings IsNot Nothing AndAlso
         _settings.LicenseSettings.ReadOnlyModeOnStartup Then

        Log.Debug("Read-only mode on startup.")
        UseDemoLicense()
        Exit Function

      End If

      ' An empty URL or a port below 1 (for example 0) counts as no configured server, which
      ' starts local discovery.
      If String.IsNullOrEmpty(_licensingLibSettings.LicensingUrl) OrElse
         _licensingLibSettings.ApiPort < 1 Then

        If Global.ad.Main.Main5 IsNot Nothing Then

          Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_SearchingForLocalServer

        End If

        ' Without the server settings database there is nothing to search, so the application runs
        ' as a demo.
        If Not File.Exists(FileLocationService.ServerSettingsDatabaseFilePath) Then

          UseDemoLicense()
          Exit Function

        End If

        localSettings = New calmeZo.Licensing.Common.Base.Settings()
        localSettings.Load(MachineType.None)

        Await localSettings.ReadLocalServerLocation()

        ' A location is adopted only with a non-empty URL and a port above zero. It is then copied
        ' into _licensingLibSettings, and the server type is marked Local.
        If Not String.IsNullOrEmpty(localSettings?.LicensingUrl) AndAlso localSettings?.ApiPort > 0 Then

          'uh, we got something
          _settings.LicenseSettings.ServerType = LicensingEnums.ServerType.Local
          _licensingLibSettings.LicensingUrl = localSettings.LicensingUrl
          _licensingLibSettings.ApiPort = localSettings.ApiPort

        Else

          UseDemoLicense()
          Exit Function

        End If

      End If

      status = Await _licensingService.CheckWebServerStatusAsync

      registrationStatus = Await _licensingService.CheckRegistrationAsync()

      If Global.ad.Main.Main5 IsNot Nothing Then

        Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_CheckingForRemoteServer

      End If

      ' An online but unregistered client is registered. An invalid registration is first removed
      ' and then registered again. When offline or already registered, nothing is changed here.
      If status = WebServerStatus.Online AndAlso
         registrationStatus = RegistrationStatus.NotRegistered Then

        Log.Debug("Client not registered; registering it with the server.")

        Await _licensingService.UpdateLicenseInformationAsync()

      ElseIf status = WebServerStatus.Online AndAlso
             registrationStatus = RegistrationStatus.Invalid Then

        Log.Debug("Client registration is invalid.")
        Log.Debug("Unregistering client.")

        Await _licensingService.UnregisterClientAsync

        Log.Debug("Registering client.")

        Await _licensingService.UpdateLicenseInformationAsync()

      End If

      ' The status is read again so that the decisions below see the state after any registration
      ' attempt.
      status = Await _licensingService.CheckWebServerStatusAsync

      registrationStatus = Await _licensingService.CheckRegistrationAsync()

      ' The demo is used only when both fail. An offline but registered client continues to the
      ' offline branch below.
      If registrationStatus <> RegistrationStatus.Registered AndAlso
         status <> WebServerStatus.Online Then

        UseDemoLicense()
        Exit Function

      End If

      If status = WebServerStatus.Online Then

        ' The server is online, but registration still did not succeed after the attempt above.
        If registrationStatus <> RegistrationStatus.Registered Then

          UseDemoLicense()
          Exit Function

        End If

        Await CheckLicensesAboutToExpireAsync()

        If _settings?.LicenseSettings IsNot Nothing AndAlso
           _settings.LicenseSettings.ReadOnlyModeOnStartup Then

          UseDemoLicense()
          Exit Function

        End If

        Await _licensingService.UpdateLicenseInformationAsync()

        ' A failed designer validation is only logged; the web server licence check still runs
        ' afterwards.
        If Await AreServerModulesAvailable() Then

          If Not Await HasValidDesignerLicense() Then

            Log.Debug("Remote license validation failed.")

          End If

          Await CheckWebServerLicensesAvailable()

        Else

          Log.Debug("No remote license available.")

          Await CheckServerLicense()

        End If

      Else

        Log.Debug("Checking designer availability.")

        ' While offline, the client continues only if this returns True.
        Dim isAvailable = Await _licensingService.HasAnalyzerOrDesignerOnlyLicenseAsync()

        If isAvailable = False Then

          UseDemoLicense()
          Exit Function

        End If

        Await CheckWebServerLicensesAvailable()

      End If

    End Function

#End Region

    ''' <summary>
    ''' Without a licence from the server the application runs as a demo: no licence is held, so
    ''' the main window stays locked.
    ''' </summary>
    Private Sub UseDemoLicense()
      Log.Debug("No client/server licence; running without a licence.")
      _settings.SetLicense(Nothing)
    End Sub

  End Class

End Namespace
