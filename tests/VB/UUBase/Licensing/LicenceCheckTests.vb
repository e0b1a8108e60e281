Imports System.ComponentModel
Imports System.Threading
Imports UUBase.Licensing.Entities
Imports UUBase.Licensing.Entities.Dongle
Imports UUBase.Licensing.Entities.Milarex
Imports UUBase.Licensing.Exceptions
Imports UUBase.Licensing.Interfaces
Imports UUBase.Licensing.Interfaces.Dongle
Imports UUBase.Licensing.Entities.Synelin

Namespace UUBase.LicensingTests

    Public Class LicenceCheckTests

        ''' <summary>
        ''' The handler is attached before the worker starts, so a quick completion is not missed.
        ''' The method then waits up to 10 s and fails the test if the worker never completes.
        ''' </summary>
        Private Shared Function RunToEnd(worker As IBackgroundWorker, period As Integer) As RunWorkerCompletedEventArgs
            Dim done As New ManualResetEventSlim(False)
            Dim result As RunWorkerCompletedEventArgs = Nothing
            AddHandler worker.WorkerCompleted, Sub(s, e)
                                                   result = e
                                                   done.Set()
                                               End Sub
            worker.BeginRunningAsyncWorker(period)
            Assert.True(done.Wait(10000))
            Return result
        End Function

        <Fact>
        Public Sub EveryLicenceCheckRefusesOnAMachineWithNoLicence()
            ' The dongle search ends with no dongle present, and so does a watch of a known dongle.
            Dim found = RunToEnd(New KeyCheckerWorker(KeyCheckerWorker.KeyCheckType.FIND_DONGLE), -1)
            ' The search completes without an error even though no dongle is found.
            Assert.Null(found.Error)
            ' The raw result is wrapped so its feature flags can be read, and with no dongle each
            ' flag checked here is False.
            Dim key As New AegisKeyState(DirectCast(found.Result, IKeyState))
            Assert.False(key.IsDonglePresent)
            Assert.False(key.HasBasicDesigner)
            ' The watch of the known key also ends and reports the dongle as absent.
            Dim watched = RunToEnd(New KeyCheckerWorker(KeyCheckerWorker.KeyCheckType.VERIFY_STATE, key), 20)
            Assert.False(DirectCast(watched.Result, KeyState).IsDonglePresent)
            ' Writing a key with no device present throws DongleException.
            Assert.Throws(Of KeyLok.DongleException)(Sub() KeyLok.WriteKey(New KeyState()))

            ' The Vulcan host's licensing system is not found, no licence is free, and its watch ends.
            Dim vulcan As New VulcanLicense()
            Dim init = RunToEnd(New VulcanInitWorker(vulcan), -1)
            ' Without the host licensing system, the init worker returns the licence object's own
            ' error message.
            Assert.Equal(vulcan.ErrorMessage, init.Result)
            Assert.False(vulcan.IsSystemValid())
            Assert.False(vulcan.IsValidDesignerLicenseAvailable())
            Assert.False(vulcan.IsValidAnalyzerLicenseAvailable())
            ' The check worker's Boolean result is False.
            Assert.False(CBool(RunToEnd(New VulcanLicenseCheckWorker(vulcan), 20).Result))

            ' Network seats are neither found nor locked.
            Dim synelin As New DmLicense()
            ' Find returns False, while Lock throws LicensingSystemUnavailableException and leaves
            ' Locked False.
            Assert.False(synelin.Find(IntPtr.Zero, DmLicense.AegisFeature.Designer))
            Assert.Throws(Of LicensingSystemUnavailableException)(Sub() synelin.Lock(IntPtr.Zero, DmLicense.AegisFeature.Designer))
            Assert.False(synelin.Locked)
            Dim selneVia As New SelneViaLicense()
            Assert.Throws(Of LicensingSystemUnavailableException)(Sub() selneVia.Lock(SelneViaLicense.AegisFeature.Analyzer))
            Assert.False(selneVia.IsFeatureLocked)
        End Sub

        ''' <summary>
        ''' This empty class exists only to carry the LicenseProvider attribute that GetLicense
        ''' receives.
        ''' </summary>
        <LicenseProvider(GetType(Global.UUBase.License.MyLicenseProvider))>
        Private Class LicensedControl
        End Class

        <Fact>
        Public Sub ControlsProviderRefusesAtDesignTime()
            ' At design time the check runs at once and refuses; at run time the caller gets a
            ' placeholder while the check refuses in the background.
            Dim provider As New Global.UUBase.License.MyLicenseProvider()
            ' At design time the last argument decides the outcome: True throws LicenseException,
            ' and False returns Nothing.
            Assert.Throws(Of LicenseException)(Function() provider.GetLicense(New DesignTimeContext(), GetType(LicensedControl), Nothing, True))
            Assert.Null(provider.GetLicense(New DesignTimeContext(), GetType(LicensedControl), Nothing, False))
            ' With no context, a non-null licence comes back at once.
            Assert.NotNull(provider.GetLicense(Nothing, GetType(LicensedControl), Nothing, True))
        End Sub

        ''' <summary>
        ''' This context reports design-time usage, so the provider takes its design-time path.
        ''' </summary>
        Private Class DesignTimeContext
            Inherits LicenseContext

            Public Overrides ReadOnly Property UsageMode As LicenseUsageMode
                Get
                    Return LicenseUsageMode.Designtime
                End Get
            End Property
        End Class

        <Fact>
        Public Sub LicenceCopyKeepsItsOwnOptions()
            Dim original As New AegisLicense()
            original.CurrentAnalyzerLicense = New AegisLicense.AnalyzerOptions With {.Fields = True}
            ' The copy constructor gives the copy its own option objects. Changes to the copy's
            ' analyzer and designer options leave the original's untouched.
            Dim copy As New AegisLicense(original)
            copy.CurrentAnalyzerLicense.Break = True
            copy.CurrentDesignerLicense.Basic = True
            Assert.False(original.AllowBreak)
            Assert.False(original.CurrentDesignerLicense.Basic)
            Assert.True(copy.AllowFields AndAlso copy.AllowBreak)
            ' Setting the analyzer options to Nothing turns AllowFields off for the copy only.
            copy.CurrentAnalyzerLicense = Nothing
            Assert.False(copy.AllowFields)
            Assert.True(original.AllowFields)
        End Sub

    End Class

End Namespace
