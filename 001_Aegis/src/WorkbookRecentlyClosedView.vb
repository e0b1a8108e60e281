' Dialog in which the user marks each controller row in lv_controllers as restore, delete or copy,
' the unmarked state. Buttons apply one mark to every selected row, and activating a row toggles
' it. The mark is kept only in each row's StateImageIndex, so the list's state image shows it. OK
' and Cancel just set DialogResult and close, after which RestoredControllers and
' DeletedControllers read the marks back from the rows.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DevComponents.DotNetBar

Public Class WorkbookRecentlyClosedView
    Private Class ControllerItem
        Inherits System.Windows.Forms.ListViewItem

        Enum ItemChoice
            copy = 0
            restore = 1
            delete = 2
        End Enum

        ''' <summary>
        ''' Casting back returns whatever index the row holds, so an index outside 0 to 2 matches no
        ''' choice and that row lands in neither output list.
        ''' </summary>
        Public Property Choice As ItemChoice
            Get
                Return StateImageIndex
            End Get
            Set(value As ItemChoice)
                StateImageIndex = value
            End Set
        End Property

        Private _ctrl As AbstractBaseController
        Public ReadOnly Property Controller As AbstractBaseController
            Get
                Return _ctrl
            End Get
        End Property
    End Class

    Private _controllers As ObservableCollection(Of AbstractBaseController)

    ''' <summary>
    ''' Toggles only between restore and copy: a row marked delete becomes restore, and a second
    ''' activation turns it to copy.
    ''' </summary>
    Public Sub lv_controllers_ItemActivate(sender As System.Object, e As System.EventArgs) Handles lv_controllers.ItemActivate
        Dim _selected As ControllerItem = TryCast(lv_controllers.FocusedItem, ControllerItem)
        If _selected Is Nothing Then Exit Sub
        If _selected.Choice = ControllerItem.ItemChoice.restore Then
            _selected.Choice = ControllerItem.ItemChoice.copy
        Else
            _selected.Choice = ControllerItem.ItemChoice.restore
        End If
    End Sub

    ''' <summary>
    ''' Builds a new collection on each read by scanning all rows in display order, so changing the
    ''' result does not touch the dialog. Rows that are not ControllerItem are skipped.
    ''' </summary>
    Public ReadOnly Property RestoredControllers As ObservableCollection(Of AbstractBaseController)
        Get
            Dim _output As New ObservableCollection(Of AbstractBaseController)

            For Each _listitem In lv_controllers.Items
                Dim _item As ControllerItem = TryCast(_listitem, ControllerItem)
                If _item Is Nothing Then Continue For
                If _item.Choice = ControllerItem.ItemChoice.restore Then
                    _output.Add(_item.Controller)
                End If
            Next


            Return _output
        End Get
    End Property

    ''' <summary>
    ''' Same scan as RestoredControllers, keeping only rows marked delete, which the banish button
    ''' sets.
    ''' </summary>
    Public ReadOnly Property DeletedControllers As ObservableCollection(Of AbstractBaseController)
        Get
            Dim _output As New ObservableCollection(Of AbstractBaseController)

            For Each _listitem In lv_controllers.Items
                Dim _item As ControllerItem = TryCast(_listitem, ControllerItem)
                If _item Is Nothing Then Continue For
                If _item.Choice = ControllerItem.ItemChoice.delete Then
                    _output.Add(_item.Controller)
                End If
            Next


            Return _output
        End Get
    End Property

    Private Sub btn_restore_Click(sender As Object, e As EventArgs) Handles btn_restore.Click
        doChoice(ControllerItem.ItemChoice.restore)
    End Sub

    Private Sub btn_banish_Click(sender As Object, e As EventArgs) Handles btn_banish.Click
        doChoice(ControllerItem.ItemChoice.delete)
    End Sub

    ''' <summary>
    ''' Copy is the unmarked state, so the selected rows drop out of both output lists.
    ''' </summary>
    Private Sub btn_clear_Click(sender As Object, e As EventArgs) Handles btn_clear.Click
        doChoice(ControllerItem.ItemChoice.copy)
    End Sub


    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub euh(sender As Object, e As CancelEventArgs)

    End Sub

    ''' <summary>
    ''' Applies one mark to every selected row; with nothing selected, nothing changes.
    ''' </summary>
    Private Sub doChoice(no As ControllerItem.ItemChoice)
        For Each _listitem In lv_controllers.SelectedItems
            Dim _item As ControllerItem = TryCast(_listitem, ControllerItem)
            If _item Is Nothing Then Continue For
            _item.Choice = no
        Next
    End Sub
End Class
