''' <summary>
''' Toggles Enabled on each CalteNor.DoubleUnitInput3 reached by walking the form's controls in tab
''' order.
''' </summary>
Public Class DUITestingForm
    Private Sub ButtonX1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonX1.Click
        Dim Ctrl As Control
        Ctrl = Me.GetNextControl(Me, True)
        While Not Ctrl Is Nothing
            ' Each match flips on its own, so mixed states stay mixed.
            If TypeOf Ctrl Is CalteNor.DoubleUnitInput3 Then Ctrl.Enabled = Not Ctrl.Enabled
            Ctrl = Me.GetNextControl(Ctrl, True)
        End While
    End Sub
End Class
