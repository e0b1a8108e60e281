Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace RingGeneration

    ''' <summary>The ray casts through a ring's section that drill placement and ring generation share.</summary>
    Friend Module RingGeometry

        Friend Const Tolerance As Double = 0.000001

        ''' <summary>Where the ray from the point along the direction crosses the segments: the distances along it, ascending, each beyond the point.</summary>
        Friend Function Crossings(origin As Point3, direction As Vector3, segments As IEnumerable(Of LineSegment)) As List(Of Double)
            If segments Is Nothing Then Return New List(Of Double)
            Return LineSegment.getPositiveComponents(New Line(origin, direction), segments, True, 0.00001).Where(Function(t) t > Tolerance).ToList()
        End Function

        ''' <summary>Whether the point lies inside the closed outlines the segments make (the ray out of it crosses them an odd number of times).</summary>
        Friend Function IsInside(point As Point3, segments As IEnumerable(Of LineSegment), plane_normal As Vector3) As Boolean
            Dim up = InPlaneUp(plane_normal)
            Dim across = plane_normal.crossProduct(up).norm()
            ' A direction that no outline is likely to run along.
            Dim probe = System.Math.Cos(0.3731) * across + System.Math.Sin(0.3731) * up
            Return Crossings(point, probe, segments).Count Mod 2 = 1
        End Function

        ''' <summary>The up direction of a plane: world up made square to its normal (north for a level plane).</summary>
        Friend Function InPlaneUp(normal As Vector3) As Vector3
            Dim n = normal.norm()
            Dim up = Vector3.Up - n.dotProduct(Vector3.Up) * n
            If up.magnitude() < 0.000000001 Then up = Vector3.North - n.dotProduct(Vector3.North) * n
            Return up.norm()
        End Function

        ''' <summary>Whether two lists hold the same meshes, whatever their order.</summary>
        Friend Function SameMeshes(a As IEnumerable(Of Mesh), b As IEnumerable(Of Mesh)) As Boolean
            Dim x = If(a, Enumerable.Empty(Of Mesh)).Where(Function(m) m IsNot Nothing).ToList()
            Dim y = If(b, Enumerable.Empty(Of Mesh)).Where(Function(m) m IsNot Nothing).ToList()
            Return x.Count = y.Count AndAlso x.All(Function(m) y.Any(Function(o) o Is m))
        End Function

    End Module

    ''' <summary>
    ''' Places the drill in the drift of a ring: from the ring's reference point it finds the drift's
    ''' floor in the ring's section of the void meshes, rises to the drill's pivot height and runs
    ''' across to the walls; less the wall offsets, that level line is where the boom pivots.
    ''' </summary>
    Public Class DrillPlacementModule

        Private ReadOnly _drill As DrillRig
        Private ReadOnly _voidMeshes As Mesh()

        Public Sub New(drill As DrillRig, void_meshes As IEnumerable(Of Mesh))
            _drill = drill
            _voidMeshes = If(void_meshes, Enumerable.Empty(Of Mesh)).Where(Function(m) m IsNot Nothing).ToArray()
        End Sub

        Public ReadOnly Property Drill As DrillRig
            Get
                Return _drill
            End Get
        End Property

        ''' <summary>Whether the module was made for these void meshes.</summary>
        Public Function VoidMeshesValid(void_meshes As IEnumerable(Of Mesh)) As Boolean
            Return SameMeshes(_voidMeshes, void_meshes)
        End Function

        ''' <summary>The drill region of the module's drill (see the overload with a drill).</summary>
        Public Function SetupDrill(plane As Plane3, left_wall_offset As Double, right_wall_offset As Double, reference_point As Point3, azimuth As Double, align_with_reference_point As Boolean) As PivotingRegion2
            Return SetupDrill(plane, left_wall_offset, right_wall_offset, reference_point, azimuth, _drill, align_with_reference_point)
        End Function

        ''' <summary>
        ''' The drill region in the ring's plane: the level line at the drill's pivot height above
        ''' the drift's floor under the reference point, from the left wall plus its offset to the
        ''' right wall less its offset (left and right as seen looking along the azimuth). Its
        ''' origin, where fixed pivots are measured from, is the line's middle, or the point above
        ''' the reference point when aligned with it. Throws a DrillingException when there is no
        ''' drift there or the offsets leave no room.
        ''' </summary>
        Public Function SetupDrill(plane As Plane3, left_wall_offset As Double, right_wall_offset As Double, reference_point As Point3, azimuth As Double, drill As DrillRig, align_with_reference_point As Boolean) As PivotingRegion2
            If plane Is Nothing OrElse reference_point Is Nothing Then Throw New DrillingException("The ring has no plane or reference point to place the drill from.")
            If drill Is Nothing Then Throw New DrillingException("No drill rig is set.")
            Dim n = plane.normal
            If n.dotProduct(Vector3.CreateNormalVector(azimuth, 0)) < 0 Then n = -1 * n
            If System.Math.Abs(n.dotProduct(Vector3.Up)) > 0.999999 Then Throw New DrillingException("A level ring plane has no drift profile to place the drill in.")
            Dim up = InPlaneUp(n)
            Dim right = n.crossProduct(up).norm()
            Dim segments = Mesh.getSegments(plane, _voidMeshes)
            If segments.Count = 0 Then Throw New DrillingException("The ring's plane does not cut any drift (void mesh).")

            Dim start = plane.project(reference_point) + 0.001 * up
            Dim floorPoint As Point3
            Dim down = Crossings(start, -1 * up, segments)
            If down.Count Mod 2 = 1 Then
                floorPoint = start - down(0) * up
            Else
                Dim above = Crossings(start, up, segments)
                If above.Count = 0 Then Throw New DrillingException("No drift (void mesh) was found at the ring's reference point.")
                floorPoint = start + above(0) * up
            End If

            Dim level = floorPoint + drill.PivotPointHeight * up
            Dim toRight = Crossings(level, right, segments)
            Dim toLeft = Crossings(level, -1 * right, segments)
            Dim rightWall = If(toRight.Count = 0, level, level + toRight(0) * right)
            Dim leftWall = If(toLeft.Count = 0, level, level - toLeft(0) * right)
            Dim first = leftWall + left_wall_offset * right
            Dim last = rightWall - right_wall_offset * right
            If (last - first).dotProduct(right) < -Tolerance Then Throw New DrillingException("The drill's wall offsets leave no room for it in the drift.")

            Dim origin = If(align_with_reference_point, level + (plane.project(reference_point) - level).dotProduct(right) * right, Point3.midpoint(first, last))
            Dim region As New PivotingRegion2({first, last}, New CoordinatePlane3(origin, right, n), drill.PivotPointHeight, PivotingRegion2.TypeOfPivotRegion.Auto)
            region.MastOutline = drill.ConstructMastOutline()
            If drill.UseFixedPivots AndAlso drill.FixedPivots IsNot Nothing AndAlso drill.FixedPivots.Count > 0 Then
                region.FixedPivots = drill.FixedPivots.Select(Function(p) p.Clone()).ToList()
            End If
            Return region
        End Function

    End Class

End Namespace
