' Extends the DotNetBar text box item with a ValueUpdated event that listeners can treat as a
' commit signal.
Imports System.Windows.Forms
Imports DevComponents.DotNetBar

Public Class CustomTextBoxItem
    Inherits DevComponents.DotNetBar.TextBoxItem

    Public Event ValueUpdated(ByVal sender As Object, ByVal e As EventArgs)


    Private Sub RaiseValueUpdatedEvent(ByVal sender As Object, ByVal e As KeyEventArgs)
        ' Any key other than Enter is ignored, so typing alone never raises the event.
        If (e.KeyCode <> Keys.Enter) Then
            Return
        End If

        RaiseEvent ValueUpdated(Me, New EventArgs())
    End Sub

    Private Sub RaiseValueUpdatedEvent(ByVal sender As Object, ByVal e As EventArgs)
        ' This handler raises the event unconditionally.
        RaiseEvent ValueUpdated(Me, New EventArgs())
    End Sub

End Class
