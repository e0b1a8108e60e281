Imports UUBase.Licensing.Interfaces.Dongle

''' <summary>
''' The dongle licence dialog as the main form uses it (Main.DongleAndLicenseNotices.vb: its message, the key it was shown
''' for, and the event once it is shown). The dialog's key search, request and update buttons
''' (DongleLicenseIssueForm.vb) stay out of the build: they need the dongle licence classes
''' (DongleLicense, RSAHelper, UserLicenseInformation), which are not written.
''' </summary>
Partial Class DongleLicenseIssueForm

    Public Event FormFinishedLoading(ByVal sender As Object, ByVal e As EventArgs)
    Public Property CurrentKey As IAegisKeyState

    ''' <summary>The message tells why the dialog is shown.</summary>
    Public Sub New(message As String)
        InitializeComponent()
        MessageLabel.Text = message
    End Sub

    Protected Overrides Sub OnShown(e As EventArgs)
        MyBase.OnShown(e)
        RaiseEvent FormFinishedLoading(Me, e)
    End Sub

End Class
