Imports System.ComponentModel
Imports UUBase.Common.Math.Geometry

Namespace Common.Core

    ''' <summary>
    ''' A drill hole of a ring: its planned geometry and, once surveyed, the surveyed one (the hole
    ''' follows the surveyed line when there is one), its charges from collar to toe, and the pivot
    ''' of the rig's boom it was drilled from. Lengths in metres, angles in radians.
    ''' </summary>
    <Serializable>
    Public Class Hole
        Implements INotifyPropertyChanged

        ''' <summary>How the charges follow a hole whose surveyed length differs from the planned one.</summary>
        Public Enum SurveyChargeRule
            ''' <summary>The charges keep their distance from the toe; the collar-most charge keeps its collar.</summary>
            AdjustLengthThenAdjustCollar
            ''' <summary>The charges keep their distance from the collar.</summary>
            AdjustCollarThenAdjustLength
            ''' <summary>The charges keep their distance from the toe.</summary>
            AdjustToeThenAdjustLength
            ''' <summary>The charges keep their distance from the collar; the toe-most charge reaches the new toe.</summary>
            AdjustLengthThenAdjustBottomCharge
        End Enum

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

        ''' <summary>Raised when the hole gets a surveyed line (True) or loses it (False).</summary>
        Public Event SurveyChanged(sender As Object, surveyed As Boolean)

        Protected Sub OnPropertyChanged(name As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub

        Private _id As String = String.Empty
        Private _planned As New HoleLine()
        Private _surveyed As HoleLine
        Private _breakthrough As Boolean
        Private _locked As Boolean
        Private _isSlotHole As Boolean
        Private _pivotPoint As Point3
        Private _load As Boolean = True
        Private ReadOnly _charges As ChargeCollection

        Public Sub New()
            _charges = New ChargeCollection(Me)
        End Sub

        Public Sub New(id As String, polyline As Polyline, radius As Double)
            Me.New()
            _id = If(id, String.Empty)
            _planned = New HoleLine(polyline, radius)
        End Sub

        Public Property Id As String
            Get
                Return _id
            End Get
            Set(value As String)
                _id = If(value, String.Empty)
                OnPropertyChanged(NameOf(Id))
            End Set
        End Property

        Public Sub UpdateId(newId As String)
            Id = newId
        End Sub

        ''' <summary>The ring the hole belongs to (set when it is added to the ring's holes).</summary>
        <Browsable(False)>
        Public Property Ring As Ring

        ''' <summary>Anything a view or an import keeps with the hole.</summary>
        <Browsable(False)>
        Public Property Tag As Object

        ''' <summary>The drilling parameters that differ for this hole from its ring's, Nothing when none.</summary>
        <Browsable(False)>
        Public Property DrillingParameters As RingGeneration.DrillingParameters

        ''' <summary>The loading parameters that differ for this hole from its ring's, Nothing when none.</summary>
        <Browsable(False)>
        Public Property LoadingParameters As RingGeneration.LoadingParameters

        Public Property Planned As HoleLine
            Get
                Return _planned
            End Get
            Set(value As HoleLine)
                _planned = If(value, New HoleLine())
                OnPropertyChanged(NameOf(Planned))
            End Set
        End Property

        Public Property Surveyed As HoleLine
            Get
                Return _surveyed
            End Get
            Set(value As HoleLine)
                Dim was = _surveyed IsNot Nothing
                _surveyed = value
                OnPropertyChanged(NameOf(Surveyed))
                If was OrElse value IsNot Nothing Then RaiseEvent SurveyChanged(Me, value IsNot Nothing)
            End Set
        End Property

        Public ReadOnly Property IsSurveyed As Boolean
            Get
                Return _surveyed IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property IsPlanned As Boolean
            Get
                Return _surveyed Is Nothing
            End Get
        End Property

        ''' <summary>The line the hole follows: the surveyed one when there is one.</summary>
        Private ReadOnly Property ActiveLine As HoleLine
            Get
                Return If(_surveyed, _planned)
            End Get
        End Property

        Public ReadOnly Property Polyline As Polyline
            Get
                Return ActiveLine.Polyline
            End Get
        End Property

        ''' <summary>The first point of the line the hole follows; set, it moves that point alone.</summary>
        Public Property Collar As Point3
            Get
                Return ActiveLine.Collar
            End Get
            Set(value As Point3)
                Dim pts = ActiveLine.Polyline.Points
                If pts.Count = 0 Then pts.Add(value.Clone()) Else pts(0) = value.Clone()
                OnPropertyChanged(NameOf(Collar))
            End Set
        End Property

        ''' <summary>The last point of the line the hole follows; set, it moves that point alone.</summary>
        Public Property Toe As Point3
            Get
                Return ActiveLine.Toe
            End Get
            Set(value As Point3)
                Dim pts = ActiveLine.Polyline.Points
                If pts.Count < 2 Then pts.Add(value.Clone()) Else pts(pts.Count - 1) = value.Clone()
                OnPropertyChanged(NameOf(Toe))
            End Set
        End Property


        ''' <summary>The unit vector from collar to toe.</summary>
        Public ReadOnly Property Direction As Vector3
            Get
                If Collar Is Nothing OrElse Toe Is Nothing OrElse Collar = Toe Then Return Vector3.Zero
                Return (Toe - Collar).norm()
            End Get
        End Property

        Public Property Radius As Double
            Get
                Return ActiveLine.Radius
            End Get
            Set(value As Double)
                ActiveLine.Radius = value
                If _surveyed IsNot Nothing Then _planned.Radius = value
                For Each c In _charges
                    c.Radius = value
                Next
                OnPropertyChanged(NameOf(Radius))
            End Set
        End Property

        Public Property Comments As String
            Get
                Return ActiveLine.Comments
            End Get
            Set(value As String)
                ActiveLine.Comments = If(value, String.Empty)
                OnPropertyChanged(NameOf(Comments))
            End Set
        End Property

        ''' <summary>The hole breaks through into a drive or void at its toe.</summary>
        Public Property Breakthrough As Boolean
            Get
                Return _breakthrough
            End Get
            Set(value As Boolean)
                _breakthrough = value
                OnPropertyChanged(NameOf(Breakthrough))
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return _locked
            End Get
            Set(value As Boolean)
                _locked = value
                OnPropertyChanged(NameOf(Locked))
            End Set
        End Property

        Public ReadOnly Property IsLocked As Boolean
            Get
                Return _locked
            End Get
        End Property

        ''' <summary>A surveyed hole stays locked: it is drilled.</summary>
        Public ReadOnly Property CanBeUnlocked As Boolean
            Get
                Return Not IsSurveyed
            End Get
        End Property

        Public Property IsSlotHole As Boolean
            Get
                Return _isSlotHole
            End Get
            Set(value As Boolean)
                _isSlotHole = value
                OnPropertyChanged(NameOf(IsSlotHole))
            End Set
        End Property

        ''' <summary>The boom pivot the hole is drilled from; Nothing when not known.</summary>
        Public Property PivotPoint As Point3
            Get
                Return _pivotPoint
            End Get
            Set(value As Point3)
                _pivotPoint = value
                OnPropertyChanged(NameOf(PivotPoint))
            End Set
        End Property

        ''' <summary>The hole is to be charged when the ring is loaded.</summary>
        Public Property Load As Boolean
            Get
                Return _load
            End Get
            Set(value As Boolean)
                _load = value
                OnPropertyChanged(NameOf(Load))
            End Set
        End Property

        ''' <summary>The hole's place among its ring's holes (or its slot's), -1 outside a ring.</summary>
        Public ReadOnly Property Index As Integer
            Get
                If Ring Is Nothing Then Return -1
                Dim i = Ring.Holes.IndexOf(Me)
                If i < 0 AndAlso Ring.Slot IsNot Nothing Then i = Ring.Slot.Holes.IndexOf(Me)
                Return i
            End Get
        End Property

        ''' <summary>The ID of the ring (row of holes) the hole is in.</summary>
        Public ReadOnly Property Row As String
            Get
                Return If(Ring Is Nothing, String.Empty, Ring.Id)
            End Get
        End Property

        ''' <summary>A hole can be changed while it is not locked.</summary>
        Public Function IsEditable() As Boolean
            Return Not _locked
        End Function

        ''' <summary>The plane of the hole's ring, Nothing outside a ring.</summary>
        Public Function getPlane() As Plane3
            Return RingPlane
        End Function

        ''' <summary>The distance along the hole (from the collar) of the point's projection on it.</summary>
        Public Function getCompInHole(point As Point3) As Double
            Return Polyline.getProjectionComponent(point)
        End Function

        Public ReadOnly Property Charges As ChargeCollection
            Get
                Return _charges
            End Get
        End Property

        Public Sub addCharge(charge As Charge)
            _charges.Add(charge)
        End Sub

#Region "Charges"

        ''' <summary>The charge at the point's place along the hole; with extendToNeighbours, the nearest
        ''' charge when the place falls between charges.</summary>
        Public Function GetChargeAtPoint(point As Point3, extendToNeighbours As Boolean) As Charge
            If point Is Nothing OrElse _charges.Count = 0 Then Return Nothing
            Dim d = Polyline.getProjectionComponent(point)
            Dim hit = _charges.FirstOrDefault(Function(c) d >= c.From - 0.000001 AndAlso d <= c.To + 0.000001)
            If hit IsNot Nothing OrElse Not extendToNeighbours Then Return hit
            Return _charges.OrderBy(Function(c) System.Math.Min(System.Math.Abs(c.From - d), System.Math.Abs(c.To - d))).First()
        End Function

        Public Function GetChargeClosestToCollar() As Charge
            Return _charges.OrderBy(Function(c) c.From).FirstOrDefault()
        End Function

        Public Function GetChargeClosestToToe() As Charge
            Return _charges.OrderByDescending(Function(c) c.To).FirstOrDefault()
        End Function

        Public Function GetChargesWithPrimingPoints() As List(Of Charge)
            Return _charges.Where(Function(c) c.primingPoints.Count > 0).ToList()
        End Function

        Public Function GetPrimingPoints() As List(Of PrimingPoint)
            Return _charges.SelectMany(Function(c) c.primingPoints).ToList()
        End Function

        ''' <summary>The delay numbers of the hole's priming points, collar to toe, joined by the separator.</summary>
        Public Function GetDelayNumbersString(distinct As Boolean, separator As Char) As String
            Return Charge.JoinValues(_charges.OrderBy(Function(c) c.From).SelectMany(Function(c) c.OrderedPrimingPoints()).
                                     Select(Function(p) p.GetDelayNumber()), distinct, separator, "0")
        End Function

        ''' <summary>The prime times (ms) of the hole's priming points, collar to toe, joined by the separator.</summary>
        Public Function GetDelayTimesString(distinct As Boolean, separator As Char) As String
            Return Charge.JoinValues(_charges.OrderBy(Function(c) c.From).SelectMany(Function(c) c.OrderedPrimingPoints()).
                                     Select(Function(p) p.PrimeTime * 1000.0), distinct, separator, "0.#")
        End Function

        ''' <summary>
        ''' What a view writes beside the hole: its priming points' prime times (ms, rounded), delay
        ''' numbers, or both ("number (time)"), collar to toe, joined by commas; empty when not shown.
        ''' </summary>
        Public Function GetTimingsString(rounding As UUBase.Common.Math.Rounding, type As UUBase.Common.Sorting.TableSortOptions.RingDelayTypeFilter) As String
            Dim points = _charges.OrderBy(Function(c) c.From).SelectMany(Function(c) c.OrderedPrimingPoints()).ToList()
            Dim time As Func(Of PrimingPoint, String) = Function(p) If(Double.IsNaN(p.PrimeTime), String.Empty,
                If(rounding Is Nothing, (p.PrimeTime * 1000.0).ToString("0.#"), rounding.RoundToString(p.PrimeTime * 1000.0)))
            Dim number As Func(Of PrimingPoint, String) = Function(p) If(Double.IsNaN(p.GetDelayNumber()), String.Empty, p.GetDelayNumber().ToString("0"))
            Dim texts As IEnumerable(Of String)
            Select Case type
                Case UUBase.Common.Sorting.TableSortOptions.RingDelayTypeFilter.Timing
                    texts = points.Select(time)
                Case UUBase.Common.Sorting.TableSortOptions.RingDelayTypeFilter.DelayNumber
                    texts = points.Select(number)
                Case UUBase.Common.Sorting.TableSortOptions.RingDelayTypeFilter.DelayNumberAndTiming
                    texts = points.Select(Function(p) If(number(p).Length = 0, time(p), String.Format("{0} ({1})", number(p), time(p))))
                Case Else
                    Return String.Empty
            End Select
            Return String.Join(", ", texts.Where(Function(t) t.Length > 0))
        End Function

        ''' <summary>True when a charge of the hole is in the given blast (any blast when blastIndex is negative);
        ''' with allCharges, only when every charge is.</summary>
        Public Function isInBlast(blastIndex As Integer, allCharges As Boolean) As Boolean
            If _charges.Count = 0 Then Return False
            Dim test As Func(Of Charge, Boolean) = Function(c) If(blastIndex < 0, c.BlastId <> -1, c.BlastId = blastIndex)
            Return If(allCharges, _charges.All(test), _charges.Any(test))
        End Function

        Public Function IsInBlast() As Boolean
            Return isInBlast(-1, False)
        End Function

#End Region

#Region "Geometry"

        Private ReadOnly Property RingPlane As Plane3
            Get
                Return If(Ring Is Nothing, Nothing, Ring.plane)
            End Get
        End Property

        ''' <summary>The ring plane's up and across axes: rotation 0 points up, π/2 across to the right.</summary>
        Friend Shared Function PlaneAxes(plane As Plane3) As Tuple(Of Vector3, Vector3)
            Dim n = plane.normal.norm()
            Dim across = Vector3.Up.crossProduct(n)
            If across.magnitude() < 0.000000001 Then across = Vector3.North.crossProduct(n)
            across = across.norm()
            Dim up = n.crossProduct(across).norm()
            Return Tuple.Create(up, -across)
        End Function

        ''' <summary>The angle of a direction in the ring plane, clockwise from up, from 0 to 2π.</summary>
        Friend Shared Function RotationInPlane(direction As Vector3, plane As Plane3) As Double
            Dim axes = PlaneAxes(plane)
            Dim a = System.Math.Atan2(direction.dotProduct(axes.Item2), direction.dotProduct(axes.Item1))
            Return If(a < 0, a + 2 * System.Math.PI, a)
        End Function

        ''' <summary>The hole's rotation in its ring's plane, clockwise from up (0 to 2π); measured from the
        ''' pivot to the toe when fromPivot and the pivot is known, else from collar to toe. NaN without a ring.</summary>
        Public Function CalculateRotationAngle(fromPivot As Boolean) As Double
            If RingPlane Is Nothing Then Return Double.NaN
            Dim start = If(fromPivot AndAlso _pivotPoint IsNot Nothing, _pivotPoint, Collar)
            If start Is Nothing OrElse Toe Is Nothing OrElse start = Toe Then Return Double.NaN
            Return RotationInPlane(Toe - start, RingPlane)
        End Function

        ''' <summary>The rotation the hole shows in the ring view: collar to toe, projected on the ring plane.</summary>
        Public Function CalculateApparentRotation() As Double
            Return CalculateRotationAngle(False)
        End Function

        ''' <summary>The angle between the hole and its ring plane, positive along the plane's normal. NaN without a ring.</summary>
        Public Function CalculateTiltAngle() As Double
            If RingPlane Is Nothing OrElse Direction.magnitude() = 0 Then Return Double.NaN
            Return System.Math.Asin(System.Math.Max(-1.0, System.Math.Min(1.0, Direction.dotProduct(RingPlane.normal.norm()))))
        End Function

        ''' <summary>The angle of the hole above (positive) or below the horizontal.</summary>
        Public Function CalculateAngleFromHorizontal() As Double
            If Direction.magnitude() = 0 Then Return Double.NaN
            Return System.Math.Asin(System.Math.Max(-1.0, System.Math.Min(1.0, Direction.Z)))
        End Function

        ''' <summary>The angle between the hole and the vertical (up): 0 for an upward hole, π for a downward one.</summary>
        Public Function CalculateAngleFromVertical() As Double
            If Direction.magnitude() = 0 Then Return Double.NaN
            Return System.Math.Acos(System.Math.Max(-1.0, System.Math.Min(1.0, Direction.Z)))
        End Function

        ''' <summary>The bearing of the hole (degrees clockwise from north, 0 to 360).</summary>
        Public Function CalculateHoleAzimuthDegrees() As Double
            Dim d = Direction
            If System.Math.Abs(d.X) < 0.000000001 AndAlso System.Math.Abs(d.Y) < 0.000000001 Then Return Double.NaN
            Dim a = System.Math.Atan2(d.X, d.Y) * 180.0 / System.Math.PI
            Return If(a < 0, a + 360.0, a)
        End Function

        ''' <summary>The toe's distance from the ring plane, positive along the normal. NaN without a ring.</summary>
        ''' <summary>The collar's signed distance from the ring's plane (NaN without ring plane or collar).</summary>
        Public Function CalculateCollarOffsetFromRingPlane() As Double
            If RingPlane Is Nothing OrElse Collar Is Nothing Then Return Double.NaN
            Return RingPlane.signedDistanceTo(Collar)
        End Function

        Public Function CalculateToeOffsetFromRingPlane() As Double
            If RingPlane Is Nothing OrElse Toe Is Nothing Then Return Double.NaN
            Return RingPlane.signedDistanceTo(Toe)
        End Function

        Public Function CalculateToeSpacing(other As Hole) As Double
            If other Is Nothing OrElse Toe Is Nothing OrElse other.Toe Is Nothing Then Return Double.NaN
            Return Point3.distanceBetween(Toe, other.Toe)
        End Function

        ''' <summary>Of the pivots, the one nearest the hole's line behind the collar; Nothing when none.</summary>
        Public Function FindPivotPoint(pivots As IEnumerable(Of Point3)) As Point3
            If pivots Is Nothing OrElse Collar Is Nothing OrElse Direction.magnitude() = 0 Then Return Nothing
            Dim line As New Line(Collar, Direction)
            Return pivots.Where(Function(p) p IsNot Nothing).OrderBy(Function(p) line.distanceTo(p)).FirstOrDefault()
        End Function

        ''' <summary>The distance along the hole (from the collar) of the point's projection on it.</summary>
        Public Function getProjectionComponent(point As Point3) As Double
            Return Polyline.getProjectionComponent(point)
        End Function

        ''' <summary>The point of the hole this far from its collar.</summary>
        Public Function getPointInHole(distance As Double) As Point3
            Return Polyline.getPointAt(distance)
        End Function

        ''' <summary>The point of the hole nearest the given point.</summary>
        Public Function getProjectionPoint(point As Point3) As Point3
            Return Polyline.getPointAt(Polyline.getProjectionComponent(point))
        End Function

        ''' <summary>
        ''' The angle by which holes are sorted around a ring: the angle in the plane, counter-clockwise about its
        ''' normal from the reference direction, of the collar or the toe as seen from the plane's origin, or of the
        ''' hole's own direction (Origin); with Axis, the collar's offset across the reference direction.
        ''' </summary>
        Public Function GetSortingAngle(plane As Plane3, referenceDirection As Vector3, angleWith As HoleExtensions.AngleWith) As Double
            Dim v As Vector3
            Dim n = plane.normal.norm()
            Select Case angleWith
                Case HoleExtensions.AngleWith.Collar
                    v = Collar - plane.arbitraryPoint()
                Case HoleExtensions.AngleWith.Toe
                    v = Toe - plane.arbitraryPoint()
                Case HoleExtensions.AngleWith.Axis
                    Return (Collar - plane.arbitraryPoint()).dotProduct(n.crossProduct(referenceDirection).norm())
                Case Else
                    v = Direction
            End Select
            Dim inPlane = v - v.dotProduct(n) * n
            Dim refInPlane = referenceDirection - referenceDirection.dotProduct(n) * n
            If inPlane.magnitude() = 0 OrElse refInPlane.magnitude() = 0 Then Return 0
            Dim a = System.Math.Atan2(refInPlane.crossProduct(inPlane).dotProduct(n), refInPlane.dotProduct(inPlane))
            Return If(a < 0, a + 2 * System.Math.PI, a)
        End Function

#End Region

#Region "Changing the geometry"

        ''' <summary>Each charge with its distances from the collar, taken before the hole's line changes.</summary>
        Private Function ChargeRanges() As List(Of Tuple(Of Charge, Double, Double))
            Return _charges.OrderBy(Function(c) c.From).Select(Function(c) Tuple.Create(c, c.From, c.To)).ToList()
        End Function

        ''' <summary>Sets the hole's line and moves its charges by the rule.</summary>
        Private Sub ReplaceActiveLine(newLine As Polyline, rule As SurveyChargeRule)
            Dim ranges = ChargeRanges()
            Dim oldLength = ActiveLine.Length
            If _surveyed IsNot Nothing Then _surveyed.Polyline = newLine Else _planned.Polyline = newLine
            AdjustCharges(ranges, oldLength, ActiveLine.Length, rule)
            OnPropertyChanged(NameOf(Polyline))
        End Sub

        ''' <summary>Puts the charges (with their distances on the old line) on a line whose length went
        ''' from oldLength to newLength, by the rule; charges left with no length are dropped.</summary>
        Private Sub AdjustCharges(ranges As List(Of Tuple(Of Charge, Double, Double)), oldLength As Double, newLength As Double, rule As SurveyChargeRule)
            Dim delta = newLength - oldLength
            For i = 0 To ranges.Count - 1
                Dim f = ranges(i).Item2, t = ranges(i).Item3
                Select Case rule
                    Case SurveyChargeRule.AdjustToeThenAdjustLength
                        f += delta : t += delta
                    Case SurveyChargeRule.AdjustLengthThenAdjustCollar
                        If i = 0 Then t += delta Else f += delta : t += delta
                    Case SurveyChargeRule.AdjustLengthThenAdjustBottomCharge
                        If i = ranges.Count - 1 Then t += delta
                End Select
                ranges(i).Item1.SetRange(System.Math.Max(0, f), System.Math.Min(newLength, t))
            Next
            _charges.RemoveAll(Function(c) c.To - c.From <= 0.000001)
        End Sub

        ''' <summary>Makes the hole this long, keeping its collar and direction; charges past the new toe are cut.</summary>
        Public Sub UpdateLength(newLength As Double)
            If Collar Is Nothing OrElse Direction.magnitude() = 0 OrElse newLength <= 0 Then Return
            ReplaceActiveLine(New Polyline({Collar.Clone(), Collar + newLength * Direction}), SurveyChargeRule.AdjustCollarThenAdjustLength)
        End Sub

        ''' <summary>Moves the toe, keeping the collar; the charges keep their distance from the collar and are cut at the new toe.</summary>
        Public Sub UpdateToeAndAdjustCharges(newToe As Point3)
            If Collar Is Nothing OrElse newToe Is Nothing Then Return
            ReplaceActiveLine(New Polyline({Collar.Clone(), newToe.Clone()}), SurveyChargeRule.AdjustCollarThenAdjustLength)
        End Sub

#End Region

#Region "Surveys"

        ''' <summary>Takes a surveyed line for the hole (keeping the planned one of the planned hole) and,
        ''' with copyCharges, the planned hole's charges moved along by the default rule.</summary>
        Public Sub ConvertToSurveyedHole(surveyed As HoleLine, plannedHole As Hole, copyCharges As Boolean)
            If surveyed Is Nothing Then Return
            If plannedHole IsNot Nothing Then
                _planned = plannedHole.Planned.Clone()
                _id = plannedHole.Id
                _breakthrough = plannedHole.Breakthrough
                _pivotPoint = plannedHole.PivotPoint
                If Double.IsNaN(surveyed.Radius) OrElse surveyed.Radius <= 0 Then surveyed.Radius = plannedHole.Radius
                If copyCharges Then HoleExtensions.CloneChargesOnTo(Me, plannedHole)
            End If
            Dim ranges = ChargeRanges()
            Dim plannedLength = ActiveLine.Length
            Me.Surveyed = surveyed
            AdjustCharges(ranges, plannedLength, ActiveLine.Length, SurveyChargeRule.AdjustCollarThenAdjustLength)
            _locked = True
        End Sub

        Private Sub Survey(newLine As Polyline, rule As SurveyChargeRule, comments As String)
            Dim ranges = ChargeRanges()
            Dim oldLength = ActiveLine.Length
            Surveyed = New HoleLine(newLine, Radius, comments)
            AdjustCharges(ranges, oldLength, ActiveLine.Length, rule)
            _locked = True
            OnPropertyChanged(NameOf(Polyline))
        End Sub

        Public Sub ConvertToSurveyedHoleWithNewCollar(newCollar As Point3, newLength As Double, rule As SurveyChargeRule, Optional comments As String = "")
            Survey(New Polyline({newCollar.Clone(), newCollar + newLength * _planned.Polyline.Direction.norm()}), rule, comments)
        End Sub

        Public Sub ConvertToSurveyedHoleWithNewCollarAndToe(newCollar As Point3, newToe As Point3, rule As SurveyChargeRule, Optional comments As String = "")
            Survey(New Polyline({newCollar.Clone(), newToe.Clone()}), rule, comments)
        End Sub

        ''' <summary>A surveyed line from a new collar, of the given length and rotation in the ring plane
        ''' (the planned direction when the hole has no ring).</summary>
        Public Sub ConvertToSurveyedHoleWithNewCollarLengthAndRotation(newCollar As Point3, newLength As Double, rotation As Double, rule As SurveyChargeRule, Optional comments As String = "")
            Dim dir As Vector3 = _planned.Polyline.Direction.norm()
            If RingPlane IsNot Nothing Then
                Dim axes = PlaneAxes(RingPlane)
                dir = (System.Math.Cos(rotation) * axes.Item1 + System.Math.Sin(rotation) * axes.Item2).norm()
            End If
            Survey(New Polyline({newCollar.Clone(), newCollar + newLength * dir}), rule, comments)
        End Sub

        Public Sub ConvertToSurveyedHoleWithNewLength(newLength As Double, rule As SurveyChargeRule, Optional comments As String = "")
            Dim c = _planned.Collar
            Survey(New Polyline({c.Clone(), c + newLength * _planned.Polyline.Direction.norm()}), rule, comments)
        End Sub

        Public Sub ConvertToSurveyedHoleWithNewToe(newToe As Point3, rule As SurveyChargeRule, Optional comments As String = "")
            Survey(New Polyline({_planned.Collar.Clone(), newToe.Clone()}), rule, comments)
        End Sub

        ''' <summary>Drops the surveyed line: the hole follows its plan again and its charges keep their distance from the collar.</summary>
        Public Sub RemoveSurveyedHole()
            If _surveyed Is Nothing Then Return
            Dim ranges = ChargeRanges()
            Dim oldLength = ActiveLine.Length
            Surveyed = Nothing
            AdjustCharges(ranges, oldLength, ActiveLine.Length, SurveyChargeRule.AdjustCollarThenAdjustLength)
            _locked = False
        End Sub

        ''' <summary>How far the surveyed collar lies from the planned one (0 when not surveyed).</summary>
        Public ReadOnly Property SurveyedDeltaCollar As Double
            Get
                Return If(_surveyed Is Nothing, 0.0, HoleLine.DifferenceBetweenHoleCollars(_surveyed, _planned))
            End Get
        End Property

        Public ReadOnly Property SurveyedDeltaToe As Double
            Get
                Return If(_surveyed Is Nothing, 0.0, HoleLine.DifferenceBetweenHoleToes(_surveyed, _planned))
            End Get
        End Property

        Public ReadOnly Property SurveyedDeltaLength As Double
            Get
                Return If(_surveyed Is Nothing, 0.0, HoleLine.DifferenceBetweenHoleLengths(_surveyed, _planned))
            End Get
        End Property

        ''' <summary>The surveyed rotation less the planned one in the ring plane (0 when not surveyed or without a ring).</summary>
        Public ReadOnly Property SurveyedDeltaRotation As Double
            Get
                If _surveyed Is Nothing OrElse RingPlane Is Nothing Then Return 0.0
                Return RotationInPlane(_surveyed.Polyline.Direction, RingPlane) - RotationInPlane(_planned.Polyline.Direction, RingPlane)
            End Get
        End Property

#End Region

        ''' <summary>A copy of the hole with copies of its lines and charges; the copy belongs to no ring.</summary>
        Public Function Clone() As Hole
            Dim copy As New Hole() With {._id = _id, ._planned = _planned.Clone(), ._surveyed = If(_surveyed Is Nothing, Nothing, _surveyed.Clone()),
                ._breakthrough = _breakthrough, ._locked = _locked, ._isSlotHole = _isSlotHole,
                ._pivotPoint = If(_pivotPoint Is Nothing, Nothing, _pivotPoint.Clone()), .Tag = Tag,
                .DrillingParameters = DrillingParameters, .LoadingParameters = LoadingParameters, ._load = _load}
            For Each c In _charges
                copy._charges.Add(c.Clone(copy))
            Next
            Return copy
        End Function

        Public Overrides Function ToString() As String
            Return _id
        End Function

    End Class

End Namespace
