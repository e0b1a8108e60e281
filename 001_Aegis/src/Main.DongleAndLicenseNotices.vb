' Reacts to licensing events on the main ribbon form: dongle messages, dongle key state, Synelin
' designer and analyzer lock requests, and license retrieval. A retrieved license is marshalled to
' the UI thread, and then the licensing ribbon and analyzer tools are shown or enabled from the
' license held in myu. When a lock or unlock fails, DisableAegis turns off the controls and
' analyzer tools, and HandleLicenseIssue is then asked to resolve the problem. The startup display
' opens the first loadable project file named on the command line, or else the landing form, and
' afterwards refreshes the expiry notices. Expiry notices are throttled through myu.StringMap,
' which remembers the last day count shown under each key.
Option Infer Off
Imports UUBase.Common.files
Imports Aegis.Licensing.EventArguments
Imports Aegis.Licensing.Managers
Imports calmeZo.GlobalResources
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.UI.Controls.Modules
Imports UUBase.Common
Imports UUBase.Licensing.Interfaces
Imports UUBase.Licensing.Interfaces.Dongle
Imports UUBase.Licensing.Entities
Imports UUBase.Licensing.Entities.Synelin
Imports CalteNor.Notification

Partial Public Class Main
    Inherits DevComponents.DotNetBar.Office2007RibbonForm

    ''' <summary>
    ''' Set elsewhere; when true, the next OK from the dongle dialog or the next project tree
    ''' completion clears it and redoes the startup display, so that happens only once.
    ''' </summary>
    Private mym As Boolean

    ''' <summary>
    ''' Landing form currently shown as a child; it is replaced each time the startup display shows
    ''' the landing form, and cleared by mys_closed when it closes.
    ''' </summary>
    Private myp As LandingForm3
    ''' <summary>
    ''' Settings object whose License, StringMap, Theme, ReadOnlyMode and ActiveProject are read and
    ''' written throughout this file.
    ''' </summary>
    Private myu As GlobalSettings

