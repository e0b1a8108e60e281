Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry

Namespace Common.Core

    ''' <summary>
    ''' The slot of a ring: the holes of a slot pattern drilled along a centre line from the slot's
    ''' origin, the decks they are charged in, and the order its holes fire in. The pattern's plane is
    ''' the slot's coordinate plane (its origin on the centre line).
    ''' </summary>
    <Serializable>
    Public Class Slot
        Implements INotifyPropertyChanged

        <NonSerialized> Private _propertyChanged As PropertyChangedEventHandler
        Public Custom Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
            AddHandler(value As PropertyChangedEventHandler)
                _propertyChanged = CType([Delegate].Combine(_propertyChanged, value), PropertyChangedEventHandler)
            End AddHandler
            RemoveHandler(value As PropertyChangedEventHandler)
                _propertyChanged = CType([Delegate].Remove(_propertyChanged, value), PropertyChangedEventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As PropertyChangedEventArgs)
                If _propertyChanged IsNot Nothing Then _propertyChanged.Invoke(sender, e)
            End RaiseEvent
        End Event

        Public Event SlotReloaded(sender As Object)
        Public Event SlotHolesUpdated(sender As Object)
        Public Event SlotDeckCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)

        Private _ring As Ring
        Private _index As Integer
        Private WithEvents _decks As New ObservableCollectionWithElementPropertyChanged(Of SlotDeck)
        Private ReadOnly _holes As HoleCollection

        Public Sub New()
            _holes = New HoleCollection(Function() _ring)
        End Sub

        Public Sub New(coordinates As CoordinatePlane3, slotPatternId As String)
            Me.New()
            Me.Coordinates = coordinates
            Id = If(slotPatternId, String.Empty)
        End Sub

        ''' <summary>The ID of the slot pattern the slot is drilled to.</summary>
        Public Property Id As String = String.Empty

        Public Property Coordinates As CoordinatePlane3

        ''' <summary>The outline of the cut, in the slot's coordinate plane.</summary>
        Public Property Boundary As PathF

        ''' <summary>What went wrong drilling the slot; empty when nothing did.</summary>
        Public Property ErrorData As String = String.Empty

        Public Property Index As Integer
            Get
                Return _index
            End Get
            Set(value As Integer)
                _index = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(Index)))
            End Set
        End Property

        ''' <summary>The ring the slot belongs to; its holes belong to that ring too.</summary>
        Public Property Ring As Ring
            Get
                Return _ring
            End Get
            Set(value As Ring)
                _ring = value
                For Each h In _holes
                    h.Ring = value
                Next
            End Set
        End Property

        Public ReadOnly Property Holes As HoleCollection
            Get
                Return _holes
            End Get
        End Property

        Public ReadOnly Property Decks As ObservableCollectionWithElementPropertyChanged(Of SlotDeck)
            Get
                Return _decks
            End Get
        End Property

        ''' <summary>The place in the firing order of each slot hole that has one.</summary>
        Public ReadOnly Property SequenceMapping As New Dictionary(Of Hole, Integer)

        ''' <summary>The index of the slot pattern hole each slot hole was drilled for.</summary>
        Public ReadOnly Property SlotPatternHoleIndexMapping As New Dictionary(Of Hole, Integer)

        ''' <summary>The places the rig's boom pivoted at to drill the slot.</summary>
        Public ReadOnly Property PivotPoints As New List(Of Point3)

        ''' <summary>The slot hole's pivot: its own, else the slot pivot nearest its line, else the slot's origin.</summary>
        Public Function FindPivot(hole As Hole) As Point3
            If hole Is Nothing Then Return Nothing
            If hole.PivotPoint IsNot Nothing Then Return hole.PivotPoint
            Dim nearest = hole.FindPivotPoint(PivotPoints)
            Return If(nearest, If(Coordinates Is Nothing, hole.Collar, Coordinates.origin))
        End Function

        ''' <summary>The two slot holes farthest apart across the centre line (left, then right); empty without holes.</summary>
        Public ReadOnly Property OuterHoles As Hole()
            Get
                If _holes.Count = 0 OrElse Coordinates Is Nothing Then Return New Hole() {}
                Dim across = Coordinates.uVector.norm()
                Dim ordered = _holes.OrderBy(Function(h) (h.Collar - Coordinates.origin).dotProduct(across)).ToList()
                Return If(ordered.Count = 1, {ordered(0)}, {ordered.First(), ordered.Last()})
            End Get
        End Property

        ''' <summary>The mean angle of the slot holes' directions from the reference direction, in the ring's
        ''' plane, as holes are sorted around the ring (NaN without holes or ring).</summary>
        Public Function CalculateAverageSlotHoleAngle(origin As Point3, referenceDirection As Vector3) As Double
            If _holes.Count = 0 OrElse _ring Is Nothing OrElse _ring.plane Is Nothing Then Return Double.NaN
            Dim plane As New Plane3(origin, _ring.plane.normal)
            Return _holes.Average(Function(h) h.GetSortingAngle(plane, referenceDirection, HoleExtensions.AngleWith.Origin))
        End Function

        Private Sub Decks_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs) Handles _decks.CollectionChanged
            RaiseEvent SlotDeckCollectionChanged(Me, e)
        End Sub

        Public Sub OnSlotReloaded()
            RaiseEvent SlotReloaded(Me)
        End Sub

        Public Sub OnSlotHolesUpdated()
            For Each h In _holes
                h.Ring = _ring
                h.IsSlotHole = True
            Next
            RaiseEvent SlotHolesUpdated(Me)
        End Sub

        Private Shared Function Average(points As IEnumerable(Of Point3)) As Point3
            Dim list = points.Where(Function(p) p IsNot Nothing).ToList()
            If list.Count = 0 Then Return Nothing
            Return New Point3(list.Average(Function(p) p.X), list.Average(Function(p) p.Y), list.Average(Function(p) p.Z))
        End Function

        Public Function GetAverageCollarCoordinate() As Point3
            Return Average(_holes.Select(Function(h) h.Collar))
        End Function

        Public Function GetAverageToeCoordinate() As Point3
            Return Average(_holes.Select(Function(h) h.Toe))
        End Function

        ''' <summary>The far end of the slot's centre line: the mean of its holes' toes (the origin without holes).</summary>
        Public ReadOnly Property Toe As Point3
            Get
                Return If(GetAverageToeCoordinate(), If(Coordinates Is Nothing, Nothing, Coordinates.origin))
            End Get
        End Property

        ''' <summary>The unit vector of the centre line, from the origin to the toe.</summary>
        Public ReadOnly Property CentreLineDirection As Vector3
            Get
                Dim start = If(Coordinates Is Nothing, GetAverageCollarCoordinate(), Coordinates.origin)
                Dim finish = Toe
                If start Is Nothing OrElse finish Is Nothing OrElse start = finish Then Return If(Coordinates Is Nothing, Vector3.Zero, Coordinates.normal.norm())
                Return (finish - start).norm()
            End Get
        End Property

        ''' <summary>The point of the centre line this far from the origin.</summary>
        Public Function PointOnCentreLine(distance As Double) As Point3
            Dim start = If(Coordinates Is Nothing, GetAverageCollarCoordinate(), Coordinates.origin)
            If start Is Nothing Then Return Nothing
            Return start + distance * CentreLineDirection
        End Function

        ''' <summary>The rotation of the centre line in the ring's plane (NaN without a ring or holes).</summary>
        Public Function CalculateRingPlaneRotation() As Double
            Dim collar = GetAverageCollarCoordinate(), toePoint = GetAverageToeCoordinate()
            If _ring Is Nothing OrElse _ring.plane Is Nothing OrElse collar Is Nothing OrElse collar = toePoint Then Return Double.NaN
            Return Hole.RotationInPlane(toePoint - collar, _ring.plane)
        End Function

        Public Function CalculateLengthDrilled() As Double
            Return _holes.Sum(Function(h) h.length())
        End Function

        ''' <summary>The length drilled with the reaming passes of the pattern's holes counted.</summary>
        Public Function CalculateLengthDrilledReamed(slotPattern As SlotPattern) As Double
            Return _holes.Sum(Function(h)
                                  Dim p = GetSlotPatternHole(h, slotPattern)
                                  Return If(p Is Nothing, h.length(), p.GetDrilledLength(h))
                              End Function)
        End Function

        Public Function CalculateMassOfExplosives() As Double
            Return _holes.SelectMany(Function(h) h.Charges).Sum(Function(c) c.mass)
        End Function

        Public Function ChargeCount() As Integer
            Return _holes.Sum(Function(h) h.Charges.Count)
        End Function

        Public Function PrimerCount() As Integer
            Return _holes.SelectMany(Function(h) h.Charges).Sum(Function(c) c.primerCount)
        End Function

        Public Function ContainsLockedHoles() As Boolean
            Return _holes.Any(Function(h) h.IsLocked)
        End Function

        ''' <summary>The pattern hole a slot hole was drilled for: the one of its ID, else the one at its place.</summary>
        Public Function GetSlotPatternHole(hole As Hole, slotPattern As SlotPattern) As SlotPatternHole
            If hole Is Nothing OrElse slotPattern Is Nothing Then Return Nothing
            Dim byId = slotPattern.Holes.FirstOrDefault(Function(p) p.ID = hole.Id)
            If byId IsNot Nothing Then Return byId
            Dim i = _holes.IndexOf(hole)
            Return If(i >= 0 AndAlso i < slotPattern.Holes.Count, slotPattern.Holes(i), Nothing)
        End Function

        ''' <summary>True when the slot's holes and the pattern's do not match one for one by ID.</summary>
        Public Function HasIssueOfMapping(slotPattern As SlotPattern) As Boolean
            If slotPattern Is Nothing Then Return True
            If slotPattern.Holes.Count <> _holes.Count Then Return True
            Return _holes.Any(Function(h) Not slotPattern.Holes.Any(Function(p) p.ID = h.Id))
        End Function

        ''' <summary>A copy of the slot with copies of its holes; decks and the sequence follow the copied holes.</summary>
        Public Function Clone() As Slot
            Dim copy As New Slot(Coordinates, Id) With {.Boundary = Boundary, .ErrorData = ErrorData, ._index = _index}
            Dim map As New Dictionary(Of Hole, Hole)
            For Each h In _holes
                Dim c = h.Clone()
                map(h) = c
                copy._holes.Add(c)
            Next
            For Each kv In SequenceMapping
                If map.ContainsKey(kv.Key) Then copy.SequenceMapping(map(kv.Key)) = kv.Value
            Next
            Dim chargeMap As New Dictionary(Of Charge, Charge)
            For Each kv In map
                For i = 0 To kv.Key.Charges.Count - 1
                    chargeMap(kv.Key.Charges(i)) = kv.Value.Charges(i)
                Next
            Next
            For Each d In _decks
                Dim deckCopy As New SlotDeck(d.CollarParameter, d.ToeParameter, copy)
                For Each c In d.Charges.Where(Function(x) chargeMap.ContainsKey(x))
                    deckCopy.Charges.Add(chargeMap(c))
                Next
                copy._decks.Add(deckCopy)
            Next
            Return copy
        End Function

    End Class

    ''' <summary>A deck of a slot: the stretch of the centre line between two distances from the slot's
    ''' origin, and the slot holes' charges in it.</summary>
    <Serializable>
    Public Class SlotDeck

        ''' <summary>The charges of a deck; each knows its deck while it is in it.</summary>
        <Serializable>
        Public Class DeckChargeCollection
            Inherits Collection(Of Charge)

            Private ReadOnly _deck As SlotDeck

            Public Sub New(deck As SlotDeck)
                _deck = deck
            End Sub

            Protected Overrides Sub InsertItem(index As Integer, item As Charge)
                If item IsNot Nothing Then item.SlotDeck = _deck
                MyBase.InsertItem(index, item)
            End Sub

            Protected Overrides Sub RemoveItem(index As Integer)
                If Me(index) IsNot Nothing AndAlso Me(index).SlotDeck Is _deck Then Me(index).SlotDeck = Nothing
                MyBase.RemoveItem(index)
            End Sub
        End Class

        Public Sub New(collarParameter As Double, toeParameter As Double, slot As Slot)
            Me.CollarParameter = collarParameter
            Me.ToeParameter = toeParameter
            Me.Slot = slot
            Charges = New DeckChargeCollection(Me)
        End Sub

        Public Property CollarParameter As Double
        Public Property ToeParameter As Double
        Public Property Slot As Slot
        Public ReadOnly Property Charges As DeckChargeCollection

        ''' <summary>The code of the kind of charge the deck holds (its first charge's ChargeTypeID; 0 for an empty deck).</summary>
        Public ReadOnly Property ChargeTypeCode As Integer
            Get
                Return If(Charges.Count = 0, 0, Charges(0).ChargeTypeID)
            End Get
        End Property

        ''' <summary>Puts every charge of the deck in the blast (-1: in none).</summary>
        Public Sub SetAllBlastIDs(blastId As Integer)
            For Each c In Charges
                c.BlastId = blastId
            Next
        End Sub

        Public ReadOnly Property Length As Double
            Get
                Return ToeParameter - CollarParameter
            End Get
        End Property

        Public ReadOnly Property Collar As Point3
            Get
                Return If(Slot Is Nothing, Nothing, Slot.PointOnCentreLine(CollarParameter))
            End Get
        End Property

        Public ReadOnly Property Toe As Point3
            Get
                Return If(Slot Is Nothing, Nothing, Slot.PointOnCentreLine(ToeParameter))
            End Get
        End Property

        Public ReadOnly Property MassOfExplosives As Double
            Get
                Return Charges.Sum(Function(c) c.mass)
            End Get
        End Property

        Public ReadOnly Property PrimerCount As Integer
            Get
                Return Charges.Sum(Function(c) c.primerCount)
            End Get
        End Property

        ''' <summary>The blast the deck's charges fire in: theirs when they share one, else -1.</summary>
        Public ReadOnly Property BlastId As Integer
            Get
                Dim ids = Charges.Select(Function(c) c.BlastId).Distinct().ToList()
                Return If(ids.Count = 1, ids(0), -1)
            End Get
        End Property

    End Class

End Namespace
