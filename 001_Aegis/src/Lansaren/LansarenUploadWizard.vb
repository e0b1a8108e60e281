' Runs the upload wizard for a ring set, with a login page, an export page for choosing the site
' and rings, and a results page. A single LansarenUploadController is built in the constructor and
' handed to each page's control, and its events decide when Next is enabled. Leaving the export
' page with Next starts the upload under a fresh CancellationTokenSource kept in _cts. While _cts
' is set, Finish and Cancel stop the upload instead of closing the form.
Imports Aegis.Lansaren.Controllers
Imports DevComponents.DotNetBar
Imports System.Threading
Imports Lansaren.Api.Services
Imports System.ComponentModel
Imports Lansaren.Data.Entities

Namespace Lansaren
Public Class LansarenUploadWizard
    Private WithEvents _controller As LansarenUploadController
    ''' <summary>
    ''' Set only while an upload is being awaited. Nothing means no upload is running, which is how
    ''' CancelExport chooses between closing the form and cancelling.
    ''' </summary>
    Private _cts As CancellationTokenSource

    ''' <summary>The upload of the ring set's rings: sign in, choose the site and rings, upload.</summary>
    Public Sub New(ringSet As RingSet)
        InitializeComponent()
        _controller = New LansarenUploadController(ringSet)
        SetupWizardPages()
        ' Finish and Cancel share one handler, so the same button acts as Stop during an upload
        ' and as Close afterwards.
        AddHandler LansarenWizard.FinishButtonClick, AddressOf CancelExport
        AddHandler LansarenWizard.CancelButtonClick, AddressOf CancelExport
        AddHandler LansarenWizard.HelpButtonClick, AddressOf LansarenWizardPage_HelpButtonClicked
    End Sub

    Private Sub CancelExport(sender As Object, e As CancelEventArgs)
        If _cts Is Nothing Then
            Me.Close()
            Return
        End If
        ' Finish stays disabled and relabelled until the awaited upload returns and the
        ' page-changing handler relabels it Close.
        LansarenWizard.FinishButtonText = My.Resources.UI_Strings.str_Stopping
        LansarenWizard.FinishButtonControl.Enabled = False
        _cts.Cancel()
    End Sub

    Private Sub SetupWizardPages()
        LansarenLoginControl.Initialize(_controller)
        ExportSelectRingsControl.SetController(_controller)
        ExportResultsControl.SetController(_controller)
        AddHandler _controller.SelectRingsController.RingsSelected, AddressOf RingSelectRingsController_RingsSelected
    End Sub

    Private Sub RingSelectRingsController_RingsSelected(sender As Object, e As EventArgs)
        ' Next needs a ring selection without duplicates and a site id above zero.
        LansarenWizard.NextButtonControl.Enabled = _controller.SelectRingsController.RingsAreSelected AndAlso _controller.DuplicateItemsSelected = False AndAlso _controller.LansarenSiteId > 0
    End Sub

    Private Sub LansarenWizardPageChanged(sender As Object, e As DevComponents.DotNetBar.WizardPageChangeEventArgs) Handles LansarenWizard.WizardPageChanged
        If e.NewPage Is LansarenWizardExportPage Then
            ' On reaching the export page, Next needs at least one site, a ring selection and no
            ' duplicates. The site id is checked only by the selection and property-change
            ' handlers.
            LansarenWizard.NextButtonControl.Enabled = _controller.Sites.Any AndAlso _controller.SelectRingsController.RingsAreSelected AndAlso _controller.DuplicateItemsSelected = False
        End If
        If e.NewPage Is LansarenWizardResultsPage Then
            ExportResultsControl.UploadCircleProgressBar.Visible = True
            ExportResultsControl.UploadProgressLabel.Visible = True
            ExportResultsControl.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' As an Async Sub, this handler returns to the wizard at the Await, so the move to the results
    ''' page goes ahead while the upload still runs.
    ''' </summary>
    Private Async Sub LansarenWizardPageChanging(sender As Object, e As DevComponents.DotNetBar.WizardCancelPageChangeEventArgs) Handles LansarenWizard.WizardPageChanging
        LansarenWizard.NextButtonControl.Enabled = LansarenService.AuthenticationService.IsAuthenticated
        If _controller Is Nothing Then Return
        If e.OldPage Is LansarenWizardLoginPage AndAlso e.PageChangeSource = eWizardPageChangeSource.NextButton Then
            ' Next from the login page always lands on the export page, whose Next button is
            ' relabelled Upload.
            e.NewPage = LansarenWizardExportPage
            LansarenWizard.NextButtonControl.Text = My.Resources.UI_Strings.str_Upload
            LansarenWizard.BackButtonControl.Text = My.Resources.UI_Strings.str_Back
        ElseIf e.OldPage Is LansarenWizardExportPage AndAlso e.PageChangeSource = eWizardPageChangeSource.NextButton Then
            LansarenWizard.FinishButtonText = My.Resources.UI_Strings.str_Stop
            _cts = New CancellationTokenSource()
            Await _controller.ExportRings(_cts.Token)
            ' Clearing the source after the await makes later Finish or Cancel clicks close the
            ' form.
            _cts = Nothing
            LansarenWizardResultsPage.FinishButtonEnabled = eWizardButtonState.Auto
            LansarenWizard.FinishButtonText = My.Resources.UI_Strings.str_Close
        ElseIf e.OldPage Is LansarenWizardResultsPage AndAlso e.PageChangeSource = eWizardPageChangeSource.BackButton Then
            LansarenWizard.NextButtonControl.Text = My.Resources.UI_Strings.str_Upload
        ElseIf e.OldPage Is LansarenWizardExportPage AndAlso e.PageChangeSource = eWizardPageChangeSource.BackButton Then
            LansarenWizard.NextButtonControl.Text = My.Resources.UI_Strings.str_Next
        End If
    End Sub

    Private Sub _controller_PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Handles _controller.PropertyChanged
        If e.PropertyName = NameOf(_controller.DuplicateItemsSelected) Then
            ' The rule is re-checked only when the duplicate flag changes while the export page is
            ' showing.
            If LansarenWizard.SelectedPage Is LansarenWizardExportPage Then
                LansarenWizard.NextButtonControl.Enabled =
                    _controller.SelectRingsController.RingsAreSelected AndAlso _controller.DuplicateItemsSelected = False _
                    AndAlso _controller.LansarenSiteId > 0
            End If
        End If
    End Sub

    Private Sub LansarenWizardPage_HelpButtonClicked(sender As Object, e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_CONTROL_UPLOAD_TO_LANSAREN_CORE)
    End Sub

    Private Sub OnAuthenticationChanged(loginStatus As LoginStatus) Handles _controller.AuthenticationEvent
        AuthenticationChanged()
    End Sub

    Private Sub AuthenticationChanged()
        ' Invoke runs the update on the form's UI thread, so the event can be raised from any
        ' thread.
        Me.Invoke(Sub() LansarenWizard.NextButtonControl.Enabled = LansarenService.AuthenticationService.IsAuthenticated)
    End Sub
End Class
End Namespace