#Region "Private Methods"

    ''' <summary>
    ''' Shows the dongle issue dialog modally with the key from the event; the Using block disposes
    ''' it only after its result and CurrentKey have been read. OK either redoes the startup display
    ''' (when mym was set) or applies the retrieved license, and then reports the dialog's key back
    ''' to the dongle manager; any other result logs, optionally saves the project and closes the
    ''' main form.
    ''' </summary>
    Private Sub m_DongleMessageHandling(sender As Object, e As DongleMessageEventArgs)

        Using dongleMessageForm As New DongleLicenseIssueForm(e.Message)
            ' Subscribed before ShowDialog so that the loaded handler runs while the dialog opens,
            ' dropping the splash's TopMost and bringing the dialog forward.
            AddHandler dongleMessageForm.FormFinishedLoading, AddressOf m_DongleMessageFormLoaded
            dongleMessageForm.CurrentKey = e.LicenseKey
            dongleMessageForm.StartPosition = FormStartPosition.CenterParent
            dongleMessageForm.WindowState = FormWindowState.Normal
            dongleMessageForm.BringToFront()
            dongleMessageForm.ShowDialog(Me)

            If dongleMessageForm.DialogResult = DialogResult.OK Then
                If Me.mym Then
                    Me.mym = False
                    Me.mys_RedoStartupDisplay(True)
                Else
                    mys_HandleLicenseRetrieved()
                End If

                'Must disable the trigger as a single optional project license dongle can have two different keys and when we insert a new dongle they both get detected and this can result in infinite loops
                AegisLicenseManager.DongleLicenseManager.AegisDongleLicenseRetrievedFromClient(dongleMessageForm.CurrentKey, Nothing)
            Else
                Logger.Error("No valid license so exiting Aegis")
                ' Saving happens before Close so project changes are kept when the event asked for
                ' them.
                If e.SaveProject Then
                    Save()
                End If
                Me.Close()
            End If

        End Using

    End Sub


    ''' <summary>
    ''' Warns about an upcoming dongle expiry or trial end; a null state, an absent dongle or an
    ''' already expired dongle is only logged. Expiry is counted in whole days from today: an expiry
    ''' at midnight ten days ahead gives 10. Positive counts go through the throttled m_notify, and
    ''' a True result ends the check here. Zero shows the tomorrow notice; negative counts, and
    ''' counts that m_notify skips, fall through to the trial check.
    ''' </summary>
    Private Sub mys_AegisKeyStateDetected(sender As Object, e As AegisKeyStateEventArgs)

        Dim mym_key As IAegisKeyState = e.KeyState
        Logger.Debug("Checking the Aegis dongle state.")

        If Not mym_key Is Nothing AndAlso mym_key.IsDonglePresent Then
            If mym_key.IsExpired Then
                Logger.Error("The Aegis dongle has expired.")
                Exit Sub
            End If

            Dim mym_expiry_date As Date? = mym_key.ExpiryDate
            If mym_expiry_date.HasValue Then

                ' The expiry and trial notices use the same StringMap key, so they share one
                ' remembered day count.
                Dim mym_message As String = "Designer"
                Dim mym_time As TimeSpan = mym_key.ExpiryDate.Value - Now.Date
                Dim mym_days As Integer = mym_time.Days
                If mym_days > 0 Then
                    If m_notify(mym_message, mym_days, My.Resources.UI_Strings.str_The_dongle_will_expire_in) Then
                        Exit Sub
                    End If
                ElseIf mym_days = 0 Then
                    'this might happen when an older release of Aegis is started with an Aegis key, as Aegis does not recognise this as an Aegis key and sets expiry date this way
                    m_notify(My.Resources.UI_Strings.str_The_dongle_will_expire_tomorrow)
                    Exit Sub
                End If
            End If

            If mym_key.LicenseType = UUBase.Licensing.Entities.Dongle.AegisKeyState.LicenseTypeOptions.Trial Then
                Dim mym_prompt As String = "Designer"
                m_notify(mym_prompt, mym_key.TrialDaysLeft, My.Resources.UI_Strings.str_The_dongle_trial_period_will_expire_in)

            End If
        Else
            Logger.Error("The Aegis dongle is not present.")
        End If
    End Sub

    ''' <summary>
    ''' Shows an expiry notice formatted from param_mod_date with the day count and the singular or
    ''' plural word, and reports whether one was shown. Five days or fewer always shows and returns
    ''' True without storing anything; more than 15 shows nothing. From 6 to 15 days, the notice
    ''' appears only when the count differs from the one stored under param_io_name, and that count
    ''' is then stored. Example: with 12 stored, 10 shows and stores 10, and a second call with 10
    ''' returns False.
    ''' </summary>
    Private Function m_notify(ByVal param_io_name As String, ByVal param_io_days As Integer, ByVal param_mod_date As String) As Boolean

        Dim mym_license_days As Integer
        Dim mym_days As String

        ' MaxValue stands for no stored value or an unparsable one; it can never equal a count
        ' from 6 to 15, so the first check in that range always shows.
        mym_license_days = Integer.MaxValue
        If myu.StringMap.ContainsKey(param_io_name) Then

            'Only show notification if it has not already been shown for current number of days
            Dim mys_stored_days As Integer = 0
            If Integer.TryParse(myu.StringMap(param_io_name), mys_stored_days) Then
                mym_license_days = mys_stored_days
            End If
        End If
        mym_days = My.Resources.UI_Strings.str_days

        If param_io_days <= 5 Then

            ' Only a count of exactly 1 takes the singular word: 3 gives the plural and 1 the
            ' singular.
            If param_io_days = 1 Then
                mym_days = My.Resources.UI_Strings.str_day
            End If

            m_notify(String.Format(param_mod_date, param_io_days, mym_days))
            Return True
        End If

        If param_io_days > 15 Then
            Return False
        End If

        If mym_license_days = param_io_days Then
            Return False
        Else
            m_notify(String.Format(param_mod_date, param_io_days, mym_days))
        End If

        myu.StringMap(param_io_name) = param_io_days.ToString

        Return True

    End Function

    ''' <summary>
    ''' Single-argument overload: shows one fading notification with the license expiration title
    ''' and the Aegis icon, owned by this form, with no throttling.
    ''' </summary>
    Private Sub m_notify(ByVal param_mod_date As String)
        NotificationManager.DisplaySingleFaddingNotification(My.Resources.UI_Strings.str_Aegis_License_Expiration_Pending, param_mod_date, My.Resources.Resources.AEGIS_48x48, Me)

    End Sub

    ''' <summary>
    ''' The UI and analyzer tools are turned off first; the dongle manager is then told whether to
    ''' save and whether a different dongle was inserted.
    ''' </summary>
    Private Sub m_DongleDisableAegis(sender As Object, e As DongleDisableAegisEventArgs)
        DisableAegis()
        AegisLicenseManager.DongleLicenseManager.HandleDongle(e.SaveProject, e.IsDifferentDongle)
    End Sub

    ''' <summary>
    ''' Releases the Synelin designer license lock; a failure is logged, shown to the user and
    ''' handled like a lost license, by disabling the UI and handing over to HandleLicenseIssue.
    ''' </summary>
    Private Sub __UnlockSynelinLicence()

        Try
            AegisLicenseManager.DatamineLicenseManager.DatamineDesignerLicenseLock.Unlock()

        Catch ex As Exception
            Logger.Error(String.Format(My.Resources.UI_Strings.str_SYNOLOR_Licensing_Exception, ex.ToString))
            DisplayLicenseErrorMessage(Me, New SimpleMessageEventArgs(ex.Message))
            DisableAegis()
            AegisLicenseManager.HandleLicenseIssue()
        End Try


    End Sub

    ''' <summary>
    ''' Locks the designer feature against this window's handle when the manager asks. The outcome
    ''' is read back through Locked, and only a held lock sets up the designer license; an unheld
    ''' lock or an exception disables the UI and defers to HandleLicenseIssue, and an exception is
    ''' also shown to the user.
    ''' </summary>
    Private Sub mym_SynelinLicenseLockRequiredHandler(ByVal sender As Object, ByVal e As DatamineLicenseEventArgs)
        Logger.Debug("Main: SynelinLicenseLockRequired event start.")
        Dim mym_dm_license As IDMLicense = e.DatamineLicense

        Try

            mym_dm_license.Lock(Me.Handle, DmLicense.AegisFeature.Designer)

            If Not mym_dm_license.Locked Then
                Logger.Debug("Failed to lock the license")
                DisableAegis()
                AegisLicenseManager.HandleLicenseIssue()
            Else
                Logger.Debug("license was locked")
                AegisLicenseManager.DatamineLicenseManager.SetupAegisDesignerLicense()
            End If

        Catch ex As Exception
            Logger.Error(ex, "Could not restore license")
            DisplayLicenseErrorMessage(Me, New SimpleMessageEventArgs(ex.Message))
            Logger.Error("Disable Aegis")
            DisableAegis()
            Logger.Error("Request Details")
            AegisLicenseManager.HandleLicenseIssue()
        End Try


        Logger.Debug("Main: SynelinLicenseLockRequired event end.")

    End Sub


    ''' <summary>
    ''' Looks for an analyzer feature and, if one is found, locks it and activates the analyzer
    ''' tools, updating the splash status while a splash exists. When none is found, nothing changes
    ''' here. An exception is shown to the user, and the settings then receive a license whose
    ''' designer options have Basic, BlockModelEvaluation and BlockModelView set.
    ''' </summary>
    Private Sub mym_SynelinAnalyzerLicenseLockRequiredHandler(ByVal sender As Object, ByVal e As DatamineLicenseEventArgs)
        Logger.Debug("Main: SynelinAnalyzerLicenseLockRequired event start.")
        Dim mym_dm_license As IDMLicense = e.DatamineLicense

        Try
            Logger.Debug("Looking for an analyzer")

            If mym_dm_license.Find(Me.Handle, DmLicense.AegisFeature.Analyzer) Then


                If Global.ad.Main.Main5 IsNot Nothing Then Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Attempting_to_Lock_an_Analyzer
                Logger.Debug("Found an analyzer")
                mym_dm_license.Lock(Me.Handle, DmLicense.AegisFeature.Analyzer)
                Logger.Debug("Analyzer was locked")


                If Global.ad.Main.Main5 IsNot Nothing Then Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Analyzer_License_Locked
                AegisLicenseManager.DatamineLicenseManager.ActivateAnalyzer()

            End If


        Catch ex As Exception
            Logger.Error(ex, "Could not restore license")
            DisplayLicenseErrorMessage(Me, New SimpleMessageEventArgs(ex.Message))

            ' must set to safe defaults
            Dim mym_safe_Designer_license As New AegisLicense.DesignerOptions With {
                .Basic = True,
                .BlockModelEvaluation = True,
                .BlockModelView = True}

            Dim mym_license_to_set As New AegisLicense With {.CurrentDesignerLicense = mym_safe_Designer_license}

            myu.SetLicense(mym_license_to_set)
        End Try


        Logger.Debug("Main: SynelinLicenseLockRequired event end.")

    End Sub

    ''' <summary>
    ''' Turns off the form's controls and then the analyzer tools; the lock, unlock and
    ''' dongle-disable failure paths all call it.
    ''' </summary>
    Public Sub DisableAegis()
        Logger.Debug("Disabling Aegis")

        ControlsEnabled = False
        DisableAnalyser()

        Logger.Debug("Aegis disabled.")

    End Sub

    ''' <summary>
    ''' Passing Nothing to a Boolean parameter gives False, so comparisons and advanced isosurfaces
    ''' are switched off together with the custom field commands.
    ''' </summary>
    Public Sub DisableAnalyser()
        Logger.Debug("Disable the analyzers.")

        mys_Comparisons(Nothing)
        mys_AdvancedIsosurfaces(Nothing)
        mym_AllowCustomFields(False)


        Logger.Debug("Analyzer functionality disabled.")


    End Sub


