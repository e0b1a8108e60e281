' Picks one licensing scheme for the application and passes its events outward. Setup stores the
' injected settings and services, then takes the license type from the read-only startup flag,
' from a type already decided, or from a .aegis file beside the executable. It creates only the
' matching type manager and subscribes to its events, whose handlers re-raise this module's own
' events, so the host listens here rather than to each manager. ValidateLicenseState and
' ApplicationClosing dispatch on the same stored type and need Setup to have run first.
' HandleLicenseIssue can switch the stored type to Aegis at run time and rebuild the client/server
' manager.
Imports Aegis.Dialogs.About
Imports Aegis.Dialogs.UserPreferences
Imports Aegis.Licensing.EventArguments
Imports Aegis.Settings
Imports calmeZo.Aegis.Core
Imports calmeZo.Licensing.Client.Services
Imports calmeZo.Licensing.Client.Services.Interfaces
Imports calmeZo.Licensing.Common
Imports calmeZo.Licensing.Common.Base
Imports calmeZo.Licensing.Common.Base.Interfaces
Imports calmeZo.Licensing.Common.Services
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Strings
Imports UUBase.Common.files
Imports UUBase.Serialization

Namespace Licensing.Managers

    Public Module AegisLicenseManager
#Region "Declarations and Properties"
        ''' <summary>
        ''' Both optional arguments may be Nothing; SetupLicensingSettings then uses the
        ''' LicensingService.Client and Settings.Instance singletons instead. The arguments are
        ''' stored first because SetupLicensingSettings reads them, both during Setup and again when
        ''' HandleLicenseIssue falls back later.
        ''' </summary>
        Public Sub Setup(globalSettings As IGlobalSettings, Optional clientManager As ILicensingService = Nothing, Optional licensingSettings As calmeZo.Licensing.Common.Base.Interfaces.ISettings = Nothing)
            Logging.LogManager.GetDefaultContextLogger.Information("Setting up license manager")

            _LicensingClientService = clientManager
            _LicensingSettings = licensingSettings

            _GlobalSettings = globalSettings
            ' _GlobalSettings must already be set here, since SetupLicenseManagers reads its
            ' LicenseSettings and passes it to each manager constructor.
            SetupLicenseManagers()

            Logging.LogManager.GetDefaultContextLogger.Information("Done and dandy.")
        End Sub

#Region "Setup License Manager"

        Private Sub SetupLicenseManagers()

#Region "Initialize Common License Manager And Hook Up Events"
            Logging.LogManager.GetDefaultContextLogger.Information("Initializing each individual license type manager)")

            ' The read-only startup flag overrides everything and forces Aegis without looking for
            ' a license file. Otherwise a type decided earlier is kept. For example, if
            ' LicenseType was read before Setup and found no file, the field already holds Aegis
            ' and no lookup happens here.
            If _GlobalSettings?.LicenseSettings IsNot Nothing AndAlso _GlobalSettings.LicenseSettings.ReadOnlyModeOnStartup Then
                _UnsetLicenseType = LicenseFileType.LicenseType.Aegis
            ElseIf _UnsetLicenseType = LicenseFileType.LicenseType.None Then
                _UnsetLicenseType = GetLicenseTypeFromExpectedFiles()
            End If

            ' Exactly one manager is created per call, so the other manager properties stay
            ' Nothing. Unknown, None and PantherwareAegis all reach Case Else and get Aegis
            ' client/server licensing, and the stored type is left as it was.
            Select Case _UnsetLicenseType
                Case LicenseFileType.LicenseType.Pantherware
                    Logging.LogManager.GetDefaultContextLogger.Information("License type is Dongle")
                    ' Assigning _DongleLicenseManager writes the backing field of the ReadOnly
                    ' auto-property DongleLicenseManager; the other managers created below are set
                    ' the same way.
                    _DongleLicenseManager = New DongleLicenseManager(_GlobalSettings)

                    AddHandler _DongleLicenseManager.AegisLicenseIssueOccured, AddressOf HandleLicenseIssue
                    AddHandler _DongleLicenseManager.UnlockApplicationRequested, AddressOf LockAndConfigApp
                Case LicenseFileType.LicenseType.Aegis
                    Logging.LogManager.GetDefaultContextLogger.Information("License type is Aegis")
                    SetupLicensingSettings()
                Case LicenseFileType.LicenseType.Datamine
                    Logging.LogManager.GetDefaultContextLogger.Information("License type is Datamine")
                    _DatamineLicenseManager = New DatamineLicenseManager(_GlobalSettings)

                    ' Datamine wires no issue handler, so HandleLicenseIssue is only reached from
                    ' it by a direct public call.
                    AddHandler _DatamineLicenseManager.LicenseErrorDialogRequested, AddressOf DisplayLicensingErrorDialog
                    AddHandler _DatamineLicenseManager.UnlockAndConfigureLicensedApplicationRequested, AddressOf ConfigureAndUnlockLicensedApplication
                Case LicenseFileType.LicenseType.Milarex
                    Logging.LogManager.GetDefaultContextLogger.Information("License type is Milarex")
                    _MilarexVulcanLicenseManager = New MilarexVulcanLicenseManager(_GlobalSettings)
                    AddHandler _MilarexVulcanLicenseManager.AegisLicenseIssueOccured, AddressOf HandleLicenseIssue
                    AddHandler _MilarexVulcanLicenseManager.UnlockApplicationRequested, AddressOf LockAndConfigApp
                Case LicenseFileType.LicenseType.SelneVia
                    Logging.LogManager.GetDefaultContextLogger.Information("License type is SelneVia")
                    _SelneViaLicenseManager = New SelneViaLicenseManager(_GlobalSettings)
                    AddHandler _SelneViaLicenseManager.AegisLicenseIssueOccured, AddressOf HandleLicenseIssue
                    AddHandler _SelneViaLicenseManager.UnlockAndConfigureLicensedApplicationRequested, AddressOf ConfigureAndUnlockLicensedApplication
                Case Else
                    Logging.LogManager.GetDefaultContextLogger.Information("License type is Aegis")
                    Logging.LogManager.GetDefaultContextLogger.Information("Defaulting to Aegis licensing")

                    '(Aegis)
                    SetupLicensingSettings()
            End Select

            Logging.LogManager.GetDefaultContextLogger.Information("Setup License Manager - Finished initializing each individual license type manager")
