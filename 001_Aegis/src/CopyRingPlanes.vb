Public Class CopyRingPlanes

    Private m_OkButtonPressed As Boolean

    Public ReadOnly Property GeneratedRings() As System.Collections.Generic.List(Of RingEntity)
        Get
            Return StopeRingTree.GeneratedRings
        End Get
    End Property

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Set before Close so the closing handler keeps the checked rings.
        m_OkButtonPressed = True
        Me.Close()
    End Sub

    Private Sub AbortButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AbortButton.Click
        Me.Close()
    End Sub

    Private Sub Copy_Ring_Plane_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Any close without pressing OK clears the tree's ring selection.
        If m_OkButtonPressed = False Then
            StopeRingTree.DeSelectRings()
        End If
    End Sub
End Class
