Imports DevComponents.DotNetBar

Public Class CreatePlaneForm

    Public ReadOnly Property PlaneColor As Color

    Public ReadOnly Property PlaneName As String


    Protected Overrides Sub OnClosing(e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        ' Values are copied only on OK. After Cancel or closing the window, PlaneName stays
        ' Nothing and PlaneColor stays Color.Empty.
        If DialogResult = Windows.Forms.DialogResult.OK Then
            _PlaneColor = Me.cp_planeColor.SelectedColor
            _PlaneName = Me.tb_planeName.Text
        End If
    End Sub

    Private Sub btn_ok_Click(sender As System.Object, e As System.EventArgs) Handles btn_ok.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(sender As System.Object, e As System.EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub tb_planeName_TextChanged(sender As System.Object, e As System.EventArgs) Handles tb_planeName.TextChanged
        ' A name of only spaces still enables OK, since only empty text is rejected.
        Me.btn_ok.Enabled = Not String.IsNullOrEmpty(Me.tb_planeName.Text)
    End Sub
End Class
