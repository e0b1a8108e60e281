' Builds plan-view dimension line segments for each ring and keeps them per ring. UpdateResult
' walks the rings, and GetDimension picks one private builder from the Source, WithDimension and
' MeasurementFromReferenceLine settings, so these and DimensionElevationOffset must be set before
' the call. The hole-collar builders sort the ring's holes, project each collar onto a horizontal
' plane, and then project it onto the line where that plane meets the ring plane. The pivot and
' wall builders pair points with the wall points from GetCentroidsProjectedToWalls. Results holds
' the segments to draw, and ResultsForText holds relative segments only for the cumulative
' reference-line mode.
Imports System.ComponentModel
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace Reporting
''' <summary>
''' Default pivot point based dimension finder
''' </summary>
Public Class PlanViewDimension
    ''' <summary>
    ''' Rings from the constructor, which may be Nothing; in that case UpdateResult clears Results
    ''' and stops.
    ''' </summary>
    Private _rings As IEnumerable(Of RingEntity)
    ''' <summary>
    ''' Segments from the last UpdateResult, with one entry per distinct ring in Rings.
    ''' </summary>
    Private _resultsWithDimension As New Dictionary(Of RingEntity, List(Of LineSegment))
    Private _source As eDimensionSource
    Private _holesWithDimension As eHolesWithDimension
    Private _dimensionElevationOfst As Double
    Private _measurementFromReferenceLine As eDimensionMeasurementFromReferenceLine
    ''' <summary>
    ''' Relative segments for the same rings. They are rebuilt only in the reference-line source
    ''' with cumulative measurement; in any other mode UpdateResult leaves the previous content as
    ''' it was.
    ''' </summary>
    Private _resultsForText As New Dictionary(Of RingEntity, List(Of LineSegment))

    Public Sub New(ByVal rs As IEnumerable(Of RingEntity))
        _rings = rs
    End Sub

    Public ReadOnly Property HasDimension As Boolean
        Get
            ' This is true as soon as any ring has an entry, even an empty list. The hole-collar
            ' and reference-line builders return empty lists rather than Nothing, so rings without
            ' holes still count.
            If Results IsNot Nothing AndAlso Results.Count > 0 Then
                Return True
            End If
            Return False
        End Get
    End Property

    Public ReadOnly Property Rings As IEnumerable(Of RingEntity)
        Get
            Return _rings
        End Get
    End Property

    Public ReadOnly Property Results As Dictionary(Of RingEntity, List(Of LineSegment))
        Get
            Return _resultsWithDimension
        End Get
    End Property

    Public Property Source As eDimensionSource
        Get
            Return _source
        End Get
        Set(ByVal value As eDimensionSource)
            _source = value
        End Set
    End Property

    Public Property WithDimension As eHolesWithDimension
        Get
            Return _holesWithDimension
        End Get
        Set(ByVal value As eHolesWithDimension)
            _holesWithDimension = value
        End Set
    End Property

    Public Property DimensionElevationOffset As Double
        Get
            Return _dimensionElevationOfst
        End Get
        Set(ByVal value As Double)
            _dimensionElevationOfst = value
        End Set
    End Property

    Public Property MeasurementFromReferenceLine As eDimensionMeasurementFromReferenceLine
        Get
            Return _measurementFromReferenceLine
        End Get
        Set(ByVal value As eDimensionMeasurementFromReferenceLine)
            _measurementFromReferenceLine = value
        End Set
    End Property

    Public ReadOnly Property ResultsForText As Dictionary(Of RingEntity, List(Of LineSegment))
        Get
            Return _resultsForText
        End Get
    End Property

    ''' <summary>
    ''' Rebuilds Results from the current settings, and then, in cumulative reference-line mode
    ''' only, rebuilds ResultsForText with relative measurement.
    ''' </summary>
    Public Sub UpdateResult()
        Results.Clear()
        If Rings Is Nothing Then Return
        For Each re_x As RingEntity In Rings
            Dim result As List(Of LineSegment) = GetDimension(re_x, Source, WithDimension, MeasurementFromReferenceLine)
            ' A Nothing result, which only the pivot builder returns, means the ring gets no
            ' entry. If a ring is listed twice, it keeps its first list.
            If result IsNot Nothing AndAlso (Not Results.ContainsKey(re_x)) Then
                Results.Add(re_x, result)
            End If
        Next

        ' The second pass runs only for a reference-line source in Cumulative mode. Drawing can
        ' then use distances measured from the reference point while text uses hole-to-hole spans.
        If Source = eDimensionSource.HoleCollarAndReferenceLine Then
            If MeasurementFromReferenceLine <> eDimensionMeasurementFromReferenceLine.Cumulative Then Return
        Else
            Return
        End If
        ResultsForText.Clear()
        For Each re_x As RingEntity In Rings
            ' The mode is forced to Relative here whatever MeasurementFromReferenceLine holds.
            Dim result As List(Of LineSegment) = GetDimension(re_x, Source, WithDimension, eDimensionMeasurementFromReferenceLine.Relative)
            If result IsNot Nothing AndAlso (Not ResultsForText.ContainsKey(re_x)) Then
                ResultsForText.Add(re_x, result)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Dispatches on the settings. Pivot and Outer are the first enum members, so they are the
    ''' defaults, and both land in the Case Else branches.
    ''' </summary>
    Private Function GetDimension(ByVal re_x As RingEntity, ByVal src As eDimensionSource, _
                                  ByVal holesWDimn As eHolesWithDimension, ByVal measurementFromLine As eDimensionMeasurementFromReferenceLine) As List(Of LineSegment)
        Dim result As List(Of LineSegment) = Nothing

        Select Case src
            Case eDimensionSource.HoleCollar
                Select Case holesWDimn
                    Case eHolesWithDimension.InnerOnly
                        result = GetDimensionForAllHoles(re_x, DimensionElevationOffset)
                    Case eHolesWithDimension.BothInnerAndOuter
                        ' For BothInnerAndOuter, the outer segments come first and the
                        ' hole-to-hole chain follows them.
                        result = GetDimensionForHoles(re_x, DimensionElevationOffset)
                        result.AddRange(GetDimensionForAllHoles(re_x, DimensionElevationOffset))
                    Case Else
                        result = GetDimensionForHoles(re_x, DimensionElevationOffset)
                End Select
            Case eDimensionSource.HoleCollarAndReferenceLine
                If measurementFromLine = eDimensionMeasurementFromReferenceLine.Relative Then
                    result = GetDimensionWithLineParallel(re_x, False)
                Else : result = GetDimensionWithLineParallel(re_x)
                End If

            Case Else
                ' Pivot, and any unlisted value, measure from pivot points to the walls.
                result = GetDimensionForCentroids(re_x)
        End Select

        Return result
    End Function

    ''' <summary>
    ''' Measures hole collars along the reference line through the ring's ReferencePoint. In
    ''' cumulative mode, each hole gets its own segment from the reference point. In relative mode,
    ''' the segments are chained between neighbouring holes and pass through the reference point.
    ''' </summary>
    Private Function GetDimensionWithLineParallel(ByVal re_x As RingEntity, Optional ByVal cumulative As Boolean = True) As List(Of LineSegment)
        Dim result As New List(Of LineSegment)
        If re_x?.Ring Is Nothing OrElse re_x.Ring.Holes.Count = 0 Then Return result

        Dim holes As List(Of Hole) = GetSortedHoles(re_x, True, False)
        Dim ref As Point3 = re_x.ReferencePoint
        Dim referencePlane As New CoordinatePlane3(re_x.ReferencePoint, Vector3.Up)
        ' The reference line is where the ring plane meets the horizontal plane through
        ' ReferencePoint. No elevation offset is used here.
        Dim refLine As Line = Intersections.LineIntersectionBetweenPlanes(re_x.Ring.plane, referencePlane)
        Dim projectedPoints(holes.Count - 1) As Point3
        For i As Integer = 0 To holes.Count - 1
            ' Each collar is first dropped onto the horizontal plane and then onto the reference
            ' line, so every point lies on refLine.
            projectedPoints(i) = refLine.getProjectedPointOf(referencePlane.project(holes(i).Collar))
        Next
        If cumulative Then
            For Each p As Point3 In projectedPoints
                ' The sign of the dot product tells which side of ref the point lies on. Each
                ' segment starts at the end lying further back along refLine.Direction. A point
                ' exactly at ref counts as negative.
                If Vector3.dotProduct(p - ref, refLine.Direction) > 0.0 Then
                    result.Add(New LineSegment(ref, p))
                Else : result.Add(New LineSegment(p, ref))
                End If
            Next

        Else
            If projectedPoints.Count = 1 Then
                Dim p As Point3 = projectedPoints(0)
                If Vector3.dotProduct(p - ref, refLine.Direction) > 0.0 Then
                    result.Add(New LineSegment(ref, p))
                Else : result.Add(New LineSegment(p, ref))
                End If

            Else
                ' The points are walked in sorted-hole order. Example with ref at 0 and points at
                ' -2, 1, 3 along the direction: the segments are -2→0, 0→1, 1→3. With points at 1,
                ' 3: first 1→3, and then 0→1 is inserted in front.
                Dim lastPoint As Point3 = Nothing
                Dim refSideIsPositive As Boolean = False
                Dim bothSidesExist As Boolean = False
                For Each p As Point3 In projectedPoints
                    If lastPoint Is Nothing Then
                        refSideIsPositive = Vector3.dotProduct(p - ref, refLine.Direction) > 0.0

                    Else
                        Dim isPositive As Boolean = Vector3.dotProduct(p - ref, refLine.Direction) > 0.0
                        ' A change of side means the span between lastPoint and p crosses ref, so
                        ' it is split into two segments at ref.
                        If isPositive Xor refSideIsPositive Then
                            If isPositive Then
                                result.Add(New LineSegment(lastPoint, ref))
                                result.Add(New LineSegment(ref, p))
                            Else
                                result.Add(New LineSegment(ref, lastPoint))
                                result.Add(New LineSegment(p, ref))
                            End If
                            bothSidesExist = True

                        Else
                            If isPositive Then
                                result.Add(New LineSegment(lastPoint, p))
                            Else
                                result.Add(New LineSegment(p, lastPoint))
                            End If
                        End If
                        refSideIsPositive = isPositive
                    End If
                    lastPoint = p
                Next

                ' If every point is on one side, the gap between ref and the nearest end is still
                ' missing. For the positive side it is added before the first point; for the
                ' negative side it is added after the last point.
                If Not bothSidesExist Then
                    If refSideIsPositive Then
                        result.Insert(0, New LineSegment(ref, projectedPoints(0)))

                    Else : result.Add(New LineSegment(projectedPoints(projectedPoints.Count - 1), ref))
                    End If
                End If

            End If
        End If

        Return result

    End Function

    ''' <summary>
    ''' Chains consecutive sorted holes, so n holes give n−1 segments. Fewer than two holes give an
    ''' empty list.
    ''' </summary>
    Private Function GetDimensionForAllHoles(ByVal re_x As RingEntity, ByVal elevationOfs As Double) As List(Of LineSegment)
        Dim result As New List(Of LineSegment)
        If re_x?.Ring Is Nothing OrElse re_x.Ring.Holes.Count < 2 Then Return result
        Dim holes As List(Of Hole) = GetSortedHoles(re_x, True, False)

        ' The measuring plane is raised by the elevation offset above the reference point, so the
        ' segments are drawn at that height.
        Dim centre As Point3 = New Point3(re_x.ReferencePoint.x, re_x.ReferencePoint.y, re_x.ReferencePoint.z + elevationOfs)
        Dim plane As New CoordinatePlane3(centre, Vector3.Up)
        Dim refLine As Line = Intersections.LineIntersectionBetweenPlanes(re_x.Ring.plane, plane)
        Dim projectedPoints(holes.Count - 1) As Point3
        For i As Integer = 0 To holes.Count - 1
            projectedPoints(i) = refLine.getProjectedPointOf(plane.project(holes(i).Collar))
        Next

        For i As Integer = 0 To projectedPoints.Count - 2
            result.Add(New LineSegment(projectedPoints(i), projectedPoints(i + 1)))
        Next
        Return result
    End Function

    ''' <summary>
    ''' Measures from the first and last sorted holes (the outer holes) to wall points found from a
    ''' centre raised by the elevation offset. A single hole is used alone.
    ''' </summary>
    Private Function GetDimensionForHoles(ByVal re_x As RingEntity, ByVal elevationOfst As Double) As List(Of LineSegment)
        Dim result As New List(Of LineSegment)
        If re_x?.Ring Is Nothing OrElse re_x.Ring.Holes.Count = 0 Then Return result
        Dim sortedHoles As List(Of Hole) = GetSortedHoles(re_x, True, False)

        Dim targetHoles As Hole()
        If sortedHoles.Count = 1 Then
            ReDim targetHoles(0)
            targetHoles(0) = sortedHoles(0)
        Else
            ReDim targetHoles(1)
            targetHoles(0) = sortedHoles(0)
            targetHoles(1) = sortedHoles(sortedHoles.Count - 1)
        End If
        Dim centre As Point3 = New Point3(re_x.ReferencePoint.x, re_x.ReferencePoint.y, re_x.ReferencePoint.z + elevationOfst)
        Dim centroids As List(Of Point3) = GetCentroidsProjectedToWalls(re_x, centre)
        ' With no wall points there is nothing to measure to, so the result is empty.
        If centroids.Count = 0 Then Return result
        Dim plane As New CoordinatePlane3(centre, New Vector3(0, 0, 1))
        Dim refLine As Line = Intersections.LineIntersectionBetweenPlanes(re_x.Ring.plane, plane)
        ' Holds one point for a single hole and two otherwise, matching targetHoles.
        Dim projectedPoints(If(sortedHoles.Count = 1, 0, 1)) As Point3
        For i As Integer = 0 To targetHoles.Count - 1
            projectedPoints(i) = refLine.getProjectedPointOf(plane.project(targetHoles(i).Collar))
        Next

        ' Two wall points: a single hole is measured to both. Two holes are each paired with one
        ' wall point.
        If centroids.Count = 2 Then
            If projectedPoints.Count = 1 Then
                result.Add(New LineSegment(projectedPoints(0), centroids(0)))
                result.Add(New LineSegment(projectedPoints(0), centroids(1)))
            ElseIf centroids(0).distanceTo(projectedPoints(0)) < centroids(0).distanceTo(projectedPoints(1)) Then
                result.Add(New LineSegment(projectedPoints(0), centroids(0)))
                result.Add(New LineSegment(projectedPoints(1), centroids(1)))
            Else
                result.Add(New LineSegment(projectedPoints(1), centroids(0)))
                result.Add(New LineSegment(projectedPoints(0), centroids(1)))
            End If
        ElseIf centroids.Count = 1 Then
            If projectedPoints.Count = 1 Then
                result.Add(New LineSegment(projectedPoints(0), centroids(0)))
            Else
                ' With one wall point, the SortedList keyed by distance puts the nearest outer
                ' hole first. The segment then runs from the wall point to that hole.
                Dim summary As New SortedList(Of Double, Point3)
                For Each item In projectedPoints
                    summary.Add((centroids(0) - item).magnitude, item)
                Next
                result.Add(New LineSegment(centroids(0), summary.Values(0)))
            End If
        Else
            ' Three or more wall points give no segments.
            Return result
        End If

        Return result
    End Function

    ''' <summary>
    ''' Measures from the pivot points to the wall points found from the centroid of all pivot
    ''' points. Each of the first two wall points gets the nearest pivot point.
    ''' </summary>
    Private Function GetDimensionForCentroids(ByVal re_x As RingEntity) As List(Of LineSegment)
        ' This is the only builder that returns Nothing, and UpdateResult then gives the ring no
        ' entry.
        If re_x?.Ring Is Nothing Then Return Nothing

        Dim listOfPointsInsideRing As New List(Of Point3)
        For Each pivotPoint In re_x.Ring.PivotPoints
            listOfPointsInsideRing.Add(pivotPoint)
        Next
        Dim centroidOfRing As Point3 = listOfPointsInsideRing.Centroid

        Dim centroids As List(Of Point3) = GetCentroidsProjectedToWalls(re_x, centroidOfRing)

        ' find the closest pivot points
        Dim pivot1 As Point3 = Nothing
        Dim pivot2 As Point3 = Nothing
        ' A linear scan keeps the nearest pivot point for each wall point. On a tie, the earlier
        ' pivot point is kept because the comparison is strict.
        For Each pivotPoint In re_x.Ring.PivotPoints
            If centroids IsNot Nothing AndAlso centroids.Count > 0 Then
                If pivot1 Is Nothing Then
                    pivot1 = pivotPoint
                ElseIf pivotPoint.distanceTo(centroids(0)) < centroids(0).distanceTo(pivot1) Then
                    pivot1 = pivotPoint
                End If
            End If
            If centroids IsNot Nothing AndAlso centroids.Count > 1 Then
                If pivot2 Is Nothing Then
                    pivot2 = pivotPoint
                ElseIf pivotPoint.distanceTo(centroids(1)) < centroids(1).distanceTo(pivot2) Then
                    pivot2 = pivotPoint
                End If
            End If
        Next

        Dim points As New List(Of LineSegment)
        ' Wall points beyond the second are ignored. No wall points give an empty list.
        If centroids IsNot Nothing AndAlso centroids.Count > 0 Then
            points.Add(New LineSegment(pivot1, centroids(0)))
            If centroids.Count > 1 Then points.Add(New LineSegment(pivot2, centroids(1)))
        End If

        Return points

    End Function

    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))> _
    Public Enum eDimensionSource As Short
        ''' <summary>
        ''' Pivot has value 0, so it is the default of Source.
        ''' </summary>
        <LocalizableDescription("str_Pivot_Points")> Pivot
        <LocalizableDescription("str_HoleCollarToWalls")> HoleCollar
        <LocalizableDescription("str_HoleCollarToReferenceLine")> HoleCollarAndReferenceLine
    End Enum

    ''' <summary>
    ''' Enum for define how the holes with dimension
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))> _
    Public Enum eHolesWithDimension As Short
        ''' <summary>
        ''' Outer has value 0, so it is the default of WithDimension, and it measures only the first
        ''' and last holes.
        ''' </summary>
        <LocalizableDescription("str_Holes_With_Dimension_Outer")> Outer
        <LocalizableDescription("str_Holes_With_Dimension_InnerOnly")> InnerOnly
        <LocalizableDescription("str_Holes_With_Dimension_InnerAndOuter")> BothInnerAndOuter
    End Enum

    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))> _
    Public Enum eDimensionMeasurementFromReferenceLine As Short
        ''' <summary>
        ''' Cumulative has value 0, so it is the default measurement mode.
        ''' </summary>
        <LocalizableDescription("str_Cumulative")> Cumulative
        <LocalizableDescription("str_Relative")> Relative
    End Enum
End Class
End Namespace
