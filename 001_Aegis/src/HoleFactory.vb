' Builds replacement drill holes for a ring entity, either swung to a new angle within the ring
' plane or tilted out of it, each anchored at a pivot from the entity's pivoting region. Both
' methods first build a line and snap its start to the nearest region pivot. They then add that
' pivot to the ring's pivot list if it is new, rebuild the line through it and pass it to the
' stope's ring generator to drill. The new hole keeps the old hole's radius and is given the
' drill's maximum hole length.
Imports UU_CAD.Models2D
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.RingGeneration

Public Class HoleFactory
    ''' <summary>
    ''' Returns the drilled hole with its pivot, or Nothing when the old hole, ring set, entity or
    ''' its pivoting region is missing.
    ''' </summary>
    Public Shared Function NewHoleAtRotation(rotation As Double, oldHole As Hole, stope As RingSet, re As RingEntity) _
        As Tuple(Of Hole, Point3)
        If oldHole Is Nothing OrElse stope Is Nothing OrElse re Is Nothing OrElse re.PivotingRegion Is Nothing Then
            Return Nothing
        End If
        ' A rotation within 0.0001 of a listed value or of zero is moved down by exactly 0.0001;
        ' e.g. 1.57085 is 0.00005 from 1.5708 and becomes 1.57075, while 1.5710 is left unchanged.
        If Math.Abs(4.71239 - rotation) < 0.0001 Then
            rotation -= 0.0001
        ElseIf Math.Abs(1.5708 - rotation) < 0.0001 Then
            rotation -= 0.0001
        ElseIf Math.Abs(3.14159 - rotation) < 0.0001 Then
            rotation -= 0.0001
        ElseIf Math.Abs(rotation) < 0.0001 Then
            rotation -= 0.0001   'So we can get the same solution everytime, 1E-12 is perhaps too fine'
        End If
        Dim plane As Plane3 = re.Ring.plane
        ' Both axes lie in the ring plane: crossing with Up gives a horizontal in-plane axis, and
        ' crossing the normal with that gives Up projected into the plane, so rotation 0 points
        ' the line along primary_direction.
        Dim non_primary_direction As Vector3 = Vector3.Up.crossProduct(plane.normal).norm
        Dim primary_direction As Vector3 = plane.normal.crossProduct(non_primary_direction).norm
        ' This first line only serves to pick a region pivot; it is rebuilt below with the same
        ' direction through the snapped pivot.
        Dim pivot As Point3 = FindPivot(re, oldHole)
        Dim projection_line = New Line(pivot, Math.Cos(rotation) * primary_direction + (-Math.Sin(rotation)) * non_primary_direction)

        pivot = re.PivotingRegion.FindNearestPivot(projection_line)
        ' The Contains check keeps the pivot list free of duplicates when holes share a pivot.
        If Not re.Ring.PivotPoints.Contains(pivot) Then re.Ring.PivotPoints.Add(pivot)
        'The sine is negated to ensure that the rotation is clockwise when viewed in intelliCAD with +z'
        projection_line = New Line(pivot, Math.Cos(rotation) * primary_direction + (-Math.Sin(rotation)) * non_primary_direction)

        ' Drift segments from the region's placement boundary are passed only when the entity uses
        ' its pivoting region as the drift.
        Return New Tuple(Of Hole, Point3)(
                stope.RingGenerator.DrillHole(projection_line, oldHole.Radius, plane,
                                                      stope.Drill.MaximumHoleLength, re.DrillingParameters,
                                                      If(re.UsePivotingRegionAsDrift,
                                                         re.PivotingRegion.PlacementBoundary(re.getPlane()).GetSegments,
                                                         Nothing)), pivot)
    End Function

    Public Shared Function NewHoleAtTiltRotatedAboutPivot(
        tilt As Double, hole As Hole, stope As RingSet, re As RingEntity) As Hole
        Try
            Dim new_region As PivotingRegion2 = Nothing

            Dim plane_facing_vector As Vector3 = hole.Ring.plane.GetFacingVector
            ' The plane normal turns from the facing vector toward Up: tilt 0 keeps the facing
            ' vector, and tilt 0.5 gives about 0.479 of Up plus 0.878 of it.
            Dim tilted_facing_vector As Vector3 = Math.Sin(tilt) * Vector3.Up + Math.Cos(tilt) * plane_facing_vector
            Dim pivot As Point3 = re.PivotingRegion.FindNearestPivot(New LineSegment(hole.Collar, hole.Toe))

            Dim plane As Plane3 = New Plane3(pivot, tilted_facing_vector)

            ' A manual region is shifted along the old facing vector by the signed distance from
            ' the tilted plane to the midpoint of its extreme points along Up; other regions are
            ' rebuilt by the drill placement module.
            If re.PivotingRegionIsManual() Then
                Dim extreme_points = re.PivotingRegion.FindExtremePoints(Vector3.Up)
                Dim dist = plane.signedDistanceTo(Point3.midpoint(extreme_points.Item1, extreme_points.Item2))
                new_region = re.PivotingRegion.Translate(dist * plane_facing_vector)
            Else
                ' If SetupDrill throws a DrillingException, new_region stays Nothing,
                ' FindNearestPivot below throws, and the outer Catch returns Nothing.
                Try
                    new_region = stope.DrillPlacementModule.SetupDrill(plane, 0, 0, re.ReferencePoint, re.Azimuth,
                                                                       re.DrillingParameters.IsDrillRegionAlignedReferencePoint)
                Catch ex As DrillingException
                End Try
            End If

            ' Projecting the toe onto the tilted plane keeps the line's direction inside that
            ' plane.
            Dim line As Line = New Line(pivot, plane.project(hole.Toe))
            pivot = new_region.FindNearestPivot(line)
            If Not re.Ring.PivotPoints.Contains(pivot) Then re.Ring.PivotPoints.Add(pivot)
            line = New Line(pivot, line.Direction)

            ' The drift boundary still comes from the entity's existing region and plane, not from
            ' new_region.
            Return stope.RingGenerator.DrillHole(line, hole.Radius, plane, stope.Drill.MaximumHoleLength,
                                             re.DrillingParameters,
                                             If(re.UsePivotingRegionAsDrift,
                                                re.PivotingRegion.PlacementBoundary(re.getPlane()).GetSegments,
                                                Nothing))
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
End Class
