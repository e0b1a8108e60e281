' Greys out ribbon commands while the form is busy and reacts to licensing events. Three
' SetRibbonButtonAvailability methods each toggle one group of ribbon controls, swapping each icon
' for its key variant when busy. Licensing callbacks, the settings PropertyChanged handler and a
' ten-second timer go through Me.Invoke onto the form's thread, and several of them end in
' RefreshLicenseState. AegisClaimNewLicense stores what the server grants in claimedLicense and
' sets pendingLicenseRefresh, which AutomaticallyClaimLicense then consumes. A failed renewal or a
' revocation goes through UpdateLicenseStatus to lock the window.
Imports System.ComponentModel
Imports Aegis.Licensing.EventArguments
Imports Aegis.Licensing.Managers
Imports calmeZo.UI.Controls.Buttons
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.UI.Controls.Modules

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm
    Implements IParentForm, INotifyPropertyChanged

#Region " Methods "
    ''' <summary>
    ''' Each control's Enabled is the inverse of busy, and its image switches to the matching _Key
    ''' resource while busy and back to the plain one otherwise, so calling with False restores the
    ''' whole group. A button added here needs both lines of its pair.
    ''' </summary>
    Private Sub SetRibbonButtonAvailability(busy As Boolean)
        Logger.Debug("Scenario busy: ")
        addScenarioButton.Enabled = Not busy
        addScenarioButton.Image = If(busy, My.Resources.Scenario_New_Key_32x32, My.Resources.Scenario_New_32x32)
        cloneScenarioButton.Enabled = Not busy
        cloneScenarioButton.Image = If(busy, My.Resources.Scenario_Clone_Key_32x32, My.Resources.Scenario_Clone_32x32)
        ImportScenariosButton.Enabled = Not busy
        ImportScenariosButton.Image = If(busy, My.Resources.Scenario_Import_Key_32x32, My.Resources.Scenario_Import_32x32)
        deleteScenarioButton.Enabled = Not busy
        deleteScenarioButton.Image = If(busy, My.Resources.Scenario_Delete_Key_32x32, My.Resources.Scenario_Delete_32x32)
        addScenarioReportButton.Enabled = Not busy
        addScenarioReportButton.Image = If(busy, My.Resources.Report_Open_Scenario_Template_Key_32x32, My.Resources.Report_Open_Scenario_Template_32x32)
        createRingSetButton.Enabled = Not busy
        createRingSetButton.Image = If(busy, My.Resources.RingSet_New_Key_32x32, My.Resources.RingSet_New_32x32)
        deleteRingSetButton.Enabled = Not busy
        deleteRingSetButton.Image = If(busy, My.Resources.RingSet_Delete_Key_32x32, My.Resources.RingSet_Delete_32x32)
        BatchRenameRingsButton.Enabled = Not busy
        BatchRenameRingsButton.Image = If(busy, My.Resources.Rings_Rename_Key_32x32, My.Resources.Rings_Rename_32x32)
        ' The lock button also needs the selected ring set to contain holes that can be unlocked;
        ' AndAlso reads SelectedRingSet only when busy is False.
        LockRingSet_Button.Enabled = Not busy AndAlso SelectedRingSet.ContainsHolesThatCanBeUnlocked
        LockRingSet_Button.Image = If(busy, My.Resources.RingSet_Lock_Key_32x32, My.Resources.RingSet_Lock_32x32)
        ringSetToolsButton.Enabled = Not busy
        ringSetToolsButton.Image = If(busy, My.Resources.Toolbox_Key_32x32, My.Resources.Toolbox_32x32)
        btn_active_drill.Enabled = Not busy
        btn_active_drill.Image = If(busy, My.Resources.Drill_Database_Key_32x32, My.Resources.Drill_Database_32x32)
        addRingSetReportButton.Enabled = Not busy
        addRingSetReportButton.Image = If(busy, My.Resources.Report_Open_Ring_Template_Key_32x32, My.Resources.Report_Open_Ring_Template_32x32)
        deleteRingButton.Enabled = Not busy
        deleteRingButton.Image = If(busy, My.Resources.Ring_Delete_Key_32x32, My.Resources.Ring_Delete_32x32)
        batchRenameHolesButton.Enabled = Not busy
        batchRenameHolesButton.Image = If(busy, My.Resources.Ring_Rename_Key_32x32, My.Resources.Ring_Rename_32x32)
        slotPatternButton.Enabled = Not busy
        slotPatternButton.Image = If(busy, My.Resources.Slot_Pattern_Add_Key_32x32, My.Resources.Slot_Pattern_Add_32x32)
        deleteSlotButton.Enabled = Not busy
        deleteSlotButton.Image = If(busy, My.Resources.Slot_Pattern_Remove_Key_32x32, My.Resources.Slot_Pattern_Remove_32x32)
        slotParameters2Button.Enabled = Not busy
        slotParameters2Button.Image = If(busy, My.Resources.Slot_Pattern_Parameters_Key_32x32, My.Resources.Slot_Pattern_Parameters_32x32)
        drillParameters2Button.Enabled = Not busy
        drillParameters2Button.Image = If(busy, My.Resources.ReDrill_New_Key_32x32, My.Resources.ReDrill_New_32x32)
        chargeParameters2Button.Enabled = Not busy
        chargeParameters2Button.Image = If(busy, My.Resources.ReLoad_New_Key_32x32, My.Resources.ReLoad_New_32x32)
        primerParameters2Button.Enabled = Not busy
        primerParameters2Button.Image = If(busy, My.Resources.RePrime_New_Key_32x32, My.Resources.RePrime_New_32x32)
        ImportSurveyedHolesButton.Enabled = Not busy
        ImportSurveyedHolesButton.Image = If(busy, My.Resources.Survey_Data_Import_Key_48x48, My.Resources.Survey_Data_Import_48x48)
        Logger.Debug("Ring busy: ")
    End Sub

    ''' <summary>
    ''' Same busy pattern, applied to the block model controls.
    ''' </summary>
    Private Sub SetRibbonButtonAvailability1(busy As Boolean)
        Logger.Debug("Block Model busy (this will have no effect!): ")
        importBlockModelButton.Enabled = Not busy
        importBlockModelButton.Image = If(busy, My.Resources.Block_model_import_key_32x32, My.Resources.Block_model_import_32x32)
        BlockModelEvaluationButton.Enabled = Not busy
        BlockModelEvaluationButton.Image = If(busy, My.Resources.Block_Model_Evaluation_Key_48x48, My.Resources.Block_Model_Evaluation_48x48)
        ' The legend combo box has no image, so only its Enabled state follows busy.
        legendComboBox.Enabled = Not busy
        ClearSelectedLegendButton.Enabled = Not busy
        ' Instead of a _Key pair, this image comes from GetMenuImage on a single 16x16 resource,
        ' given the enabled state (Not busy).
        ClearSelectedLegendButton.Image = My.Resources.delete_16x16.GetMenuImage(Not busy)
        Logger.Debug("Blast busy: ")
    End Sub

    ''' <summary>
    ''' Same busy pattern for the blast and break-cavity controls; every image here is a 32x32 pair.
    ''' </summary>
    Private Sub SetRibbonButtonAvailability2(busy As Boolean)
        Logger.Debug("Compare busy: ")
        btn_manage_blasts.Enabled = Not busy
        btn_manage_blasts.Image = If(busy, My.Resources.Blast_Manage_Key_32x32, My.Resources.Blast_Manage_32x32)
        btn_edit_blast_plan_view_timing.Enabled = Not busy
        btn_edit_blast_plan_view_timing.Image = If(busy, My.Resources.Timer_Manage_Key_32x32, My.Resources.Timer_Manage_32x32)
        Blast_AddNewBlastButton.Enabled = Not busy
        Blast_AddNewBlastButton.Image = If(busy, My.Resources.Blast_New_Key_32x32, My.Resources.Blast_New_32x32)
        Blast_EditActiveButton.Enabled = Not busy
        Blast_EditActiveButton.Image = If(busy, My.Resources.Blast_Edit_Key_32x32, My.Resources.Blast_Edit_32x32)
        Blast_DeleteActiveButton.Enabled = Not busy
        Blast_DeleteActiveButton.Image = If(busy, My.Resources.Blast_Delete_Key_32x32, My.Resources.Blast_Delete_32x32)
        Blast_AddReportActiveButton.Enabled = Not busy
        Blast_AddReportActiveButton.Image = If(busy, My.Resources.Report_Open_Blast_Template_Key_32x32, My.Resources.Report_Open_Blast_Template_32x32)
        Blast_IsosurfaceActiveButton.Enabled = Not busy
        Blast_IsosurfaceActiveButton.Image = If(busy, My.Resources.Ribbon_Blast_Isosurface_1_Key_32x32, My.Resources.Ribbon_Blast_Isosurface_1_32x32)
        assignMeshToBlastButton.Enabled = Not busy
        assignMeshToBlastButton.Image = If(busy, My.Resources.Mesh_Add_Key_32x32, My.Resources.Mesh_Add_32x32)
        deleteBreakCavityButton.Enabled = Not busy
        deleteBreakCavityButton.Image = If(busy, My.Resources.Mesh_Delete_Key_32x32, My.Resources.Mesh_Delete_32x32)
        Logger.Debug("1st Mine Area busy: ")
    End Sub

    ''' <summary>
    ''' Offers to leave read-only mode. Exit and Exit later both clear the read-only-on-startup
    ''' setting, Exit also closes the form, and Cancel changes nothing.
    ''' </summary>
    Private Sub Lansaren_Label_Click(sender As Object, e As EventArgs)
        Logger.Debug("Lansaren_Label_Click called")

        ' Each action only yields a result tagged with a ButtonPressed value, and the Select Case
        ' below branches on that tag, so a button's text and its tag are paired where the list is
        ' built.
        Dim exitAction = Function() New CustomActionResult(ButtonPressed.Close)
        Dim cancelAction = Function() New CustomActionResult(ButtonPressed.Cancel)
        Dim exitLaterAction = Function() New CustomActionResult(ButtonPressed.No)

        Dim list1 As New List(Of CustomButtonDefinition)
        list1.Add(New CustomButtonDefinition(My.Resources.UI_Strings.str_Exit, exitAction))
        list1.Add(New CustomButtonDefinition(My.Resources.UI_Strings.str_ExitLater, exitLaterAction))
        list1.Add(New CustomButtonDefinition(My.Resources.UI_Strings.str_Cancel, cancelAction))

        Dim title As String = My.Resources.UI_Strings.str_ExitReadOnly
        Dim text1 As String = My.Resources.UI_Strings.str_ExitingReadOnlyRequiresAegisToBeRestartedClickExitToCloseAegisNowOrExitLaterToUseAegisInLicensedModeTheNextTimeAegisStarts
        ' cancelAction is also passed on its own, and list1(0), the Exit button, is passed again
        ' as a further argument. The call is modal and returns the chosen result.
        Dim msb As CustomActionResult = CustomMessageBox.Show(Me, title, text1, MessageType.Warning, list1, cancelAction, Nothing, list1(0), True, FormStartPosition.CenterParent)

        Select Case msb.Result
            Case ButtonPressed.No, ButtonPressed.Close
                Logger.Debug("MsBoxResults.No")
                ' The null-conditional skips the setting when myu or its LicenseSettings is
                ' Nothing; Exit still closes the form in that case.
                If myu?.LicenseSettings IsNot Nothing Then
                    myu.LicenseSettings.ReadOnlyModeOnStartup = False
                End If
                ' Example: Exit returns Close, so the setting is cleared and then Me.Close runs;
                ' Exit later returns No, so only the setting is cleared and the session goes on.
                If msb.Result = ButtonPressed.Close Then
                    Logger.Debug("Application.Exit-ing")
                    Me.Close()
                End If
            Case ButtonPressed.Cancel
                Logger.Debug("Msbr: ")
                Return
        End Select
        Logger.Debug("MsBoxResults.No")
    End Sub

    ''' <summary>
    ''' The licensing handlers below can be raised on another thread. Me.Invoke runs the work on the
    ''' form's thread and blocks the caller until it finishes.
    ''' </summary>
    Private Sub AegisLicensingManager_UpdateComplete()
        Me.Invoke(New MethodInvoker(AddressOf OnLicenseChanged))
    End Sub

    Private Sub AegisLicensingManager_BeginReservationRenewal(sender As Object, e As EventArgs)
        Me.Invoke(New MethodInvoker(AddressOf OnBeginReservationRenewal))
    End Sub

    Private Sub AegisLicensingManager_ReservationRenewalSucceeded(sender As Object, e As EventArgs)
        Me.Invoke(New MethodInvoker(AddressOf OnLicenseChanged))
    End Sub

    Private Sub AegisLicensingManager_FormClosed(sender As Object, e As EventArgs)
        Logger.Debug("Connection diagnosis form closed")
        ' Unsubscribing before marshalling leaves the closed form with no reference back to this
        ' handler; ShowConnectionDiagnosisForm subscribes afresh on each new form.
        RemoveHandler _connectionDiagnosisForm.FormClosed, AddressOf AegisLicensingManager_FormClosed
        Me.Invoke(New MethodInvoker(AddressOf OnMyConnectionDiagnosisFormClosed))
    End Sub

    Private Sub AegisLicensingManager_LicenseChanged(sender As Object, e As EventArgs)
        Me.Invoke(New MethodInvoker(AddressOf OnLicenseChanged))
    End Sub

    Private Sub AegisLicensingManager_StartReservationRenewalFailed(sender As Object, args As ClientServerLicenseManager.CheckInFailedEventArgs)
        ' A lambda carries the failure args to the form's thread along with the call.
        Me.Invoke(Sub() OnReservationRenewalFailed(args))
    End Sub

    ''' <summary>
    ''' Turns on automatic renewal globally, starts a claim if no licence is held, and then
    ''' refreshes once if that claim has already produced a licence.
    ''' </summary>
    Private Sub AutomaticallyClaimLicense()
        Logger.Debug("Checking out Aegis license...")
        calmeZo.Licensing.Common.Base.Settings.Instance.AutomaticallyRenewLicenses = True
        If claimedLicense Is Nothing Then
            ' AegisClaimNewLicense is an Async Sub: it returns at its first unfinished Await, so
            ' the claim may still be running when control comes back here.
            AegisClaimNewLicense()
        End If
        ' DoEvents pumps pending messages, which lets a finished claim's continuation run on this
        ' thread and set pendingLicenseRefresh before the check below. If the server has not
        ' answered yet, this claim has not set the flag, and no refresh happens on this pass.
        System.Windows.Forms.Application.DoEvents()
        If pendingLicenseRefresh Then
            Logger.Debug("Globals.IsDebug = False")
            ' The flag is cleared before RefreshLicense, so a pending refresh is used exactly
            ' once.
            pendingLicenseRefresh = False
            RefreshLicense()
        End If
        ' This line is logged on every path, including when no licence was obtained.
        Logger.Debug("Claimed Aegis license")
    End Sub

    ''' <summary>
    ''' Each call builds a new diagnosis form for myu and keeps it in _connectionDiagnosisForm until
    ''' that form closes.
    ''' </summary>
    Private Sub ShowConnectionDiagnosisForm()
        Logger.Debug("Creating new connection diagnosis form")
        _connectionDiagnosisForm = New AegisLicensingConnectionDiagnosisForm(myu)
        AddHandler _connectionDiagnosisForm.FormClosed, AddressOf AegisLicensingManager_FormClosed
        ' ShowDialog blocks here, and the FormClosed handler runs before it returns, so the field
        ' is already Nothing when Done is logged. The owner is the active form if there is one,
        ' otherwise Main.
        _connectionDiagnosisForm.ShowDialog(If(Form.ActiveForm IsNot Nothing, Form.ActiveForm, Me))
        Logger.Debug("Done")
    End Sub

    Protected Overridable Sub OnGlobalSettingsPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        Dim propertyname As String = e.PropertyName
        ' Only a change to the settings' License is handled. Every other property change
        ' returns here without marshalling to the form's thread.
        If propertyname <> Global.Aegis.GlobalSettings.PI_LICENSE Then
            Return
        End If

        Logger.Debug("Is this using licensing?")
        Logger.Debug("Properties.Settings.UseLicensing", myu?.License)
        ' Invoke blocks the thread that raised the settings change until the refresh has run on
        ' the form's thread.
        Me.Invoke(New MethodInvoker(AddressOf OnLicenseChanged))
        Logger.Debug("exit")
    End Sub

    Private Sub AegisLicensingManager_UsersConcurrentGroupLimitReached(sender As Object, e As SimpleMessageEventArgs)
        ' The original sender and args pass unchanged to DisplayLicenseErrorMessage on the form's
        ' thread.
        Me.Invoke(Sub() DisplayLicenseErrorMessage(sender, e))
    End Sub

    ''' <summary>
    ''' Unlike the other licensing handlers, this one calls through without Me.Invoke. It disables
    ''' the application and then locks and refreshes through UpdateLicenseStatus(False, True).
    ''' </summary>
    Private Sub AegisLicensingManager_LicenseRevoked(sender As Object, e As EventArgs)
        DisableAegis()
        UpdateLicenseStatus(False, True)
    End Sub

    Private Sub btn_aegis_license_settings_Click(sender As Object, e As EventArgs) Handles btn_aegis_license_settings.Click
        ' The settings form gets myu.LicenseSettings and is shown modally over Main; this handler
        ' does no refresh of its own after the form closes.
        Dim settingsForm As New AegisLicensingSettingsForm(myu.LicenseSettings)
        settingsForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The timer is created and subscribed only once, so repeated calls don't stack Tick handlers;
    ''' later calls just start it again. An interval of 10000 ms gives a tick every 10 seconds.
    ''' </summary>
    Private Sub StartGlobalTimer()
        If _timer Is Nothing Then
            _timer = New System.Windows.Forms.Timer()
            _timer.Interval = 10000
            AddHandler _timer.Tick, AddressOf mGlobalTimer_Tick
        End If
        _timer.Start()
    End Sub

    Private Sub mGlobalTimer_Tick(sender As Object, e As EventArgs)
        ' A Windows Forms timer ticks on the UI thread, so Invoke runs OnMyGlobalTimerTick inline,
        ' and the task it returns is already complete.
        Me.Invoke(New Func(Of Task)(AddressOf OnMyGlobalTimerTick))
    End Sub

    ''' <summary>
    ''' Shows msg with Retry and Close. A Close result clears genRetry and closes the form; any
    ''' other result falls through to a new licence claim.
    ''' </summary>
    Private Sub badVersionOK(ByVal msg As String)
        Dim buttons1 As New List(Of CustomButtonDefinition)
        buttons1.Add(New CustomButtonDefinition(My.Resources.UI_Strings.str_Retry, CustomMessageBox.RetryFunction()))
        buttons1.Add(New CustomButtonDefinition(My.Resources.UI_Strings.str_Close, CustomMessageBox.CloseFunction()))
        Dim text1 As String = My.Resources.UI_Strings.str_Warning

        If CustomMessageBox.Show(Me, text1, msg, MessageType.Info, buttons1, CustomMessageBox.CloseFunction(), Nothing, buttons1(0), True, FormStartPosition.CenterParent).Result = ButtonPressed.Close Then
            genRetry = False
            Me.Close()
            Return
        End If

        ' The claim runs as an Async Sub, so this returns before the server answers; the outcome
        ' lands in claimedLicense and pendingLicenseRefresh.
        AegisClaimNewLicense()
    End Sub

    Private Sub btn_connection_diagnostics_form_Click(sender As Object, e As EventArgs) Handles btn_connection_diagnostics_form.Click
        ShowConnectionDiagnosisForm()
    End Sub

#End Region

#Region " Licence state "

    ''' <summary>
    ''' Holds the licence returned by the last claim: Nothing before any claim and after a failed
    ''' one. AutomaticallyClaimLicense starts a claim only while this is Nothing.
    ''' </summary>
    Private claimedLicense As UUBase.Licensing.Entities.AegisLicense
    ''' <summary>
    ''' AegisClaimNewLicense sets this when a licence is granted, and AutomaticallyClaimLicense
    ''' clears it when it refreshes.
    ''' </summary>
    Private pendingLicenseRefresh As Boolean
    ''' <summary>
    ''' Starts True; badVersionOK sets it False when the user picks Close.
    ''' </summary>
    Private genRetry As Boolean = True

    ''' <summary>The licence held changed (renewed, updated, or set in the settings): the display follows it.</summary>
    Private Sub OnLicenseChanged()
        RefreshLicenseState()
    End Sub

    Private Sub OnBeginReservationRenewal()
        Logger.Debug("Renewing the licence reservation.")
    End Sub

    ''' <summary>The licensing settings may have changed in the diagnosis form.</summary>
    Private Sub OnMyConnectionDiagnosisFormClosed()
        ' Drops the reference to the closed form before refreshing.
        _connectionDiagnosisForm = Nothing
        RefreshLicenseState()
    End Sub

    ''' <summary>The reservation could not be renewed: the licence is lost, the window locks.</summary>
    Private Sub OnReservationRenewalFailed(args As ClientServerLicenseManager.CheckInFailedEventArgs)
        ' args?.TypeOfFailure logs Nothing instead of throwing when no args arrive.
        Logger.Warning("Licence reservation renewal failed: {failure}", args?.TypeOfFailure)
        UpdateLicenseStatus(False, True)
    End Sub

    ''' <summary>
    ''' Asks the licensing server for the licence it grants. A licence it grants is kept and marks a
    ''' refresh pending (AutomaticallyClaimLicense then refreshes); a refusal leaves none.
    ''' </summary>
    Private Async Sub AegisClaimNewLicense()
        Try
            ' Any exception from the server call is caught here, because an Async Sub gives its
            ' caller no task on which to observe it.
            claimedLicense = Await AegisLicenseManager.ClientServerLicenseManager.GetCurrentAegisLicense()
        Catch ex As Exception
            Logger.Error(ex, "No licence could be claimed.")
            claimedLicense = Nothing
        End Try
        ' Example: a granted licence sets the flag True; a Nothing result or an exception leaves
        ' it False.
        pendingLicenseRefresh = claimedLicense IsNot Nothing
    End Sub

    ''' <summary>
    ''' Without a licence the window locks; with refresh the licensing display follows. It never
    ''' unlocks: unlocking is ConfigAndUnlockLicensedApplicationAsync's, on a licence held.
    ''' </summary>
    Private Sub UpdateLicenseStatus(licensed As Boolean, refresh As Boolean)
        ' Example: (False, True) from a failed renewal blocks privileges and then refreshes;
        ' (True, False) does nothing.
        If Not licensed Then AegisLicense_BlockPrivileges(True)
        If refresh Then RefreshLicenseState()
    End Sub

    ''' <summary>
    ''' Returns an already completed Task to fit the Func(Of Task) that the timer tick passes to
    ''' Invoke; the refresh itself runs synchronously.
    ''' </summary>
    Private Function OnMyGlobalTimerTick() As Task
        RefreshLicenseState()
        Return Task.CompletedTask
    End Function

#End Region

End Class
