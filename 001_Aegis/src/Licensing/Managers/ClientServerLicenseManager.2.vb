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

    Public Async Function UseAegisClientServerLicensing() As Task

      Dim localSettings As calmeZo.Licensing.Common.Base.Settings
      Dim status As WebServerStatus
      Dim registrationStatus As RegistrationStatus

      Logger.Debug(GlobalSettings.LocalaizationHelper.LngStr_LicensingClientServer_SkiipInitialCheck)

      If AppGlobals.Instance.RegLi IsNot Nothing Then

        AppGlobals.Instance.RegLi.StatusMessage = My.Resources.UI_Strings.str_UsingClientServerLicense
        AppGlobals.Instance.RegLi.TopMost = False

      End If

      Logger.Debug("Checking master certificate.")

      If Not X509CertificateService.IsMasterCertificateInstalled() Then

        Logger.Debug("Installing master certificate.")
        _licenseService.InstallMasterCertificate()

      End If

      If _appSettings?.LicenseSettings IsNot Nothing AndAlso
         _appSettings.LicenseSettings.ReadOnlyModeOnStartup Then

        Logger.Debug("Read-only mode on startup.")
        UseDemoLicense()
        Exit Function

      End If

      If String.IsNullOrEmpty(_apiServerSettings.LicensingUrl) OrElse
         _apiServerSettings.ApiPort < 1 OrElse
         _appSettings.LicenseSettings.ServerType = LicensingEnums.ServerType.None Then

        If AppGlobals.Instance.RegLi IsNot Nothing Then

          AppGlobals.Instance.RegLi.StatusMessage = My.Resources.UI_Strings.str_SearchingForLocalServer

        End If

        If Not File.Exists(FileLocationService.ServerSettingsDatabaseFilePath) Then

          UseDemoLicense()
          Exit Function

        End If

        localSettings = New calmeZo.Licensing.Common.Base.Settings()
        localSettings.Load()

        Await localSettings.ReadLocalServerLocation()

        If Not String.IsNullOrEmpty(localSettings?.LicensingUrl) AndAlso localSettings?.ApiPort > 0 Then

          'uh, we got something
          _appSettings.LicenseSettings.ServerType = LicensingEnums.ServerType.Local
          _apiServerSettings.LicensingUrl = localSettings.LicensingUrl
          _apiServerSettings.ApiPort = localSettings.ApiPort

        Else

          UseDemoLicense()
          Exit Function

        End If

      End If

      status = Await _licenseService.CheckWebServerStatusAsync

      registrationStatus = Await _licenseService.CheckRegistrationStatusAsync

      If AppGlobals.Instance.RegLi IsNot Nothing Then

        AppGlobals.Instance.RegLi.StatusMessage = My.Resources.UI_Strings.str_CheckingForRemoteServer

      End If

      If status = WebServerStatus.Running AndAlso
         registrationStatus = RegistrationStatus.NotFound Then

        Logger.Debug(GlobalSettings.LocalaizationHelper.LngStr_AttemptToUpdateApi)

        Await _licenseService.RegisterClientAsync

      ElseIf status = WebServerStatus.Running AndAlso
             registrationStatus = RegistrationStatus.Invalid Then

        Logger.Debug(GlobalSettings.LocalaizationHelper.LngStr_ApiInstalledButNotRunning)
        Logger.Debug(GlobalSettings.LocalaizationHelper.LngStr_UnregisteringClient)

        Await _licenseService.UnregisterClientAsync

        Logger.Debug("Registering client.")

        Await _licenseService.RegisterClientAsync

      End If

      status = Await _licenseService.CheckWebServerStatusAsync

      registrationStatus = Await _licenseService.CheckRegistrationStatusAsync

      If registrationStatus <> RegistrationStatus.Registered AndAlso
         status <> WebServerStatus.Running Then

        UseDemoLicense()
        Exit Function

      End If

      If status = WebServerStatus.Running Then

        If registrationStatus <> RegistrationStatus.Registered Then

          UseDemoLicense()
          Exit Function

        End If

        Await CheckForClientServerUpdate()

        If _appSettings?.LicenseSettings IsNot Nothing AndAlso
           _appSettings.LicenseSettings.ReadOnlyModeOnStartup Then

          UseDemoLicense()
          Exit Function

        End If

        Await CheckRegistration()

        If Await IsRemoteLicenseAvailable() Then

          If Not Await ValidateRemoteLicense() Then

            Logger.Debug("Remote license validation failed.")

          End If

          Await ActivateRemoteLicense()

        Else

          Logger.Debug("No remote license available.")

          Await RequestRemoteLicense()

        End If

      Else

        Logger.Debug("Checking designer availability.")

        Dim isAvailable = Await _licenseService.IsDesignerAvailable

        If isAvailable = False Then

          UseDemoLicense()
          Exit Function

        End If

        Await ActivateRemoteLicense()

      End If

    End Function

#End Region

  End Class

End Namespace
