' Runs the USB dongle licensing flow and reports each outcome through events rather than acting on
' the application itself. UseDongleLicensing starts a FIND_DONGLE worker. Its completion handler
' turns the result into an IAegisKeyState held in mAegisDongleKeyState. AegisKeyStateRetrieved
' then checks that state and, if every check passes, SetupAegisLicensingForDilution builds an
' AegisLicense for the global settings. A key state can also come from the client, and both paths
' can start a VERIFY_STATE worker. That worker's handler closes the KeyLok connection and raises
' DisableAegisRequested when the dongle is gone or its serial number differs from the stored
' state.
Imports Serilog
Imports UUBase.Licensing.Interfaces
Imports UUBase.Licensing.Entities
Imports UUBase.Licensing.Interfaces.Dongle
Imports UUBase.Licensing.Entities.Dongle

Namespace Licensing.Managers
    Public Class DongleLicenseManager
        ''' <summary>
        ''' Set by the find-dongle handler or by AegisDongleLicenseRetrievedFromClient. It is read
        ''' by HandleDongle, BeginDongleCheck and the verify handler, and HandleDongle can reset it
        ''' to Nothing.
        ''' </summary>
        Private mAegisDongleKeyState As IAegisKeyState
        ''' <summary>
        ''' Holds only the latest verify worker; the find-dongle worker in UseDongleLicensing is
        ''' kept only in a local variable.
        ''' </summary>
        Private mKeyCheckerWorker As IKeyCheckerWorker
        Private mGlobalSettings As Aegis.Settings.IGlobalSettings
        ''' <summary>
        ''' Shared by all instances and filled lazily through the Log property, so it is Nothing
        ''' until the first log call.
        ''' </summary>
        Private Shared mLog As ILogger

        Public Sub New(globalSettings As Aegis.Settings.IGlobalSettings)
            mGlobalSettings = globalSettings
        End Sub

        Private Shared ReadOnly Property Log As ILogger
            Get
                If mLog Is Nothing Then
                    mLog = calmeZo.Utilities.Logging.LogManager.GetLogger(Of DongleLicenseManager)()
                End If
                Return mLog
            End Get
        End Property

        'Dongle Routines
        Public Event UnlockApplicationRequested As EventHandler(Of EventArgs)
        Public Event ConfigureLicensedApplicationRequested As EventHandler(Of EventArgs)
        Public Event AegisLicenseIssueOccured As EventHandler(Of EventArgs)
        Public Event DisableAegisRequested As EventHandler(Of DongleDisableAegisEventArgs)
        Public Event ClientDongleKeyRequested As EventHandler(Of Aegis.Licensing.EventArguments.DongleMessageEventArgs)
        Public Event DongleLicenseWarningDisplayRequest As EventHandler(Of Aegis.Licensing.EventArguments.AegisKeyStateEventArgs)

        Public ReadOnly Property AegisDongleKeyState As IAegisKeyState
            Get
                Return Me.mAegisDongleKeyState
            End Get
        End Property

        ''' <summary>
        ''' The result arrives in KeyCheckerWorker_EndWorkCheckDongle. A caller can pass its own
        ''' worker; with Nothing, a FIND_DONGLE KeyCheckerWorker is built.
        ''' </summary>
        Public Sub UseDongleLicensing(Optional worker As IKeyCheckerWorker = Nothing)
            'Update the mode of the application splash dialog if it's available
            Log.Debug("Checking for application splash screen.")

            If Global.ad.Main.Main5 IsNot Nothing Then
                Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Searching_for_valid_dongle
                Global.ad.Main.Main5.TopMost = False
            End If

            Dim keychecker_worker As IKeyCheckerWorker = If(worker, New KeyCheckerWorker(KeyCheckerWorker.KeyCheckType.FIND_DONGLE))

            ' The handler is attached before the worker starts, so a completion that comes quickly
            ' still reaches it.
            AddHandler keychecker_worker.WorkerCompleted, AddressOf KeyCheckerWorker_EndWorkCheckDongle
            keychecker_worker.BeginRunningAsyncWorker(-1)
        End Sub

        ''' <summary>
        ''' Picks one user message and passes it, save_project and the current key state in
        ''' ClientDongleKeyRequested. If any dongle exceptions exist, only an expired-date exception
        ''' changes the default "unable to find" text, and is_different_dongle is then ignored.
        ''' </summary>
        Public Sub HandleDongle(Optional ByVal save_project As Boolean = False, Optional is_different_dongle As Boolean = False)
            'Handle the dongle message
            Dim message As String

            Log.Debug("Handling dongle license request.")
            Log.Debug("Updating the splash screen status.")

            If Global.ad.Main.Main5 IsNot Nothing Then
                Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Launching_License_Dialog
            End If

            Log.Debug("Launching the license dialog.")

            'Create the message and save any exceptions
            message = My.Resources.UI_Strings.str_Unable_to_find_valid_USB_license

            Dim list_exceptions As List(Of Exception)

            If mAegisDongleKeyState IsNot Nothing AndAlso mAegisDongleKeyState.DongleExceptions IsNot Nothing AndAlso mAegisDongleKeyState.DongleExceptions.Count > 0 Then
                list_exceptions = mAegisDongleKeyState.DongleExceptions

                ' Each item is tested against the types in ElseIf order, so an item that matches
                ' an earlier test never reaches a later one.
                For Each item As Exception In list_exceptions
                    'Provide a message if it's a day exception.
                    If TypeOf item Is KeyLok.DongleDateExpiredException Then
                        Log.Debug("AEGIS Dongle License has expired.")
                        message = My.Resources.UI_Strings.str_The_attached_dongle_has_expired
                    ElseIf TypeOf item Is KeyLok.DongleDateException Then
                        Log.Error($"DongleDateException occured : {item.ToString}")
                        ' Clearing the field here means the event below carries Nothing as key
                        ' state. A later BeginDongleCheck would then build its verify worker from
                        ' Nothing.
                        mAegisDongleKeyState = Nothing
                    ElseIf TypeOf item Is KeyLok.DongleException Then
                        Log.Error($"Dongle Exception Occured: {item.ToString}")
                        mAegisDongleKeyState = Nothing
                    End If
                Next
            Else
                ' With no exceptions, a different dongle gets the "not the" message, then
                ' a present dongle gets the "found but doesn't" message. Otherwise the "unable to find"
                ' message stays.
                If is_different_dongle Then
                    ' A different dongle takes precedence over a present dongle. With neither, and
                    ' with no exceptions, the "unable to find" text stays.
                    message = My.Resources.UI_Strings.str_USB_dongle_was_found_but_it_is_not_the
                ElseIf Me.mAegisDongleKeyState IsNot Nothing AndAlso Me.mAegisDongleKeyState.IsDonglePresent Then
                    message = My.Resources.UI_Strings.str_USB_dongle_was_found_but_it_doesn
                End If
            End If

            'Trigger the dongle event notifying the user of the issue
            RaiseEvent ClientDongleKeyRequested(Me, New Aegis.Licensing.EventArguments.DongleMessageEventArgs(message, save_project, Me.AegisDongleKeyState))
        End Sub

        ''' <summary>
        ''' Stores the client's state and applies its license flags without raising
        ''' ConfigureLicensedApplicationRequested. It skips the type, trial and expiry checks of
        ''' AegisKeyStateRetrieved. The verify worker must start after the field is set, because
        ''' BeginDongleCheck builds from it.
        ''' </summary>
        Public Sub AegisDongleLicenseRetrievedFromClient(ByVal lkrea As IAegisKeyState, Optional ByVal worker As IKeyCheckerWorker = Nothing)
            Log.Debug("Retrieved AEGIS DONGLE information from Client.")

            'Set the dongle local object
            mAegisDongleKeyState = lkrea

            SetupAegisLicensingForDilution(mAegisDongleKeyState, False)

            BeginDongleCheck(worker)
            RaiseEvent DongleLicenseWarningDisplayRequest(Me, New Aegis.Licensing.EventArguments.AegisKeyStateEventArgs(Me.AegisDongleKeyState))
        End Sub

        ''' <summary>
        ''' The unlock event is raised right after the verify worker starts, without waiting for its
        ''' result, so a failed verify arrives later as DisableAegisRequested.
        ''' </summary>
        Public Sub BeginPeriodicCheck()
            'Begins the periodic check for the dongle
            BeginDongleCheck(Nothing)

            RaiseEvent UnlockApplicationRequested(Me, New EventArgs)
        End Sub

        Public Sub RequestDisableAegis()
            ' Always asks for a save prompt and marks the request as not caused by a dongle
            ' disconnect.
            RaiseEvent DisableAegisRequested(Me, New DongleDisableAegisEventArgs(True, False))
        End Sub

        ''' <summary>
        ''' Runs its checks in a chain: presence, license type, expiry, then HasBasicDesigner. The
        ''' first failure raises AegisLicenseIssueOccured and returns, and only a state that passes
        ''' all of them unlocks through SetupAegisLicensingForDilution with the event.
        ''' </summary>
        Private Sub AegisKeyStateRetrieved(ByVal key_state As IAegisKeyState)
            If key_state Is Nothing Then
                RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs)
            ElseIf Not key_state.IsDonglePresent Then
                Log.Debug("No Dongle Found")

                'Update the splash screen message if it exists
                If Global.ad.Main.Main5 IsNot Nothing Then
                    Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_No_Dongle_Found
                End If

                RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs)
            Else
                Log.Debug("Found Dongle.")

                'Update the splash screen message if it exists
                If Global.ad.Main.Main5 IsNot Nothing Then
                    Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Found_dongle
                End If

                Log.Debug("Checking the dongle license type.")

                Select Case key_state.LicenseType
                    Case AegisKeyState.LicenseTypeOptions.FULL
                        'Nothing special needs to be done
                        Log.Debug("Retrieved Full KeySet License")

                    Case AegisKeyState.LicenseTypeOptions.TRIAL
                        Log.Debug("Retrieved Trial KeySet License")
                        'Check to see if any trial days are left.

                        If key_state.TrialDaysLeft = 0 Then
                            RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs)
                            Exit Sub
                        Else
                            key_state.DecrementTrialDays()
                        End If

                    Case AegisKeyState.LicenseTypeOptions.NON_DISPLAY_ONLY
                        Log.Debug("Retrieved Non Display License")
                        ' Versions below 84 are rejected, so 83 fails and 84 passes; FULL and
                        ' TRIAL keys skip this test.
                        If key_state.AegisVersion < 84 Then
                            RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs)
                            Exit Sub
                        End If

                    Case Else
                        Log.Error("Unrecognized License Type detected.")
                        RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs)
                        Exit Sub
                End Select

                'Check the expiration of the license
                If (key_state.ExpiryDate.HasValue AndAlso key_state.ExpiryDate.Value < Now.Date) OrElse key_state.IsExpired Then
                    Log.Debug("The AEGIS license has expired.")
                    RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs)
                    Exit Sub
                End If

                ' Required for every license type that got this far.
                If Not key_state.HasBasicDesigner Then
                    RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs)
                    Exit Sub
                End If

                Log.Debug("No issues with the AEGIS license have been encoutered. Unlocking Aegis Environment.")
                SetupAegisLicensingForDilution(key_state, True)
            End If
        End Sub

        ''' <summary>
        ''' Builds a new AegisLicense on each call, so no flags from an earlier call carry over.
        ''' Designer Basic is always True whatever the key state holds, and the other flags are
        ''' copied straight from key_state.
        ''' </summary>
        Private Sub SetupAegisLicensingForDilution(ByVal key_state As IAegisKeyState, Optional ByVal raise_event As Boolean = True)
            'Verify the current license Information
            Dim my_license = New AegisLicense

            'Remove Designer licensing
            my_license.CurrentDesignerLicense.Basic = True
            my_license.CurrentDesignerLicense.BlockModelView = key_state.HasBlockModelViewing
            my_license.CurrentDesignerLicense.BlockModelEvaluation = key_state.HasBlockModelEvaluation

            'Remove the Analyzer Licensing
            If my_license.CurrentAnalyzerLicense Is Nothing Then
                my_license.CurrentAnalyzerLicense = New AegisLicense.AnalyzerOptions
            End If

            my_license.CurrentAnalyzerLicense.Comparisons = key_state.HasComparison
            my_license.CurrentAnalyzerLicense.Fields = key_state.HasFitFields
            my_license.CurrentAnalyzerLicense.AdvancedIsosurface = key_state.HasAdvancedIsosurface
            my_license.CurrentAnalyzerLicense.AdvancedCosting = key_state.HasAdvancedCosting
            my_license.CurrentAnalyzerLicense.Break = key_state.HasBreak

            'Set that license
            mGlobalSettings.SetLicense(my_license)

            ' False only on the client path, where DongleLicenseWarningDisplayRequest is raised
            ' instead.
            If raise_event Then
                RaiseEvent ConfigureLicensedApplicationRequested(Me, New EventArgs)
            End If
        End Sub

        Private Sub BeginDongleCheck(Optional ByVal worker As IKeyCheckerWorker = Nothing)
            ' The VERIFY_STATE worker compares against mAegisDongleKeyState as it is at this
            ' moment. A caller-supplied worker replaces it, and the old worker reference is
            ' dropped.
            mKeyCheckerWorker = If(worker, New KeyCheckerWorker(KeyCheckerWorker.KeyCheckType.VERIFY_STATE, Me.mAegisDongleKeyState))

            AddHandler mKeyCheckerWorker.WorkerCompleted, AddressOf KeyCheckerWorker_EndWorkVerifyDongle
            mKeyCheckerWorker.BeginRunningAsyncWorker(30000)
        End Sub

        Private Sub DisableAegisInEnvironment(Optional ByVal prompt_for_save As Boolean = False, Optional ByVal is_dongle_disconnect As Boolean = False)
            RaiseEvent DisableAegisRequested(Me, New DongleDisableAegisEventArgs(prompt_for_save, is_dongle_disconnect))
        End Sub

        ''' <summary>
        ''' A cancelled run, an error or a Nothing result each end in AegisLicenseIssueOccured
        ''' before any stored state changes.
        ''' </summary>
        Private Sub KeyCheckerWorker_EndWorkCheckDongle(ByVal sender_rwc As Object, ByVal e_rwc As System.ComponentModel.RunWorkerCompletedEventArgs)
            If e_rwc.Cancelled Then
                Log.Debug("The dongle check was cancelled.")
                RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs)
                Exit Sub
            End If

            If e_rwc.Error IsNot Nothing Then
                Log.Debug($"An error occured while checking for the dongle: {e_rwc.Error.ToString}")
                RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs)
                Exit Sub
            End If

            'No dongle check completed
            If e_rwc.Result Is Nothing Then
                Log.Debug("A Dongle was not successfully retrieved.")
                'Pointless to continue as the dongle was unable to be found.
                RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs)
                Exit Sub
            End If

            ' Cleared first, so a result of an unknown type leaves Nothing here rather than the
            ' state from an earlier check.
            mAegisDongleKeyState = Nothing

            ' An IAegisKeyState is used as is. A plain IKeyState is wrapped in a new
            ' AegisKeyState, and any other type is rejected below.
            Dim aegis_key_state = TryCast(e_rwc.Result, IAegisKeyState)

            If aegis_key_state IsNot Nothing Then
                mAegisDongleKeyState = aegis_key_state
            Else
                Dim key_state = TryCast(e_rwc.Result, IKeyState)

                If key_state IsNot Nothing Then
                    mAegisDongleKeyState = New AegisKeyState(key_state)
                End If

                'Make sure there's a valid key
                If mAegisDongleKeyState Is Nothing Then
                    Log.Debug("Error reading dongle.  Backing off")
                    'Pointless to continue as the dongle was unable to be found.
                    RaiseEvent AegisLicenseIssueOccured(Me, New EventArgs)
                    Exit Sub
                End If
            End If

            Log.Debug("Checking for dongle connection.")

            AegisKeyStateRetrieved(mAegisDongleKeyState)
        End Sub

        ''' <summary>
        ''' Every failing path closes the KeyLok connection before asking to disable AEGIS, always
        ''' with a save prompt. is_dongle_disconnect is True only for a non-IKeyState result or a
        ''' serial mismatch, and False for cancel, error, a Nothing result and an absent dongle.
        ''' </summary>
        Private Sub KeyCheckerWorker_EndWorkVerifyDongle(ByVal sender_rwc As Object, ByVal e_rwc As System.ComponentModel.RunWorkerCompletedEventArgs)
            'Check to see if the dongle is present and working
            If e_rwc.Cancelled Then
                KeyLok.TerminateConnection()
                DisableAegisInEnvironment(True, False)
                Exit Sub
            End If

            If e_rwc.Error IsNot Nothing Then
                KeyLok.TerminateConnection()
                DisableAegisInEnvironment(True, False)
                Exit Sub
            End If

            If e_rwc.Result Is Nothing Then
                KeyLok.TerminateConnection()
                ' The second argument is left out, so it takes its default of False.
                DisableAegisInEnvironment(True)
                Exit Sub
            End If

            'Retrieve the new dongle 
            Dim key_state = TryCast(e_rwc.Result, IKeyState)

            If key_state Is Nothing Then
                'If there's no returned value, disable AEGIS
                KeyLok.TerminateConnection()
                DisableAegisInEnvironment(True, True)
            ElseIf Not key_state.IsDonglePresent Then
                'If no dongle present, also turn off AEGIS
                KeyLok.TerminateConnection()
                ' Marks the stored state as absent, so a later HandleDongle with no exceptions and
                ' no different dongle keeps the "unable to find" message.
                Me.mAegisDongleKeyState.IsDonglePresent = False
                DisableAegisInEnvironment(True, False)
                'Ensure that the dongle that's attached is in fact dilution's dongle.
            ElseIf key_state.SerialNumber <> Me.mAegisDongleKeyState.SerialNumber Then
                KeyLok.TerminateConnection()
                DisableAegisInEnvironment(True, True)
            End If
        End Sub
    End Class
End Namespace
