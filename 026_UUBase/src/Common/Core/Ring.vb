Imports System.ComponentModel
Imports UUBase.Common.Math.Geometry

Namespace Common.Core

    ''' <summary>
    ''' A ring of holes drilled fan-wise from one place of a drive, in one plane: its holes, its slot
    ''' (when the ring opens the stope), the pivots the rig drilled from, and what it holds (lengths
    ''' drilled, charges, explosives, primers, detonators).
    ''' </summary>
    <Serializable>
    Public Class Ring
        Implements INotifyPropertyChanged, Interfaces.ICoreEntity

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

        ''' <summary>Raised before the ring's slot is replaced, and when it is taken away.</summary>
        Public Event SlotChanging(sender As Object)
        Public Event SlotRemoved(sender As Object)

        Protected Sub OnPropertyChanged(name As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub

        Private _id As String = String.Empty
        Private _plane As Plane3
        Private _slot As Slot
        Private _location As Double
        Private ReadOnly _holes As HoleCollection

        Public Sub New()
            _holes = New HoleCollection(Me)
        End Sub

        Public Sub New(id As String)
            Me.New()
            _id = If(id, String.Empty)
        End Sub

        ''' <summary>A copy of the ring: its plane, pivots, and copies of its holes and slot.</summary>
        Public Sub New(ring As Ring)
            Me.New()
            If ring Is Nothing Then Return
            _id = ring._id
            _plane = If(ring._plane Is Nothing, Nothing, New Plane3(ring._plane))
            _location = ring._location
            UseFixedPivots = ring.UseFixedPivots
            FixedPivots = If(ring.FixedPivots Is Nothing, Nothing, ring.FixedPivots.Select(Function(p) p.Clone()).ToList())
            PivotPoints.AddRange(ring.PivotPoints.Select(Function(p) p.Clone()))
            For Each h In ring._holes
                _holes.Add(h.Clone())
            Next
            UnDrilledHoles.AddRange(ring.UnDrilledHoles.Select(Function(h) h.Clone()))
            If ring._slot IsNot Nothing Then Slot = ring._slot.Clone()
        End Sub

        Public Property Id As String Implements Interfaces.ICoreEntity.ID
            Get
                Return _id
            End Get
            Set(value As String)
                _id = If(value, String.Empty)
                OnPropertyChanged(NameOf(Id))
            End Set
        End Property

        Public Property Name As String
            Get
                Return Id
            End Get
            Set(value As String)
                Id = value
            End Set
        End Property

        ''' <summary>The plane the ring's holes are drilled in.</summary>
        Public Property plane As Plane3
            Get
                Return _plane
            End Get
            Set(value As Plane3)
                _plane = value
                OnPropertyChanged(NameOf(plane))
            End Set
        End Property

        ''' <summary>The ring's place along its ring set's reference line (m).</summary>
        Public Property Location As Double
            Get
                Return _location
            End Get
            Set(value As Double)
                _location = value
                OnPropertyChanged(NameOf(Location))
            End Set
        End Property

        Public ReadOnly Property Holes As HoleCollection
            Get
                Return _holes
            End Get
        End Property

        ''' <summary>Holes the ring was designed with but that could not be drilled.</summary>
        Public ReadOnly Property UnDrilledHoles As New List(Of Hole)

        ''' <summary>The places the rig's boom pivoted at to drill the ring.</summary>
        Public ReadOnly Property PivotPoints As New List(Of Point3)

        Public Property FixedPivots As List(Of Pivot)
        Public Property UseFixedPivots As Boolean

        Public Property Slot As Slot
            Get
                Return _slot
            End Get
            Set(value As Slot)
                If value Is _slot Then Return
                RaiseEvent SlotChanging(Me)
                If _slot IsNot Nothing Then _slot.Ring = Nothing
                _slot = value
                If _slot IsNot Nothing Then _slot.Ring = Me Else RaiseEvent SlotRemoved(Me)
                OnPropertyChanged(NameOf(Slot))
            End Set
        End Property

        ''' <summary>Locks or unlocks every hole of the ring (surveyed holes stay locked).</summary>
        Public Sub ManuallyUpdateHoleLocked(locked As Boolean)
            For Each h In GetRingAndSlotHoles()
                h.Locked = locked OrElse Not h.CanBeUnlocked
            Next
        End Sub

        Public Function Clone() As Ring
            Return New Ring(Me)
        End Function

        ''' <summary>The ring's holes and then its slot's.</summary>
        Public Function GetRingAndSlotHoles() As List(Of Hole)
            Dim all = _holes.ToList()
            If _slot IsNot Nothing Then all.AddRange(_slot.Holes)
            Return all
        End Function

        ''' <summary>Drops the loading parameters of the ring's and slot's holes, so that the ring's own load them.</summary>
        Public Sub ClearHoleLoadingParameters()
            For Each h In GetRingAndSlotHoles()
                h.LoadingParameters = Nothing
            Next
        End Sub

        Private Function AllCharges() As IEnumerable(Of Charge)
            Return GetRingAndSlotHoles().SelectMany(Function(h) h.Charges)
        End Function

        Public Function GetHoleCount() As Integer
            Return _holes.Count
        End Function

        Public Function GetSurveyedHoleCount() As Integer
            Return _holes.Where(Function(h) h.IsSurveyed).Count()
        End Function

        Public Function GetBreakthroughCount() As Integer
            Return _holes.Where(Function(h) h.Breakthrough).Count()
        End Function

        Public Function GetChargeCount() As Integer
            Return AllCharges().Count()
        End Function

        Public Function GetPrimerCount() As Integer
            Return AllCharges().Sum(Function(c) c.primerCount)
        End Function

        Public Function GetDetonatorCount() As Integer
            Return AllCharges().Sum(Function(c) c.detonatorCount)
        End Function

        Public Function GetPivotCount() As Integer
            Return PivotPoints.Count
        End Function

        ''' <summary>The priming points of the ring's holes, and of its slot's with includeSlot.</summary>
        Public Function GetPrimingPoints(includeSlot As Boolean) As List(Of PrimingPoint)
            Dim holes As IEnumerable(Of Hole) = If(includeSlot, GetRingAndSlotHoles(), _holes.ToList())
            Return holes.SelectMany(Function(h) h.GetPrimingPoints()).ToList()
        End Function

        Public Function GetHolesWithNoCharge() As List(Of Hole)
            Return _holes.Where(Function(h) h.Charges.Count = 0).ToList()
        End Function

        ''' <summary>The holes with a charge that has no priming point.</summary>
        Public Function GetHolesWithMissingPrimers() As List(Of Hole)
            Return _holes.Where(Function(h) h.Charges.Any(Function(c) c.primingPoints.Count = 0)).ToList()
        End Function

        Public Function CalculateLengthDrilledInHoles() As Double
            Return _holes.Sum(Function(h) h.length())
        End Function

        Public Function CalculateLengthDrilledInSlot() As Double
            Return If(_slot Is Nothing, 0.0, _slot.CalculateLengthDrilled())
        End Function

        Public Function CalculateTotalLengthDrilled() As Double
            Return CalculateLengthDrilledInHoles() + CalculateLengthDrilledInSlot()
        End Function

        Public Function CalculateTotalChargeLength() As Double
            Return AllCharges().Sum(Function(c) c.length)
        End Function

        ''' <summary>The mass of explosive in the ring's and its slot's charges (kg).</summary>
        Public Function CalculateMassOfExplosives() As Double
            Return AllCharges().Sum(Function(c) c.mass)
        End Function

        ''' <summary>The volume of the uncharged length of the ring's holes (m³).</summary>
        Public Function CalculateStemmingVolume() As Double
            Return _holes.Sum(Function(h) System.Math.PI * h.Radius * h.Radius * System.Math.Max(0.0, h.length() - h.Charges.Sum(Function(c) c.length)))
        End Function

        ''' <summary>The mean of the ring's hole collars; Nothing without holes.</summary>
        Public Function CalculateCollarCentroid() As Point3
            Dim collars = _holes.Select(Function(h) h.Collar).Where(Function(p) p IsNot Nothing).ToList()
            If collars.Count = 0 Then Return Nothing
            Return New Point3(collars.Average(Function(p) p.X), collars.Average(Function(p) p.Y), collars.Average(Function(p) p.Z))
        End Function

        Private Function Candidates(excludeSlotHoles As Boolean) As List(Of Integer)
            Return Enumerable.Range(0, _holes.Count).Where(Function(i) Not (excludeSlotHoles AndAlso _holes(i).IsSlotHole)).ToList()
        End Function

        ''' <summary>The index of the longest hole (-1 with none); breakthrough holes only count with includeBreakthrough.</summary>
        Public Function GetLongestHoleIndex(excludeSlotHoles As Boolean, includeBreakthrough As Boolean) As Integer
            Dim c = Candidates(excludeSlotHoles).Where(Function(i) includeBreakthrough OrElse Not _holes(i).Breakthrough).ToList()
            If c.Count = 0 Then Return -1
            Return c.OrderByDescending(Function(i) _holes(i).length()).First()
        End Function

        ''' <summary>The index of the longest breakthrough hole, -1 when there is none.</summary>
        Public Function GetLongestBreakThroughHoleIndex(excludeSlotHoles As Boolean) As Integer
            Dim c = Candidates(excludeSlotHoles).Where(Function(i) _holes(i).Breakthrough).ToList()
            If c.Count = 0 Then Return -1
            Return c.OrderByDescending(Function(i) _holes(i).length()).First()
        End Function

        ''' <summary>The index of the middle hole counted in the ring's order (the lower middle of an even count).</summary>
        Public Function GetMiddleHoleNumericallyIndex(excludeSlotHoles As Boolean) As Integer
            Dim c = Candidates(excludeSlotHoles)
            If c.Count = 0 Then Return -1
            Return c((c.Count - 1) \ 2)
        End Function

        Public Overrides Function ToString() As String
            Return _id
        End Function

    End Class

End Namespace