#End Region


    ''' <summary>
    ''' License events may arrive off the UI thread; Invoke runs the handler on the UI thread and
    ''' waits for it to finish.
    ''' </summary>
    Private Sub mym_LicenseRetrieved()
        If Me.InvokeRequired = True Then
            'THis will run it on the UI thread so change below wwill not kif this not called on the UI thread
            Me.Invoke(New MethodInvoker(AddressOf mys_HandleLicenseRetrieved))
        Else
            mys_HandleLicenseRetrieved()
            'License Retrieved event handler starts from here on the UI thread
        End If
    End Sub


    'License Retrieved event handler starts from here
    Private Sub mys_HandleLicenseRetrieved()

        ' The licensing ribbon is shown for the Aegis, Basic, None, SpecificModel and Analyzer
        ' license types, with the analyzer group shown only for Analyzer and the Aegis group for
        ' the others; any other type hides the ribbon and the analyzer group. The form is then
        ' re-enabled, and each analyzer tool follows its option in the current analyzer license,
        ' or all of them are turned off when there is none.
        Logger.Debug("Starting LicenseRetrieved event handler.")

        Dim currentLicense As AegisLicense = Nothing

        currentLicense = myu.License

        If (AegisLicenseManager.LicenseType = LicenseFileType.LicenseType.Aegis) OrElse
                        (AegisLicenseManager.LicenseType = LicenseFileType.LicenseType.Basic) OrElse
                        (AegisLicenseManager.LicenseType = LicenseFileType.LicenseType.None) OrElse
                        (AegisLicenseManager.LicenseType = LicenseFileType.LicenseType.SpecificModel) OrElse
                        (AegisLicenseManager.LicenseType = LicenseFileType.LicenseType.Analyzer) Then

            ribbon_licensing.Visible = True

            If AegisLicenseManager.LicenseType = LicenseFileType.LicenseType.Analyzer Then
                rb_analyzer_license.Visible = True
                rb_aegis_licensing.Visible = False
            Else
                rb_analyzer_license.Visible = False
                rb_aegis_licensing.Visible = True
            End If
        Else
            ribbon_licensing.Visible = False
            rb_analyzer_license.Visible = False
        End If

        ' Read-only mode, or missing settings, disables the read-only and auto-start buttons and
        ' enables borrowing the designer instead.
        Dim LicenseEnabled As Boolean = (myu IsNot Nothing) AndAlso (Not myu.ReadOnlyMode)

        btn_read_only.Enabled = LicenseEnabled
        btn_automatically_on_startup.Enabled = LicenseEnabled
        btn_borrow_designer.Enabled = Not LicenseEnabled

        Logger.Debug("Looking for Aegis license")
        ControlsEnabled = True
        Me.TabbedDocumentEnabled = True

        mys_AutoFit(True)

        ' The null-conditional access treats a missing license the same as a license with no
        ' analyzer part.
        If Not currentLicense?.CurrentAnalyzerLicense Is Nothing Then
            'Analyzer license exists
            Logger.Debug("Found an analyzer license")

            mys_Comparisons(currentLicense.CurrentAnalyzerLicense.Comparisons)
            mys_AdvancedIsosurfaces(currentLicense.CurrentAnalyzerLicense.AdvancedIsosurface)


            mym_AllowCustomFields(currentLicense.CurrentAnalyzerLicense.Fields)


        Else
            Logger.Debug("No analyzer license was enabled.")

            DisableAnalyser()
        End If


        ' Processes pending window messages so the visibility and enable changes are painted
        ' before the method returns.
        Application.DoEvents()
        Logger.Debug("Completed handling of an analyzer being detected.")

    End Sub

    ''' <summary>
    ''' Each of these wrappers logs the requested state and passes it to the matching m_Apply
    ''' method.
    ''' </summary>
    Private Sub mys_AutoFit(ByVal param_io_enabled As Boolean)
        Logger.Debug("mys_AutoFit with  param_io_enabled as {param_io_enabled}", param_io_enabled)
        m_ApplyAutoFit(param_io_enabled)
    End Sub

    Private Sub mys_SimulationCase(ByVal param_io_enabled As Boolean)
        Logger.Debug("TransientToolEnablesHandling Hander with  param_io_enabled as {param_io_enabled}", param_io_enabled)
        m_ApplySimulationCase(param_io_enabled)

    End Sub

