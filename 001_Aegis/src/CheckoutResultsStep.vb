' Checks out the Designer and Analyzer license modules that the client-server license manager must
' maintain and does not already hold. It then reads back which modules are still missing or
' expired and sets each module's progress ring to Success or Fail. If the Designer is still
' missing, the run ends by raising DisplayErrorTextRequest. Otherwise it raises LicensesCheckedOut
' with an Analyzer warning or an empty string. ShowControl and the retry labels reset the rings
' and labels before CheckoutLicenses runs.
Imports Aegis.Licensing.EventArguments
Imports Aegis.Licensing.LicensingEnums
Imports Aegis.Licensing.Managers
Imports calmeZo.Licensing.Common.Extensions
Imports calmeZo.Licensing.Common.Models
Imports calmeZo.Licensing.Client.Services
Imports calmeZo.UI.Controls.Modules
Imports Serilog

Public Class CheckoutResultsStep

    ''' <summary>
    ''' Raised at the end of every run that got a Designer license; the message is empty when the
    ''' Analyzer also succeeded.
    ''' </summary>
    Public Event LicensesCheckedOut As EventHandler(Of SimpleMessageEventArgs)
    ''' <summary>
    ''' Raised instead of LicensesCheckedOut when the Designer is still missing or expired.
    ''' </summary>
    Public Event DisplayErrorTextRequest As EventHandler(Of SimpleMessageEventArgs)

    Private Shared _logger As ILogger
    ''' <summary>
    ''' Created on first access and then shared by all instances, since the backing field is Shared.
    ''' </summary>
    Private Shared ReadOnly Property Logger As ILogger
        Get
            If _logger Is Nothing Then
                _logger = calmeZo.Utilities.Logging.LogManager.GetLogger(Of CheckoutResultsStep)
            End If
            Return _logger
        End Get
    End Property

