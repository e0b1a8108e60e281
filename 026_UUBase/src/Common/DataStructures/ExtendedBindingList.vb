Imports System.ComponentModel

Namespace Common.DataStructures

    ''' <summary>
    ''' A binding list that also tells which item was added (ItemAdded) and which was removed
    ''' (ItemRemoved, raised before the list forgets it). Clearing the list removes each item.
    ''' </summary>
    Public Class ExtendedBindingList(Of T)
        Inherits BindingList(Of T)

        Public Class ItemEventArgs
            Inherits EventArgs

            Public Sub New(item As T)
                Me.Item = item
            End Sub

            Public ReadOnly Property Item As T
        End Class

        Public Event ItemAdded(sender As Object, e As ItemEventArgs)
        Public Event ItemRemoved(sender As Object, e As ItemEventArgs)

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>A list that starts with the items (copied, not wrapped).</summary>
        Public Sub New(items As IEnumerable(Of T))
            MyBase.New()
            For Each element As T In items
                Add(element)
            Next
        End Sub

        ''' <summary>Adds the items in their order, each with its own ItemAdded.</summary>
        Public Sub AddRange(items As IEnumerable(Of T))
            For Each element As T In items.ToList()
                Add(element)
            Next
        End Sub

        ''' <summary>Removes the first occurrence of each of the items, each with its own ItemRemoved.</summary>
        Public Sub RemoveRange(items As IEnumerable(Of T))
            For Each element As T In items.ToList()
                Remove(element)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            RaiseEvent ItemAdded(Me, New ItemEventArgs(item))
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            Dim removed = Me(index)
            RaiseEvent ItemRemoved(Me, New ItemEventArgs(removed))
            MyBase.SetItem(index, item)
            RaiseEvent ItemAdded(Me, New ItemEventArgs(item))
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim removed = Me(index)
            RaiseEvent ItemRemoved(Me, New ItemEventArgs(removed))
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each element As T In Me.ToList()
                RaiseEvent ItemRemoved(Me, New ItemEventArgs(element))
            Next
            MyBase.ClearItems()
        End Sub

    End Class

End Namespace
