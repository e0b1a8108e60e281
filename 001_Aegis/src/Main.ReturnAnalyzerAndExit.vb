' Adds the ribbon form's licence-facing handlers: returning a borrowed analyzer licence, exiting
' with a save prompt and licence check-in, validating the licence at startup, and refreshing it
' from the server. The handlers share the `myu` user object and the static `AegisLicenseManager`,
' and each disables Aegis through `DisableAegis` before it changes licence state. The exit path
' needs a fixed order: save or discard, disable, await the check-in, release the manager's
' resources, then close.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports calmeZo.UI.Controls.Modules
Imports UUBase.Licensing.Entities

Partial Public Class Main
    Inherits Office2007RibbonForm
    Implements IParentForm, INotifyPropertyChanged

    ''' <summary>
    ''' Runs only while the analyzer is currently borrowed; otherwise it just corrects the two
    ''' button states and returns.
    ''' </summary>
    Private Async Sub btn_return_analyzer_Click(sender As Object, e As EventArgs) Handles btn_return_analyzer.Click
        Me.btn_unlock_all.Enabled = False

        Dim GetBorrowedTask = calmeZo.Licensing.Client.Services.LicensingService.Client.IsAnalyzerAvailableAsync()
        Dim IsBorrowed = Await GetBorrowedTask
        ' The buttons stay usable only when a user with licence settings exists and read-only mode
        ' is off; when this is False, both buttons end up disabled whatever the server reports.
        Dim isEnabled As Boolean = myu IsNot Nothing AndAlso myu.LicenseSettings IsNot Nothing AndAlso Not myu.LicenseSettings.ReadOnlyModeOnStartup
        ' Example: with IsBorrowed True and isEnabled True, Borrow is disabled and Return is
        ' enabled.
        Me.btn_borrow_analyzer.Enabled = Not IsBorrowed AndAlso isEnabled
        Me.btn_return_analyzer.Enabled = IsBorrowed AndAlso isEnabled
        If Not IsBorrowed Then
            Return
        End If
        ' Both buttons stay disabled across the awaited server calls, so a second click cannot
        ' start another request.
        Me.btn_borrow_analyzer.Enabled = False

        Me.btn_return_analyzer.Enabled = False

        Dim WebServerStatus = Await calmeZo.Licensing.Client.Services.LicensingService.Client.CheckWebServerStatusAsync
        If WebServerStatus = calmeZo.Licensing.Common.Extensions.WebServerStatus.Offline Then
            MessageBox.Show(Me,
                            My.Resources.UI_Strings.str_AegisIsNotCurrentlyConnectedToTheServerPleaseMakeSureTheServerIsRunningAndYouAreConnectedBeforeAttemptingToUnlockAnAnalyzerLicense,
                            My.Resources.UI_Strings.str_Error,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
            ' When the server is offline, nothing is returned: availability is queried again only
            ' to restore the buttons.
            Dim BorrowedTask = calmeZo.Licensing.Client.Services.LicensingService.Client.IsAnalyzerAvailableAsync()
            Dim srvAnalyzerBorrowed = Await BorrowedTask
            Me.btn_borrow_analyzer.Enabled = Not srvAnalyzerBorrowed AndAlso isEnabled
            Me.btn_return_analyzer.Enabled = srvAnalyzerBorrowed AndAlso isEnabled
            Return
        Else
            Await Aegis.Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.AttemptUnlockAnalyzerLicense()
        End If

        ' Button states come from a fresh server query, not from the earlier value, because the
        ' unlock attempt may have changed it.
        Dim CheckEnableState = Await calmeZo.Licensing.Client.Services.LicensingService.Client.IsAnalyzerAvailableAsync()
        Me.btn_borrow_analyzer.Enabled = Not CheckEnableState AndAlso isEnabled
        Me.btn_return_analyzer.Enabled = CheckEnableState AndAlso isEnabled
        Me.btn_unlock_all.Enabled = True
    End Sub

    ''' <summary>
    ''' The window stays open if the user cancels the save prompt or cancels the access-denied
    ''' dialog. Exceptions from Save other than UnauthorizedAccessException are not caught and leave
    ''' this Async Sub.
    ''' </summary>
    Private Async Sub RequestExit(sender As Object, e As EventArgs)
        If myu.ActiveProject.IsDirty Then
            Dim toSaveProject = HandlePendingChanges(My.Resources.UI_Strings.str_Exiting_Aegis_Save_Changes, My.Resources.UI_Strings.str_Do_you_wish_to_save_the_changes_made_to)
            If toSaveProject = DialogResult.Yes Then
                Try
                    myu.ActiveProject.Save()
                Catch ex As UnauthorizedAccessException
                    Dim btn = ShowAccessDeniedDialog(ex)
                    ' Cancel or Close keeps the app open. Any other button continues the exit
                    ' without a saved project.
                    If btn = ButtonPressed.Cancel OrElse btn = ButtonPressed.Close Then
                        Return
                    End If
                End Try
            ElseIf toSaveProject = DialogResult.Cancel Then
                Return
            Else
                'Mark project not dirty since they don't wish to override any changes.
                myu.ActiveProject.IsDirty = False
            End If
        End If

        DisableAegis()
        ' Awaited before FinalizeExit, so the check-in finishes before the manager's resources are
        ' released.
        Await Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.CheckInAegisLicense(True)
        FinalizeExit()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Aegis starts disabled and becomes fully opaque before the licence check. Any enabling is
    ''' left to ValidateLicenseState.
    ''' </summary>
    Private Async Function ValidateLicenseAsync() As Task
        Logger.Debug(My.Resources.UI_Strings.str_Validating_license)
        ' The status message is written only when that instance exists.
        If Global.ad.Main.Main5 IsNot Nothing Then
            Global.ad.Main.Main5.StatusMessage = My.Resources.UI_Strings.str_Checking_License_Status
        End If

        Logger.Debug(My.Resources.UI_Strings.str_Disabling_all_Aegis_components_by_default)

        DisableAegis()
        Me.Opacity = 1
        Logger.Debug(LicenseHelper.LicenseInformation)
        Logger.Debug(My.Resources.UI_Strings.str_Confirming_user_has_valid_license_for_Aegis)
        Await Licensing.Managers.AegisLicenseManager.ValidateLicenseState
        Logger.Debug(My.Resources.UI_Strings.str_Aegis_is_run_and_ready_to_use)
    End Function

    ''' <summary>
    ''' Async Sub, so callers cannot await the refresh, and its exceptions are not returned to them.
    ''' </summary>
    Private Async Sub RefreshLicense()
        Logger.Debug(My.Resources.UI_Strings.str_Client_refreshing_license)

        Logger.Debug(My.Resources.UI_Strings.str_Updating_the_license_file_stored_on_disk)

        DisableAegis()
        Logger.Debug(My.Resources.UI_Strings.str_Disabling_all_Aegis_components_by_default)
        ' Wraps the licence fetched from the server in a new AegisLicense before storing it on the
        ' user.
        Dim license = Await Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.GetCurrentAegisLicense
        Dim updatedLicense As New AegisLicense(license)

        myu.SetLicense(updatedLicense)

        Logger.Debug(My.Resources.UI_Strings.str_Updating_user_license_file_on_disk)

        ' Automatic renewal is switched off before the application is configured again with the
        ' new licence.
        calmeZo.Licensing.Common.Base.Settings.Instance.AutomaticallyRenewLicenses = False

        Logger.Debug(My.Resources.UI_Strings.str_Setting_automatic_renewal_date_in_the_future)

        Await ConfigAndUnlockLicensedApplicationAsync()

        Logger.Debug(My.Resources.UI_Strings.str_Client_has_successfully_refreshed_the_license_from_the_server)
    End Sub

    ''' <summary>
    ''' The project could not be saved for want of access: the user chooses to exit without saving
    ''' (No) or to stay (Cancel).
    ''' </summary>
    Private Function ShowAccessDeniedDialog(ex As UnauthorizedAccessException) As ButtonPressed
        ' Exit maps to ButtonPressed.No, which RequestExit treats as neither Cancel nor Close, so
        ' the exit continues without saving.
        Dim exitAction = Function() New calmeZo.UI.Controls.Dialogs.CustomActionResult(ButtonPressed.No)
        Dim cancelAction = Function() New calmeZo.UI.Controls.Dialogs.CustomActionResult(ButtonPressed.Cancel)
        Dim buttons As New List(Of calmeZo.UI.Controls.Buttons.CustomButtonDefinition) From {
            New calmeZo.UI.Controls.Buttons.CustomButtonDefinition(My.Resources.UI_Strings.str_Exit, exitAction),
            New calmeZo.UI.Controls.Buttons.CustomButtonDefinition(My.Resources.UI_Strings.str_Cancel, cancelAction)}
        Logger.Error(ex, "The project could not be saved.")
        ' Blocks on `.Result` until the user picks a button. The Cancel action and the Cancel
        ' button, `buttons(1)`, are also passed as extra arguments.
        Return calmeZo.UI.Controls.Dialogs.CustomMessageBox.Show(Me, My.Resources.UI_Strings.str_Error, ex.Message, MessageType.Warning, buttons, cancelAction, Nothing, buttons(1), True, FormStartPosition.CenterParent).Result
    End Function

    ''' <summary>The licence was checked in: the licence manager's monitoring and resources end before the window closes.</summary>
    Private Sub FinalizeExit()
        Licensing.Managers.AegisLicenseManager.ClientServerLicenseManager.DisposeResources()
    End Sub

End Class