#Region "Public Methods"
    ''' <summary>
    ''' Resets the labels but hides both progress rings, because show_progress is False.
    ''' </summary>
    Public Sub ConnectionFailedSetup()
        ShowControl(False)
    End Sub
    Public Sub ShowControl(Optional show_progress As Boolean = True)
        ShowLabels(show_progress)
        SetControlAsProcessing(show_progress, False)
    End Sub
    ''' <summary>
    ''' Puts the Designer ring back to InProgress and hides its retry label, so a later failure can
    ''' show them again.
    ''' </summary>
    Private Sub ShowLabels(Optional show_progress As Boolean = True)
        lbl_designer_retry.Visible = False
        progress_designer.Status = CircularProgressBarStatus.InProgress
        progress_designer.Visible = show_progress
    End Sub
    ''' <summary>
    ''' When hide_all is True, the Analyzer label and ring are shown even if the Analyzer is not
    ''' maintained or show_progress is False.
    ''' </summary>
    Private Sub SetControlAsProcessing(Optional show_progress As Boolean = True, Optional hide_all As Boolean = False)
        lbl_analyzer_retry.Visible = False
        lbl_analyzer.Visible = If(AegisLicenseManager.ClientServerLicenseManager.ModulesToMaintain.HasFlag(AegisLicenseModules.Analyzer), True, hide_all)
        progress_analyzer.Status = CircularProgressBarStatus.InProgress
        progress_analyzer.Visible = If(AegisLicenseManager.ClientServerLicenseManager.ModulesToMaintain.HasFlag(AegisLicenseModules.Analyzer) AndAlso show_progress, True, hide_all)
    End Sub
    Public Async Function CheckoutLicenses() As Task
        Dim license_type_to_check_out As New calmeZo.Licensing.Common.Models.LicenseModules
        Dim license_checkout_result As AegisLicenseModules
        Dim error_text_to_show As String

        ' Designer is requested only when no Analyzer-or-Designer-only license is held already.
        If AegisLicenseManager.ClientServerLicenseManager.ModulesToMaintain.HasFlag(AegisLicenseModules.Designer) AndAlso Not Await LicensingService.Client.HasAnalyzerOrDesignerOnlyLicenseAsync() Then
            license_type_to_check_out.DesignerModule = DesignerModule.DesignerModule
        End If
        If AegisLicenseManager.ClientServerLicenseManager.ModulesToMaintain.HasFlag(AegisLicenseModules.Analyzer) AndAlso Not Await LicensingService.Client.IsAnalyzerAvailableAsync() Then
            license_type_to_check_out.AnalyzerModule = AnalyzerModule.AnalyzerModule
        End If

        Logger.Debug("Attempting to check out modules - modules: {Modules}", license_type_to_check_out)
        ' With nothing to request, the certificates are still processed, so the missing-modules
        ' check below sees current licenses.
        If license_type_to_check_out.DesignerModule = DesignerModule.DesignerModule OrElse license_type_to_check_out.AnalyzerModule = AnalyzerModule.AnalyzerModule Then
            Await LicensingService.Client.CheckOutAsync(license_type_to_check_out)
        Else
            Logger.Debug("Refreshing Licenses")
            Await LicensingService.Client.ProcessCertificatesAsync()
        End If

        ' Flags of the maintained modules still missing or expired after the checkout; zero means
        ' every module is held.
        license_checkout_result = Await AegisLicenseManager.ClientServerLicenseManager.GetMissingOrExpiredModules()
        error_text_to_show = String.Empty

        ' Example: a result of Designer plus Analyzer fails both rings, but only the Designer
        ' retry label is shown.
        If license_checkout_result.HasFlag(AegisLicenseModules.Designer) Then
            lbl_designer_retry.Visible = True
            progress_designer.Status = CircularProgressBarStatus.Fail
            Logger.Debug("Designer can't be checked out")
            If license_checkout_result.HasFlag(AegisLicenseModules.Analyzer) Then
                Logger.Debug("Analyzer can't be checked out")
                progress_analyzer.Status = CircularProgressBarStatus.Fail
            End If
            error_text_to_show = My.Resources.UI_Strings.str_AegisWasUnableToBorrowADesignerLicenseFromTheServerPleaseCheckThatTheServerHasLicensesAvailableThenClickRetryToTryAgain
            RaiseEvent DisplayErrorTextRequest(Me, New SimpleMessageEventArgs(
                $"{error_text_to_show}{Environment.NewLine}{My.Resources.UI_Strings.str_ContactAegisSupport} {My.Resources.UI_Strings.str_OrCloseThisFormToProceedWithAegisInALimitedCapacity}"))
            ' Leaving here skips LicensesCheckedOut and keeps the Designer ring at Fail.
            Exit Function
        ElseIf license_checkout_result <> 0 AndAlso license_checkout_result.HasFlag(AegisLicenseModules.Analyzer) Then
            Logger.Debug("Analyzer can't be checked out")
            lbl_analyzer_retry.Visible = True
            progress_analyzer.Status = CircularProgressBarStatus.Fail
            error_text_to_show = My.Resources.UI_Strings.str_AegisCouldNotBorrowAValidAnalyzerLicensePleaseClickRetryIfYouWouldLikeToTryAgainOrFinishIfYouWouldLikeToProceedWithJustABasicDesignerLicense
        End If

        ' Any path that reaches this point has the Designer, so its ring is marked Success.
        lbl_designer_retry.Visible = False
        progress_designer.Status = CircularProgressBarStatus.Success

        ' If this check fails, the Analyzer ring is left at Fail or InProgress.
        If Await LicensingService.Client.IsAnalyzerAvailableAsync() AndAlso AegisLicenseManager.ClientServerLicenseManager.ModulesToMaintain.HasFlag(AegisLicenseModules.Analyzer) Then
            progress_analyzer.Status = CircularProgressBarStatus.Success
        End If

        ' Support contact text is appended only when there is an Analyzer warning; otherwise the
        ' message is empty.
        Dim license_checked_out_message_to_send As String = If(String.IsNullOrWhiteSpace(error_text_to_show), String.Empty, $"{error_text_to_show}{Environment.NewLine}{My.Resources.UI_Strings.str_ContactAegisSupport}")
        RaiseEvent LicensesCheckedOut(Me, New SimpleMessageEventArgs(license_checked_out_message_to_send))
    End Function


#End Region

#Region "Control Events"

    Private Async Sub lbl_analyzer_retry_Click(sender As Object, e As EventArgs) Handles lbl_analyzer_retry.Click
        ' The retry does nothing once the Analyzer is available.
        If Not Await LicensingService.Client.IsAnalyzerAvailableAsync() Then
            Logger.Debug("Retrying analyzer check out")
            ' Passing True for hide_all forces the Analyzer label and ring to show during the
            ' retry.
            SetControlAsProcessing(True, True)
            Await Me.CheckoutLicenses()
        End If
    End Sub

    Private Async Sub lbl_designer_retry_Click(sender As Object, e As EventArgs) Handles lbl_designer_retry.Click
        ' The retry does nothing when an Analyzer-or-Designer-only license is already held.
        If Not Await LicensingService.Client.HasAnalyzerOrDesignerOnlyLicenseAsync() Then
            Logger.Debug("Retrying designer check out")
            Logger.Debug("Missing or expired modules: {Modules}", AegisLicenseManager.ClientServerLicenseManager.GetMissingOrExpiredModules())
            ShowLabels(True)
            ' The Analyzer ring is only forced visible when the Analyzer is among the modules to
            ' maintain.
            SetControlAsProcessing(True, AegisLicenseManager.ClientServerLicenseManager.ModulesToMaintain.HasFlag(AegisLicenseModules.Analyzer))
            Await Me.CheckoutLicenses()
        End If
    End Sub


#End Region

End Class