#Region " Appearance "

    ''' <summary>
    ''' Only logs; no control here follows the comparisons option.
    ''' </summary>
    Private Sub mys_Comparisons(ByVal param_io_enabled As Boolean)
        Logger.Debug("mys_Comparisons with  param_io_enabled as {param_io_enabled}", param_io_enabled)
    End Sub

    Private Sub mys_AdvancedIsosurfaces(ByVal param_io_enabled As Boolean)


        Logger.Debug("mys_SetAdvancedIsosurfaces with  param_io_enabled as {param_io_enabled}", param_io_enabled)
        ApplyIsosurfaceActiveButtonVisiblePreference(param_io_enabled)


    End Sub
#End Region

    Private Sub mym_AllowCustomFields(ByVal param_io_enabled As Boolean)

        Logger.Debug("mym_AllowCustomFields Hander with  param_io_enabled as {param_io_enabled}", param_io_enabled)
        m_ApplyCustomFields(param_io_enabled)
    End Sub

    ''' <summary>
    ''' Redoes the startup display on the first project tree completion after mym is set; clearing
    ''' mym first stops later completions from repeating it.
    ''' </summary>
    Private Sub m_ProjectTreeEventComplete(sender As Object, e As EventArgs)
        If Me.mym Then
            Me.mym = False
            mys_RedoStartupDisplay()
        End If
    End Sub


    ''' <summary>
    ''' Shows the splash status and optionally turns off desktop composition, then either opens a
    ''' project named on the command line or shows the landing form. A restart ignores the command
    ''' line and always shows the landing form. Expiry notices are refreshed afterwards, and for
    ''' Pantherware licenses the dongle key state is checked for expiry warnings.
    ''' </summary>
    Private Sub mys_RedoStartupDisplay(Optional param_io_initial As Boolean = True, Optional param_io_restart As Boolean = False)
        'Called whenever one of the project tree events is complete.
        If Not param_io_restart Then
            Logger.Information("Entering mys_RedoStartupDisplay() ...")
        Else
            Logger.Information("Entering mys_RedoStartupDisplay(false) ...")
        End If


        If Not Global.ad.Main.Main5 Is Nothing Then Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Launching_Aegis
        Dim args As String() = Environment.GetCommandLineArgs
        If myu.Theme.DisableAeroOnStartup Then
            DwmEnableComposition(False)
            If Not Global.ad.Main.Main5 Is Nothing Then Global.ad.Main.Main5.Refresh()
            Application.DoEvents()
        End If
        ' Element 0 of GetCommandLineArgs is the program path, so only the later arguments are
        ' tried.
        If param_io_restart = False AndAlso args.Length > 1 Then
            'This loads a project if it was started via Windows Explorer
            Dim fileExists As Boolean = False
            For i As Integer = 1 To args.Length - 1
                Dim pth As String = args(i)
                'Only attempt to open it if it is an Aegis project file.
                If IO.File.Exists(pth) AndAlso String.Compare(IO.Path.GetExtension(pth), ProjectConstants.ProjectFileExtension, ignoreCase:=True) = 0 Then
                    Dim tmpfname As String = pth
                    If Global.ad.Main.Main5 IsNot Nothing Then Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Loading_Project
                    ' A project from a newer release, or one with an unsupported stored version,
                    ' is reported and the next argument is tried; other exceptions propagate. The
                    ' first file that loads ends the loop.
                    Try
                        myu.ActiveProject = Project.LoadFromFile(tmpfname, Me, myu)
                    Catch ex As calmeZo.Aegis.Base.Exceptions.NewerReleaseOfAegisException
                        CustomMessageBox.ShowOk(Me,
                                                Localizable.Common.str_Failed_to_open_project,
                                                String.Format(Localizable.Common.str_Project_saved_in_newer_version_of_Aegis, ex.ReleaseName),
                                                MessageType.Warning)
                        Continue For
                    Catch ex As calmeZo.Utilities.Serialization.Binary.VersionReadNotSupportedException
                        mys_ShowOrHideNotificationOfExpiringLicences()
                        CustomMessageBox.ShowOk(Me,
                                                Localizable.Common.str_Failed_to_open_project,
                                                String.Format(Localizable.Common.str_Unsupported_version, ex.ObjectName, ex.VersionRead),
                                                MessageType.Warning)
                        Continue For
                    End Try
                    fileExists = True
                    Exit For
                End If
            Next
            ' No argument named a loadable project file, so the user is told and the landing form
            ' is shown as for a plain start.
            If fileExists = False Then
                mys_ShowOrHideNotificationOfExpiringLicences()
                MessageBox.Show(My.Resources.UI_Strings.str_No_valid_project_file_was_detected, "Aegis", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                myp = New LandingForm3(myu)
                AddHandler myp.FormClosed, AddressOf mys_closed
                Me.ShowChildForm(myp)
            Else
                ControlsEnabled = True
            End If
        Else

            myp = New LandingForm3(myu)
            AddHandler myp.FormClosed, AddressOf mys_closed
            Me.ShowChildForm(myp)

        End If

        mys_ShowOrHideNotificationOfExpiringLicences()

        ' Only Pantherware licenses run the dongle expiry and trial warnings on startup.
        If AegisLicenseManager.LicenseType = LicenseFileType.LicenseType.Pantherware Then
            mys_AegisKeyStateDetected(Me, New AegisKeyStateEventArgs(AegisLicenseManager.DongleLicenseManager.AegisDongleKeyState))
        End If

        If param_io_restart = True Then
            Logger.Information("Exiting mys_RedoStartupDisplay(false).")
        Else
            Logger.Debug("Exiting mys_RedoStartupDisplay().")
        End If
    End Sub

    ''' <summary>
    ''' Drops the reference to the landing form once that form has closed.
    ''' </summary>
    Private Sub mys_closed(sender As Object, e As FormClosedEventArgs)
        myp = Nothing

    End Sub
