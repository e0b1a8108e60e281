' A dropdown button that lists saved parameter sets as menu entries and reports clicks through
' events rather than acting on them itself. Repopulate rebuilds the menu in a fixed order: the
' save entry, then the restore entries, then the manage entry. Each restore entry raises
' RestoreButtonClicked carrying its own object.
Imports DevComponents.DotNetBar
Imports UUBase.Common.Core.Interfaces

Namespace Forms.Create_New_RingSet
Public Class RestoreRingSetParametersButton2
    Inherits DevComponents.DotNetBar.ButtonItem
    ''' <summary>
    ''' Caps how many restore entries Repopulate lists.
    ''' </summary>
    Const MAX_LENGTH = 10
    Private ReadOnly ManageButton As ButtonItem

    Public Class RestoreRingSetParametersArgs
        Inherits EventArgs

        Public Property Data As IRestorableDataTransferObject
    End Class

    Public SaveCurrentSettingsButton As ButtonItem

    ''' <summary>
    ''' The lambda captures param, so each entry reports its own object; Tag also keeps that object
    ''' on the item.
    ''' </summary>
    Private Function GenerateNewRestoreButton(ByVal param As IRestorableDataTransferObject) As ButtonItem
        Dim btnTmp As New ButtonItem

        btnTmp.Tag = param
        btnTmp.Text = param.Name

        AddHandler btnTmp.Click, Sub()
                                     RaiseEvent RestoreButtonClicked(Me, New RestoreRingSetParametersArgs With {.Data = param})
                                 End Sub

        Return btnTmp
    End Function

    Public Sub Repopulate(restorable_parameters As Collections.ObjectModel.ObservableCollection(Of UUBase.Common.Core.Interfaces.IRestorableDataTransferObject))
        SubItems.Clear()

        SubItems.Add(SaveCurrentSettingsButton)
        ' Reverse lists the collection's last items first; with 15 items, the entries show items
        ' 15 down to 6.
        For Each param In restorable_parameters.Reverse.Take(MAX_LENGTH)
            SubItems.Add(GenerateNewRestoreButton(param))
        Next
        SubItems.Add(ManageButton)

        ' Index 1 is the first restore entry, or the manage entry when the collection is empty, so
        ' a separator always follows the save entry.
        SubItems(1).BeginGroup = True
    End Sub

    Private Sub ManageButton_Click(sender As Object, e As EventArgs)
        RaiseEvent ManageButtonClicked(Me, New EventArgs())
    End Sub

    Private Sub SaveCurrentSettingsButton_Click(sender As Object, e As EventArgs)
        RaiseEvent SaveButtonClicked(Me, New EventArgs())
    End Sub

    Public Event RestoreButtonClicked(sender As Object, e As RestoreRingSetParametersArgs)
    Public Event ManageButtonClicked(sender As Object, e As EventArgs)
    Public Event SaveButtonClicked(sender As Object, e As EventArgs)
End Class
End Namespace
