' Holds scene items in an observable collection and passes each member's cursor-change and
' invalidation events on through its own SceneCursorChanged and SceneItemInvalidated events.
' Handlers are attached when items arrive in a change notification and detached when items leave
' or the collection is cleared. FlatList flattens nested Items into one list.
Imports UUBase.Common.DataStructures

Namespace Rendering
Public Class SceneItemCollection
    Inherits ObservableCollectionWithElementPropertyChanged(Of SceneItem)

#Region " Events "

#Region " CursorChanged "
    Public Event SceneCursorChanged(sender As Object, e As CursorChangedEventArgs)
    Public Sub OnSceneCursorChanged(sender As Object, e As CursorChangedEventArgs)
        RaiseEvent SceneCursorChanged(sender, e)
    End Sub
#End Region

#Region " Invalidated "
    Public Event SceneItemInvalidated(sender As Object)
    Public Sub OnSceneItemInvalidated(sender As Object)
        RaiseEvent SceneItemInvalidated(sender)
    End Sub
#End Region


#End Region

#Region " CTOR "
    Public Sub New()

    End Sub
#End Region

#Region " Overrides "

    Protected Overrides Sub OnCollectionChanged(e As Specialized.NotifyCollectionChangedEventArgs)

        ' Handlers are updated before the base call raises CollectionChanged, so subscribers react
        ' to a collection whose relays are already current.
        If e.OldItems IsNot Nothing Then
            DetachItems(e.OldItems)
        End If


        If e.NewItems IsNot Nothing Then
            For Each item As SceneItem In e.NewItems
                ' Nothing entries are skipped because they have no events to hook.
                If item Is Nothing Then
                    Continue For
                End If
                AddHandler item.CursorChanged, AddressOf OnSceneCursorChanged
                AddHandler item.Invalidated, AddressOf OnSceneItemInvalidated
            Next
        End If

        MyBase.OnCollectionChanged(e)
    End Sub

    ''' <summary>
    ''' A clear is reported as a Reset with no OldItems, so handlers must be detached from the
    ''' current contents here, before the base removes them.
    ''' </summary>
    Protected Overrides Sub ClearItems()
        DetachItems(Me)
        MyBase.ClearItems()
    End Sub

    Private Sub DetachItems(items As IEnumerable)
        For Each item As SceneItem In items
            If item Is Nothing Then
                Continue For
            End If
            RemoveHandler item.CursorChanged, AddressOf OnSceneCursorChanged
            RemoveHandler item.Invalidated, AddressOf OnSceneItemInvalidated
        Next
    End Sub

#End Region

#Region " Methods "

    Public Shadows Sub Add(item As SceneItem)
        MyBase.Add(item)
    End Sub
#End Region

#Region " Helper Methods "
    Public Function FlatList() As List(Of SceneItem)
        Return FlatList(Me)
    End Function

    ''' <summary>
    ''' Builds the list depth-first, with each item followed by all of its descendants. For example,
    ''' A with children B and C, followed by D, gives A, B, C, D. Nothing entries are left out, and
    ''' an item whose Items is Nothing is treated as a leaf.
    ''' </summary>
    Private Function FlatList(sceneItemList As IEnumerable(Of SceneItem)) As List(Of SceneItem)
        Dim retList As New List(Of SceneItem)

        For Each item As SceneItem In sceneItemList
            If item Is Nothing Then
                Continue For
            End If
            retList.Add(item)
            If item.Items IsNot Nothing Then
                retList.AddRange(FlatList(item.Items))
            End If
        Next

        Return retList
    End Function
#End Region

End Class
End Namespace
