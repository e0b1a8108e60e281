' Provides a sign-in/sign-out panel for a LansarenUploadController and mirrors the authentication
' state in its textboxes, button, status label and progress bar. Initialize must run first. It
' attaches the controller, binds the username box to the controller's Username, and sets the
' starting look from the shared authentication service. After that, the controller's
' AuthenticationEvent drives every state change through UpdateComponentBasedOnLoginStatus. The
' button's action is chosen from IsAuthenticated at click time.
Imports Aegis.Lansaren.Controllers
Imports Lansaren.Api.Services

Namespace Lansaren.Controls
Partial Public Class LansarenLoginControl

#Region "Directives"

    Private WithEvents _controller As LansarenUploadController

#End Region

#Region "Eventhandler"

    ''' <summary>
    ''' Assigning the WithEvents field hooks up the AuthenticationEvent handlers. The starting
    ''' status is read from the service because a session that is already signed in raises no event.
    ''' </summary>
    Public Sub Initialize(lansarenUploadController As LansarenUploadController)
        _controller = lansarenUploadController
        InitializeDatabindings()

        If LansarenService.AuthenticationService.IsAuthenticated Then
            UpdateComponentBasedOnLoginStatus(LoginStatus.Authenticated)
        Else
            UpdateComponentBasedOnLoginStatus(LoginStatus.NotAuthenticated)
        End If

    End Sub
    Private Sub InitializeDatabindings()

        ' Clearing first means a repeated Initialize does not add a second Text binding.
        UsernameTextbox.DataBindings.Clear()
        ' With OnValidation, the controller's Username is updated only when the textbox validates,
        ' not on each keystroke.
        UsernameTextbox.DataBindings.Add(New System.Windows.Forms.Binding("Text", _controller, "Username", False, System.Windows.Forms.DataSourceUpdateMode.OnValidation))
    End Sub
    Private Sub _controller_AuthenticationEventEvent(status As LoginStatus) Handles _controller.AuthenticationEvent
        UpdateComponentBasedOnLoginStatus(status)
    End Sub

    Private Sub controller_AuthenticationEvent(status As LoginStatus) Handles _controller.AuthenticationEvent
        UpdateComponentBasedOnLoginStatus(status)
    End Sub


    Private Sub UpdateComponentBasedOnLoginStatus(status As LoginStatus)
        ' The credentials can be edited only in NotAuthenticated or ErrorAuthenticating. They are
        ' locked while signing in and once signed in.
        UsernameTextbox.Enabled = status = LoginStatus.NotAuthenticated OrElse status = LoginStatus.ErrorAuthenticating
        PasswordTextbox.Enabled = UsernameTextbox.Enabled
        If status = LoginStatus.Authenticated Then
            SignInOutButton.Text = My.Resources.UI_Strings.str_Sign_Out
        Else
            SignInOutButton.Text = My.Resources.UI_Strings.str_Sign_In
        End If

        ' The progress bar is hidden only in NotAuthenticated. Every other status shows it with a
        ' matching Status.
        CircularProgressBar.Visible = Not status = LoginStatus.NotAuthenticated
        ' The label is cleared on every status, so an error text stays only while the status is
        ' ErrorAuthenticating.
        ErrorLabel.Text = String.Empty

        Select Case status

            Case LoginStatus.NotAuthenticated
                StatusLabel.Text = My.Resources.UI_Strings.str_Not_Authenticated

            Case LoginStatus.Authenticated

                CircularProgressBar.Status = calmeZo.UI.Controls.Modules.CircularProgressBarStatus.Success
                StatusLabel.Text = My.Resources.UI_Strings.str_Authenticated

            Case LoginStatus.ErrorAuthenticating

                CircularProgressBar.Status = calmeZo.UI.Controls.Modules.CircularProgressBarStatus.Fail
                StatusLabel.Text = My.Resources.UI_Strings.str_Error_Authenticating
                ErrorLabel.Text = _controller.AuthenticationError

            Case LoginStatus.StartAuthentication
                CircularProgressBar.Status = calmeZo.UI.Controls.Modules.CircularProgressBarStatus.InProgress
                StatusLabel.Text = My.Resources.UI_Strings.str_Authenticating
            Case Else

        End Select
        ' The button stays disabled while sign-in is in progress or either box is empty.
        SignInOutButton.Enabled = status <> LoginStatus.StartAuthentication AndAlso Not String.IsNullOrEmpty(UsernameTextbox.Text) AndAlso Not String.IsNullOrEmpty(PasswordTextbox.Text)


    End Sub

    Private Sub UsernameTextbox_TextChanged(sender As Object, e As EventArgs) Handles UsernameTextbox.TextChanged
        If LansarenService.AuthenticationService.IsAuthenticated Then
            PasswordTextbox.Text = UsernameTextbox.Text
        End If
        SignInOutButton.Enabled = Not String.IsNullOrEmpty(UsernameTextbox.Text) AndAlso Not String.IsNullOrEmpty(PasswordTextbox.Text)

    End Sub

    Private Sub PasswordTextbox_TextChanged(sender As Object, e As EventArgs) Handles PasswordTextbox.TextChanged
        SignInOutButton.Enabled = Not String.IsNullOrEmpty(UsernameTextbox.Text) AndAlso Not String.IsNullOrEmpty(PasswordTextbox.Text)

    End Sub
    Private Async Sub SignInOutButton_Click(sender As Object, e As EventArgs) Handles SignInOutButton.Click
        ' Clearing both boxes after sign-out fires their TextChanged handlers, which disables the
        ' button until new credentials are typed.
        If LansarenService.AuthenticationService.IsAuthenticated Then
            _controller.SignOut()
            UsernameTextbox.Text = String.Empty
            PasswordTextbox.Text = String.Empty
        Else
            ' Status updates during sign-in come back through AuthenticationEvent rather than from
            ' this call.
            Await _controller.SignIn(UsernameTextbox.Text, PasswordTextbox.Text)

        End If
    End Sub


#End Region

End Class
End Namespace
