Imports System.ComponentModel
Imports System.Threading
Imports System.Threading.Tasks
Imports calmeZo.Licensing.Api.Services
Imports calmeZo.Licensing.Client.Base
Imports calmeZo.Licensing.Client.Services
Imports calmeZo.Licensing.Client.Services.Interfaces
Imports calmeZo.Licensing.Common.Base
Imports calmeZo.Licensing.Common.Extensions
Imports calmeZo.Licensing.Models.Schema
Imports calmeZo.UI.Controls.Modules
Imports calmeZo.Utilities.Logging
Imports LicensingServer
Imports Aegis.Licensing
Imports Aegis.Licensing.Managers
Imports UI_Strings = Aegis.My.Resources.UI_Strings

Namespace Aegis.Licensing

    ''' <summary>
    ''' The licensing of the program as its licence manager joins it. The licensing settings point
    ''' the client at the licensing server stand-in on this machine, which refuses; no dongle is
    ''' attached. The jobs run on this thread with its messages pumped, as on the program's UI thread.
    ''' </summary>
    Partial Public Class LicensingTests
        Implements IDisposable

        ''' <summary>
        ''' Owned by the test class and disposed in Dispose. The constructor writes its Port into
        ''' the settings, and the tests that expect a health check read its Requests list.
        ''' </summary>
        Private ReadOnly _server As New RefusingLicensingServer()
        ''' <summary>
        ''' Handed to AegisLicenseManager.Setup and to each DongleLicenseManager. Its License stays
        ''' Nothing unless SetLicense is called, and that is what the dongle test asserts.
        ''' </summary>
        Private ReadOnly _settings As New GlobalSettingsDouble()
        ''' <summary>
        ''' Built once in the constructor. The main-window tests reuse it when they call Setup again
        ''' with their own GlobalSettings.
        ''' </summary>
        Private ReadOnly _service As LicensingService

        ''' <summary>
        ''' xUnit makes a new instance for each test, so every test gets a fresh server and service.
        ''' Settings.Instance is shared, though, and is loaded and pointed at the server again each
        ''' time.
        ''' </summary>
        Public Sub New()
            Settings.Instance.Load(MachineType.None)
            ' The server is named by this machine's IP: the connection check pings it and looks up
            ' no name through DNS (it resolves LicensingUrl only when LicensingIp is empty).
            Settings.Instance.LicensingUrl = "localhost"
            Settings.Instance.LicensingIp = Net.IPAddress.Loopback.ToString()
            ' The client reaches the server only through this port, so the server must exist
            ' before the settings are written.
            Settings.Instance.ApiPort = _server.Port
            Dim logger = LogManager.GetLogger("Tests.Aegis.Licensing")
            ' A single logger is shared by the authenticator, the API service and the licensing
            ' service. Certificates go to the in-memory store below, so nothing persists between
            ' tests.
            _service = New LicensingService(New CertificateStoreInMemory(), New ApiService(New RestAuthenticator(logger), logger), logger)
            ' Called last, once the settings already hold the server's address and port.
            AegisLicenseManager.Setup(_settings, _service, Settings.Instance)
        End Sub

        ''' <summary>
        ''' Stopping the server here frees its port after every test.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _server.Dispose()
        End Sub

        <Fact>
        Public Sub WithoutALicenceFromTheServerBorrowingFailsWithTheProgramsMessage()
            ' Limits the checkout to the designer module, whose message and progress bar are
            ' asserted below.
            AegisLicenseManager.ClientServerLicenseManager.ModulesToMaintain = LicensingEnums.AegisLicenseModules.Designer
            Using results As New Global.Aegis.CheckoutResultsStep()
                Dim shown As String = Nothing
                Dim checkedOut As Boolean
                AddHandler results.DisplayErrorTextRequest, Sub(s, e) shown = e.Message
                AddHandler results.LicensesCheckedOut, Sub(s, e) checkedOut = True

                ' CheckoutLicenses is passed as a Func(Of Task), which selects the task-waiting
                ' overload of Pump.
                Pump(AddressOf results.CheckoutLicenses)

                ' The expected text is the borrow-failure line, a newline, then the support line
                ' and the limited-capacity line joined by one space.
                Assert.Equal($"{UI_Strings.str_AegisWasUnableToBorrowADesignerLicenseFromTheServerPleaseCheckThatTheServerHasLicensesAvailableThenClickRetryToTryAgain}{Environment.NewLine}{UI_Strings.str_ContactAegisSupport} {UI_Strings.str_OrCloseThisFormToProceedWithAegisInALimitedCapacity}", shown)
                Assert.False(checkedOut)
                Assert.Equal(CircularProgressBarStatus.Fail, Find(Of calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks)(results, "progress_designer").Status)
            End Using
        End Sub

        <Fact>
        Public Sub WithoutADongleTheLicenceIsRefusedAndNothingIsUnlocked()
            ' Built on the same settings double, so a granted licence would show up in
            ' _settings.License.
            Dim dongle As New DongleLicenseManager(_settings)
            Dim issue, configured As Boolean
            AddHandler dongle.AegisLicenseIssueOccured, Sub(s, e) issue = True
            AddHandler dongle.ConfigureLicensedApplicationRequested, Sub(s, e) configured = True

            dongle.UseDongleLicensing()
            ' Waits only for the issue event, so the asserts below run once the refusal has been
            ' reported.
            Pump(Function() issue)

            Assert.False(configured)
            Assert.Null(_settings.License)
            ' With the null-conditional, a missing key state gives Nothing. xUnit's nullable
            ' Assert.False rejects Nothing as well, so this also demands a key state that reports
            ' no dongle.
            Assert.False(dongle.AegisDongleKeyState?.IsDonglePresent)
        End Sub

        <Fact>
        Public Sub ChangedLicensingSettingsAreKeptAndCancelledOnesAreNot()
            ' Starts at ThreeMonth so that both values picked later differ from the starting one.
            Dim advanced As New AegisLicensingAdvancedSettings With {.WarningStart = LicensingEnums.WarningStart.ThreeMonth}
            Using form As New Global.Aegis.AegisLicensingSettingsForm(advanced)
                ' Shown so the form's controls are created before they are found and changed.
                form.Show()
                Find(Of Global.CalteNor.EnumerationComboBox)(form, "cbo_begin_warning").SelectedEnumValue = LicensingEnums.WarningStart.OneWeek
                Find(Of IButtonControl)(form, "btn_ok").PerformClick()
            End Using
            ' A round trip through the data package shows that the value OK wrote into the object
            ' also survives serialization.
            Dim kept = Global.Aegis.Serialization.AegisLicensingAdvancedSettingsDP.LoadFromDataPackage(
                Global.Aegis.Serialization.AegisLicensingAdvancedSettingsDP.GetDataPackage(advanced))
            Assert.Equal(LicensingEnums.WarningStart.OneWeek, kept.WarningStart)

            ' The same object is edited again, now holding OneWeek.
            Using form As New Global.Aegis.AegisLicensingSettingsForm(advanced)
                form.Show()
                Find(Of Global.CalteNor.EnumerationComboBox)(form, "cbo_begin_warning").SelectedEnumValue = LicensingEnums.WarningStart.OneMonth
                Find(Of IButtonControl)(form, "btn_cancel").PerformClick()
            End Using
            Assert.Equal(LicensingEnums.WarningStart.OneWeek, advanced.WarningStart)
        End Sub

        ''' <summary>
        ''' Single throws when the name is missing or matches more than one control anywhere below
        ''' the parent. Going through CObj lets the unconstrained T be any type, including an
        ''' interface such as IButtonControl.
        ''' </summary>
        Private Shared Function Find(Of T)(parent As Control, name As String) As T
            Return CType(CObj(parent.Controls.Find(name, True).Single()), T)
        End Function

        ''' <summary>Runs the job on this thread as the UI thread, until it is done (at most a minute).</summary>
        Private Shared Sub Pump(job As Func(Of Task))
            TestUIThread.Enter()
            ' The job starts only after this thread has been entered as the UI thread.
            Dim running = job()
            Pump(Function() running.IsCompleted)
            ' Rethrows the job's own exception rather than an AggregateException, so a failing job
            ' fails the test with its real error.
            running.GetAwaiter().GetResult()
        End Sub

        Private Shared Sub Pump(done As Func(Of Boolean))
            TestUIThread.WaitFor(done)
        End Sub

        <Fact>
        Public Sub TheConnectionCheckReportsTheServerDown()
            Using diagnostics As New Global.Aegis.ConnectionDiagnosticsStep()
                Dim shown As New List(Of String)
                Dim completed As Boolean
                AddHandler diagnostics.DisplayErrorTextRequest, Sub(s, e) shown.Add(e.Message)
                AddHandler diagnostics.RegistrationCompleted, Sub(s, e) completed = True

                ' The retry link of the connection row asks the server again.
                TestUIThread.Enter()
                ' Control.OnClick is protected, so it is invoked through reflection. This raises
                ' the label's Click as a user click would.
                GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                    Invoke(diagnostics.Controls.Find("lbl_retry_connection", True).Single(), {EventArgs.Empty})
                ' Waits for the first message only.
                Pump(Function() shown.Count > 0)

                Assert.Contains("GET /health", _server.Requests)
                ' A one-element expected array: exactly one message may appear, the offline text
                ' with its placeholder filled by an empty string.
                Assert.Equal({String.Format(UI_Strings.str_TheServerIsOfflinePleaseCheckToMakeSureItSTurnedOnAndBothItAndYourMachineAreConnectedToTheNetworkAndThenTryAgain0, "")}, shown)
                Assert.Equal(CircularProgressBarStatus.Fail, Find(Of calmeZo.UI.Controls.ProgressBars.CircularProgressBarWithCheckMarks)(diagnostics, "progress_connect").Status)
                Assert.False(completed)
            End Using
        End Sub

    End Class

    ''' <summary>The client's licence store kept in memory (the client's own store can't be opened in this build).</summary>
    Friend Class CertificateStoreInMemory
        Implements ICertificateService

        ''' <summary>
        ''' Holds activation and licence certificates side by side. Duplicates are kept.
        ''' </summary>
        Private ReadOnly _certificates As New List(Of Certificate)

        Public Function CurrentActivationAsync() As Task(Of Certificate) Implements ICertificateService.CurrentActivationAsync
            ' Returns Nothing when no available activation is held.
            Return Task.FromResult(_certificates.FirstOrDefault(Function(c) c.Type = CertificateType.Activation AndAlso c.Available))
        End Function

        Public Function ProcessCertificatesAsync(certificates As IEnumerable(Of Certificate)) As Task(Of Boolean) Implements ICertificateService.ProcessCertificatesAsync
            ' Every certificate given is stored without checks, and the result is always True.
            _certificates.AddRange(certificates)
            Return Task.FromResult(True)
        End Function

        Public Function GetStoredLicensesAsync() As Task(Of IEnumerable(Of Certificate)) Implements ICertificateService.GetStoredLicensesAsync
            ' ToList returns a copy, so later inserts or deletes leave what the caller holds
            ' unchanged.
            Return Task.FromResult(Of IEnumerable(Of Certificate))(_certificates.Where(Function(c) c.Type = CertificateType.License).ToList())
        End Function

        Public Function InsertAsync(certificate As Certificate) As Task Implements ICertificateService.InsertAsync
            _certificates.Add(certificate)
            Return Task.CompletedTask
        End Function

        Public Function DeleteAsync(certificateId As Guid) As Task Implements ICertificateService.DeleteAsync
            ' Removes every entry with that id. Nothing happens when there is none.
            _certificates.RemoveAll(Function(c) c.CertificateId = certificateId)
            Return Task.CompletedTask
        End Function

        Public Function DeleteAllAsync() As Task Implements ICertificateService.DeleteAllAsync
            _certificates.Clear()
            Return Task.CompletedTask
        End Function

        Public Function DeleteAllByCertificateTypeAsync(certificateType As CertificateType) As Task Implements ICertificateService.DeleteAllByCertificateTypeAsync
            _certificates.RemoveAll(Function(c) c.Type = certificateType)
            Return Task.CompletedTask
        End Function

        ''' <summary>
        ''' Has only in-memory state to drop.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>The program's settings as far as the licence managers use them.</summary>
    Friend Class GlobalSettingsDouble
        Implements Global.Aegis.Settings.IGlobalSettings

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        Public Property LicenseSettingsFileLocation As String Implements Global.Aegis.Settings.IGlobalSettings.LicenseSettingsFileLocation
        Public Property LicenseSettings As New AegisLicensingAdvancedSettings Implements Global.Aegis.Settings.IGlobalSettings.LicenseSettings
        ''' <summary>
        ''' Not part of the interface. SetLicense fills it, and the tests read it to see whether a
        ''' licence was granted.
        ''' </summary>
        Public Property License As Global.UUBase.Licensing.Entities.AegisLicense

        Public Sub SetLicense(license As Global.UUBase.Licensing.Entities.AegisLicense) Implements Global.Aegis.Settings.IGlobalSettings.SetLicense
            Me.License = license
        End Sub
    End Class

End Namespace
