''' <summary>
''' A dialog that keeps its OK button enabled only while six contact fields all hold text, and
''' reports OK or Cancel to its caller through DialogResult.
''' </summary>
Public Class DongleRequestUpdate


    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Setting DialogResult before Close lets code that showed the dialog modally read which
        ' button ended it.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub textbox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles EmailTextbox.TextChanged, UsernameTextbox.TextChanged, CompanyTextbox.TextChanged, PhoneNumberTextbox.TextChanged, CountryTextbox.TextChanged, DistributorTextbox.TextChanged
        ' Only Length is tested, so a field of spaces counts as filled; emptying any one field
        ' disables OK again.
        OKButton.Enabled = UsernameTextbox.Text.Length > 0 AndAlso EmailTextbox.Text.Length > 0 AndAlso CompanyTextbox.Text.Length > 0 AndAlso PhoneNumberTextbox.Text.Length > 0 AndAlso CountryTextbox.Text.Length > 0 AndAlso DistributorTextbox.Text.Length > 0
    End Sub

End Class
