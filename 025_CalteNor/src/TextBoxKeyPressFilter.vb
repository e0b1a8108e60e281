Imports CalteNor.Common.BindingComponents

''' <summary>
''' A text cell editor whose typed characters pass the KeyPressEventHandler it is given, as the
''' program's text boxes do; with none, every character passes.
''' </summary>
Public Class TextBoxKeyPressFilter
    Inherits EditControlTextboxX

    Public Property KeyPressEventHandler As IKeyPressEvent

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        If KeyPressEventHandler IsNot Nothing AndAlso Not Char.IsControl(e.KeyChar) Then
            e.Handled = Not KeyPressEventHandler.ValidateCharacter(Text, e.KeyChar, SelectionStart, SelectionLength)
        End If
        MyBase.OnKeyPress(e)
    End Sub

End Class
