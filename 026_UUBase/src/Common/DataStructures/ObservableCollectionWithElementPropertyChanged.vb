Imports System.Collections.ObjectModel
Imports System.ComponentModel

Namespace Common.DataStructures

    ''' <summary>
    ''' An observable collection that also passes on the PropertyChanged of its elements: while an
    ''' element that raises PropertyChanged is in the collection, each change raises
    ''' ElementPropertyChanged with the element and the property's name. An element held twice
    ''' passes each change on twice. Clearing raises NotifyCollectionAboutToBeReset while the
    ''' elements are still there, as the Reset that follows names none of them.
    ''' </summary>
    Public Class ObservableCollectionWithElementPropertyChanged(Of T)
        Inherits ObservableCollection(Of T)

        ''' <summary>The change of a property of one element of the collection.</summary>
        Public Class ElementPropertyChangedEventArgs
            Inherits PropertyChangedEventArgs

            Public Sub New(element As T, propertyName As String)
                MyBase.New(propertyName)
                Me.Element = element
            End Sub

            Public ReadOnly Property Element As T
        End Class

        Public Event ElementPropertyChanged(sender As Object, e As ElementPropertyChangedEventArgs)
        Public Event NotifyCollectionAboutToBeReset(sender As Object, e As EventArgs)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(items As IEnumerable(Of T))
            MyBase.New()
            If items IsNot Nothing Then AddRange(items)
        End Sub

        ''' <summary>Adds the items in their order, each with its own CollectionChanged.</summary>
        Public Sub AddRange(items As IEnumerable(Of T))
            For Each element As T In items.ToList()
                Add(element)
            Next
        End Sub

        ''' <summary>Removes the first occurrence of each of the items.</summary>
        Public Sub RemoveObjects(items As IEnumerable(Of T))
            For Each element As T In items.ToList()
                Remove(element)
            Next
        End Sub

        ''' <summary>Removes every element that matches, each with its own CollectionChanged; returns how many went.</summary>
        Public Function RemoveAll(match As Predicate(Of T)) As Integer
            Dim removed = 0
            For i = Count - 1 To 0 Step -1
                If match(Me(i)) Then
                    RemoveAt(i)
                    removed += 1
                End If
            Next
            Return removed
        End Function

        ''' <summary>Puts the elements in the comparer's order (equal ones keep theirs), moving each into its place.</summary>
        Public Sub Sort(comparer As IComparer(Of T))
            Dim sorted = Me.OrderBy(Function(x) x, comparer).ToList()
            For i = 0 To sorted.Count - 1
                Dim j = i
                While Not Object.Equals(Me(j), sorted(i))
                    j += 1
                End While
                If j <> i Then Move(j, i)
            Next
        End Sub

        Protected Overridable Sub OnElementPropertyChanged(e As ElementPropertyChangedEventArgs)
            RaiseEvent ElementPropertyChanged(Me, e)
        End Sub

        ''' <summary>Raises PropertyChanged for a property of the collection itself.</summary>
        Protected Overloads Sub OnPropertyChanged(propertyName As String)
            OnPropertyChanged(New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            MyBase.InsertItem(index, item)
            Watch(item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            Unwatch(Me(index))
            MyBase.SetItem(index, item)
            Watch(item)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Unwatch(Me(index))
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            RaiseEvent NotifyCollectionAboutToBeReset(Me, EventArgs.Empty)
            For Each element As T In Me
                Unwatch(element)
            Next
            MyBase.ClearItems()
        End Sub

        Private Sub Watch(item As T)
            Dim notifier = TryCast(item, INotifyPropertyChanged)
            If notifier IsNot Nothing Then AddHandler notifier.PropertyChanged, AddressOf Element_PropertyChanged
        End Sub

        Private Sub Unwatch(item As T)
            Dim notifier = TryCast(item, INotifyPropertyChanged)
            If notifier IsNot Nothing Then RemoveHandler notifier.PropertyChanged, AddressOf Element_PropertyChanged
        End Sub

        Private Sub Element_PropertyChanged(sender As Object, e As PropertyChangedEventArgs)
            OnElementPropertyChanged(New ElementPropertyChangedEventArgs(CType(sender, T), e.PropertyName))
        End Sub

    End Class

End Namespace
