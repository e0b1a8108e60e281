Imports System.ComponentModel

Namespace Common.BindingList

    ''' <summary>The item that a StromaBindingList has just removed.</summary>
    Public Class StromaBindingListDeletedItemEventArgs
        Inherits EventArgs

        ''' <summary>
        ''' Keeps the removed object as it was, so OnRemovedItem handlers still get the item after
        ''' the list has let go of it.
        ''' </summary>
        Public Sub New(item As Object)
            Me.Item = item
        End Sub

        Public ReadOnly Property Item As Object
    End Class

    ''' <summary>
    ''' The binding list of the grids. It passes on the property changes of its items that raise
    ''' PropertyChanged as ItemChanged, whose Item is the changed item (old and new values are kept
    ''' when the item gave them), and tells of each removed item by OnRemovedItem.
    ''' </summary>
    Public Class StromaBindingList(Of T)
        Inherits System.ComponentModel.BindingList(Of T)

        ''' <summary>
        ''' The sender of ItemChanged is the list, not the item. The item that changed travels in
        ''' e.Item.
        ''' </summary>
        Public Event ItemChanged(sender As Object, e As PropertyNotificationEventArgs)
        Public Event OnRemovedItem(sender As Object, e As StromaBindingListDeletedItemEventArgs)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Each element goes through Add and therefore through InsertItem, so elements given here
        ''' are watched just like any added later.
        ''' </summary>
        Public Sub New(items As IEnumerable(Of T))
            MyBase.New()
            For Each element As T In items
                Add(element)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            Watch(item)
        End Sub

        ''' <summary>
        ''' The old item is unhooked before the new one takes its place, and OnRemovedItem is raised
        ''' only once the replacement is in the list. Setting the same object again unhooks and
        ''' rehooks it, so it stays watched once.
        ''' </summary>
        Protected Overrides Sub SetItem(index As Integer, item As T)
            Dim removed = Me(index)
            Unwatch(removed)
            MyBase.SetItem(index, item)
            Watch(item)
            RaiseEvent OnRemovedItem(Me, New StromaBindingListDeletedItemEventArgs(removed))
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim removed = Me(index)
            Unwatch(removed)
            MyBase.RemoveItem(index)
            RaiseEvent OnRemovedItem(Me, New StromaBindingListDeletedItemEventArgs(removed))
        End Sub

        ''' <summary>
        ''' The items are copied first because the base call empties the list. OnRemovedItem then
        ''' runs after the clear, once per former item in list order, and its handlers see an empty
        ''' list.
        ''' </summary>
        Protected Overrides Sub ClearItems()
            Dim removed = Me.ToList()
            For Each element As T In removed
                Unwatch(element)
            Next
            MyBase.ClearItems()
            For Each element As T In removed
                RaiseEvent OnRemovedItem(Me, New StromaBindingListDeletedItemEventArgs(element))
            Next
        End Sub

        ''' <summary>
        ''' Only items that raise PropertyChanged are watched. Nothing and other items are kept but
        ''' never reported through ItemChanged. An object added twice is hooked twice.
        ''' </summary>
        Private Sub Watch(element As T)
            Dim notifier = TryCast(element, INotifyPropertyChanged)
            If notifier IsNot Nothing Then AddHandler notifier.PropertyChanged, AddressOf Element_PropertyChanged
        End Sub

        Private Sub Unwatch(element As T)
            Dim notifier = TryCast(element, INotifyPropertyChanged)
            If notifier IsNot Nothing Then RemoveHandler notifier.PropertyChanged, AddressOf Element_PropertyChanged
        End Sub

        ''' <summary>
        ''' If the item raised a PropertyNotificationEventArgs, its old and new values are copied
        ''' over; a plain PropertyChangedEventArgs gives Nothing for both. The sender always becomes
        ''' Item, whatever the incoming args held there.
        ''' </summary>
        Private Sub Element_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            Dim notification = TryCast(e, PropertyNotificationEventArgs)
            RaiseEvent ItemChanged(Me, New PropertyNotificationEventArgs(e.PropertyName,
                                                                         notification?.OldValue,
                                                                         notification?.NewValue,
                                                                         sender))
        End Sub

    End Class

End Namespace
