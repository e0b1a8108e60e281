Imports System.IO
Imports UUBase.Common.Math.Geometry

Namespace Common.Core

    ''' <summary>Makes holes from their end points or paths, and copies of holes through their binary form.</summary>
    Public NotInheritable Class HoleFactory

        Private Sub New()
        End Sub

        ''' <summary>A hole from collar to toe; surveyed holes get the line as their surveyed one.</summary>
        Public Shared Function NewStraightHole(id As String, collar As Point3, toe As Point3, radius As Double, surveyed As Boolean) As Hole
            ' Builds a two-point path from collar to toe, with no breakthrough and empty comments.
            Return NewHoleFromPolyline(id, New List(Of Point3) From {collar, toe}, radius, False, String.Empty, surveyed)
        End Function

        ''' <summary>
        ''' Does the same as the shorter overload, but passes breakthrough and comments through to
        ''' the hole.
        ''' </summary>
        Public Shared Function NewStraightHole(id As String, collar As Point3, toe As Point3, radius As Double, breakthrough As Boolean,
                                               comments As String, surveyed As Boolean) As Hole
            Return NewHoleFromPolyline(id, New List(Of Point3) From {collar, toe}, radius, breakthrough, comments, surveyed)
        End Function

        ''' <summary>A hole along the points, collar first.</summary>
        Public Shared Function NewHoleFromPolyline(id As String, points As IEnumerable(Of Point3), radius As Double, breakthrough As Boolean,
                                                   comments As String, surveyed As Boolean) As Hole
            ' The path is built from each point's Clone rather than from the caller's point
            ' objects. A Nothing comment becomes empty inside HoleLine.
            Dim line As New HoleLine(New Polyline(points.Select(Function(p) p.Clone())), radius, comments)
            Dim hole As New Hole() With {.Id = id, .Breakthrough = breakthrough}
            ' A surveyed hole keeps one line as its plan and the same line as its survey. The
            ' planned copy is taken before DateSurveyed is set, because HoleLine.Clone copies that
            ' date, so only the surveyed line carries it. The hole is then locked.
            If surveyed Then
                hole.Planned = line.Clone()
                line.Details.DateSurveyed = Date.UtcNow
                hole.Surveyed = line
                hole.Locked = True
            Else
                ' An unsurveyed hole gets only the planned line; Surveyed is left as the Hole
                ' constructor set it.
                hole.Planned = line
            End If
            Return hole
        End Function

        ''' <summary>A copy of the hole written and read back (the copy owns copies of its charges and products).</summary>
        Public Shared Function BinaryStreamClone(hole As Hole) As Hole
            ' Copies the hole by a round trip in memory. The product table is written first so
            ' that the hole's data can refer to it. Both are then read back in the same order at
            ' the current StreamVersion.
            Using ms As New MemoryStream()
                Dim writer As New BinaryWriter(ms)
                ' The table gathers the products that this hole uses, so the copy's charges get
                ' their own product objects.
                Dim products As New RingSerialization.ProductTable()
                products.Collect({hole})
                products.Write(writer)
                RingSerialization.WriteHole(writer, hole, products)
                ' Rewinds the stream so that reading starts at the table written above.
                ms.Position = 0
                Dim reader As New BinaryReader(ms)
                Dim read = RingSerialization.ProductTable.Read(reader)
                Return RingSerialization.ReadHole(reader, read, RingSerialization.StreamVersion)
            End Using
        End Function

    End Class

    ''' <summary>Makes rings from their binary form and moved copies of rings.</summary>
    Public NotInheritable Class RingFactory

        ''' <summary>
        ''' All members are shared, and this private constructor keeps the class from being created
        ''' outside itself.
        ''' </summary>
        Private Sub New()
        End Sub

        Public Shared Function FromBinaryStream(inputStream As Stream) As Ring
            Return RingSerialization.Read(inputStream)
        End Function

        ''' <summary>A copy of the ring with every point (plane, holes, charges, pivots, slot) moved by the transformation.</summary>
        Public Shared Function CreateTransformedRing(ring As Ring, transformation As Matrix4) As Ring
            ' A Nothing ring gives Nothing.
            If ring Is Nothing Then Return Nothing
            ' Every move below is made on this copy.
            Dim copy As New Ring(ring)
            Dim m = transformation
            If copy.plane IsNot Nothing Then
                ' Moves the plane by moving a point on it and the tip of its normal drawn from
                ' that point, then normalising the difference. For example, a shift of (10,0,0)
                ' takes the point (0,0,0) to (10,0,0) and the tip (0,0,1) to (10,0,1), so the
                ' normal stays (0,0,1).
                Dim p = copy.plane.arbitraryPoint().transform(m)
                Dim n = (copy.plane.arbitraryPoint() + copy.plane.normal).transform(m) - p
                copy.plane = New Plane3(p, n.norm())
            End If
            For i = 0 To copy.PivotPoints.Count - 1
                copy.PivotPoints(i) = copy.PivotPoints(i).transform(m)
            Next
            ' Ring and slot holes, then undrilled holes, are each moved by TransformHole.
            For Each h In copy.GetRingAndSlotHoles().Concat(copy.UnDrilledHoles)
                TransformHole(h, m)
            Next
            ' Moves the slot frame the same way as the plane: the origin, then the tips of its u
            ' and v axes, with each axis difference normalised to unit length.
            If copy.Slot IsNot Nothing AndAlso copy.Slot.Coordinates IsNot Nothing Then
                Dim c = copy.Slot.Coordinates
                Dim o = c.origin.transform(m)
                copy.Slot.Coordinates = New CoordinatePlane3(o, ((c.origin + c.uVector).transform(m) - o).norm(), ((c.origin + c.vVector).transform(m) - o).norm())
            End If
            Return copy
        End Function

        ''' <summary>
        ''' Returns a new polyline built from the moved points.
        ''' </summary>
        Private Shared Function TransformLine(p As Polyline, m As Matrix4) As Polyline
            Return New Polyline(p.Points.Select(Function(x) x.transform(m)))
        End Function

        ''' <summary>
        ''' Moves the charge paths, the planned path, and the surveyed path and pivot point when
        ''' they are present.
        ''' </summary>
        Private Shared Sub TransformHole(h As Hole, m As Matrix4)
            For Each c In h.Charges
                c.chargePolyline = TransformLine(c.chargePolyline, m)
            Next
            h.Planned.Polyline = TransformLine(h.Planned.Polyline, m)
            If h.Surveyed IsNot Nothing Then h.Surveyed.Polyline = TransformLine(h.Surveyed.Polyline, m)
            If h.PivotPoint IsNot Nothing Then h.PivotPoint = h.PivotPoint.transform(m)
        End Sub

    End Class

End Namespace
