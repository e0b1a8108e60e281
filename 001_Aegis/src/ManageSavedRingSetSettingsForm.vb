' Dialog that lists saved ring set settings from a collection the caller passes in, lets the user
' rename or delete entries, and reports which one to restore. The constructor stores that
' collection and fills the list view through updateListView, which runs again after each rename.
' Deletions change both the collection and the rows directly, so the caller's collection reflects
' every rename and delete. OK or a double-click stores the selected row's object in ToBeRestored
' and closes the dialog, and the caller reads that property afterwards.
Imports System.Collections.ObjectModel
Imports UUBase.Common.Core.Interfaces
Imports DevComponents.Instrumentation
Imports Lansaren.Data
Imports calmeZo.UI.Controls.Dialogs

Public Class ManageSavedRingSetSettingsForm
    ''' <summary>
    ''' 直接绑定到传入的集合
    ''' </summary>
    Dim _DTOs As ObservableCollection(Of IRestorableDataTransferObject)

    Dim _ToBeRestored As IRestorableDataTransferObject

    Public Sub New(globalSettings As GlobalSettings, templates As ObservableCollection(Of IRestorableDataTransferObject))
        MyBase.New(globalSettings)
        InitializeComponent()
        _DTOs = templates
        updateListView()
    End Sub


#Region "########   子类定制的listitemview  ############"
    Partial Public Class SettingListItem
        Inherits System.Windows.Forms.ListViewItem

        ''' <summary>
        ''' Each value equals an index in the state image list built in updateListView: 0 blank, 1
        ''' check, 2 delete.
        ''' </summary>
        Enum RestorationState
            Unaltered = 0
            Restore = 1
            Delete = 2
        End Enum

        Private _dataTransferObject As IRestorableDataTransferObject

        ''' <summary>The list row of a saved setting, showing its name.</summary>
        Public Sub New(dataTransferObject As IRestorableDataTransferObject)
            MyBase.New(dataTransferObject.Name)
            _dataTransferObject = dataTransferObject
        End Sub

        ''' <summary>
        ''' Stored in StateImageIndex, so setting the state also changes the icon drawn on the row.
        ''' </summary>
        Public Property State As RestorationState
            Get
                Return CType(StateImageIndex, RestorationState)
            End Get
            Set(value As RestorationState)
                StateImageIndex = value
            End Set
        End Property


        ''' <summary>
        ''' 绑定！
        ''' </summary>
        ''' <returns></returns>
        ReadOnly Property Data As IRestorableDataTransferObject
            Get
                Return _dataTransferObject
            End Get
        End Property
    End Class

#End Region

    Private Sub updateListView()

        lv_controllers.Items.Clear()

        Dim c1 As New System.Windows.Forms.ColumnHeader With {.Text = My.Resources.UI_Strings.str_Name1, .TextAlign = HorizontalAlignment.Left}
        Dim c2 As New System.Windows.Forms.ColumnHeader With {.Text = My.Resources.UI_Strings.str_Creator}

        Dim c3 As New System.Windows.Forms.ColumnHeader With {.Text = My.Resources.UI_Strings.str_Created}

        With lv_controllers
            'ImageList

            Dim oldStateImages As ImageList = .StateImageList
            ' The new list is assigned before the old one is disposed, so the control never holds
            ' a disposed list, and repeated refreshes after renames do not keep old image lists
            ' alive.
            .StateImageList = New ImageList
            If oldStateImages IsNot Nothing Then oldStateImages.Dispose()
            .StateImageList.Images.AddRange(New Image() {My.Resources.blank_16x16, My.Resources.check_16x16, My.Resources.delete_16x16})

            .Columns.Clear()

            .Columns.Add(c1)
            .Columns.Add(c2)
            .Columns.Add(c3)

            If (_DTOs.Count > 0) Then

                Dim last As Integer = _DTOs.Count - 1
                ' Rows are added from the end of the collection backwards, so [A, B, C] shows as
                ' C, B, A with the last entry on top.
                For i As Integer = last To 0 Step -1
                    .Items.Add(New SettingListItem(_DTOs(i)))
                Next
            End If

            .AutoResizeColumns(ColumnHeaderAutoResizeStyle.HeaderSize)

        End With
    End Sub


    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click

        DialogResult = DialogResult.OK
        Close()

    End Sub

    Private Sub btn_ok_Click(sender As Object, e As EventArgs) Handles btn_ok.Click

        If lv_controllers.SelectedItems IsNot Nothing AndAlso lv_controllers.SelectedItems.Count > 0 Then
            _ToBeRestored = CType(lv_controllers.SelectedItems(0), SettingListItem).Data
            DialogResult = DialogResult.OK
            Close()
        Else
            DialogResult = DialogResult.OK
            Close()
        End If

    End Sub

    Private Sub btn_restore_Click(sender As Object, e As EventArgs) Handles btn_restore.Click
        Dim Item As SettingListItem
        Dim newName As String
        If lv_controllers.SelectedItems IsNot Nothing AndAlso lv_controllers.SelectedItems.Count > 0 Then
            Item = CType(lv_controllers.SelectedItems(0), SettingListItem)
            ' The input box starts with Item.Name, the row key, rather than the displayed text.
            newName = calmeZo.UI.Controls.Dialogs.DialogFactory.InputBox(My.Resources.UI_Strings.str_Name_, My.Resources.UI_Strings.str_Rename_Ring_Set_Parameter, Item.Name, True)
            ' A Nothing, empty or whitespace answer leaves both the row and the collection
            ' unchanged.
            If String.IsNullOrWhiteSpace(newName) Then Return

            Item.Name = newName
            ' The lookup matches by name, so if two entries share a name, the first one in
            ' collection order is renamed.
            Dim dto As IRestorableDataTransferObject = getDTO_InCollectionByResotrableItem(Item.Data)
            If dto IsNot Nothing Then
                dto.Name = newName
                ' The rebuild is what changes the visible label, since the constructor takes the
                ' row text from the object's Name.
                updateListView()
            End If


        End If
    End Sub

    Private Function getDTO_InCollectionByResotrableItem(DTO As IRestorableDataTransferObject) As IRestorableDataTransferObject
        getDTO_InCollectionByResotrableItem = Nothing

        If _DTOs Is Nothing OrElse _DTOs.Count = 0 Then Return Nothing
        For Each d As IRestorableDataTransferObject In _DTOs
            ' Compares names, not object identity.
            If d.Name = DTO.Name Then
                Return d
            End If
        Next
        Return Nothing
    End Function

    Private Sub btn_banish_Click(sender As Object, e As EventArgs) Handles btn_banish.Click
        If lv_controllers.SelectedItems IsNot Nothing Then
            If lv_controllers.SelectedItems.Count > 0 Then
                Dim _selectedItem As ListViewItem = lv_controllers.SelectedItems(0)
                ' Button2 makes No the default, so pressing Enter does not delete.
                Select Case MessageBox.Show(My.Resources.UI_Strings.str_Are_you_sure_you_wish_to_delete_this, My.Resources.UI_Strings.str_Delete_Ring_Set_Settings,
                                           MessageBoxButtons.YesNo,
                                           MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                    Case System.Windows.Forms.DialogResult.Yes
                        Dim last As Integer = lv_controllers.Items.Count - 1
                        For i As Integer = 0 To last
                            If lv_controllers.Items(i) Is _selectedItem Then
                                ' Removing the object from the shared collection is what makes the
                                ' deletion visible to the caller.
                                _DTOs.Remove(DirectCast(lv_controllers.Items(i), SettingListItem).Data)
                                lv_controllers.Items.RemoveAt(i)
                                ' Returning right after RemoveAt keeps the loop from reading past
                                ' the now shorter item list.
                                Return
                            End If
                        Next

                End Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same result as OK with a selection; double-clicking with nothing selected does nothing.
    ''' </summary>
    Private Sub lv_controllers_DoubleClick2(sender As Object, e As MouseEventArgs) Handles lv_controllers.MouseDoubleClick
        If lv_controllers.SelectedItems IsNot Nothing Then
            If lv_controllers.SelectedItems.Count = 0 Then Return
            _ToBeRestored = CType(lv_controllers.SelectedItems(0), SettingListItem).Data
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub btn_cancel_ok(sender As Object, e As EventArgs)
        DialogResult = DialogResult.OK
    End Sub

    ''' <summary>
    ''' Nothing unless the dialog closed through OK with a selected row or through a double-click.
    ''' </summary>
    Public ReadOnly Property ToBeRestored As IRestorableDataTransferObject
        Get
            Return _ToBeRestored
        End Get
    End Property

End Class
