' Builds a marker for each ring: a straight line of a set length, centred on the ring's reference
' point and laid along the first axis of the ring's coordinate plane, together with the ring's
' name, ring-set name, azimuth, plane and normal. A shared routine moves a whole group of markers
' to one common elevation, which is the lowest z found among all their line points. A nested
' comparer sorts markers either by name or by hole count. For name sorting, ids are split into
' digit and non-digit runs so that numbers compare by value, and each id's split is cached until
' Dispose.
Imports System.Text.RegularExpressions
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Sorting

Partial Public Class RingMarker
    Public Sub New(ring As RingEntity)
        ' Markers built without an explicit length are 10 units long, in the ring's coordinate
        ' units.
        Me.New(ring, 10)
    End Sub

    ''' <summary>
    ''' The ring's marker: a line of the given length through its reference point, across the ring
    ''' (along the ring plane's first axis), with the ring's name, stope (ring set), azimuth and
    ''' plane.
    ''' </summary>
    Public Sub New(ring As RingEntity, markerLength As Double)
        Me.Ring = ring
        RingName = ring.Id
        ' A ring with no ring set gets an empty stope name rather than Nothing.
        StopeName = If(ring.RingSet IsNot Nothing, ring.RingSet.ID, String.Empty)
        RingAzimuth = ring.Azimuth
        RingPlane = ring.GetCoordinateSystem()
        RingNormal = RingPlane.normal
        MarkerCenter = ring.ReferencePoint
        ' The axis is normalized so the line is exactly markerLength long whatever the axis's
        ' magnitude; a length of 10 puts the endpoints 5 units either side of the centre.
        Dim halfLine As Vector3 = RingPlane.uVector.Normalize() * (markerLength / 2)
        MarkerLine = New PiecewiseLinearPath3({MarkerCenter - halfLine, MarkerCenter + halfLine})
    End Sub

    Public Property MarkerLine As PiecewiseLinearPath3

    Public Property MarkerCenter As Point3

    Public Property RingAzimuth As Double

    Public Property RingName As String

    Public Property StopeName As String

    Public Property RingNormal As Vector3

    Public Property Ring As RingEntity

    Public Property RingPlane As CoordinatePlane3

    ''' <summary>
    ''' Flattens ring marker line elevations.
    ''' </summary>
    Public Shared Sub FlattenRingMarkerLineElevations(ring_markers As List(Of RingMarker))
        If ring_markers Is Nothing OrElse ring_markers.Count = 0 Then Exit Sub
        ' The lowest elevation is found across all markers before any line is replaced, so every
        ' marker ends on the same z. NaN means no marker had points, and in that case nothing
        ' changes.
        Dim new_elevation = _GetLowerBottomElevationOfRing(ring_markers)
        If Double.IsNaN(new_elevation) Then Exit Sub

        For Each ringMarker In ring_markers
            ' Markers without points keep their line unchanged.
            If ringMarker.MarkerLine Is Nothing OrElse
               ringMarker.MarkerLine.points Is Nothing OrElse
               ringMarker.MarkerLine.points.Count = 0 Then
                Continue For
            End If

            Dim new_line = _FlattenLineElevation(ringMarker.MarkerLine, new_elevation)
            If new_line IsNot Nothing Then
                ringMarker.MarkerLine = new_line
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps each point's x, y and order and replaces only z. It returns a new path instead of
    ''' editing the original.
    ''' </summary>
    Private Shared Function _FlattenLineElevation(original_line As PiecewiseLinearPath3, new_elevation As Double) As PiecewiseLinearPath3
        If original_line Is Nothing Then Return Nothing

        Dim new_points As New List(Of Point3)()
        For Each point In original_line.points
            new_points.Add(New Point3(point.x, point.y, new_elevation))
        Next

        Return New PiecewiseLinearPath3(new_points)
    End Function

    Private Shared Function _GetLowerBottomElevationOfRing(ring_markers As List(Of RingMarker)) As Double
        If ring_markers Is Nothing OrElse ring_markers.Count = 0 Then
            Return Double.NaN
        End If

        ' Starting at positive infinity lets any finite z replace it. If it is never replaced, no
        ' points were seen. For example, points at z 105, 98 and 101 give 98.
        Dim lowestElevation As Double = Double.PositiveInfinity
        For Each ringMarker As RingMarker In ring_markers
            If ringMarker.MarkerLine Is Nothing OrElse
               ringMarker.MarkerLine.points Is Nothing OrElse
               ringMarker.MarkerLine.points.Count = 0 Then
                Continue For
            End If

            For Each point As Point3 In ringMarker.MarkerLine.points
                If point.z < lowestElevation Then
                    lowestElevation = point.z
                End If
            Next
        Next

        Return If(Double.IsInfinity(lowestElevation), Double.NaN, lowestElevation)
    End Function

    Public Class NaturalSortComparer
        Implements IComparer(Of RingMarker)
        Implements IDisposable

        Private _ascending As Boolean
        Private _sortOrder As TableSortOptions.RingSortOrderOptions
        ''' <summary>
        ''' Maps each ring id to its split parts. Entries build up for every distinct id compared
        ''' until Dispose.
        ''' </summary>
        Private _cache As Dictionary(Of String, String())

        Public Sub New(sortOrder As TableSortOptions.RingSortOrderOptions, ascending As Boolean)
            _sortOrder = sortOrder
            _ascending = ascending
            _cache = New Dictionary(Of String, String())
        End Sub

        Private Function Compare(curRing As RingMarker, nextRing As RingMarker) As Integer Implements IComparer(Of RingMarker).Compare

            Dim temp As Integer
            Dim nextRingId As String
            Dim currRingId As String
            Dim currMatches(), nextMatches() As String
            Dim i As Integer
            Dim curHoleCount As Double
            Dim nextHoleCount As Double

            If _sortOrder = TableSortOptions.RingSortOrderOptions.Name Then
                nextRingId = String.Empty
                currRingId = String.Empty

                If _sortOrder = TableSortOptions.RingSortOrderOptions.Name Then
                    currRingId = curRing.Ring.Id
                    nextRingId = nextRing.Ring.Id
                End If

                currMatches = Nothing
                nextMatches = Nothing

                ' Identical ids compare equal without being split or cached.
                If currRingId = nextRingId Then
                    Return 0
                Else
                    'get the cached list of values to compare for the current and next row
                    If Not _cache.TryGetValue(currRingId, currMatches) Then
                        ' Spaces are removed first. The capturing group keeps the digit runs in
                        ' the result, so "R12A" gives "R","12","A" and "R3" gives "R","3","".
                        currMatches = Regex.Split(currRingId.Replace(" ", ""), "([0-9]+)")
                        _cache.Add(currRingId, currMatches)
                    End If
                    If Not _cache.TryGetValue(nextRingId, nextMatches) Then
                        nextMatches = Regex.Split(nextRingId.Replace(" ", ""), "([0-9]+)")
                        _cache.Add(nextRingId, nextMatches)
                    End If

                    temp = 0
                    i = 0
                    ' The first differing part decides the order. For "R3" against "R12", parts
                    ' "R" match and then 3 is below 12, so the result is -1, negated when
                    ' descending.
                    Do While (i < currMatches.Length AndAlso i < nextMatches.Length) 'only compare up to the length of the shorter array
                        If (currMatches(i) <> nextMatches(i)) Then  'only compare different values 
                            temp = xCompareValues(currMatches(i), nextMatches(i))
                            Return If(_ascending, temp, -temp)
                        End If
                        i += 1
                    Loop

                    'if all else is equal return the smaller array
                    If nextMatches.Length > currMatches.Length Then
                        temp = -1
                    ElseIf currMatches.Length > nextMatches.Length Then
                        temp = 1
                    Else
                        temp = 0
                    End If
                    Return If(_ascending, temp, -temp)
                End If
            Else
                ' Any sort order other than Name or HoleCount gives both sides zero, so every such
                ' pair compares equal.
                If _sortOrder = TableSortOptions.RingSortOrderOptions.HoleCount Then
                    curHoleCount = RingEntityCalculations.GetHoleCount(curRing.Ring)
                    nextHoleCount = RingEntityCalculations.GetHoleCount(nextRing.Ring)
                Else
                    curHoleCount = 0
                    nextHoleCount = 0
                End If

                If curHoleCount < nextHoleCount Then
                    Return If(_ascending, -1, 1)
                ElseIf curHoleCount = nextHoleCount Then
                    Return 0
                Else
                    Return If(_ascending, 1, -1)
                End If
            End If
        End Function

        ''' <summary>
        ''' Parts are compared as numbers only when both parse as Integer. Otherwise
        ''' String.CompareTo, which is culture-sensitive, decides, and so does a digit run too long
        ''' for Integer.
        ''' </summary>
        Private Shared Function xCompareValues(currValue As String, nextValue As String) As Integer
            Dim currInt, nextInt As Integer

            If Integer.TryParse(currValue, currInt) Then
                If Integer.TryParse(nextValue, nextInt) Then
                    Return currInt.CompareTo(nextInt)
                Else
                    Return currValue.CompareTo(nextValue)
                End If
            End If

            Return currValue.CompareTo(nextValue)
        End Function

        ''' <summary>
        ''' After this the cache is Nothing, so the comparer must not be used again for name
        ''' sorting.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _cache.Clear()
            _cache = Nothing
        End Sub
    End Class

End Class
