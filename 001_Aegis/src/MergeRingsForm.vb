''' <summary>
''' A dialog that hands the user's choices to its view model: the combo box selection sets the
''' primary ring, and the buttons run the action on the active project, cancel, or open help. Apply
''' closes the form after the action, while OK leaves it open.
''' </summary>
Public Class MergeRingsForm
    Private Property ViewModel As MergeRingsFormViewModel
#Region "Control"
    Private Sub ComboBoxEx1_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        Call SetPrimaryRing()
    End Sub
#End Region

#Region "Method"
    Private Sub SetPrimaryRing()
        Dim item As MergeRingsFormViewModel.ComboDataItem = Nothing

        ' With no selection, or a selected item of another type, TryCast gives Nothing, and the
        ' view model is left unchanged.
        item = TryCast(Me.ComboBoxEx1.SelectedItem, MergeRingsFormViewModel.ComboDataItem)
        If item Is Nothing Then
            Return
        End If
        Me.ViewModel.SetPrimaryRing(item.Ring)
    End Sub
#End Region

#Region "Button Events"
    Private Sub OKButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Me.ViewModel.DoAction(_Global.ActiveProject, Me)
    End Sub

    Private Sub CANCELButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Dim Cancel As Boolean

        ' The form closes only if Cancel is still True after CancelForm has run.
        Cancel = True
        Me.ViewModel.CancelForm(Me, Cancel)
        If Cancel Then
            Me.Close()
        End If
    End Sub

    Private Sub ApplyButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Me.ViewModel.DoAction(_Global.ActiveProject, Me)
        Me.Close()
    End Sub

    Private Sub HelpButton_Clicked(ByVal sender As Object, ByVal e As EventArgs)
        Me.ViewModel.OpenHelp()
    End Sub
#End Region
End Class
