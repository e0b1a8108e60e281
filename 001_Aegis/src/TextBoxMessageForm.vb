' Modal error dialog that shows a short message with a red error icon above a text box holding the
' longer detail, closed by its OK button.
Imports DevComponents.DotNetBar

Public Class TextBoxMessageForm

    Public Shared Sub ShowMessage(ByVal owner As IWin32Window, text As String, caption As String, messages As String)
        Using dlg = New TextBoxMessageForm

            dlg.Text = caption
            dlg.MessageTextBox.Text = messages

            dlg.lblMessage.Text = text
            dlg.lblMessage.Image = My.Resources.error_red_24x24
            dlg.ShowDialog(owner)
        End Using
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
End Class
