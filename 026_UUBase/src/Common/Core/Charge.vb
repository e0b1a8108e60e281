Imports System.ComponentModel
Imports UUBase.Common.Math.Geometry

Namespace Common.Core

    ''' <summary>
    ''' A column of explosive in a hole: the section of the hole from From to To (distances from the
    ''' collar, m), its explosive and radius, its priming points, and the blast, sequence and times it
    ''' fires in. Its mass is π·r²·length·ρ (ρ in g/cc, so ×1000 for kg/m³).
    ''' </summary>
    <Serializable>
    Public Class Charge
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

        Protected Sub OnPropertyChanged(name As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub

        Private _hole As Hole
        Private _polyline As Polyline
        Private _explosive As Explosive
        Private _radius As Double
        Private _blastId As Integer = -1
        Private _sequence As Integer = -1
        Private _relativeSequence As Integer = -1
        Private ReadOnly _primingPoints As PrimingPointCollection

        Public Sub New()
            _primingPoints = New PrimingPointCollection(Me)
            _polyline = New Polyline()
        End Sub

        ''' <summary>A charge along the given section of a hole.</summary>
        Public Sub New(section As Polyline, explosive As Explosive, radius As Double)
            Me.New()
            _polyline = If(section, New Polyline())
            _explosive = explosive
            _radius = radius
        End Sub

        ''' <summary>The hole the charge is in (set when it is added to the hole's charges).</summary>
        <Browsable(False)>
        Public Property Hole As Hole
            Get
                Return _hole
            End Get
            Set(value As Hole)
                _hole = value
            End Set
        End Property

        Public Property Explosive As Explosive
            Get
                Return _explosive
            End Get
            Set(value As Explosive)
                _explosive = value
                OnPropertyChanged(NameOf(Explosive))
            End Set
        End Property

        Public Property Radius As Double
            Get
                Return _radius
            End Get
            Set(value As Double)
                _radius = value
                OnPropertyChanged(NameOf(Radius))
            End Set
        End Property

        ''' <summary>The charge's path, collar to toe.</summary>
        Public Property chargePolyline As Polyline
            Get
                Return _polyline
            End Get
            Set(value As Polyline)
                _polyline = If(value, New Polyline())
                OnPropertyChanged(NameOf(chargePolyline))
            End Set
        End Property

        Public ReadOnly Property collar As Point3
            Get
                Return _polyline.FirstPoint
            End Get
        End Property

        Public ReadOnly Property toe As Point3
            Get
                Return _polyline.LastPoint
            End Get
        End Property

        ''' <summary>The distance from the hole's collar to the charge's collar.</summary>
        Public Property From As Double
            Get
                If _hole Is Nothing OrElse collar Is Nothing Then Return 0.0
                Return _hole.Polyline.getProjectionComponent(collar)
            End Get
            Set(value As Double)
                SetRange(value, [To])
            End Set
        End Property

        ''' <summary>The distance from the hole's collar to the charge's toe.</summary>
        Public Property [To] As Double
            Get
                If _hole Is Nothing OrElse toe Is Nothing Then Return length
                Return _hole.Polyline.getProjectionComponent(toe)
            End Get
            Set(value As Double)
                SetRange(From, value)
            End Set
        End Property

        ''' <summary>Makes the charge the section of its hole between the two distances from the collar.</summary>
        Public Sub SetRange(fromDistance As Double, toDistance As Double)
            If _hole Is Nothing Then Return
            _polyline = PolylineSections.Section(_hole.Polyline, fromDistance, toDistance)
            OnPropertyChanged(NameOf(From))
            OnPropertyChanged(NameOf([To]))
        End Sub

        Public ReadOnly Property length As Double
            Get
                Return _polyline.length()
            End Get
        End Property

        ''' <summary>The volume of the charge (m³).</summary>
        Public ReadOnly Property Volume As Double
            Get
                Return System.Math.PI * _radius * _radius * length
            End Get
        End Property

        ''' <summary>The mass of explosive in the charge (kg); 0 without an explosive.</summary>
        Public ReadOnly Property mass As Double
            Get
                If _explosive Is Nothing Then Return 0.0
                Return Volume * _explosive.LoadedDensity * 1000.0
            End Get
        End Property

        ''' <summary>The charge's mass per metre (kg/m).</summary>
        Public ReadOnly Property LinearDensity As Double
            Get
                If _explosive Is Nothing Then Return 0.0
                Return System.Math.PI * _radius * _radius * _explosive.LoadedDensity * 1000.0
            End Get
        End Property

        Public ReadOnly Property primingPoints As PrimingPointCollection
            Get
                Return _primingPoints
            End Get
        End Property

        Friend Function OrderedPrimingPoints() As IEnumerable(Of PrimingPoint)
            Return _primingPoints.OrderBy(Function(p) p.distanceToCollar)
        End Function

        Public ReadOnly Property primerCount As Integer
            Get
                Return _primingPoints.Sum(Function(p) p.NumberOfPrimers)
            End Get
        End Property

        Public ReadOnly Property detonatorCount As Integer
            Get
                Return _primingPoints.Sum(Function(p) p.NumberOfDetonators)
            End Get
        End Property

        ''' <summary>The index of the blast the charge fires in, -1 when none.</summary>
        Public Property BlastId As Integer
            Get
                Return _blastId
            End Get
            Set(value As Integer)
                _blastId = value
                OnPropertyChanged(NameOf(BlastId))
            End Set
        End Property

        Public ReadOnly Property isInBlast As Boolean
            Get
                Return _blastId <> -1
            End Get
        End Property

        ''' <summary>The charge's place in its blast's firing sequence, -1 when not sequenced.</summary>
        Public Property Sequence As Integer
            Get
                Return _sequence
            End Get
            Set(value As Integer)
                _sequence = value
                OnPropertyChanged(NameOf(Sequence))
            End Set
        End Property

        ''' <summary>The charge's place in the sequence of its slot.</summary>
        Public Property RelativeSequence As Integer
            Get
                Return _relativeSequence
            End Get
            Set(value As Integer)
                _relativeSequence = value
                OnPropertyChanged(NameOf(RelativeSequence))
            End Set
        End Property

        ''' <summary>The time the charge starts to detonate (s): its first priming point's; NaN with none.</summary>
        Public ReadOnly Property startTime As Double
            Get
                Dim times = _primingPoints.Select(Function(p) p.PrimeTime).Where(Function(t) Not Double.IsNaN(t)).ToList()
                Return If(times.Count = 0, Double.NaN, times.Min())
            End Get
        End Property

        ''' <summary>The time the whole column has detonated (s): from the first priming point the
        ''' detonation runs at the charge's VOD to the farther end.</summary>
        Public ReadOnly Property EndTime As Double
            Get
                Dim start = startTime
                If Double.IsNaN(start) Then Return Double.NaN
                Dim first = _primingPoints.Where(Function(p) p.PrimeTime = start).First()
                Dim run = System.Math.Max(first.relativePosition, length - first.relativePosition)
                Dim vod = If(_explosive Is Nothing OrElse _explosive.VODParameters Is Nothing, Double.NaN, _explosive.GetVOD(2 * _radius))
                Return If(vod > 0, start + run / vod, start)
            End Get
        End Property

        Public ReadOnly Property duration As Double
            Get
                Return EndTime - startTime
            End Get
        End Property

        ''' <summary>The charge's place among its hole's charges, -1 outside a hole.</summary>
        Public ReadOnly Property Index As Integer
            Get
                Return If(_hole Is Nothing, -1, _hole.Charges.IndexOf(Me))
            End Get
        End Property

        Public Property Label As String = String.Empty

        ''' <summary>The code of the kind of charge (the loading rule that made it).</summary>
        Public Property ChargeTypeID As Integer

        ''' <summary>The slot deck the charge is in, Nothing for a ring hole's charge.</summary>
        <Browsable(False)>
        Public Property SlotDeck As SlotDeck

        ''' <summary>The charge's place counted from the hole's toe (0 the deepest), -1 outside a hole.</summary>
        Public Function GetIndexFromHoleToeToHoleCollar() As Integer
            If _hole Is Nothing Then Return -1
            Return _hole.Charges.OrderByDescending(Function(c) c.To).ToList().IndexOf(Me)
        End Function

        ''' <summary>"hole-n" (n counted from 1), or with the explosive's ID after it.</summary>
        Public Function GetId(withExplosive As Boolean) As String
            Dim id = String.Format("{0}-{1}", If(_hole Is Nothing, String.Empty, _hole.Id), Index + 1)
            If withExplosive AndAlso _explosive IsNot Nothing Then id &= String.Format(" ({0})", _explosive.ID)
            Return id
        End Function

        Friend Shared Function JoinValues(values As IEnumerable(Of Double), distinct As Boolean, separator As Char, format As String) As String
            Dim texts = values.Where(Function(v) Not Double.IsNaN(v)).Select(Function(v) v.ToString(format, Globalization.CultureInfo.CurrentCulture))
            If distinct Then texts = texts.Distinct()
            Return String.Join(separator, texts)
        End Function

        Public Function GetDelayNumbersString(distinct As Boolean, separator As Char) As String
            Return JoinValues(OrderedPrimingPoints().Select(Function(p) p.GetDelayNumber()), distinct, separator, "0")
        End Function

        ''' <summary>The prime times (ms) of the charge's priming points joined by the separator.</summary>
        Public Function GetDelayTimesString(distinct As Boolean, separator As Char) As String
            Return JoinValues(OrderedPrimingPoints().Select(Function(p) p.PrimeTime * 1000.0), distinct, separator, "0.#")
        End Function

        ''' <summary>
        ''' The distances from the hole's collar the charge's collar may take: from the end of the
        ''' charge before it (or the collar) plus gapBefore, to the charge's toe less the minimum length.
        ''' </summary>
        Public Function GetValidChargeCollarRange(minimumLength As Double, Optional gapBefore As Double = 0, Optional gapAfter As Double = 0) As Tuple(Of Double, Double)
            Dim low = 0.0
            If _hole IsNot Nothing Then
                Dim f = From
                Dim before = _hole.Charges.Where(Function(c) c IsNot Me AndAlso c.To <= f + 0.000001).Select(Function(c) c.To).DefaultIfEmpty(0.0).Max()
                low = before + gapBefore
            End If
            Return Tuple.Create(low, [To] - minimumLength - gapAfter)
        End Function

        ''' <summary>The distances from the hole's collar the charge's toe may take: from its collar plus the
        ''' minimum length, to the next charge (or the hole's toe) less gapAfter.</summary>
        Public Function GetValidChargeToeRange(minimumLength As Double, Optional gapBefore As Double = 0, Optional gapAfter As Double = 0) As Tuple(Of Double, Double)
            Dim high = If(_hole Is Nothing, [To], _hole.length())
            If _hole IsNot Nothing Then
                Dim t = [To]
                Dim after = _hole.Charges.Where(Function(c) c IsNot Me AndAlso c.From >= t - 0.000001).Select(Function(c) c.From).DefaultIfEmpty(high).Min()
                high = after - gapAfter
            End If
            Return Tuple.Create(From + minimumLength + gapBefore, high)
        End Function

        Private Shared Function TryInRange(value As Double, range As Tuple(Of Double, Double), tolerance As Double, ByRef alternative As Double) As Boolean
            If range.Item1 > range.Item2 + tolerance Then
                alternative = Double.NaN
                Return False
            End If
            If value >= range.Item1 - tolerance AndAlso value <= range.Item2 + tolerance Then
                alternative = value
                Return True
            End If
            alternative = System.Math.Max(range.Item1, System.Math.Min(range.Item2, value))
            Return False
        End Function

        ''' <summary>True when the collar may move to newCollar; else False with the nearest valid collar
        ''' in alternative (NaN when the charge cannot keep the minimum length).</summary>
        Public Function TryGetValidCollar(newCollar As Double, ByRef alternative As Double, minimumLength As Double,
                                          Optional gapBefore As Double = 0, Optional gapAfter As Double = 0, Optional tolerance As Double = 0.00001) As Boolean
            Return TryInRange(newCollar, GetValidChargeCollarRange(minimumLength, gapBefore, gapAfter), tolerance, alternative)
        End Function

        Public Function TryGetValidToe(newToe As Double, ByRef alternative As Double, minimumLength As Double,
                                       Optional gapBefore As Double = 0, Optional gapAfter As Double = 0, Optional tolerance As Double = 0.00001) As Boolean
            Return TryInRange(newToe, GetValidChargeToeRange(minimumLength, gapBefore, gapAfter), tolerance, alternative)
        End Function

        ''' <summary>A copy of the charge (and its priming points) for the given hole; it is not added to it.</summary>
        Public Function Clone(hole As Hole) As Charge
            Dim copy As New Charge(_polyline.Clone(), _explosive, _radius) With {
                ._hole = hole, ._blastId = _blastId, ._sequence = _sequence, ._relativeSequence = _relativeSequence, .Label = Label, .ChargeTypeID = ChargeTypeID}
            For Each p In _primingPoints
                copy._primingPoints.Add(p.Clone(copy))
            Next
            Return copy
        End Function

        Public Function Clone() As Charge
            Return Clone(_hole)
        End Function

    End Class

    ''' <summary>Orders the charges of a hole by where they start, from the collar towards the toe.</summary>
    Public Class ChargePositionComparer
        Implements IComparer(Of Charge)

        Public Function Compare(x As Charge, y As Charge) As Integer Implements IComparer(Of Charge).Compare
            If x Is y Then Return 0
            If x Is Nothing OrElse y Is Nothing Then Return If(x Is Nothing, -1, 1)
            Return x.From.CompareTo(y.From)
        End Function

        ''' <summary>The hole's charges from the collar to the toe, or from the toe to the collar.</summary>
        Public Shared Function GetHoleSortedCharges(hole As Hole, fromCollar As Boolean) As List(Of Charge)
            If hole Is Nothing Then Return New List(Of Charge)
            Dim sorted = hole.Charges.ToList()
            sorted.Sort(New ChargePositionComparer())
            If Not fromCollar Then sorted.Reverse()
            Return sorted
        End Function

    End Class

End Namespace
