' Extends the grid context menu with check and uncheck buttons, whose click handlers re-raise each
' click as CheckPressed or UnCheckPressed, passing the original sender and arguments on to
' subscribers.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid

Public Class RowCheckingContextMenu
    Inherits BasicGridContextMenu


    Protected _rowCheck As ButtonItem
    Protected _rowUnCheck As ButtonItem

    Event CheckPressed(ByVal sender As Object, ByVal e As EventArgs)
    Event UnCheckPressed(ByVal sender As Object, ByVal e As EventArgs)

    Private Sub RowCheck_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent CheckPressed(sender, e)
    End Sub

    Private Sub RowUnCheck_Click(ByVal sender As Object, ByVal e As EventArgs)
        RaiseEvent UnCheckPressed(sender, e)
    End Sub
End Class
