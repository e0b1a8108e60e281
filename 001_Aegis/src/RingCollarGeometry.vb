Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

''' <summary>
''' The collar centroid of a ring (the mean of its hole collars) and that centroid carried down,
''' in the ring plane, onto the floor of the drive the void meshes describe.
''' </summary>
Public Module RingCollarGeometry

    ''' <summary>The crossings closer than this to the centroid are the centroid itself.</summary>
    Private Const MIN_DISTANCE As Double = 0.00001

    ''' <summary>
    ''' The ring's collar centroid dropped onto the void meshes: from the centroid straight down the
    ''' ring plane (its frame's -v axis, away from world up) to the first crossing with the meshes
    ''' cut by the plane. Nothing without a ring, collars, meshes or a crossing below.
    ''' </summary>
    <Extension()>
    Public Function CalculateProjectedCollarCentroid(voidMeshes As IEnumerable(Of AegisMesh), ring As Ring) As Point3
        If ring Is Nothing OrElse ring.plane Is Nothing OrElse voidMeshes Is Nothing Then Return Nothing
        Dim meshes = voidMeshes.Where(Function(m) m IsNot Nothing).ToList()
        If meshes.Count = 0 Then Return Nothing
        Dim centroid = ring.CalculateCollarCentroid()
        If centroid Is Nothing Then Return Nothing
        Dim frame As New CoordinatePlane3(ring.plane)
        Dim down As New Line(centroid, -1.0 * frame.vVector)
        Dim crossings = LineSegment.getPositiveComponents(down, Mesh.getSegments(ring.plane, meshes), True, 0.00001)
        Dim below = crossings.Where(Function(t) t > MIN_DISTANCE).ToList()
        If below.Count = 0 Then Return Nothing
        Return down.getPointAt(below.First())
    End Function

    ''' <summary>
    ''' The collar centroid written for a ring: on the drive floor (see
    ''' <see cref="CalculateProjectedCollarCentroid"/>) when the void meshes give one, else the
    ''' plain mean of the collars; Nothing for a ring without collars.
    ''' </summary>
    Public Function GetCollarCentroid(voidMeshes As IEnumerable(Of AegisMesh), ring As Ring) As Point3
        If ring Is Nothing Then Return Nothing
        Dim projected = CalculateProjectedCollarCentroid(voidMeshes, ring)
        If projected IsNot Nothing Then Return projected
        Return ring.CalculateCollarCentroid()
    End Function

End Module
