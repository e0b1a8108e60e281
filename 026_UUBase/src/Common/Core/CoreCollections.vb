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

        ''' <summary>
        ''' Each subclass points the item back at its owner here. InsertItem and SetItem call it
        ''' before the base call, so the item's owner is already set when the item lands in the
        ''' list.
        ''' </summary>
        Protected MustOverride Sub Adopt(item As T)

        Protected Overrides Sub InsertItem(index As Integer, item As T)
            ' A null item is stored as it is, without being adopted.
            If item IsNot Nothing Then Adopt(item)
            MyBase.InsertItem(index, item)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As T)
            If item IsNot Nothing Then Adopt(item)
            MyBase.SetItem(index, item)
        End Sub

        ''' <summary>Removes the items that match; returns how many went.</summary>
        Public Function RemoveAll(match As Predicate(Of T)) As Integer
            ' The matches are copied to a list first, because removing items while enumerating the
            ' collection itself would break the enumeration. Each Remove then raises its own
            ' removal notice. An empty collection or no match returns 0.
            Dim gone = Me.Where(Function(i) match(i)).ToList()
            For Each i In gone
                Remove(i)
            Next
            Return gone.Count
        End Function

        ''' <summary>
        ''' Reorders the items in place with Move, one step per misplaced item. Listeners get Move
        ''' notices, and the items stay the same instances. For example, [C,A,B] sorts to [A,B,C]: A
        ''' moves from 1 to 0, giving [A,C,B], then B moves from 2 to 1. List.Sort is not stable, so
        ''' items that compare equal may change places.
        ''' </summary>
        Public Sub Sort(comparison As Comparison(Of T))
            Dim sorted = Me.ToList()
            sorted.Sort(comparison)
            For i = 0 To sorted.Count - 1
                Dim current = IndexOf(sorted(i))
                If current <> i Then Move(current, i)
            Next
        End Sub

        Public Sub Sort(comparer As IComparer(Of T))
            ' Wraps the comparer in a Comparison so both overloads share the Move-based
            ' reordering.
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
            ' With no owner (Nothing passed in), items are added without their Charge being set.
            If _owner IsNot Nothing Then item.Charge = _owner
        End Sub

    End Class

    ''' <summary>The charges of a hole; it passes on the changes of the charges' priming points too.</summary>
    <Serializable>
    Public Class ChargeCollection
        Inherits OwnedCollection(Of Charge)

        Private ReadOnly _owner As Hole

        ''' <summary>
        ''' These events pass on, unchanged, the notices of every charge's priming point collection.
        ''' Listeners can then watch one hole instead of each of its charges.
        ''' </summary>
        Public Event PrimingPointPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of PrimingPoint).ElementPropertyChangedEventArgs)
        Public Event PrimingPointsCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)

        Public Sub New(owner As Hole)
            _owner = owner
        End Sub

        Protected Overrides Sub Adopt(item As Charge)
            ' Setting Hole here lets the charge's From, To, SetRange and Index work against this
            ' hole's polyline and list.
            If _owner IsNot Nothing Then item.Hole = _owner
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Charge)
            ' The handlers are attached after the base insert. A null charge is kept but not
            ' hooked.
            MyBase.InsertItem(index, item)
            If item IsNot Nothing Then
                AddHandler item.primingPoints.ElementPropertyChanged, AddressOf OnPrimingPointPropertyChanged
                AddHandler item.primingPoints.CollectionChanged, AddressOf OnPrimingPointsCollectionChanged
            End If
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            ' The item is read before the base removal, while it is still at index, so its
            ' handlers can be detached.
            Dim item = Me(index)
            If item IsNot Nothing Then
                RemoveHandler item.primingPoints.ElementPropertyChanged, AddressOf OnPrimingPointPropertyChanged
                RemoveHandler item.primingPoints.CollectionChanged, AddressOf OnPrimingPointsCollectionChanged
            End If
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            ' Clearing does not go through RemoveItem, so every charge's handlers are detached
            ' here first. The ToList copy keeps the loop off the collection that is about to be
            ' emptied.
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

        ''' <summary>Replaces the charges with copies of the charges given, at the same distances from the
        ''' collar (cut at the hole's toe).</summary>
        Public Sub ReplaceChargesFrom(source As IEnumerable(Of Charge))
            ' The source is sorted and copied before Clear. This lets the source be this
            ' collection itself, whose charges are still read after it is emptied.
            Dim originals = source.OrderBy(Function(x) x.From).ToList()
            Clear()
            Dim holeLength = _owner.length()
            For Each c In originals
                ' The distances come from each source charge's own hole. The toe is cut at this
                ' hole's length. For a 20 m hole, a charge at 18–25 becomes 18–20, and one at
                ' 21–25 gives t − f = −1 and is skipped.
                Dim f = c.From, t = System.Math.Min(c.To, holeLength)
                If t - f <= 0.000001 Then Continue For
                Dim copy = c.Clone(_owner)
                Add(copy)
                ' Clone already gave the copy this hole, so SetRange recuts its polyline as the
                ' section between f and t of this hole's polyline. Calling it after Add means the
                ' copy is in the list when its From and To change.
                copy.SetRange(f, t)
            Next
        End Sub

    End Class

    ''' <summary>
    ''' The holes of a ring or slot. It passes on the changes of the holes' charges and priming
    ''' points, and tells when a hole is surveyed or a survey removed.
    ''' </summary>
    <Serializable>
    Public Class HoleCollection
        Inherits OwnedCollection(Of Hole)

        ''' <summary>
        ''' A function rather than a ring, so slot holes take whatever ring the slot has when they
        ''' are adopted. It is Nothing for the parameterless constructor, and then Adopt leaves each
        ''' hole's Ring as it is.
        ''' </summary>
        Private ReadOnly _ringOf As Func(Of Ring)

        Public Event ChargePropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of Charge).ElementPropertyChangedEventArgs)
        Public Event PrimingPointPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of PrimingPoint).ElementPropertyChangedEventArgs)
        Public Event PrimingPointsCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        Public Event ChargeCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        Public Event HoleSurveyed(sender As Object)
        Public Event SurveyedHolesRemoved(sender As Object)

        Public Sub New()
        End Sub

        Public Sub New(owner As Ring)
            _ringOf = Function() owner
        End Sub

        ''' <summary>The holes of a slot: they belong to whatever ring the slot belongs to.</summary>
        Public Sub New(ringOf As Func(Of Ring))
            _ringOf = ringOf
        End Sub

        Protected Overrides Sub Adopt(item As Hole)
            Dim ring = If(_ringOf Is Nothing, Nothing, _ringOf.Invoke())
            If ring IsNot Nothing Then item.Ring = ring
        End Sub

        ''' <summary>
        ''' Attaches or detaches the same five handlers, so a hole that leaves the collection stops
        ''' passing its charge, priming point and survey changes on through it.
        ''' </summary>
        Private Sub Hook(item As Hole, attach As Boolean)
            If item Is Nothing Then Return
            If attach Then
                AddHandler item.Charges.ElementPropertyChanged, AddressOf OnChargePropertyChanged
                AddHandler item.Charges.PrimingPointPropertyChanged, AddressOf OnPrimingPointPropertyChanged
                AddHandler item.Charges.PrimingPointsCollectionChanged, AddressOf OnPrimingPointsCollectionChanged
                AddHandler item.SurveyChanged, AddressOf OnSurveyChanged
                AddHandler item.Charges.CollectionChanged, AddressOf OnChargeCollectionChanged
            Else
                RemoveHandler item.Charges.CollectionChanged, AddressOf OnChargeCollectionChanged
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
            ' The hole is read and unhooked while it is still at index.
            Hook(Me(index), False)
            MyBase.RemoveItem(index)
        End Sub

        Protected Overrides Sub ClearItems()
            ' ClearItems does not call RemoveItem, so each hole is unhooked here before the list
            ' is emptied.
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

        Private Sub OnChargeCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            RaiseEvent ChargeCollectionChanged(sender, e)
        End Sub

        Public Function CalculateLengthDrilled() As Double
            Return Me.Sum(Function(h) h.length())
        End Function

        ''' <summary>
        ''' Sums the lengths of all charges of all holes; an empty collection gives 0.
        ''' </summary>
        Public Function CalculateTotalChargeLength() As Double
            Return Me.SelectMany(Function(h) h.Charges).Sum(Function(c) c.length)
        End Function

        Public Function CalculateMassOfExplosives() As Double
            Return Me.SelectMany(Function(h) h.Charges).Sum(Function(c) c.mass)
        End Function

        ''' <summary>The volume of the uncharged length of the holes (m³).</summary>
        Public Function CalculateStemmingVolume() As Double
            ' Each hole's uncharged length is its length less its charges' total length, floored
            ' at 0. For radius 0.05 m, length 10 m and 6 m charged: π·0.0025·4 ≈ 0.031 m³.
            Return Me.Sum(Function(h) System.Math.PI * h.Radius * h.Radius * System.Math.Max(0.0, h.length() - h.Charges.Sum(Function(c) c.length)))
        End Function

        ''' <summary>The names of the detonators the holes' priming points use.</summary>
        Public Function GetUniqueDetonatorNames() As HashSet(Of String)
            ' The set drops repeated names. Priming points without a detonator are skipped.
            Return New HashSet(Of String)(Me.SelectMany(Function(h) h.GetPrimingPoints()).Where(Function(p) p.Detonator IsNot Nothing).Select(Function(p) p.Detonator.Name))
        End Function

        ''' <summary>
        ''' The holes in the order they lie around the plane's origin: by the angle of their direction
        ''' from the drill direction, counter-clockwise (DrillHoleDirection and Counterclockwise) or
        ''' clockwise; the holes of the slot stay together at their mean angle, in their own order.
        ''' </summary>
        Public Function SortHolesByPosition(plane As UUBase.Common.Math.Geometry.Plane3, drillDirection As UUBase.Common.Math.Geometry.Vector3,
                                            order As HoleSortOrderEnum.HoleSortOrderReference, slot As Slot) As List(Of Hole)
            ' The mean of the slot holes' origin angles. It is NaN without a slot or with an empty
            ' slot, and then no hole takes it.
            Dim slotAngle = If(slot Is Nothing OrElse slot.Holes.Count = 0, Double.NaN,
                               slot.Holes.Average(Function(h) h.GetSortingAngle(plane, drillDirection, HoleExtensions.AngleWith.Origin)))
            ' Index, the hole's current position, is the last key, so holes with equal angles and
            ' offsets keep their present order. Slot holes all share slotAngle, so they stay
            ' together, ordered by Offset and then Index.
            Dim keyed = Me.Select(Function(h, i) New With {
                .Hole = h, .Index = i,
                .Angle = If(slot IsNot Nothing AndAlso slot.Holes.Contains(h), slotAngle, h.GetSortingAngle(plane, drillDirection, HoleExtensions.AngleWith.Origin)),
                .Offset = h.GetSortingAngle(plane, drillDirection, HoleExtensions.AngleWith.Axis)}).ToList()
            ' Clockwise negates both angle keys, which reverses their order. Every other order
            ' value sorts ascending. For angles 10, 30 and 20, the result is 10, 20, 30, or 30,
            ' 20, 10 for Clockwise.
            Dim sign = If(order = HoleSortOrderEnum.HoleSortOrderReference.Clockwise, -1, 1)
            Return keyed.OrderBy(Function(k) sign * k.Angle).ThenBy(Function(k) sign * k.Offset).ThenBy(Function(k) k.Index).Select(Function(k) k.Hole).ToList()
        End Function

        ''' <summary>Puts the holes in their order around the plane's origin (see SortHolesByPosition).</summary>
        Public Sub Reorder(plane As UUBase.Common.Math.Geometry.Plane3, drillDirection As UUBase.Common.Math.Geometry.Vector3)
            ' Always uses the DrillHoleDirection order with no slot. Each hole is then moved into
            ' place one step at a time, as in Sort.
            Dim sorted = SortHolesByPosition(plane, drillDirection, HoleSortOrderEnum.HoleSortOrderReference.DrillHoleDirection, Nothing)
            For i = 0 To sorted.Count - 1
                Dim current = IndexOf(sorted(i))
                If current <> i Then Move(current, i)
            Next
        End Sub

        Private Sub OnSurveyChanged(sender As Object, surveyed As Boolean)
            ' A surveyed hole raises HoleSurveyed with the hole as sender. Losing a survey raises
            ' SurveyedHolesRemoved only once no hole in the collection is still surveyed.
            If surveyed Then
                RaiseEvent HoleSurveyed(sender)
            ElseIf Not Me.Any(Function(h) h IsNot Nothing AndAlso h.IsSurveyed) Then
                RaiseEvent SurveyedHolesRemoved(Me)
            End If
        End Sub

        ''' <summary>Tells the listeners again whether the holes are surveyed (after a ring is regenerated).</summary>
        Public Sub OnSurveyChanged()
            ' Raises exactly one of the two events from the current state, with the collection as
            ' sender, whether or not anything changed.
            If Me.Any(Function(h) h IsNot Nothing AndAlso h.IsSurveyed) Then
                RaiseEvent HoleSurveyed(Me)
            Else
                RaiseEvent SurveyedHolesRemoved(Me)
            End If
        End Sub

    End Class

End Namespace
