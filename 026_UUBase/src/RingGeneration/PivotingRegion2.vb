Imports System.IO
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace RingGeneration

    ''' <summary>
    ''' Where the drill's boom can pivot in a ring's plane: a line through the control points (for a
    ''' region set up from the drift, the level line at the drill's pivot height between the walls,
    ''' less the wall offsets), or the drill's fixed pivots placed in the pivot plane. The pivot plane
    ''' is level through the region's origin, its u axis along the pivot line and its v axis along the
    ''' ring's normal, so its own normal is the ring plane's up. The placement boundary is the band
    ''' drawn round the pivot line, which also stands for the drift when the region is used as the
    ''' drift. Moving or translating the region makes a manual copy.
    ''' </summary>
    <Serializable>
    Public Class PivotingRegion2

        Public Enum TypeOfPivotRegion
            ''' <summary>Set up from the drift by the drill placement module.</summary>
            Auto
            ''' <summary>Drawn or moved by the user.</summary>
            Manual
        End Enum

        ''' <summary>Half the height of the band drawn round the pivot line (m).</summary>
        Public Const BoundaryHalfWidth As Double = 0.1

        Private Const StreamVersion As Integer = 2
        Private Const Tolerance As Double = 0.000001

        Private _controlPoints As List(Of Point3)
        Private _pivotPlane As CoordinatePlane3
        Private _mastOutline As New List(Of PointF)
        Private _boundaryPaths As New List(Of Polyline)

        Public Sub New(control_points As IEnumerable(Of Point3), pivot_plane As CoordinatePlane3, pivot_height As Double, region_type As TypeOfPivotRegion)
            _controlPoints = control_points.Select(Function(p) p.Clone()).ToList()
            If _controlPoints.Count = 0 Then Throw New DrillingException("A pivoting region needs at least one point.")
            _pivotPlane = pivot_plane
            PivotHeight = pivot_height
            PivotRegionType = region_type
        End Sub

        ''' <summary>
        ''' A manual region set up from the drill rig's own outline where no drift is found: the boundary stands
        ''' for the drift (its lowest side the floor, its first side running across to the right), the pivot
        ''' line is level at the rig's height across the rig's width about the boundary's middle, less the wall
        ''' offsets, and the mast outline is the rig's. Throws a DrillingException when the offsets leave no room.
        ''' </summary>
        Public Sub New(boundary As Polyline, leftWallOffset As Double, rightWallOffset As Double, mastOutline As List(Of PointF), width As Double, height As Double)
            Dim pts = boundary.Points
            If pts.Count < 2 Then Throw New DrillingException("The drill rig's outline has no extent.")
            Dim right = New Vector3(pts(1).X - pts(0).X, pts(1).Y - pts(0).Y, 0).norm()
            Dim up = Vector3.Up
            Dim floor = pts.Min(Function(p) p.Z)
            Dim box = pts.boundingBox()
            Dim centre = Point3.midpoint(box.Item1, box.Item2)
            Dim level = New Point3(centre.X, centre.Y, floor + height)
            Dim first = level + (leftWallOffset - width / 2) * right
            Dim last = level + (width / 2 - rightWallOffset) * right
            If (last - first).dotProduct(right) < -Tolerance Then Throw New DrillingException("The drill's wall offsets leave no room for it in the drill rig's outline.")
            _controlPoints = New List(Of Point3) From {first, last}
            _pivotPlane = New CoordinatePlane3(Point3.midpoint(first, last), right, up.crossProduct(right).norm())
            PivotHeight = height
            PivotRegionType = TypeOfPivotRegion.Manual
            _boundaryPaths.Add(boundary.Clone())
            If mastOutline IsNot Nothing Then _mastOutline = mastOutline.ToList()
        End Sub

        Public Sub New(inputStream As Stream)
            Dim r As New BinaryReader(inputStream)
            Dim version = r.ReadInt32()
            If version < 1 OrElse version > StreamVersion Then Throw New InvalidDataException(String.Format("Pivoting region version {0} cannot be read.", version))
            _controlPoints = New List(Of Point3)
            For i = 1 To r.ReadInt32()
                _controlPoints.Add(ReadPoint(r))
            Next
            Dim origin = ReadPoint(r)
            Dim u = ReadPoint(r).ToVector()
            Dim v = ReadPoint(r).ToVector()
            _pivotPlane = New CoordinatePlane3(origin, u, v)
            PivotHeight = r.ReadDouble()
            PivotRegionType = CType(r.ReadInt32(), TypeOfPivotRegion)
            Dim count = r.ReadInt32()
            If count >= 0 Then
                FixedPivots = New List(Of Pivot)
                For i = 1 To count
                    FixedPivots.Add(New Pivot(New Point2(r.ReadDouble(), r.ReadDouble()), r.ReadInt32()))
                Next
            End If
            If version < 2 Then Return
            For i = 1 To r.ReadInt32()
                _mastOutline.Add(New PointF(r.ReadSingle(), r.ReadSingle()))
            Next
            For i = 1 To r.ReadInt32()
                Dim path As New Polyline()
                For j = 1 To r.ReadInt32()
                    path.Points.Add(ReadPoint(r))
                Next
                _boundaryPaths.Add(path)
            Next
        End Sub

        Public Sub WriteToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim w As New BinaryWriter(outputStream)
            w.Write(StreamVersion)
            w.Write(_controlPoints.Count)
            For Each p In _controlPoints
                WritePoint(w, p)
            Next
            WritePoint(w, _pivotPlane.origin)
            WriteVector(w, _pivotPlane.uVector)
            WriteVector(w, _pivotPlane.vVector)
            w.Write(PivotHeight)
            w.Write(CInt(PivotRegionType))
            w.Write(If(FixedPivots Is Nothing, -1, FixedPivots.Count))
            If FixedPivots IsNot Nothing Then
                For Each p In FixedPivots
                    w.Write(p.LocalPoint.X) : w.Write(p.LocalPoint.Y) : w.Write(p.MaximumHoleCount)
                Next
            End If
            w.Write(_mastOutline.Count)
            For Each p In _mastOutline
                w.Write(p.X) : w.Write(p.Y)
            Next
            w.Write(_boundaryPaths.Count)
            For Each path In _boundaryPaths
                w.Write(path.Points.Count)
                For Each p In path.Points
                    WritePoint(w, p)
                Next
            Next
            w.Flush()
        End Sub

        Private Shared Sub WritePoint(w As BinaryWriter, p As Point3)
            w.Write(p.X) : w.Write(p.Y) : w.Write(p.Z)
        End Sub

        Private Shared Sub WriteVector(w As BinaryWriter, v As Vector3)
            w.Write(v.X) : w.Write(v.Y) : w.Write(v.Z)
        End Sub

        Private Shared Function ReadPoint(r As BinaryReader) As Point3
            Return New Point3(r.ReadDouble(), r.ReadDouble(), r.ReadDouble())
        End Function

        ''' <summary>The height of the pivot line above the drift's floor (m).</summary>
        Public Property PivotHeight As Double

        Public Property PivotRegionType As TypeOfPivotRegion

        ''' <summary>The drill's fixed pivots: (across the drift, up) from the region's origin, each with the most holes it drills (0: any number).</summary>
        Public Property FixedPivots As List(Of Pivot)

        ''' <summary>The points the pivot line runs through.</summary>
        Public ReadOnly Property ControlPoints As Point3()
            Get
                Return _controlPoints.Select(Function(p) p.Clone()).ToArray()
            End Get
        End Property

        Public ReadOnly Property PivotPlane As CoordinatePlane3
            Get
                Return _pivotPlane
            End Get
        End Property

        ''' <summary>Whether the holes pivot about the drill's fixed pivots.</summary>
        Public ReadOnly Property UsesFixedPivots As Boolean
            Get
                Return FixedPivots IsNot Nothing AndAlso FixedPivots.Count > 0
            End Get
        End Property

        ''' <summary>The outline of the drill's mast in its own frame: x across it, y along it from the pivot (m).</summary>
        Friend Property MastOutline As List(Of PointF)
            Get
                Return _mastOutline
            End Get
            Set(value As List(Of PointF))
                _mastOutline = If(value, New List(Of PointF))
            End Set
        End Property

        ''' <summary>The outlines the region was set up in when they were not the drift's (the drill rig's own); empty otherwise.</summary>
        Public Function PivotBoundaryPath() As List(Of Polyline)
            Return _boundaryPaths.Select(Function(p) p.Clone()).ToList()
        End Function

        ''' <summary>
        ''' The mast's outline in the ring's view, its length along the direction and its pivot at the given
        ''' point (the view's x along the pivot line, y up); empty without a mast outline.
        ''' </summary>
        Public Function GetMastOutline(direction As Vector3, pivot As PointF) As List(Of PointF)
            Dim ax = direction.dotProduct(_pivotPlane.uVector)
            Dim ay = direction.dotProduct(_pivotPlane.normal)
            Dim len = System.Math.Sqrt(ax * ax + ay * ay)
            If len < Tolerance Then ax = 0 : ay = 1 Else ax /= len : ay /= len
            Return _mastOutline.Select(Function(p) New PointF(CSng(pivot.X + p.X * ay + p.Y * ax), CSng(pivot.Y - p.X * ax + p.Y * ay))).ToList()
        End Function

        ''' <summary>The fixed pivots in the world, in the order of FixedPivots.</summary>
        Public Function FixedPivotPoints() As List(Of Point3)
            If Not UsesFixedPivots Then Return New List(Of Point3)
            Return FixedPivots.Select(Function(p) _pivotPlane.origin + p.LocalPoint.X * _pivotPlane.uVector + p.LocalPoint.Y * _pivotPlane.normal).ToList()
        End Function

        Private Function PivotLine() As List(Of LineSegment)
            Dim result As New List(Of LineSegment)
            For i = 0 To _controlPoints.Count - 2
                result.Add(New LineSegment(_controlPoints(i), _controlPoints(i + 1)))
            Next
            Return result
        End Function

        ''' <summary>The closed band round the pivot line.</summary>
        Public Function PlacementBoundary() As Polyline
            Dim up = _pivotPlane.normal * BoundaryHalfWidth
            Dim points As New List(Of Point3)
            points.AddRange(_controlPoints.Select(Function(p) p + up))
            points.AddRange(Enumerable.Reverse(_controlPoints).Select(Function(p) p - up))
            points.Add(points(0).Clone())
            Return New Polyline(points)
        End Function

        ''' <summary>The band round the pivot line, laid onto the given plane.</summary>
        Public Function PlacementBoundary(plane As Plane3) As Polyline
            If plane Is Nothing Then Return PlacementBoundary()
            Return New Polyline(PlacementBoundary().Points.Select(Function(p) plane.project(p)))
        End Function

        ''' <summary>The point where the line crosses the pivot line (the one nearest the line's point), Nothing when it does not cross it; with fixed pivots, the fixed pivot on the line.</summary>
        Public Function FindPivotOnLine(line As Line) As Point3
            If line Is Nothing Then Return Nothing
            If UsesFixedPivots Then
                Return FixedPivotPoints().Where(Function(p) line.distanceTo(p) <= 0.0001).OrderBy(Function(p) p.distanceTo(line.Point)).FirstOrDefault()
            End If
            If _controlPoints.Count = 1 Then Return If(line.distanceTo(_controlPoints(0)) <= 0.0001, _controlPoints(0).Clone(), Nothing)
            Dim best As Point3 = Nothing
            For Each s In PivotLine()
                Dim t = s.crossingComponentOf(line, 0.0001)
                If Double.IsNaN(t) Then Continue For
                Dim p = line.getPointAt(t)
                If best Is Nothing OrElse p.distanceTo(line.Point) < best.distanceTo(line.Point) Then best = p
            Next
            Return best
        End Function

        ''' <summary>
        ''' The pivot for a hole along the line: where the line crosses the pivot line, else the
        ''' point of the pivot line nearest to it; with fixed pivots, the fixed pivot nearest the line.
        ''' </summary>
        Public Function FindNearestPivot(line As Line) As Point3
            If UsesFixedPivots Then
                Return FixedPivotPoints().OrderBy(Function(p) line.distanceTo(p)).First()
            End If
            Dim onLine = FindPivotOnLine(line)
            If onLine IsNot Nothing Then Return onLine
            Dim best = _controlPoints(0).Clone()
            For Each s In PivotLine()
                Dim candidates As New List(Of Point3) From {s.Point, s.SecondPoint}
                Dim c = Line.getSkewComponents(line, s)
                If Not Double.IsNaN(c.Item2) Then candidates.Add(s.getPointAt(System.Math.Max(0, System.Math.Min(s.Length, c.Item2))))
                For Each p In candidates
                    If line.distanceTo(p) < line.distanceTo(best) - Tolerance Then best = p
                Next
            Next
            Return best
        End Function

        ''' <summary>
        ''' The two ends of the region across a direction (at right angles to it in the ring plane):
        ''' the end with the smaller offset first.
        ''' </summary>
        Public Function FindExtremePoints(direction As Vector3) As Tuple(Of Point3, Point3)
            Dim points = If(UsesFixedPivots, FixedPivotPoints(), _controlPoints)
            Dim across = direction.crossProduct(_pivotPlane.vVector)
            If across.magnitude() < Tolerance Then across = direction
            across = across.norm()
            Dim ordered = points.OrderBy(Function(p) (p - _pivotPlane.origin).dotProduct(across)).ToList()
            Return Tuple.Create(ordered.First().Clone(), ordered.Last().Clone())
        End Function

        ''' <summary>A manual copy moved by the vector.</summary>
        Public Function Translate(offset As Vector3) As PivotingRegion2
            Dim moved As New PivotingRegion2(_controlPoints.Select(Function(p) p + offset), New CoordinatePlane3(_pivotPlane.origin + offset, _pivotPlane.uVector, _pivotPlane.vVector), PivotHeight, TypeOfPivotRegion.Manual)
            moved.FixedPivots = CopyFixedPivots()
            moved._mastOutline = _mastOutline.ToList()
            moved._boundaryPaths = _boundaryPaths.Select(Function(b) New Polyline(b.Points.Select(Function(p) p + offset))).ToList()
            Return moved
        End Function

        ''' <summary>A manual copy with one control point moved by the vector.</summary>
        Public Function MoveControlPoint(index As Integer, offset As Vector3) As PivotingRegion2
            Dim points = _controlPoints.Select(Function(p, i) If(i = index, p + offset, p.Clone())).ToList()
            Dim moved As New PivotingRegion2(points, _pivotPlane, PivotHeight, TypeOfPivotRegion.Manual)
            moved.FixedPivots = CopyFixedPivots()
            moved._mastOutline = _mastOutline.ToList()
            moved._boundaryPaths = _boundaryPaths.Select(Function(b) b.Clone()).ToList()
            Return moved
        End Function

        Public Function Clone() As PivotingRegion2
            Dim copy As New PivotingRegion2(_controlPoints, _pivotPlane, PivotHeight, PivotRegionType)
            copy.FixedPivots = CopyFixedPivots()
            copy._mastOutline = _mastOutline.ToList()
            copy._boundaryPaths = _boundaryPaths.Select(Function(b) b.Clone()).ToList()
            Return copy
        End Function

        Private Function CopyFixedPivots() As List(Of Pivot)
            Return If(FixedPivots Is Nothing, Nothing, FixedPivots.Select(Function(p) p.Clone()).ToList())
        End Function

    End Class

End Namespace