#Region " Licence notices and analyzer tools "

    ''' <summary>The dongle dialog is shown: it comes above the start's splash.</summary>
    Private Sub m_DongleMessageFormLoaded(sender As Object, e As EventArgs)
        If Global.ad.Main.Main5 IsNot Nothing Then Global.ad.Main.Main5.TopMost = False
        TryCast(sender, Form)?.Activate()
    End Sub

    ''' <summary>The field commands follow the analyzer licence's Fields option.</summary>
    Private Sub m_ApplyCustomFields(enabled As Boolean)
        btn_mesh_field.Enabled = enabled
        btn_create_field.Enabled = enabled
        btn_delete_field.Enabled = enabled
    End Sub

    ''' <summary>No ribbon command stands for auto fit: the state is only logged.</summary>
    Private Sub m_ApplyAutoFit(enabled As Boolean)
        Logger.Debug("Auto fit enabled: {enabled}", enabled)
    End Sub

    ''' <summary>No ribbon command stands for simulation cases: the state is only logged.</summary>
    Private Sub m_ApplySimulationCase(enabled As Boolean)
        Logger.Debug("Simulation case enabled: {enabled}", enabled)
    End Sub

    ''' <summary>
    ''' Without a licence nothing can expire: the notices of expiring licences are taken down. They
    ''' are shown by OnLicenseExpiryWarning when the licence manager warns.
    ''' </summary>
    Private Sub mys_ShowOrHideNotificationOfExpiringLicences()
        ' The null-conditional check also clears the notices when the settings object itself is
        ' missing.
        If myu?.License Is Nothing Then NotificationManager.ClearAllNotifications()
    End Sub

#End Region

End Class
