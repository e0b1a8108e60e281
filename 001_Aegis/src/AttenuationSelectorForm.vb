' A dialog for choosing one attenuation controller from the list view lv_controllers. Each row is
' a ListViewItem1 that carries its controller, and every selection change copies that controller
' into _SelectedController and turns btn_ok on or off. OK and Cancel set DialogResult before
' closing, so the caller checks the result and then reads SelectedController.
Imports System.Collections.ObjectModel

Public Class AttenuationSelectorForm
    Inherits Aegis.ChildFormSuperClass

    Private Class ListViewItem1
        Inherits ListViewItem

        Public ReadOnly Property Controller As AttenuationController
    End Class

    Private _Controllers As ObservableCollection(Of AttenuationController)
    Private _SelectedController As AttenuationController

    Public ReadOnly Property SelectedController As AttenuationController
        Get
            Return _SelectedController
        End Get
    End Property

    Public Sub lv_controllers_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lv_controllers.SelectedIndexChanged
        If lv_controllers.SelectedItems.Count <> 0 Then
            ' DirectCast expects every row in lv_controllers to be a ListViewItem1; a plain
            ' ListViewItem here throws InvalidCastException. Only the first selected row is used.
            _SelectedController = DirectCast(lv_controllers.SelectedItems(0), ListViewItem1).Controller
            btn_ok.Enabled = True
        Else
            ' Clearing the field together with disabling OK keeps SelectedController Nothing
            ' whenever no row is selected.
            _SelectedController = Nothing
            btn_ok.Enabled = False
        End If
    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        DialogResult = DialogResult.Cancel
        Close()
    End Sub
End Class
