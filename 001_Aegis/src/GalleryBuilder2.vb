Imports System.Drawing
Imports DevComponents.DotNetBar
Imports UUBase.Common.DataStructures

''' <summary>
''' A gallery of one kind of item (legends, slot patterns, report templates, report images), shown
''' as the drop-down of a ribbon button, the sub menu of a menu item or the list of a combo box.
''' Picking an item raises ItemSelected; each item offers edit (when the gallery allows new and
''' edit), copy and remove, and the gallery offers a new item. Items are shown by their Id,
''' Description and Thumbnail, which every kind it holds has.
''' </summary>
Public Class GalleryBuilder2(Of T)

    Public Class GalleryEvent
        Inherits EventArgs

        Public Sub New(item As T, tag As Object)
            Me.Item = item
            Me.Tag = tag
        End Sub

        ''' <summary>The item picked; Nothing when a new item is asked for.</summary>
        Public ReadOnly Property Item As T
        ''' <summary>What the menu was built for (a ring, ring set, scenario, project), or Nothing.</summary>
        Public ReadOnly Property Tag As Object
    End Class

    Public Delegate Sub ItemSelectedEventHandler(sender As Object, e As GalleryEvent)
    Public Delegate Sub ItemNewOrEditInvokedEventHandler(sender As Object, e As GalleryEvent)

    Public Event ItemSelected As ItemSelectedEventHandler
    Public Event ItemNewOrEditInvoked As ItemNewOrEditInvokedEventHandler
    Public Event OtherActionCompleted As EventHandler

    Protected _collection As ObservableCollectionWithElementPropertyChanged(Of T)
    Protected _typeDescription As String
    Protected _filter As String
    Protected _allowNewOrEdit As Boolean
    Protected _buttonToAttachTo As ButtonItem
    Protected _contextMenuBar As ContextMenuBar
    Private _font As Font
    Private _combo As ComboBoxItem
    Private _comboAllowsNew As Boolean

    Public Property HeaderText As String
    Public Property RemoveIcon As Image

    Public Sub New(collection As ObservableCollectionWithElementPropertyChanged(Of T), typeDescription As String, filter As String, Optional allowNewOrEdit As Boolean = True)
        _collection = collection
        _typeDescription = typeDescription
        _filter = filter
        _allowNewOrEdit = allowNewOrEdit
        HeaderText = typeDescription
    End Sub

    ''' <summary>Brings the items up to date before the gallery is shown; file-based galleries reread their folder.</summary>
    Protected Overridable Sub UpdateCollection()
    End Sub

    Protected Sub OnOtherActionCompleted()
        RaiseEvent OtherActionCompleted(Me, EventArgs.Empty)
    End Sub

    Protected Sub OnItemSelected(item As T, tag As Object)
        RaiseEvent ItemSelected(Me, New GalleryEvent(item, tag))
    End Sub

    ''' <summary>Asks for a new item (item Nothing) or for the item to be edited.</summary>
    Protected Overridable Sub OnItemNewOrEditInvoked(item As T, tag As Object)
        RaiseEvent ItemNewOrEditInvoked(Me, New GalleryEvent(item, tag))
    End Sub

    ''' <summary>A menu item whose sub menu is the gallery, for a context menu; tag goes with each pick.</summary>
    Public Overridable Function BuildMenuItem(itemFont As Font, menuItemText As String, image As Image, tag As Object) As ButtonItem
        Dim menuItem As New ButtonItem(String.Empty, menuItemText) With {.Image = image, .Font = itemFont}
        menuItem.SubItems.AddRange(BuildGalleryItems(itemFont, tag).ToArray())
        Return menuItem
    End Function

    ''' <summary>Makes the ribbon button's drop-down the gallery, filled again each time it opens.</summary>
    Public Sub AttachToButtonSpecial(button As ButtonItem, font As Font)
        _buttonToAttachTo = button
        _font = font
        FillButton()
        AddHandler button.PopupOpen, Sub(s, e) FillButton()
    End Sub

    Private Sub FillButton()
        UpdateCollection()
        _buttonToAttachTo.SubItems.Clear()
        _buttonToAttachTo.SubItems.AddRange(BuildGalleryItems(_font, Nothing).ToArray())
    End Sub

    ''' <summary>The gallery as one item, for a drop-down list.</summary>
    Public Function GetGalleryItems() As BaseItem
        UpdateCollection()
        Dim gallery As New GalleryContainer()
        gallery.SubItems.AddRange(BuildGalleryItems(Nothing, Nothing).ToArray())
        Return gallery
    End Function

    ''' <summary>Lists the items in the combo box (and a new-item entry when allowNew); picking one raises ItemSelected.</summary>
    Public Sub AttachToCombo(combo As ComboBoxItem, allowNew As Boolean)
        _combo = combo
        _comboAllowsNew = allowNew AndAlso _allowNewOrEdit
        AddHandler combo.ComboBoxEx.DropDown, Sub(s, e) FillCombo()
        AddHandler combo.SelectedIndexChanged, AddressOf ComboSelectionChanged
    End Sub

    Private Sub FillCombo()
        UpdateCollection()
        Dim selected = _combo.SelectedItem
        _combo.Items.Clear()
        If selected IsNot Nothing Then _combo.Items.Add(selected)
        For Each item As T In _collection
            _combo.Items.Add(New DevComponents.Editors.ComboItem(CStr(CObj(item).Id)) With {.Tag = Tuple.Create(item, CObj(Nothing)), .Image = CObj(item).Thumbnail})
        Next
        If _comboAllowsNew Then _combo.Items.Add(New DevComponents.Editors.ComboItem(NewItemText) With {.Tag = Me})
    End Sub

    Private Sub ComboSelectionChanged(sender As Object, e As EventArgs)
        Dim comboItem = TryCast(_combo.SelectedItem, DevComponents.Editors.ComboItem)
        If comboItem Is Nothing Then Return
        If comboItem.Tag Is Me Then
            OnItemNewOrEditInvoked(Nothing, Nothing)
        ElseIf TypeOf comboItem.Tag Is Tuple(Of T, Object) Then
            Dim tpl = DirectCast(comboItem.Tag, Tuple(Of T, Object))
            OnItemSelected(tpl.Item1, tpl.Item2)
        End If
    End Sub

    Private ReadOnly Property NewItemText As String
        Get
            Return String.Format(My.Resources.UI_Strings.str_Gallery_New_Item, _typeDescription)
        End Get
    End Property

    ''' <summary>
    ''' The header, one button per item (its Tag the item and the tag), a sub menu per action listing the
    ''' items again (edit, copy, export, remove), and the new-item and import entries.
    ''' </summary>
    Protected Function BuildGalleryItems(font As Font, tag As Object) As List(Of BaseItem)
        Dim items As New List(Of BaseItem)
        If Not String.IsNullOrEmpty(HeaderText) Then items.Add(New LabelItem(String.Empty, HeaderText) With {.FontBold = True})
        For Each item As T In _collection
            Dim button As New ButtonItem(String.Empty, CStr(CObj(item).Id)) With {.Image = CObj(item).Thumbnail, .Tooltip = CStr(CObj(item).Description), .Tag = Tuple.Create(item, tag), .Font = font}
            AddHandler button.Click, AddressOf ItemClicked
            items.Add(button)
        Next
        If _collection.Count > 0 Then
            If _allowNewOrEdit Then items.Add(ActionMenu(My.Resources.UI_Strings.str_Gallery_Edit, Nothing, font, tag, AddressOf editWidgetHandler))
            items.Add(ActionMenu(My.Resources.UI_Strings.str_Gallery_Copy, Nothing, font, tag, AddressOf cloneWidgetHandler))
            If CanUseFiles Then items.Add(ActionMenu(My.Resources.UI_Strings.str_Gallery_Export, Nothing, font, tag, AddressOf exportWidgetHandler))
            items.Add(ActionMenu(My.Resources.UI_Strings.str_Gallery_Remove, RemoveIcon, font, tag, AddressOf removeWidgetHandler))
        End If
        If _allowNewOrEdit Then
            Dim newButton As New ButtonItem(String.Empty, NewItemText) With {.BeginGroup = True, .Tag = Tuple.Create(Of T, Object)(Nothing, tag), .Font = font}
            AddHandler newButton.Click, AddressOf editWidgetHandler
            items.Add(newButton)
        End If
        If CanUseFiles Then
            Dim importButton As New ButtonItem(String.Empty, My.Resources.UI_Strings.str_Gallery_Import) With {.BeginGroup = Not _allowNewOrEdit, .Font = font}
            AddHandler importButton.Click, AddressOf importHandler
            items.Add(importButton)
        End If
        Return items
    End Function

    Private Function ActionMenu(text As String, image As Image, font As Font, tag As Object, handler As EventHandler) As ButtonItem
        Dim menu As New ButtonItem(String.Empty, text) With {.Image = image, .Font = font, .BeginGroup = True}
        For Each item As T In _collection
            Dim action As New ButtonItem(String.Empty, CStr(CObj(item).Id)) With {.Image = CObj(item).Thumbnail, .Tag = Tuple.Create(item, tag), .Font = font}
            AddHandler action.Click, handler
            menu.SubItems.Add(action)
        Next
        Return menu
    End Function

    ''' <summary>Whether the items are kept in files, so that they can be exported and imported.</summary>
    Protected Overridable ReadOnly Property CanUseFiles As Boolean
        Get
            Return False
        End Get
    End Property

    Private Sub ItemClicked(sender As Object, e As EventArgs)
        Dim tpl = DirectCast(DirectCast(sender, ButtonItem).Tag, Tuple(Of T, Object))
        OnItemSelected(tpl.Item1, tpl.Item2)
    End Sub

    Protected Overridable Sub editWidgetHandler(sender As Object, e As EventArgs)
        Dim tpl = DirectCast(DirectCast(sender, ButtonItem).Tag, Tuple(Of T, Object))
        OnItemNewOrEditInvoked(tpl.Item1, tpl.Item2)
    End Sub

    ''' <summary>Adds a copy of the item to the gallery.</summary>
    Protected Overridable Sub cloneWidgetHandler(sender As Object, e As EventArgs)
        Dim tpl = DirectCast(DirectCast(sender, ButtonItem).Tag, Tuple(Of T, Object))
        Dim copy = CObj(tpl.Item1).Clone()
        If TypeOf copy Is T Then _collection.Add(DirectCast(copy, T))
        OnOtherActionCompleted()
    End Sub

    Protected Overridable Sub exportWidgetHandler(sender As Object, e As EventArgs)
    End Sub

    Protected Overridable Sub importHandler(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>Removes the item from the gallery once the user confirms.</summary>
    Protected Overridable Sub removeWidgetHandler(sender As Object, e As EventArgs)
        Dim tpl = DirectCast(DirectCast(sender, ButtonItem).Tag, Tuple(Of T, Object))
        If MessageBox.Show(String.Format(My.Resources.UI_Strings.str_Gallery_Remove_Question, _typeDescription, CObj(tpl.Item1).Id), HeaderText, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Return
        RemoveItem(tpl.Item1)
        OnOtherActionCompleted()
    End Sub

    Protected Overridable Sub RemoveItem(item As T)
        _collection.Remove(item)
    End Sub

End Class