#End Region

        End Sub

        Private Sub SetupLicensingSettings()
            Logging.LogManager.GetDefaultContextLogger.Information("Set the ClientType and ClientName")

            ' Without an injected service, a client service is configured and stored on
            ' LicensingService.Client. An injected one is installed there instead, so code that
            ' reads LicensingService.Client sees the same instance.
            If _LicensingClientService Is Nothing Then
                LicensingService.Client = LicensingService.ConfigureClientService(calmeZo.Utilities.Logging.LogManager.GetDefaultContextLogger, "")
            Else
                LicensingService.Client = _LicensingClientService
            End If

            ' The singleton settings are loaded only when none were injected. MachineType is set
            ' first so Load reads the client's settings.
            If _LicensingSettings Is Nothing Then
                MachineInformationService.MachineType = calmeZo.Licensing.Common.Extensions.MachineType.Client
                calmeZo.Licensing.Common.Base.Settings.Instance.Load(calmeZo.Licensing.Common.Extensions.MachineType.Client, False)
            End If

            ' LicensingService.Client was just set from the injected service when there is one, so
            ' both branches of If give the same object. The settings fall back to the singleton
            ' loaded above.
            CLicensingService = If(_LicensingClientService, LicensingService.Client)
            CLicensingSettings = If(_LicensingSettings, calmeZo.Licensing.Common.Base.Settings.Instance)

            ' Each call builds a new ClientServerLicenseManager and replaces the property's
            ' backing field; HandleLicenseIssue relies on this to rebuild the manager after
            ' switching to Aegis. ValidLicenseObtained maps to the configure-and-unlock event, not
            ' to ApplicationUnlocked.
            _ClientServerLicenseManager = New ClientServerLicenseManager(_GlobalSettings, CLicensingService, CLicensingSettings)
            AddHandler _ClientServerLicenseManager.ValidLicenseObtained, AddressOf ConfigureAndUnlockLicensedApplication
            AddHandler _ClientServerLicenseManager.LicenseErrorDialogRequested, AddressOf DisplayLicensingErrorDialog

            Logging.LogManager.GetDefaultContextLogger.Information("Gotttsss the musssstard oh baby!")

        End Sub

