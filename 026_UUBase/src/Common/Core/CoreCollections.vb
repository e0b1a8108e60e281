Imports System.Collections.Specialized
Imports System.ComponentModel
Imports UUBase.Common.DataStructures

Namespace Common.Core

    ''' <summary>
    ''' An observable list of the entities one entity owns (a hole's charges, a charge's priming
    ''' points, a ring's holes): it sets the owner on each item put in and passes the items' changes on.
    ''' </summary>
    <Serializable>
    Public MustInherit Class OwnedCollection(Of T As Class)
        Inherits ObservableCollectionWithElementPropertyChanged(Of T)

        Protected MustOverride Sub Adopt(item As T)

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            If item IsNot Nothing Then Adopt(item)
            MyBase.InsertItem(index, item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            If item IsNot Nothing Then Adopt(item)
            MyBase.SetItem(index, item)
        End Sub

        ''' <summary>Removes the items that match; returns how many went.</summary>
        Public Function RemoveAll(match As Predicate(Of T)) As Integer
            Dim gone = Me.Where(Function(i) match(i)).ToList()
            For Each i In gone
                Remove(i)
            Next
            Return gone.Count
        End Function

        Public Sub Sort(comparison As Comparison(Of T))
            Dim sorted = Me.ToList()
            sorted.Sort(comparison)
            For i = 0 To sorted.Count - 1
                Dim current = IndexOf(sorted(i))
                If current <> i Then Move(current, i)
            Next
        End Sub

        Public Sub Sort(comparer As IComparer(Of T))
            Sort(New Comparison(Of T)(AddressOf comparer.Compare))
        End Sub

    End Class

    ''' <summary>The priming points of a charge.</summary>
    <Serializable>
    Public Class PrimingPointCollection
        Inherits OwnedCollection(Of PrimingPoint)

        Private ReadOnly _owner As Charge

        Public Sub New(owner As Charge)
            _owner = owner
        End Sub

        Protected Overrides Sub Adopt(item As PrimingPoint)
            If _owner IsNot Nothing Then item.Charge = _owner
        End Sub

    End Class

    ''' <summary>The charges of a hole; it passes on the changes of the charges' priming points too.</summary>
    <Serializable>
    Public Class ChargeCollection
        Inherits OwnedCollection(Of Charge)

        Private ReadOnly _owner As Hole

        Public Event PrimingPointPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of PrimingPoint).ElementPropertyChangedEventArgs)
        Public Event PrimingPointsCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)

        Public Sub New(owner As Hole)
            _owner = owner
        End Sub

        Protected Overrides Sub Adopt(item As Charge)
            If _owner IsNot Nothing Then item.Hole = _owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Charge)
            MyBase.InsertItem(index, item)
            If item IsNot Nothing Then
                AddHandler item.primingPoints.ElementPropertyChanged, AddressOf OnPrimingPointPropertyChanged
                AddHandler item.primingPoints.CollectionChanged, AddressOf OnPrimingPointsCollectionChanged
            End If
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim item = Me(index)
            If item IsNot Nothing Then
                RemoveHandler item.primingPoints.ElementPropertyChanged, AddressOf OnPrimingPointPropertyChanged
                RemoveHandler item.primingPoints.CollectionChanged, AddressOf OnPrimingPointsCollectionChanged
            End If
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each charge As Charge In Me.ToList().Where(Function(c) c IsNot Nothing)
                RemoveHandler charge.primingPoints.ElementPropertyChanged, AddressOf OnPrimingPointPropertyChanged
                RemoveHandler charge.primingPoints.CollectionChanged, AddressOf OnPrimingPointsCollectionChanged
            Next
            MyBase.ClearItems()
        End Sub

        Private Sub OnPrimingPointPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of PrimingPoint).ElementPropertyChangedEventArgs)
            RaiseEvent PrimingPointPropertyChanged(sender, e)
        End Sub

        Private Sub OnPrimingPointsCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            RaiseEvent PrimingPointsCollectionChanged(sender, e)
        End Sub

    End Class

    ''' <summary>
    ''' The holes of a ring or slot. It passes on the changes of the holes' charges and priming
    ''' points, and tells when a hole is surveyed or a survey removed.
    ''' </summary>
    <Serializable>
    Public Class HoleCollection
        Inherits OwnedCollection(Of Hole)

        Private ReadOnly _owner As Ring

        Public Event ChargePropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of Charge).ElementPropertyChangedEventArgs)
        Public Event PrimingPointPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of PrimingPoint).ElementPropertyChangedEventArgs)
        Public Event PrimingPointsCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        Public Event HoleSurveyed(sender As Object)
        Public Event SurveyedHolesRemoved(sender As Object)

        Public Sub New()
        End Sub

        Public Sub New(owner As Ring)
            _owner = owner
        End Sub

        Protected Overrides Sub Adopt(item As Hole)
            If _owner IsNot Nothing Then item.Ring = _owner
        End Sub

        Private Sub Hook(item As Hole, attach As Boolean)
            If item Is Nothing Then Return
            If attach Then
                AddHandler item.Charges.ElementPropertyChanged, AddressOf OnChargePropertyChanged
                AddHandler item.Charges.PrimingPointPropertyChanged, AddressOf OnPrimingPointPropertyChanged
                AddHandler item.Charges.PrimingPointsCollectionChanged, AddressOf OnPrimingPointsCollectionChanged
                AddHandler item.SurveyChanged, AddressOf OnSurveyChanged
            Else
                RemoveHandler item.Charges.ElementPropertyChanged, AddressOf OnChargePropertyChanged
                RemoveHandler item.Charges.PrimingPointPropertyChanged, AddressOf OnPrimingPointPropertyChanged
                RemoveHandler item.Charges.PrimingPointsCollectionChanged, AddressOf OnPrimingPointsCollectionChanged
                RemoveHandler item.SurveyChanged, AddressOf OnSurveyChanged
            End If
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Hole)
            MyBase.InsertItem(index, item)
            Hook(item, True)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Hook(Me(index), False)
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each hole As Hole In Me.ToList()
                Hook(hole, False)
            Next
            MyBase.ClearItems()
        End Sub

        Private Sub OnChargePropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of Charge).ElementPropertyChangedEventArgs)
            RaiseEvent ChargePropertyChanged(sender, e)
        End Sub

        Private Sub OnPrimingPointPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of PrimingPoint).ElementPropertyChangedEventArgs)
            RaiseEvent PrimingPointPropertyChanged(sender, e)
        End Sub

        Private Sub OnPrimingPointsCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            RaiseEvent PrimingPointsCollectionChanged(sender, e)
        End Sub

        Private Sub OnSurveyChanged(sender As Object, surveyed As Boolean)
            If surveyed Then
                RaiseEvent HoleSurveyed(sender)
            ElseIf Not Me.Any(Function(h) h IsNot Nothing AndAlso h.IsSurveyed) Then
                RaiseEvent SurveyedHolesRemoved(Me)
            End If
        End Sub

        ''' <summary>Tells the listeners again whether the holes are surveyed (after a ring is regenerated).</summary>
        Public Sub OnSurveyChanged()
            If Me.Any(Function(h) h IsNot Nothing AndAlso h.IsSurveyed) Then
                RaiseEvent HoleSurveyed(Me)
            Else
                RaiseEvent SurveyedHolesRemoved(Me)
            End If
        End Sub

    End Class

End Namespace
