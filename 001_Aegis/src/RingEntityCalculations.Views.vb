Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

''' <summary>
''' The geometry of a ring that the views draw it by: the plane a ring is viewed in.
''' </summary>
Partial Public Module RingEntityCalculations

    ''' <summary>
    ''' The plane the ring view shows the ring in, moved offset along the ring's normal: through the
    ''' ring's reference point, with the level direction of the ring plane across and the up
    ''' direction within it upwards. Nothing for a ring with no plane or reference point.
    ''' </summary>
    Public Function GetOffsetViewingPlane(re As RingEntity, offset As Double) As CoordinatePlane3
        If re Is Nothing Then Return Nothing
        Dim system As CoordinatePlane3 = re.GetCoordinateSystem()
        If system Is Nothing Then Return Nothing
        Return New CoordinatePlane3(system.origin + offset * system.normal, system.normal)
    End Function

    ''' <summary>
    ''' A see-through rectangle in the ring's plane round its holes (2 m beyond them), shown in
    ''' the 3-D view for the ring under the pointer; Nothing for a ring with no holes.
    ''' </summary>
    Public Function GetRingPlaneMesh(re As RingEntity) As UU_CAD.CADMesh
        Dim system As CoordinatePlane3 = re?.GetCoordinateSystem()
        If system Is Nothing Then Return Nothing
        Dim local = AllHoles(re).Where(Function(h) h.Polyline IsNot Nothing).SelectMany(Function(h) h.Polyline.points).Select(Function(p) system.World3d_To_Local2d(p)).ToList()
        If local.Count = 0 Then Return Nothing
        Const Margin As Single = 2.0F
        Dim uMin = local.Min(Function(p) p.X) - Margin, uMax = local.Max(Function(p) p.X) + Margin
        Dim vMin = local.Min(Function(p) p.Y) - Margin, vMax = local.Max(Function(p) p.Y) + Margin
        Dim corners = {system.getPointAt(uMin, vMin), system.getPointAt(uMax, vMin), system.getPointAt(uMax, vMax), system.getPointAt(uMin, vMax)}
        Dim triangles = {New TrianglePointIndexSet(0, 1, 2), New TrianglePointIndexSet(0, 2, 3)}
        Return New UU_CAD.CADMesh(New Mesh(corners, triangles), Color.FromArgb(64, Color.Yellow))
    End Function

    ''' <summary>The outline of a ring, drawn by the ring outline generator with the given offsets and options.</summary>
    Public Function GetRingOutline(re As RingEntity, offset_left As Double, offset_right As Double, collar_offset As Double, toe_offset As Double,
                                   measure_from As RingOutlineGenerator.MeasureFrom, offset_mode As RingOutlineGenerator.OffsetMode,
                                   include_slot As Boolean, extend_to_mesh As Boolean, meshes As AegisMeshList, mesh_type As AegisMesh.MeshType,
                                   intersection As RingOutlineGenerator.IntersectionPoint, limit_to_stope As Boolean) As Polyline
        Return New RingOutlineGenerator(offset_left, offset_right, collar_offset, toe_offset, measure_from, offset_mode, include_slot,
                                        extend_to_mesh, meshes, mesh_type, intersection, limit_to_stope).GetRingOutline(re)
    End Function

    ''' <summary>The box round the points of the ring's holes and slot holes (empty with no ring).</summary>
    <Extension()>
    Public Function CalculateAxisAlignedBoundingBox(re As RingEntity) As AxisAlignedBoundingBox3
        Dim box As New AxisAlignedBoundingBox3()
        For Each h As Hole In AllHoles(re)
            If h.Polyline Is Nothing Then Continue For
            For Each p As Point3 In h.Polyline.points
                box.Update(p)
            Next
        Next
        Return box
    End Function

End Module
