Imports System.ComponentModel
Public Class RingsetProperties2

    Dim mComments As String
    Dim mID As String
    Dim thisRingset As RingSet
    Dim ok As Boolean

    Public Sub cancelbuttonpressed(sender As Object, e As System.EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub

    Public Sub okbuttonpressed(sender As Object, e As System.EventArgs) Handles btn_ok.Click
        ' Set before Close so that anything run while the form closes can tell OK from Cancel.
        Me.ok = True
        Me.Close()
    End Sub

    Public Sub AppyChanges(sender As Object, e As System.EventArgs)
        If ok = False Then
            thisRingset.Comments = mComments
            ' A null or empty ID leaves the ring set's current ID unchanged.
            If Not String.IsNullOrEmpty(mID) Then
                thisRingset.ID = mID
            End If
        End If
    End Sub

    Private Sub RingsetProperties2_HelpButtonClicked(sender As Object, e As CancelEventArgs)
        AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RING_SET_PROPERTIES_WINDOW)
    End Sub

End Class
