Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.UI.Controls.Licensing.ReadOnly
Imports calmeZo.Licensing.Common.Base
Imports Aegis.Licensing.Managers
Imports UI_Strings = Aegis.My.Resources.UI_Strings

Namespace Aegis.Licensing

    ''' <summary>The main window's licensing, with the licensing server stand-in refusing every licence.</summary>
    Partial Public Class LicensingTests

        <Fact>
        Public Sub WithoutALicenceTheStartedMainWindowLocksItself()
            ' A fresh settings object per test, so the License asserts see only this window's
            ' licensing.
            Dim globalSettings As New Global.Aegis.GlobalSettings()
            Using main As New Global.Aegis.Main(globalSettings)
                PrepareAsStarted(main, globalSettings)
                main.ApplicationReadyToContinue = True
                main.Show()
                ' The window disabling its controls is the sign that licensing has finished and
                ' locked it.
                Pump(Function() Not main.ControlsEnabled)

                Assert.False(main.ControlsEnabled)
                ' The ribbon itself is disabled, not just its commands.
                Assert.False(main.Controls.Find("Ribbon1", False).Single().Enabled)
                Assert.Null(globalSettings.License)
            End Using
        End Sub

        <Fact>
        Public Sub BorrowingTheDesignerLicenceIsRefusedWithTheProgramsMessageAndTheWindowLocks()
            Dim globalSettings As New Global.Aegis.GlobalSettings()
            Using main As New Global.Aegis.Main(globalSettings)
                PrepareAsStarted(main, globalSettings)
                main.Show()
                ' Each wizard is recorded once, so its checkout starts only once. Assert.Single
                ' below proves that one wizard opened.
                Dim offered As New List(Of Form)
                Dim shown As String = Nothing
                ' Bounds the wait for the refusal message to 60 seconds before read-only mode is
                ' picked anyway.
                Dim waited = Stopwatch.StartNew()
                ' In the wizard that the button opens, the designer licence is checked out; once the
                ' refusal shows (or after a minute), the user goes on in read-only mode.
                Dim answer As EventHandler =
                    Sub(s, e)
                        ' Runs whenever the message queue empties during Pump. ToList takes a
                        ' snapshot, because clicking may close or open forms.
                        For Each wizard In Application.OpenForms.OfType(Of Global.Aegis.AegisLicensingWizard)().Where(Function(w) w.Visible).ToList()
                            If Not offered.Contains(wizard) Then
                                offered.Add(wizard)
                                ' Attached before the checkout starts, so the refusal message
                                ' cannot be missed.
                                AddHandler Find(Of Global.Aegis.CheckoutResultsStep)(wizard, "CheckoutResultsStep1").DisplayErrorTextRequest, Sub(r, m) shown = m.Message
                                Find(Of Global.Aegis.CheckoutStep)(wizard, "CheckoutStep1").CheckoutLicenses()
                            ElseIf shown IsNot Nothing OrElse waited.Elapsed.TotalSeconds > 60 Then
                                Dim selector = Find(Of ReadOnlyOptionSelector)(wizard, "ReadOnlyOptionSelector1")
                                ' OptionButton_Click is private, so it is invoked with the
                                ' selector as its own sender.
                                GetType(ReadOnlyOptionSelector).GetMethod("OptionButton_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
                                    Invoke(selector, {selector, EventArgs.Empty})
                            End If
                        Next
                    End Sub
                ' Application.Idle is how the handler reaches the modal wizard while the click
                ' below is still running.
                AddHandler Application.Idle, answer
                Try
                    Item(main, "btn_borrow_designer").RaiseClick()
                    ' A disabled licence-settings button is the lock being applied.
                    Pump(Function() Not Item(main, "btn_aegis_license_settings").Enabled)
                Finally
                    ' Removed in Finally so the handler can't act on the windows of later tests.
                    RemoveHandler Application.Idle, answer
                End Try

                Assert.Single(offered)
                Assert.Equal($"{UI_Strings.str_AegisWasUnableToBorrowADesignerLicenseFromTheServerPleaseCheckThatTheServerHasLicensesAvailableThenClickRetryToTryAgain}{Environment.NewLine}{UI_Strings.str_ContactAegisSupport} {UI_Strings.str_OrCloseThisFormToProceedWithAegisInALimitedCapacity}", shown)
                Assert.Null(globalSettings.License)
                ' Locked: borrowing the designer licence is the one licensing command left.
                Assert.True(Item(main, "btn_borrow_designer").Enabled)
                Assert.False(Item(main, "btn_aegis_license_settings").Enabled)
                Assert.False(Item(main, "btn_unlock_all").Enabled)
            End Using
        End Sub

        <Fact>
        Public Sub UnlockAllGivesEveryLicenceBackToTheServer()
            Dim globalSettings As New Global.Aegis.GlobalSettings()
            Using main As New Global.Aegis.Main(globalSettings)
                ' Joins the manager to this window's settings so check-in acts on them.
                AegisLicenseManager.Setup(globalSettings, _service, Settings.Instance)
                Dim checkedIn As Boolean
                AddHandler AegisLicenseManager.ClientServerLicenseManager.CheckInComplete, Sub(s, e) checkedIn = True

                ' The thread must be the UI thread before the click starts the check-in.
                TestUIThread.Enter()
                Item(main, "btn_unlock_all").RaiseClick()
                Pump(Function() checkedIn)

                Assert.True(checkedIn)
                ' Check-in first asks the server for its health.
                Assert.Contains("GET /health", _server.Requests)
                Assert.Null(globalSettings.License)
            End Using
        End Sub

        <Fact>
        Public Sub LicensingHelpOpensTheProgramsHelp()
            ' HELP_SYSTEM is cleared so the value read after the click can only be the process
            ' this click made.
            Dim helpViewer = GetType(Global.Aegis.AegisHelp).GetField("HELP_SYSTEM", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
            helpViewer.SetValue(Nothing, Nothing)
            Using main As New Global.Aegis.Main(New Global.Aegis.GlobalSettings())
                Try
                    ' Win32Exception is caught, so the field is still read when the help viewer
                    ' fails to start.
                    Item(main, "btn_licensing_help").RaiseClick()
                Catch ex As Win32Exception
                    ' This machine has no help viewer.
                End Try
                Dim viewer = DirectCast(helpViewer.GetValue(Nothing), Process)
                Assert.Equal("hh.exe", viewer.StartInfo.FileName)
                Assert.EndsWith("aegis.chm", viewer.StartInfo.Arguments)
            End Using
        End Sub

        ''' <summary>The licence manager joined to the window's settings, and the database loaded, as the start does.</summary>
        Private Sub PrepareAsStarted(main As Global.Aegis.Main, globalSettings As Global.Aegis.GlobalSettings)
            ' Setup is repeated with the window's own settings because the constructor joined the
            ' manager to the settings double.
            AegisLicenseManager.Setup(globalSettings, _service, Settings.Instance)
            ' The default database is loaded and made active before the window shows.
            main.FlatFileRepository = New Global.UUBase.Data.Core.Files.CompressedFlatFileRepositoryService(Global.Aegis.ProjectConstants.DefaultDatabasePath)
            main.FlatFileRepository.Load()
            globalSettings.ActiveRepository = main.FlatFileRepository
        End Sub

        ''' <summary>
        ''' Searches each ribbon tab's bars in turn. First throws if no tab holds a button of that
        ''' name, which relies on MainWindowTests.Find returning Nothing for a tab without it.
        ''' </summary>
        Private Shared Function Item(main As Global.Aegis.Main, name As String) As ButtonItem
            Dim ribbon = DirectCast(main.Controls.Find("Ribbon1", False).Single(), RibbonControl)
            Return ribbon.Items.OfType(Of RibbonTabItem)().
                Select(Function(t) DirectCast(Global.Tests.Aegis.MainWindow.MainWindowTests.Find(t.Panel.Controls.OfType(Of RibbonBar)().SelectMany(Function(b) b.Items.Cast(Of BaseItem)()), name), ButtonItem)).
                First(Function(found) found IsNot Nothing)
        End Function

    End Class

End Namespace
