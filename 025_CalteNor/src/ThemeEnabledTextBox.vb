' Whenever ReadOnly changes, sets BackColor before the base handlers run: Nothing (Color.Empty) if
' editable, light blue under Office2007Blue if read-only, otherwise grey.
Partial Public Class ThemeEnabledTextBox

    Protected Overrides Sub OnReadOnlyChanged(e As System.EventArgs)
        UpdateTextboxBackColor()
        MyBase.OnReadOnlyChanged(e)
    End Sub
    Protected Overridable Sub UpdateTextboxBackColor()
        If (Not Me.ReadOnly) Then
            BackColor = Nothing
        Else
            Select Case (DevComponents.DotNetBar.StyleManager.Style)
                Case DevComponents.DotNetBar.eStyle.Office2007Blue
                    BackColor = Color.FromArgb(215, 226, 239)
                Case Else
                    BackColor = Color.FromArgb(227, 227, 233)
            End Select
        End If
    End Sub

End Class