#End Region
        Public Event ApplicationUnlocked As EventHandler(Of EventArgs)
        ''' <summary>
        ''' Raised with the sender and message of the Datamine or client/server manager that
        ''' reported the error, both passed through untouched, so a listener can tell which manager
        ''' raised it.
        ''' </summary>
        Public Event LicenseErrorDialogRequested As EventHandler(Of SimpleMessageEventArgs)
        ''' <summary>
        ''' Raised when the Datamine or SelneVia manager asks to unlock and configure, or when the
        ''' client/server manager obtains a valid license.
        ''' </summary>
        Public Event ConfigureAndUnlockLicensedApplicationAndDisplayErrorMessages As EventHandler(Of EventArgs)

        Private Sub DisplayLicensingErrorDialog(sender As Object, args As SimpleMessageEventArgs)
            Logging.LogManager.GetDefaultContextLogger.Information("Received license error event specific to a specific type of licensing - Raise outer ehandler that this occurred and pass on the message we got.")

            RaiseEvent LicenseErrorDialogRequested(sender, args)

            Logging.LogManager.GetDefaultContextLogger.Information("Where are we going without Coppola's vision? - he's directing, you know what I'm saying.")

        End Sub

        Private Sub ConfigureAndUnlockLicensedApplication(sender As Object, e As System.EventArgs)
            Logging.LogManager.GetDefaultContextLogger.Information("Received unlock and configure license event specific to a specific type of licensing - Raise outer ehandler that this occurred.")

            RaiseEvent ConfigureAndUnlockLicensedApplicationAndDisplayErrorMessages(sender, e)
            Do

                Logging.LogManager.GetDefaultContextLogger.Information("Where are we going without Coppola's vision? - he's directing, you know what I'm saying.")
            Loop Until True

        End Sub

        ''' <summary>
        ''' Raised only by the fallback in HandleLicenseIssue, after the new client/server manager
        ''' exists and before its licensing check starts.
        ''' </summary>
        Public Event UsingAegisClientServerLicensing As EventHandler

        ''' <summary>
        ''' The dongle and Milarex unlock requests arrive here and go out as ApplicationUnlocked, not
        ''' as the configure-and-unlock event.
        ''' </summary>
        Private Sub LockAndConfigApp(sender As Object, args As System.EventArgs)
            Logging.LogManager.GetDefaultContextLogger.Information("[LicensingManager] all right MISTER DEMILLE I'm needing you on the set")

            RaiseEvent ApplicationUnlocked(sender, args)

            Do
                Logging.LogManager.GetDefaultContextLogger.Information("It's a wrap")
            Loop Until True
        End Sub

        ''' <summary>
        ''' Dispatches on the stored field without going through the LicenseType getter, so Setup
        ''' must already have created the matching manager. Only the Aegis branches are awaited; the
        ''' other managers' methods are called without Await.
        ''' </summary>
        Public Async Function ValidateLicenseState() As Task
            Logging.LogManager.GetDefaultContextLogger.Information("Validating the license state")

            Select Case _UnsetLicenseType
                Case LicenseFileType.LicenseType.Aegis
                    Logging.LogManager.GetDefaultContextLogger.Information("Validating Aegis client/server license")
                    Await _ClientServerLicenseManager.UseAegisClientServerLicensing()
                Case LicenseFileType.LicenseType.Datamine
                    Logging.LogManager.GetDefaultContextLogger.Information("Validating Datamine license")
                    _DatamineLicenseManager.UseDatamineLicensing(Nothing)
                Case LicenseFileType.LicenseType.Milarex
                    Logging.LogManager.GetDefaultContextLogger.Information("Validating Milarex license")
                    _MilarexVulcanLicenseManager.UseMilarexLicensing(True)
                Case LicenseFileType.LicenseType.SelneVia
                    Logging.LogManager.GetDefaultContextLogger.Information("Validating SelneVia license")
                    _SelneViaLicenseManager.UseSelneViaLicensing(Nothing, Nothing)
                Case LicenseFileType.LicenseType.Pantherware
                    Logging.LogManager.GetDefaultContextLogger.Information("Validating Dongle license")
                    _DongleLicenseManager.UseDongleLicensing(Nothing)
                Case Else
                    Logging.LogManager.GetDefaultContextLogger.Information("License type is Aegis")
                    Logging.LogManager.GetDefaultContextLogger.Information("Validating default Aegis client/server license")
                    Await _ClientServerLicenseManager.UseAegisClientServerLicensing()
            End Select

            Logging.LogManager.GetDefaultContextLogger.Information("License state validated")
        End Function

        ''' <summary>
        ''' A license is checked in only when LicenseType is Aegis, None or PantherwareAegis; for
        ''' any other type this just logs. Reading LicenseType can trigger the file lookup if
        ''' nothing has set the type yet.
        ''' </summary>
        Public Async Function ApplicationClosing() As Task
            Logging.LogManager.GetDefaultContextLogger.Information("Application closing - releasing the license")

            If LicenseType = LicenseFileType.LicenseType.Aegis OrElse LicenseType = LicenseFileType.LicenseType.None OrElse LicenseType = LicenseFileType.LicenseType.PantherwareAegis Then
                If _ClientServerLicenseManager Is Nothing Then Throw New NotImplementedException("Please setup the License Manager in the Main Form.")

                Logging.LogManager.GetDefaultContextLogger.Information("check in the Aegis License")
                ' The check-in is awaited to completion before DisposeResources is called on the
                ' same manager.
                Await _ClientServerLicenseManager.CheckInAegisLicense(False)
                _ClientServerLicenseManager.DisposeResources()
            End If

            Logging.LogManager.GetDefaultContextLogger.Information("License released on closing")
        End Function

        ''' <summary>
        ''' The private handler is an Async Sub, so this returns as soon as that handler first
        ''' awaits. The caller cannot wait for the fallback to finish or catch its exceptions, which
        ''' go to the synchronization context instead.
        ''' </summary>
        Public Sub HandleLicenseIssue()
            HandleLicenseIssue(Nothing, New EventArgs)

        End Sub

        ''' <summary>
        ''' Also the event handler for AegisLicenseIssueOccured from the dongle, Milarex and
        ''' SelneVia managers, so it runs with their sender.
        ''' </summary>
        Private Async Sub HandleLicenseIssue(sender As Object, args As System.EventArgs)
            Logging.LogManager.GetDefaultContextLogger.Information("Handling license issue")
            Logging.LogManager.GetDefaultContextLogger.Information("Current license type is {0}", _UnsetLicenseType)

            ' Only the dongle and Milarex handle an issue inside their own manager. Every other
            ' type, including Datamine, SelneVia and Unknown, is switched to Aegis client/server
            ' licensing.
            If _UnsetLicenseType = LicenseFileType.LicenseType.Pantherware Then
                Logging.LogManager.GetDefaultContextLogger.Information("Requesting the Dongle License Manager to disable Aegis")
                _DongleLicenseManager.RequestDisableAegis()
            ElseIf _UnsetLicenseType = LicenseFileType.LicenseType.Milarex Then
                Logging.LogManager.GetDefaultContextLogger.Information("Requesting the Milarex License Manager to lock the application")
                _MilarexVulcanLicenseManager.LockApplicationRequested()
            Else
                Logging.LogManager.GetDefaultContextLogger.Information("Falling back to Aegis client/server licensing")
                Logging.LogManager.GetDefaultContextLogger.Information("Updating the status message")
                ' The status message is set only when that main form exists; the fallback goes on
                ' either way.
                If Global.ad.Main.Main5 IsNot Nothing Then
                    Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Launching_License_Dialog
                End If

                Logging.LogManager.GetDefaultContextLogger.Information("Setting up the Aegis licensing settings")
                ' The type is set to Aegis before SetupLicensingSettings, so later calls to
                ' ValidateLicenseState, LicenseType and ApplicationClosing take their Aegis
                ' branches. For example, a Datamine install that reported an issue is treated as
                ' Aegis from then on.
                _UnsetLicenseType = LicenseFileType.LicenseType.Aegis
                SetupLicensingSettings()

                Logging.LogManager.GetDefaultContextLogger.Information("Notifying that Aegis client/server licensing is in use")
                RaiseEvent UsingAegisClientServerLicensing(Nothing, New EventArgs())

                If _ClientServerLicenseManager Is Nothing Then Throw New NotImplementedException("Please setup the License Manager in the Main Form.")

                Logging.LogManager.GetDefaultContextLogger.Information("Using Aegis client/server licensing")
                Await _ClientServerLicenseManager.UseAegisClientServerLicensing()
            End If

            Logging.LogManager.GetDefaultContextLogger.Information("Finished handling the license issue")
        End Sub

        ''' <summary>
        ''' Scans the executable's folder for file names ending in .aegis. This EndsWith overload is
        ''' culture-sensitive and case-sensitive, so a file named LICENSE.AEGIS does not match.
        ''' </summary>
        Private Function GetLicenseTypeFromExpectedFiles() As LicenseFileType.LicenseType

            Const _EXPECTEDLICENSEFILEFORMAT As String = ".aegis"

            Logging.LogManager.GetDefaultContextLogger.Information("Checking for Expected License Type")

            Dim directory = New IO.FileInfo(Application.ExecutablePath).DirectoryName
            ' The Where query is deferred, so Count and First each enumerate the directory again.
            Dim licensefiles = My.Computer.FileSystem.GetFiles(directory).Where(Function(x) x.EndsWith(_EXPECTEDLICENSEFILEFORMAT))

            ' No match gives Unknown. The LicenseType getter later turns that into Aegis, and
            ' SetupLicenseManagers sends it to its Case Else.
            If licensefiles IsNot Nothing AndAlso licensefiles.Count <= 0 Then Return LicenseFileType.LicenseType.Unknown

            ' With several matches, only the first one returned by GetFiles is read.
            If licensefiles.Count > 1 Then Logging.LogManager.GetDefaultContextLogger.Information("Odd, found more than 1 of my license files next to me. Is that expected? Hmmm, I don't believe it is!")

            ' The whole file is read as JSON into LicenseFileTypeDP and converted by
            ' LoadFromDataPackage, and a Nothing result maps to Unknown. Read and parse failures
            ' are not caught here and reach the caller, which is Setup or the LicenseType getter.
            Dim license = LicenseFileTypeDP.LoadFromDataPackage(UUBase.Common.Serialization.JSONHelper.Deserialize(Of UUBase.Serialization.LicenseFileTypeDP)(My.Computer.FileSystem.OpenTextFileReader(licensefiles.First).ReadToEnd, UUBase.Common.Serialization.JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues()))

            If license Is Nothing Then Return LicenseFileType.LicenseType.Unknown

            Logging.LogManager.GetDefaultContextLogger.Information("Found first license type as {0}", license.UserLicenseType)
            Logging.LogManager.GetDefaultContextLogger.Information("I was reluctant to expect you")

            Return license.UserLicenseType
        End Function

        ''' <summary>
        ''' Resolves the type on first read: None triggers the file lookup, and Unknown is stored as
        ''' Aegis. For example, with no .aegis file the field becomes Aegis and later reads return
        ''' Aegis without touching the disk. A value already set by Setup is returned as it is,
        ''' which can still be Unknown.
        ''' </summary>
        Public ReadOnly Property LicenseType As LicenseFileType.LicenseType
            Get
                If _UnsetLicenseType = LicenseFileType.LicenseType.None Then
                    _UnsetLicenseType = GetLicenseTypeFromExpectedFiles()
                    If _UnsetLicenseType = LicenseFileType.LicenseType.Unknown Then
                        _UnsetLicenseType = LicenseFileType.LicenseType.Aegis
                    End If
                End If
                Return _UnsetLicenseType
            End Get
        End Property

        ''' <summary>
        ''' Each comparison reads the LicenseType getter, so the first call can trigger the file
        ''' lookup.
        ''' </summary>
        Public Function GetUsingAegisLicense() As Boolean
            Return LicenseType = LicenseFileType.LicenseType.Aegis OrElse LicenseType = LicenseFileType.LicenseType.Unknown OrElse LicenseType = LicenseFileType.LicenseType.None
        End Function

        ''' <summary>
        ''' Each property is Nothing until its manager is created. Setup sets only the one that
        ''' matches the stored type, and HandleLicenseIssue's fallback can add
        ''' ClientServerLicenseManager alongside the Datamine or SelneVia one.
        ''' </summary>
        Public ReadOnly Property DatamineLicenseManager As DatamineLicenseManager
        Public ReadOnly Property ClientServerLicenseManager As ClientServerLicenseManager
        Public ReadOnly Property DongleLicenseManager As DongleLicenseManager
        Public ReadOnly Property SelneViaLicenseManager As SelneViaLicenseManager
        Public ReadOnly Property MilarexVulcanLicenseManager As MilarexVulcanLicenseManager
#Region "Backing Variables"

        ''' <summary>
        ''' Read by SetupLicenseManagers and passed to every type manager's constructor.
        ''' </summary>
        Private _GlobalSettings As IGlobalSettings = Nothing

        ''' <summary>
        ''' The service and settings actually handed to the client/server manager, after any
        ''' fallback to the singletons.
        ''' </summary>
        Private CLicensingService As ILicensingService, CLicensingSettings As ISettings

        '''' <summary>
        '''''  Use the aegis settings to configure the calmeZo Licensing Manager
        '''' </summary>
        Private _LicensingClientService As ILicensingService, _LicensingSettings As ISettings
        ''' <summary>
        ''' None means the type is not yet decided. Setup, the LicenseType getter and the fallback
        ''' in HandleLicenseIssue all write this field, and every dispatch in the module reads it.
        ''' </summary>
        Private _UnsetLicenseType As LicenseFileType.LicenseType = LicenseFileType.LicenseType.None

#End Region

#End Region
    End Module
End Namespace
