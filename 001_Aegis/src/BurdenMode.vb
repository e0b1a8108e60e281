''' <summary>
''' Lets the user pick true or standard burdens; the choice is written to the shared theme setting
''' only when OK is clicked, and Cancel closes the dialog without changing it.
''' </summary>
Public Class BurdenMode
    Inherits ChildFormSuperClass

    Public Sub New(globalSettings As GlobalSettings)
        MyBase.New(globalSettings)
        InitializeComponent()
        ' The radio buttons open on the burden kind now in use.
        rd_true.Checked = _global.Theme.UseTrueBurdens
        rd_standard.Checked = Not _global.Theme.UseTrueBurdens
    End Sub

#Region " Event Handler "

    Private Sub btn_OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_OK.Click
        ' Reading only rd_true is enough, because the two buttons open as opposites.
        _global.Theme.UseTrueBurdens = rd_true.Checked()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

End Class
