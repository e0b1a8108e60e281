Imports System.IO

Namespace Common.Math.Geometry

    ''' <summary>
    ''' A chain of points in space. A distance along the chain is measured from its first point;
    ''' distances beyond the ends run on along the first and the last segment.
    ''' </summary>
    <Serializable>
    Public Class Polyline

        Protected _pointList As List(Of Point3)

        Public Sub New()
            _pointList = New List(Of Point3)
        End Sub

        Public Sub New(points As IEnumerable(Of Point3))
            _pointList = If(points Is Nothing, New List(Of Point3), points.Select(Function(p) p.Clone()).ToList())
        End Sub

        ''' <summary>The points of the chain, in order.</summary>
        Public Overridable ReadOnly Property Points As List(Of Point3)
            Get
                Return _pointList
            End Get
        End Property

        Public ReadOnly Property FirstPoint As Point3
            Get
                Return If(_pointList.Count = 0, Nothing, _pointList(0))
            End Get
        End Property

        Public ReadOnly Property LastPoint As Point3
            Get
                Return If(_pointList.Count = 0, Nothing, _pointList(_pointList.Count - 1))
            End Get
        End Property

        ''' <summary>The unit vector from the first point to the last.</summary>
        Public ReadOnly Property Direction As Vector3
            Get
                Return (_pointList(_pointList.Count - 1) - _pointList(0)).norm()
            End Get
        End Property

        ''' <summary>
        ''' Points every sampleDistance along the chain, from minimumDepth to maximumDepth along it
        ''' (within its length; a maximum of zero or less means its end).
        ''' </summary>
        Public Function DiscretizeLineIntoPoints(sampleDistance As Double, minimumDepth As Double, maximumDepth As Double) As List(Of Point3)
            Dim result As New List(Of Point3)
            If _pointList.Count = 0 OrElse sampleDistance <= 0 Then Return result
            Dim total = length()
            Dim lo = System.Math.Max(0, minimumDepth)
            Dim hi = If(maximumDepth > 0, System.Math.Min(total, maximumDepth), total)
            Dim d = lo
            Do While d <= hi + 0.000000001
                result.Add(getPointAt(d))
                d += sampleDistance
            Loop
            Return result
        End Function

        Public Function GetSegments() As List(Of LineSegment)
            Return Segments
        End Function

        ''' <summary>The mean of the points (the repeated first point of a closed chain counted once).</summary>
        Public Function centroid() As Point3
            Dim pts = If(IsClosed, _pointList.Take(_pointList.Count - 1), _pointList)
            Return pts.centroid()
        End Function

        ''' <summary>The unit normal of the plane the chain runs round (Newell's method), by the right-hand rule.</summary>
        Public Function getNormalVector() As Vector3
            Dim n As New Vector3(0, 0, 0)
            For i = 0 To _pointList.Count - 1
                Dim a = _pointList(i), b = _pointList((i + 1) Mod _pointList.Count)
                n = n + New Vector3((a.Y - b.Y) * (a.Z + b.Z), (a.Z - b.Z) * (a.X + b.X), (a.X - b.X) * (a.Y + b.Y))
            Next
            Return n.norm()
        End Function

        ''' <summary>Whether two segments that do not follow each other meet (seen from above, in X and Y).</summary>
        Public Function selfIntersects() As Boolean
            Dim segs = Segments.Select(Function(s) New LineSegmentF(New PointF(CSng(s.Point.X), CSng(s.Point.Y)), New PointF(CSng(s.SecondPoint.X), CSng(s.SecondPoint.Y)))).ToList()
            For i = 0 To segs.Count - 1
                For j = i + 2 To segs.Count - 1
                    If i = 0 AndAlso j = segs.Count - 1 AndAlso IsClosed Then Continue For
                    If LineSegmentF.Intersection(segs(i), segs(j)).HasValue Then Return True
                Next
            Next
            Return False
        End Function

        Public ReadOnly Property PointCount As Integer
            Get
                Return _pointList.Count
            End Get
        End Property

        Public ReadOnly Property Segments As List(Of LineSegment)
            Get
                Dim result As New List(Of LineSegment)
                For i = 0 To _pointList.Count - 2
                    result.Add(New LineSegment(_pointList(i), _pointList(i + 1)))
                Next
                Return result
            End Get
        End Property

        Public Function length() As Double
            Dim total = 0.0
            For i = 0 To _pointList.Count - 2
                total += Point3.distanceBetween(_pointList(i), _pointList(i + 1))
            Next
            Return total
        End Function

        Public ReadOnly Property IsClosed As Boolean
            Get
                Return _pointList.Count > 2 AndAlso _pointList(0) = _pointList(_pointList.Count - 1)
            End Get
        End Property

        ''' <summary>The point at distance d along the chain, running on past its ends.</summary>
        Public Function getPointAt(d As Double) As Point3
            If _pointList.Count = 0 Then Return Nothing
            If _pointList.Count = 1 Then Return _pointList(0).Clone()
            Dim run = 0.0
            For i = 0 To _pointList.Count - 2
                Dim l = Point3.distanceBetween(_pointList(i), _pointList(i + 1))
                If d <= run + l OrElse i = _pointList.Count - 2 Then
                    If d < 0 AndAlso i = 0 Then Return New Line(_pointList(0), _pointList(1)).getPointAt(d)
                    If l = 0 Then Return _pointList(i).Clone()
                    Return New Line(_pointList(i), _pointList(i + 1)).getPointAt(d - run)
                End If
                run += l
            Next
            Return _pointList(_pointList.Count - 1).Clone()
        End Function

        Public Function getProjectionPoint(d As Double) As Point3
            Return getPointAt(d)
        End Function

        ''' <summary>The point at distance d along the chain, kept within its ends.</summary>
        Public Function GetPointOnPolyline(d As Double) As Point3
            Return getPointAt(System.Math.Max(0, System.Math.Min(length(), d)))
        End Function

        ''' <summary>The segment that the point at distance d lies on.</summary>
        Public Function getSegmentAt(d As Double) As LineSegment
            Dim segs = Segments
            If segs.Count = 0 Then Return Nothing
            Dim run = 0.0
            For Each s In segs
                run += s.Length
                If d <= run Then Return s
            Next
            Return segs(segs.Count - 1)
        End Function

        ''' <summary>The distance along the chain of its point nearest to p.</summary>
        Public Function getProjectionComponent(p As Point3) As Double
            Dim best = Double.PositiveInfinity
            Dim result = 0.0
            Dim run = 0.0
            For Each s In Segments
                Dim len = s.Length
                Dim t = If(len = 0, 0, System.Math.Max(0, System.Math.Min(len, s.getProjectionComponentOf(p))))
                Dim dist = Point3.distanceBetween(p, If(len = 0, s.Point, s.getPointAt(t)))
                If dist < best Then
                    best = dist
                    result = run + t
                End If
                run += len
            Next
            Return result
        End Function

        Public Function getProjectedComponent(p As Point3) As Double
            Return getProjectionComponent(p)
        End Function

        Public Function getProjectedPointOf(p As Point3) As Point3
            Return getPointAt(getProjectionComponent(p))
        End Function

        ''' <summary>The smallest distance from p to the chain.</summary>
        Public Function CalculateDistance(p As Point3) As Double
            If _pointList.Count = 1 Then Return Point3.distanceBetween(p, _pointList(0))
            If _pointList.Count = 0 Then Return Double.PositiveInfinity
            Return Segments.Min(Function(s) LineSegment.distance(s, p))
        End Function

        Public Function DistanceTo(p As Point3) As Double
            Return CalculateDistance(p)
        End Function

        ''' <summary>The distance along the chain from the point nearest a to the point nearest b.</summary>
        Public Function CalculateContinuousDistance(a As Point3, b As Point3) As Double
            Return System.Math.Abs(getProjectionComponent(b) - getProjectionComponent(a))
        End Function

        ''' <summary>The part of the chain between the points nearest to start and to finish, in the order start to finish.</summary>
        Public Function CloneSection(start As Point3, finish As Point3) As Polyline
            Dim d1 = getProjectionComponent(start)
            Dim d2 = getProjectionComponent(finish)
            Return New Polyline(SectionPoints(d1, d2))
        End Function

        ''' <summary>
        ''' The part of the chain between two distances from its first point, kept within its ends; it runs the
        ''' chain's way whichever distance is given first.
        ''' </summary>
        Public Function CloneSection(fromDistance As Double, toDistance As Double) As Polyline
            Dim total = length()
            Dim a = System.Math.Max(0.0, System.Math.Min(total, System.Math.Min(fromDistance, toDistance)))
            Dim b = System.Math.Max(0.0, System.Math.Min(total, System.Math.Max(fromDistance, toDistance)))
            Return New Polyline(SectionPoints(a, b))
        End Function

        Protected Function SectionPoints(d1 As Double, d2 As Double) As List(Of Point3)
            Dim lo = System.Math.Min(d1, d2)
            Dim hi = System.Math.Max(d1, d2)
            Dim pts As New List(Of Point3) From {getPointAt(lo)}
            Dim run = 0.0
            For i = 1 To _pointList.Count - 1
                run += Point3.distanceBetween(_pointList(i - 1), _pointList(i))
                If run > lo AndAlso run < hi Then pts.Add(_pointList(i).Clone())
            Next
            pts.Add(getPointAt(hi))
            If d1 > d2 Then pts.Reverse()
            Return pts
        End Function

        ''' <summary>The lowest and the highest corner of the box round the chain.</summary>
        Public Function GetBoundingBoxPoints() As Tuple(Of Point3, Point3)
            Return _pointList.boundingBox()
        End Function

        Public Overridable Function Clone() As Polyline
            Return New Polyline(_pointList)
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, Polyline)
            If other Is Nothing OrElse other._pointList.Count <> _pointList.Count Then Return False
            For i = 0 To _pointList.Count - 1
                If other._pointList(i) <> _pointList(i) Then Return False
            Next
            Return True
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return _pointList.Aggregate(17, Function(h, p) CInt((h * 31L + p.GetHashCode()) Mod Integer.MaxValue))
        End Function

    End Class

    ''' <summary>A chain of points in space, kept with the project: reference lines, survey paths, outlines.</summary>
    <Serializable>
    Public Class PiecewiseLinearPath3
        Inherits Polyline

        Private Const StreamVersion As Integer = 1

        Public Sub New(points As IEnumerable(Of Point3))
            MyBase.New(points)
        End Sub

        ''' <summary>Reads a path written by writeToStream.</summary>
        Public Sub New(inputStream As Stream)
            MyBase.New()
            Dim br As New BinaryReader(inputStream)
            Dim version = br.ReadInt32()
            If version < 1 OrElse version > StreamVersion Then Throw New InvalidDataException(String.Format("PiecewiseLinearPath3 version {0} cannot be read.", version))
            Dim count = br.ReadInt32()
            For i = 1 To count
                _pointList.Add(New Point3(br.ReadDouble(), br.ReadDouble(), br.ReadDouble()))
            Next
            ImportedColor = Color.FromArgb(br.ReadInt32())
        End Sub

        ''' <summary>The colour the path came with from the file it was imported from.</summary>
        Public Property ImportedColor As Color = Color.Black

        Public Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim bw As New BinaryWriter(outputStream)
            bw.Write(StreamVersion)
            bw.Write(_pointList.Count)
            For Each p In _pointList
                bw.Write(p.X) : bw.Write(p.Y) : bw.Write(p.Z)
            Next
            bw.Write(ImportedColor.ToArgb())
            bw.Flush()
        End Sub

        ''' <summary>
        ''' Where the path first crosses the plane, as its parameter: the share of the path's length
        ''' from its start (0 its first point, 1 its last), as a ring's place along its reference line
        ''' is kept; NaN when it does not cross it.
        ''' </summary>
        Public Function intersectionParameter(plane As Plane3) As Double
            Dim run = 0.0
            Dim total = length()
            For Each s In Segments
                Dim len = s.Length
                Dim a = plane.signedDistanceTo(s.Point)
                Dim b = plane.signedDistanceTo(s.SecondPoint)
                If a = 0 Then Return run / total
                If (a < 0 AndAlso b >= 0) OrElse (a > 0 AndAlso b <= 0) Then Return (run + len * a / (a - b)) / total
                run += len
            Next
            Return Double.NaN
        End Function

        ''' <summary>The point at the parameter t (the share of the path's length from its start), running on past its ends.</summary>
        Public Shadows Function getPointAt(t As Double) As Point3
            Return MyBase.getPointAt(t * length())
        End Function

        ''' <summary>The segment that the point at the parameter t lies on.</summary>
        Public Shadows Function getSegmentAt(t As Double) As LineSegment
            Return MyBase.getSegmentAt(t * length())
        End Function

        ''' <summary>The parameter (share of the path's length) of the path's point nearest to p.</summary>
        Public Shadows Function getProjectedComponent(p As Point3) As Double
            Return getProjectionComponent(p) / length()
        End Function

        ''' <summary>Where the path first crosses the plane; Nothing when it does not.</summary>
        Public Function intersectionPoint(plane As Plane3) As Point3
            Dim t = intersectionParameter(plane)
            Return If(Double.IsNaN(t), Nothing, getPointAt(t))
        End Function

        Public Shared Function FindIntersectionOfReferenceLineAndPlane(path As PiecewiseLinearPath3, plane As Plane3) As Point3
            If path Is Nothing OrElse plane Is Nothing Then Return Nothing
            Return path.intersectionPoint(plane)
        End Function

        ''' <summary>True when a segment of the path runs straight up or down (no horizontal extent).</summary>
        Public Function containsVerticalSegments() As Boolean
            For i = 0 To _pointList.Count - 2
                Dim a = _pointList(i), b = _pointList(i + 1)
                If System.Math.Sqrt((b.X - a.X) ^ 2 + (b.Y - a.Y) ^ 2) < 0.000001 AndAlso System.Math.Abs(b.Z - a.Z) > 0.000001 Then Return True
            Next
            Return False
        End Function

        Public Function transform(m As Double(,)) As PiecewiseLinearPath3
            Return New PiecewiseLinearPath3(_pointList.Select(Function(p) p.transform(m))) With {.ImportedColor = ImportedColor}
        End Function

        Public Overrides Function Clone() As Polyline
            Return New PiecewiseLinearPath3(_pointList) With {.ImportedColor = ImportedColor}
        End Function

    End Class

    ''' <summary>Paths made from other paths.</summary>
    Public NotInheritable Class PolylineFactory

        Private Sub New()
        End Sub

        ''' <summary>
        ''' The part of a loop (its last point joined to its first) from one distance along it to another, always
        ''' running forwards: past the loop's start when the second distance is the smaller.
        ''' </summary>
        Public Shared Function CreateLoopSection(path As Polyline, fromDistance As Double, toDistance As Double) As Polyline
            Dim pts = path.Points.ToList()
            If pts.Count > 1 AndAlso Not pts(0) = pts(pts.Count - 1) Then pts.Add(pts(0))
            Dim closed As New Polyline(pts)
            Dim total = closed.length()
            If total = 0 Then Return New Polyline(pts)
            Dim a = fromDistance - System.Math.Floor(fromDistance / total) * total
            Dim b = toDistance - System.Math.Floor(toDistance / total) * total
            If a <= b Then Return closed.CloneSection(a, b)
            Dim result = closed.CloneSection(a, total).Points
            result.AddRange(closed.CloneSection(0.0, b).Points.Skip(1))
            Return New Polyline(result)
        End Function

    End Class

End Namespace
