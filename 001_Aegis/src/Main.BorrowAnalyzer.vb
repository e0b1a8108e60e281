' Handles the licensing buttons on the main form's ribbon. The analyzer handler asks the licensing
' client whether the analyzer is available. If it is not, it checks that the web server is online,
' tries to lock the analyzer licence and asks again. Every answer sets the borrow and return
' buttons, and the user's licence settings can keep both off. The other handlers each await or
' make a single licensing or help call.
Imports System.ComponentModel
Imports Aegis.Licensing.Managers
Imports DevComponents.Charting
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports DevComponents.DotNetBar.Metro
Imports calmeZo.Aegis.Base
Imports calmeZo.GlobalResources
Imports calmeZo.Licensing.Client.Services
Imports calmeZo.Licensing.Common.Enums
Imports calmeZo.Licensing.Common.Extensions
Imports calmeZo.Licensing.Common.Models
Imports Microsoft.Win32

Partial Public Class Main
    Inherits Office2007RibbonForm
    Implements IParentForm, INotifyPropertyChanged

    Private Async Sub btn_borrow_analyzer_Click(
                          ByVal sender As Object,
                          ByVal e As EventArgs) Handles btn_borrow_analyzer.Click

        Dim bin As Boolean
        Dim canEdit As Boolean

        Me.btn_unlock_all.Enabled = False

        bin = Await LicensingService.Client.IsAnalyzerAvailableAsync()
        ' This is False when myu or its LicenseSettings is Nothing, or when ReadOnlyModeOnStartup
        ' is set, and it gates both buttons in every state below.
        canEdit = myu?.LicenseSettings IsNot Nothing AndAlso Not myu.LicenseSettings.ReadOnlyModeOnStartup
        ' Borrow and return are mutually exclusive by availability: with bin True and canEdit
        ' True, borrow turns off and return turns on.
        Me.btn_borrow_analyzer.Enabled = Not bin AndAlso canEdit
        Me.btn_return_analyzer.Enabled = bin AndAlso canEdit
        ' An analyzer that is already available needs no lock, so the handler stops with the
        ' buttons just set.
        If bin Then

            Exit Sub

        End If

        ' Both buttons stay off while the server check and lock are awaited, so a further click
        ' cannot start a second attempt.
        Me.btn_borrow_analyzer.Enabled = False
        Me.btn_return_analyzer.Enabled = False

        Dim status = Await LicensingService.Client.CheckWebServerStatusAsync
        If status = WebServerStatus.Offline Then

            MessageBox.Show(Me, My.Resources.UI_Strings.str_AegisIsNotCurrentlyConnectedToTheServerPleaseMakeSureTheServerIsRunningAndYouAreConnectedBeforeAttemptingToLockAnAnalyzerLicense, My.Resources.UI_Strings.str_Error, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Availability is read again here so the buttons match the current state rather than
            ' the state before the failed check.
            bin = Await LicensingService.Client.IsAnalyzerAvailableAsync()
            Me.btn_borrow_analyzer.Enabled = Not bin AndAlso canEdit
            Me.btn_return_analyzer.Enabled = bin AndAlso canEdit
            Exit Sub

        End If

        Await AegisLicenseManager.ClientServerLicenseManager.AttemptLockAnalyzerLicense()
        ' The result comes from a fresh query rather than from the lock call, so a failed lock
        ' leaves bin False and turns borrow back on.
        bin = Await LicensingService.Client.IsAnalyzerAvailableAsync()

        Me.btn_borrow_analyzer.Enabled = Not bin AndAlso canEdit
        Me.btn_return_analyzer.Enabled = bin AndAlso canEdit
        Me.btn_unlock_all.Enabled = True

    End Sub

    ''' <summary>Gathers the licensing logs for support, as the licensing wizard's contact links do.</summary>
    Private Async Sub btn_contact_licensing_support_Click(sender As Object, e As EventArgs) Handles btn_contact_licensing_support.Click
        Await AegisLicenseManager.ClientServerLicenseManager.ContactSupport()
    End Sub

    ''' <summary>Gives every borrowed licence back to the server: the licence is checked in, as the user's check-out does.</summary>
    Private Async Sub btn_unlock_all_Click(sender As Object, e As EventArgs) Handles btn_unlock_all.Click
        Await AegisLicenseManager.ClientServerLicenseManager.CheckInAegisLicense(True)
    End Sub

    ''' <summary>Borrows the designer licence through the licensing wizard's check-out, as the Connect button does.</summary>
    Private Sub btn_borrow_designer_Click(sender As Object, e As EventArgs) Handles btn_borrow_designer.Click
        CompleteLicenseManagerSetup(True, True)
    End Sub

    ''' <summary>Opens the program's help, as the Help tab's topics button does.</summary>
    Private Sub btn_licensing_help_Click(sender As Object, e As EventArgs) Handles btn_licensing_help.Click
        AegisHelp.ShowHelp()
    End Sub

End Class
