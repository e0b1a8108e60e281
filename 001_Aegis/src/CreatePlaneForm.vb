' Modal dialog that collects a name and colour for a new plane. The constructor pre-fills both
' controls, the buttons set DialogResult and close, and OnClosing copies the edited values into
' the read-only properties only for OK, so callers should read them after ShowDialog returns OK.
Imports DevComponents.DotNetBar

Public Class CreatePlaneForm

    ''' <summary>
    ''' Stays Color.Empty unless the dialog closed with OK.
    ''' </summary>
    Public ReadOnly Property PlaneColor As Color

    Public ReadOnly Property PlaneName As String

    ''' <summary>The dialog opens with the name and colour proposed for the new plane.</summary>
    Public Sub New(plane_name As String, plane_color As Color)
        InitializeComponent()
        Me.tb_planeName.Text = plane_name
        Me.cp_planeColor.SelectedColor = plane_color
    End Sub


    Protected Overrides Sub OnClosing(e As System.ComponentModel.CancelEventArgs)
        MyBase.OnClosing(e)
        ' Cancel or the window's close box leaves both properties unset.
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
        ' Disables OK for an empty name, so an OK result always carries a non-empty PlaneName.
        Me.btn_ok.Enabled = Not String.IsNullOrEmpty(Me.tb_planeName.Text)
    End Sub
End Class
