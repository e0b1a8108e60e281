' Builds gallery menu items for items of T that are stored as files, and leaves the actual saving,
' deleting and importing to derived classes. Building a menu item first refreshes the collection,
' then defers to GalleryBuilder2. The clone and export handlers take the item from the clicked
' button's tag and save it through the abstract save methods. Both then raise
' OtherActionCompleted, which this class handles itself by closing the attached button's popup.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.SuperGrid
Imports DevComponents.DotNetBar.Controls
Imports System.Drawing
Imports CalteNor
Imports UUBase.Common.BlastObjects
Imports System.Windows


Public MustInherit Class FileBasedGalleryBuilder2(Of T As {IGalleryObject, New})
    Inherits GalleryBuilder2(Of T)
    ''' <summary>
    ''' Nothing in this class assigns it. It is read only when the export dialog's filter is built,
    ''' together with _filterText.
    ''' </summary>
    Protected _fileExtension As String
    Protected _filterText As String

    Public Sub New(collection As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of T), typeDescription As String, filter As String)
        MyBase.New(collection, typeDescription, filter)
    End Sub
    Protected MustOverride Sub SaveToFile(item As T)
    Protected MustOverride Sub SaveFileToLocation(item As T, location As String)
    Protected MustOverride Sub SaveFileToFolder(item As T)
    Protected MustOverride Sub DeleteFromFile(item As T)
    Protected MustOverride Overrides Sub importHandler(sender As Object, e As EventArgs)
    Public Function BuildMenuItemInContextMenu(itemFont As Font, menuItemText As String, image As Image, tag As Object, ctxMenuBar As ContextMenuBar) As ButtonItem
        _contextMenuBar = ctxMenuBar
        Return BuildMenuItem(itemFont, menuItemText, image, tag)
    End Function
    Public Overrides Function BuildMenuItem(itemFont As Font, menuItemText As String, image As Image, tag As Object) As ButtonItem
        ' Every build, including one started by BuildMenuItemInContextMenu, refreshes through
        ' UpdateCollection before the base class makes the item.
        UpdateCollection()
        Return MyBase.BuildMenuItem(itemFont, menuItemText, image, tag)
    End Function
    ' my copy functionality closes the menu
    Private Sub ClosePopupOfButton(sender As Object, e As EventArgs) Handles MyBase.OtherActionCompleted
        ' A popup is closed only when a button has been attached; otherwise the event changes
        ' nothing.
        If Not Me._buttonToAttachTo Is Nothing Then
            Me._buttonToAttachTo.ClosePopup()
        End If
    End Sub

    Protected Overloads Overrides Sub cloneWidgetHandler(sender As Object, e As EventArgs)
        If Not TypeOf sender Is DevComponents.DotNetBar.ButtonItem Then Return

        ' The tag must be a Tuple(Of T, Object), or the cast throws; only the item in Item1 is
        ' used.
        Dim tpl As Tuple(Of T, Object) = CType(CType(sender, ButtonItem).Tag, Tuple(Of T, Object))
        SaveFileToFolder(tpl.Item1)
        OnOtherActionCompleted()
    End Sub
    Protected Overloads Overrides Sub exportWidgetHandler(sender As Object, e As EventArgs)
        If Not TypeOf sender Is DevComponents.DotNetBar.ButtonItem Then Return

        Dim tpl As Tuple(Of T, Object) = CType(CType(sender, ButtonItem).Tag, Tuple(Of T, Object))
        Dim dlg = New SaveFileDialog
        dlg.Filter = String.Format(My.Resources.UI_Strings.str_Filter_Name_Extension, Me._filterText, Me._fileExtension)
        dlg.Title = String.Format(My.Resources.UI_Strings.str_Select_File_Name, Me._typeDescription)
        dlg.CheckPathExists = True
        dlg.OverwritePrompt = True

        ' Cancelling the dialog saves nothing and raises no event, so the popup stays open.
        If dlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            SaveFileToLocation(tpl.Item1, dlg.FileName)
            OnOtherActionCompleted()
        End If
    End Sub

End Class
