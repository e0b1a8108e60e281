' Builds closed triangle meshes that bridge each consecutive pair in an ordered list of closed
' outlines, taken either from rings through the outline generator or directly from paths. Each
' outline is wrapped in a BridgeBase that holds its centroid and normal. doBridge walks the list
' pairwise, and doPairwiseBridge aligns the pair's normals and pads the sparser outline to the
' denser one's point count. It then rotates the padded outline for the closest match and stitches
' a triangle strip. buildRbridgeMesh adds cap surfaces and closes the result, and each pair's mesh
' and triangle outlines are collected into a BridgeOutlineResults.
Imports calmeZo.Utilities.Colors
Imports UUBase.Common.Math.Geometry
Imports UU_CAD

Public Class RingOutlineBridger
    ''' <summary>
    ''' Only used by the ring overload of getBridgeBases; the path overload reads points straight
    ''' from each path.
    ''' </summary>
    Dim _outlineGenerator As RingOutlineGenerator

    ''' <summary>A bridger whose ring outlines come from the given generator.</summary>
    Public Sub New(outlineGenerator As RingOutlineGenerator)
        _outlineGenerator = outlineGenerator
    End Sub

    ''' <summary>
    ''' Serves as the tolerance for the squared centre distance and for the dot products in the
    ''' coplanarity test, and as the per-axis offset in cleanCADMesh.
    ''' </summary>
    Const cTolerDist As Double = 0.0000001

    ''' <summary>
    ''' Bridge Base.
    ''' </summary>
    ''' <remarks></remarks>
    Private Class BridgeBase
        Public ReadOnly Property Ring As RingEntity
        Public ReadOnly Property Name As String
        Public ReadOnly Property Polyline As Polyline
        Public ReadOnly Property Center As Point3
        Public ReadOnly Property Normal As Vector3
        ''' <summary>
        ''' Holds the padded, rotated copy of Polyline used as the top edge of the strip, while
        ''' Polyline keeps the unpadded outline used for caps and for the bottom edge.
        ''' </summary>
        Public Property OriginalPolyline As Polyline

        ''' <summary>
        ''' Centre and normal are computed once here; flipNormal is the only place that changes them
        ''' afterwards.
        ''' </summary>
        Public Sub New(id As String, outline As Polyline)
            Me.Name = id
            Me.Polyline = outline

            Me.Center = outline.centroid
            Me.Normal = outline.getNormalVector
        End Sub

        ''' <summary>
        ''' Reversing the point order keeps the winding consistent with the negated normal.
        ''' OriginalPolyline is not touched, so a flip must happen before setPointCount, as
        ''' doPairwiseBridge orders it.
        ''' </summary>
        Public Sub flipNormal()
            _Polyline = New Polyline(Enumerable.Reverse(Me.Polyline.Points).ToList)
            _Normal = -1 * Me.Normal
        End Sub

        ''' <summary>
        ''' Expects count to be at least the current point count, since doPairwiseBridge always pads
        ''' the outline with fewer points. Each pass of the While adds one duplicate of every
        ''' original point, so with 4 points and count 20 the list grows 4→8→12 and stops once twice
        ''' the size reaches count. This keeps the remaining shortfall no larger than the list, so
        ''' basicSpacing is at least 1.
        ''' </summary>
        Public Sub setPointCount(count As Integer)
            If _Polyline.Points.Count = count Then
                _OriginalPolyline = _Polyline.Clone
                Return
            End If

            Dim points As List(Of Point3) = Me.Polyline.Points.ToList
            While points.Count * 2 < count
                For Each pt As Point3 In Me.Polyline.Points
                    points.Insert(points.IndexOf(pt), pt.Clone)
                Next
            End While

            If points.Count < count Then
                Dim bridgePointsRequired As Integer = count - points.Count

                '***Add points to outline until the correct number is reached.

                '***Basic distribution of new points along outline.
                Dim basicSpacing As Double = points.Count / bridgePointsRequired
                Dim basicSpacingLower As Integer = Math.Floor(basicSpacing)
                Dim basicSpacingUpper As Integer = Math.Ceiling(basicSpacing)

                '***Distribution of segments that get the basic upper spacing.
                Dim countUpperSpacing As Integer = (basicSpacing - basicSpacingLower) * bridgePointsRequired

                '***Get indexes of basic distribution.
                Dim currIndex As Integer = 0
                Dim useLower As Boolean = True
                Dim indexes As New List(Of Integer)()

                For n As Integer = 0 To bridgePointsRequired - 1
                    ' Stops collecting indexes once the step sum passes the end of the list.
                    If currIndex > points.Count Then Exit For

                    indexes.Add(currIndex)

                    If countUpperSpacing <> 0 AndAlso useLower Then
                        currIndex += basicSpacingUpper

                        useLower = False

                        countUpperSpacing -= 1
                    Else
                        currIndex += basicSpacingLower
                        useLower = True
                    End If
                Next

                ' Inserting from the highest index down keeps each earlier index pointing at the
                ' same point after later insertions shift the list.
                indexes.Reverse()
                For Each ind As Integer In indexes
                    Dim pt As Point3 = points(ind)
                    points.Insert(ind, pt.Clone)
                Next
            End If

            _OriginalPolyline = New Polyline(points)
        End Sub
    End Class

    ''' <summary>
    ''' A Nothing list throws; an empty list, or one with fewer than two usable outlines, returns
    ''' empty results.
    ''' </summary>
    Public Function BridgeRings(rings As List(Of RingEntity)) As BridgeOutlineResults
        If rings Is Nothing Then Throw New ArgumentNullException(NameOf(rings))

        Dim bridgeBases As List(Of BridgeBase) = getBridgeBases(rings)

        Return doBridge(bridgeBases)
    End Function

    Public Function BridgePaths(paths As List(Of AegisPath)) As BridgeOutlineResults
        If paths Is Nothing Then Throw New ArgumentNullException(NameOf(paths))

        Dim bridgeBases As List(Of BridgeBase) = getBridgeBases(paths)

        Return doBridge(bridgeBases)
    End Function

    ''' <summary>
    ''' A Queue with Dequeue then Peek bridges 1–2, 2–3 and so on, giving n−1 bridges for n bases. A
    ''' middle base is reused, so flips applied to it in one pair carry into the next.
    ''' </summary>
    Private Function doBridge(bridgeBases As List(Of BridgeBase)) As BridgeOutlineResults
        If bridgeBases Is Nothing OrElse bridgeBases.Count < 2 Then
            Return New BridgeOutlineResults(New AegisMeshList, New List(Of AegisPath))
        End If

        Dim allMeshes As New AegisMeshList
        Dim allPaths As New List(Of AegisPath)

        Dim currentBB As New Queue(Of BridgeBase)(bridgeBases)

        While currentBB.Count > 1
            Dim rbb_1 As BridgeBase = currentBB.Dequeue
            Dim rbb_2 As BridgeBase = currentBB.Peek

            Dim ringBridgeResult As BridgeOutlineResults = doPairwiseBridge(rbb_1, rbb_2)
            allMeshes.AddRange(ringBridgeResult.Meshes)
            allPaths.AddRange(ringBridgeResult.AegisPaths)
        End While

        Return New BridgeOutlineResults(allMeshes, allPaths)
    End Function

    Private Function doPairwiseBridge(rbb_1 As BridgeBase,
                                      rbb_2 As BridgeBase) As BridgeOutlineResults

        '***Get rings for bridge.
        Dim r_bottom As BridgeBase
        Dim r_top As BridgeBase

        ' The outline with more points becomes the bottom, and on a tie rbb_2 is the bottom. The
        ' top is then padded up to the bottom's count.
        If rbb_1.Polyline.Points.Count <= rbb_2.Polyline.Points.Count Then
            r_bottom = rbb_2
            r_top = rbb_1
        Else
            r_bottom = rbb_1
            r_top = rbb_2
        End If

        ' Points from the top centre toward the bottom centre, and is used to compare which side
        ' each normal faces.
        Dim diffVect As Vector3 = r_bottom.Center - r_top.Center

        Dim bottomDot As Double = r_bottom.Normal.dotProduct(diffVect)
        Dim topDot As Double = r_top.Normal.dotProduct(diffVect)

        '***First check if they are in the same plane.
        If Math.Pow(diffVect.magnitude, 2) < cTolerDist OrElse
           Math.Abs(bottomDot) < cTolerDist OrElse
           Math.Abs(topDot) < cTolerDist Then

            '***They are in the same plane.
            If r_bottom.Normal.dotProduct(r_top.Normal) < 0 Then
                '***If not facing the same direction(do not need to be exactly) then flip.
                '***I assume it is cap closing.
                r_top.flipNormal()
            End If
        ElseIf (bottomDot < 0) <> (topDot < 0) Then
            '***Flip top.
            r_top.flipNormal()
        End If

        ' After the earlier flips, both normals are made to point with diffVect, from top toward
        ' bottom.
        If (r_bottom.Normal + r_top.Normal).dotProduct(diffVect) < 0 Then
            r_bottom.flipNormal()
            r_top.flipNormal()
        End If

        '***Get matching number of points.
        r_top.setPointCount(r_bottom.Polyline.Points.Count)

        ' Rotating the padded outline to its lowest summed distance from the bottom keeps the
        ' strip's quads from twisting.
        r_top.OriginalPolyline = MatchPolylineLength(r_bottom.Polyline, r_top.OriginalPolyline)

        '***Resort the rings and generate profile segments.
        Dim allBridgeProfileSegments As New List(Of Polyline)
        ' Each step pairs point n with n+1, so the loop runs for point count minus one quads. The
        ' last point is not joined back to the first here.
        Dim segmentsCount As Integer = r_bottom.Polyline.Points.Count - 2

        For n As Integer = 0 To segmentsCount
            If n > r_top.OriginalPolyline.Points.Count - 2 Then Exit For

            Dim ptBot1 As Point3 = r_bottom.Polyline.Points(n)
            Dim ptBot2 As Point3 = r_bottom.Polyline.Points(n + 1)

            Dim ptTop1 As Point3 = r_top.OriginalPolyline.Points(n)
            Dim ptTop2 As Point3 = r_top.OriginalPolyline.Points(n + 1)

            '***Triangle.
            If ptTop1 <> ptTop2 Then
                allBridgeProfileSegments.Add(New Polyline({ptBot1, ptTop2, ptTop1, ptBot1}.ToList))
                allBridgeProfileSegments.Add(New Polyline({ptBot1, ptBot2, ptTop2, ptBot1}.ToList))
            Else
                allBridgeProfileSegments.Add(New Polyline({ptBot1, ptBot2, ptTop1, ptBot1}.ToList))
            End If

        Next

        Dim bridgeColor As Color = ColorWheel.GetNextColor
        ' Uses the names in input order, not the bottom/top order chosen above.
        Dim groupName As String = $"{rbb_1.Name}-{rbb_2.Name}"

        '***Triangulate the mesh.
        Dim bridgeMeshPoints As New List(Of Point3)
        Dim bridgeMeshIndexes As New List(Of TrianglePointIndexSet)

        ' Only the first three points of each closed triangle are used. Shared points are stored
        ' once, found by Contains/IndexOf equality, and the triangle records their list positions.
        For Each bridgeProfSeg As Polyline In allBridgeProfileSegments
            If Not bridgeMeshPoints.Contains(bridgeProfSeg.Points(0)) Then
                bridgeMeshPoints.Add(bridgeProfSeg.Points(0))
            End If

            If Not bridgeMeshPoints.Contains(bridgeProfSeg.Points(1)) Then
                bridgeMeshPoints.Add(bridgeProfSeg.Points(1))
            End If

            If Not bridgeMeshPoints.Contains(bridgeProfSeg.Points(2)) Then
                bridgeMeshPoints.Add(bridgeProfSeg.Points(2))
            End If

            bridgeMeshIndexes.Add(New TrianglePointIndexSet(bridgeMeshPoints.IndexOf(bridgeProfSeg.Points(0)), bridgeMeshPoints.IndexOf(bridgeProfSeg.Points(1)), bridgeMeshPoints.IndexOf(bridgeProfSeg.Points(2))))
        Next

        Dim bridgeMesh As AegisMesh = buildRbridgeMesh(r_bottom,
                                                       r_top,
                                                       bridgeMeshPoints,
                                                       bridgeMeshIndexes,
                                                       bridgeColor,
                                                       groupName)

        Dim allPaths As New List(Of AegisPath)
        For Each poly As Polyline In allBridgeProfileSegments
            allPaths.Add(New AegisPath(poly.Points, bridgeColor, groupName, String.Empty) With {.GroupName = groupName})
        Next


        Return New BridgeOutlineResults(New AegisMeshList({bridgeMesh}), allPaths)
    End Function

    ''' <summary>
    ''' The caps are built from each outline's unpadded Polyline and merged with the strip. The
    ''' object initializer then overwrites GroupName with a fixed label after construction.
    ''' </summary>
    Private Function buildRbridgeMesh(r_bottom As BridgeBase,
                                      r_top As BridgeBase,
                                      bridgePoints As List(Of Point3),
                                      bridgeIndexes As List(Of TrianglePointIndexSet),
                                      bColor As Color,
                                      groupName As String) As AegisMesh

        Dim bottomCap As CADMesh = buildRingCapMesh(r_bottom,
                                                    bColor)

        Dim topCap As CADMesh = buildRingCapMesh(r_top,
                                                 bColor)

        Dim pointsMesh As New Mesh(bridgePoints, bridgeIndexes)

        Dim meshToAdd As Mesh = Mesh.CombineMeshes({bottomCap, topCap, pointsMesh}.ToList)
        Dim resultMesh As New CADMesh(meshToAdd, bColor)

        resultMesh = cleanCADMesh(resultMesh)

        Return New AegisMesh(resultMesh, groupName) With {
        .Type = AegisMesh.MeshType.Unspecified,
        .GroupName = "Bridge Mesh"}
    End Function

    Private Function buildRingCapMesh(rb As BridgeBase,
                                      bColor As Color) As CADMesh

        Return DevDeptHelpers.CreateSurface(rb.Polyline.Points,
                                            bColor)

    End Function

    ''' <summary>
    ''' A second Clean runs only when closing boundaries was needed. The returned mesh is the
    ''' translated one, shifted by the tolerance on every axis.
    ''' </summary>
    Private Function cleanCADMesh(targetMesh As CADMesh) As CADMesh
        targetMesh.Clean()

        '***If not closed.
        If Not targetMesh.IsClosed Then
            targetMesh.closeBoundaries()
            targetMesh.Clean()
        End If

        Dim translateVector As New Vector3(cTolerDist, cTolerDist, cTolerDist)
        Return targetMesh.translate(translateVector)
    End Function

    ''' <summary>
    ''' Tries every cyclic shift and sums distances over the shorter of the two lengths. A partial
    ''' sum that already exceeds the best ends that shift early. Only a strictly smaller sum
    ''' replaces the best, so ties keep the earliest shift.
    ''' </summary>
    Private Function MatchPolylineLength(referencePolyline As Polyline,
                                         polylineToShift As Polyline) As Polyline
        Dim resultDistance As Double = Double.PositiveInfinity
        Dim resultIndex As Integer = 0

        For shift As Integer = 0 To polylineToShift.Points.Count - 1
            Dim shiftedPoints As List(Of Point3) = GetShiftedPoints(polylineToShift.Points.ToList, shift)
            Dim currentDistance As Double = 0.0
            For index As Integer = 0 To shiftedPoints.Count - 1
                If index > referencePolyline.Points.Count - 1 Then Exit For
                currentDistance += Point3.distanceBetween(shiftedPoints(index), referencePolyline.Points(index))
                If currentDistance > resultDistance Then Exit For
            Next

            If currentDistance < resultDistance Then
                resultIndex = shift
                resultDistance = currentDistance
            End If
        Next

        Return New Polyline(GetShiftedPoints(polylineToShift.Points.ToList, resultIndex))
    End Function

    ''' <summary>
    ''' Rotates left, for example [p0,p1,p2,p3] with shift 1 gives [p1,p2,p3,p0]; a shift of 0
    ''' returns a plain copy.
    ''' </summary>
    Private Function GetShiftedPoints(polylinePoints As List(Of Point3), shiftStart As Integer) As List(Of Point3)
        Return polylinePoints.Skip(shiftStart).Concat(polylinePoints.Take(shiftStart)).ToList()
    End Function

    Private Function getBridgeBases(paths As List(Of AegisPath)) As List(Of BridgeBase)
        Dim result As New List(Of BridgeBase)
        For Each path As AegisPath In paths
            Dim pathOutline As New Polyline(DirectCast(path, PiecewiseLinearPath3).points)

            If pathOutline IsNot Nothing Then
                If pathOutline.Points IsNot Nothing Then
                    ' Outlines under four points are dropped silently, so the paths on either side
                    ' of a dropped one become a bridged pair.
                    If pathOutline.Points.Count >= 4 Then
                        result.Add(New BridgeBase(path.Id, pathOutline))
                    End If
                End If
            End If
        Next

        Return result
    End Function

    Private Function getBridgeBases(rings As List(Of RingEntity)) As List(Of BridgeBase)
        Dim result As New List(Of BridgeBase)
        For Each r As RingEntity In rings
            ' The generator may return Nothing or a short outline; both are skipped, and this
            ' shifts the pairing the same way as for paths.
            Dim ringOutline As Polyline = _outlineGenerator.GetRingOutline(r)

            If ringOutline IsNot Nothing Then
                If ringOutline.Points IsNot Nothing Then
                    If ringOutline.Points.Count >= 4 Then
                        result.Add(New BridgeBase(r.Id, ringOutline))
                    End If
                End If
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Carries the bridge meshes together with one path per strip triangle, all sharing each
    ''' bridge's colour and pair name.
    ''' </summary>
    Public Class BridgeOutlineResults
        Public Sub New(meshes As AegisMeshList,
                       aegisPaths As List(Of AegisPath))
            Me.Meshes = meshes
            Me.AegisPaths = aegisPaths
        End Sub

        Public Property Meshes As AegisMeshList
        Public Property AegisPaths As List(Of AegisPath)
    End Class
End Class
