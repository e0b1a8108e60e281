' Builds Mesh objects from a pair of wireframe files. read loads the point and triangle
' dictionaries through the two file readers, then pp_CreateMeshes merges coincident points,
' rewrites and prunes triangles, groups triangles by surface, and turns each group, or each
' edge-connected piece of one group, into a Mesh. Progress is raised as a percentage through
' ReportProgress: the first half is scaled by pp_progressRange and later stages report fixed
' values up to 100. pp_points, pp_triangles and the added flag on each triangle are state shared
' by the cleanup, grouping and traversal methods, so their call order matters. A text log of
' counts gathered along the way is kept in pp_loadlog and returned by ToString.
Imports System.Text
Imports UU_IO.Datamine.Structures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Common.String

Namespace UU_IO.Datamine.Readers
    Partial Public Class DataMineMeshReader

        ''' <summary>
        ''' Source of pp_points; its ReportProgress is relayed only while its Read runs.
        ''' </summary>
        Private pp_pointfile As WireframePointsFileReader
        ''' <summary>
        ''' Source of pp_triangles, relayed the same way while its Read runs.
        ''' </summary>
        Private pp_trianglefile As WireframeTrianglesFileReader

        ''' <summary>
        ''' Maps a point ID to every triangle that uses it, one entry per corner. It is filled by
        ''' pp_CreatePointTriangleLinks and needed by pp_GetLinkedTrianglesList, which throws
        ''' KeyNotFoundException for a corner ID missing here.
        ''' </summary>
        Private pp_linkedTriangles As Dictionary(Of Integer, List(Of WireframeTriangle))

        ''' <summary>
        ''' Points keyed by ID, taken from the point reader in read; every geometric computation and
        ''' every mesh build looks corners up here by ID.
        ''' </summary>
        Private pp_points As Dictionary(Of Integer, WireframePoint)
        ''' <summary>
        ''' Triangles keyed by ID, taken from the triangle reader in read; the cleanup methods
        ''' rewrite their corner IDs and remove entries from this dictionary in place.
        ''' </summary>
        Private pp_triangles As Dictionary(Of Integer, WireframeTriangle)

        '' Duplicate points and triangles
        Private pp_duplicatePoints As Integer
        Private pp_duplicateTriangles As Integer
        ''' <summary>
        ''' Counts triangles dropped because two corners share one point ID, whether that came from
        ''' the file or from point merging.
        ''' </summary>
        Private pp_degenerateTriangles As Integer

        Private pp_lastError As Integer

        ''' <summary>
        ''' Human-readable log of counts and colours appended during reading and mesh building;
        ''' ToString returns it.
        ''' </summary>
        Private pp_loadlog As StringBuilder

        ''' <summary>
        ''' Share of the first half of the progress scale given to point reading; triangle reading
        ''' gets the rest of that half, as the two relay handlers show.
        ''' </summary>
        Dim pp_progressRange As Double

        ''' <summary>
        ''' When Nothing, coordinates are copied as read; otherwise pp_CreateMesh passes each
        ''' coordinate through ConvertToBase.
        ''' </summary>
        Dim pp_uconverter As UnitConverter

        Private pp_meshes As List(Of Mesh)
        ''' <summary>
        ''' Result of read; each call replaces it with a new list, so a reference taken before the
        ''' call keeps the old meshes.
        ''' </summary>
        Public Property meshes As List(Of Mesh)
            Get
                Return Me.pp_meshes
            End Get
            Set(ByVal value As List(Of Mesh))
                Me.pp_meshes = value
            End Set
        End Property

        ''' <summary>
        ''' Delegates to the three-argument constructor with Nothing as the last argument.
        ''' </summary>
        Public Sub New(ByVal pointFileName As String, ByVal triangleFileName As String)
            Me.New(pointFileName, triangleFileName, Nothing)
        End Sub

        ''' <summary>
        ''' Points are loaded before triangles are processed because pp_CreateMeshes resolves every
        ''' triangle corner through pp_points.
        ''' </summary>
        Public Sub read()
            Me.meshes = New List(Of Mesh)

            ' The handler is removed right after Read, so later progress from the reader does not
            ' reach this object's listeners.
            AddHandler pp_pointfile.ReportProgress, AddressOf Me.pp_ReportPointProgress
            Me.pp_pointfile.Read()
            RemoveHandler pp_pointfile.ReportProgress, AddressOf Me.pp_ReportPointProgress
            Me.pp_points = Me.pp_pointfile.Points
            Me.pp_loadlog.AppendLine(String.Format(LanguageTranslationString.DataMineMeshReader_6, Me.pp_points.Count.ToString()))

            AddHandler Me.pp_trianglefile.ReportProgress, AddressOf Me.pp_ReportTriangleProgress
            Me.pp_trianglefile.Read()
            RemoveHandler Me.pp_trianglefile.ReportProgress, AddressOf Me.pp_ReportTriangleProgress

            ' Triangles can still refer to point IDs that are absent from pp_points;
            ' pp_RemoveTrianglesWithDoublePoints drops those later.
            Me.pp_triangles = Me.pp_trianglefile.Triangles

            Me.pp_loadlog.AppendLine(String.Format(LanguageTranslationString.DataMineMeshReader_8, Me.pp_triangles.Count.ToString()))

            ' All cleanup, grouping and mesh creation happen here, once both dictionaries are in
            ' place.
            Me.pp_CreateMeshes()
        End Sub

        ''' <summary>
        ''' Maps reader progress 0 to 100 onto 0 to 50 times pp_progressRange.
        ''' </summary>
        Private Sub pp_ReportPointProgress(ByVal cnt As Integer)
            ' Worked example: with pp_progressRange 0.4, cnt 100 reports 20.
            RaiseEvent ReportProgress(CInt(0.5 * cnt * Me.pp_progressRange))
        End Sub

        Private Sub pp_ReportTriangleProgress(ByVal cnt As Integer)
            ' Ends at 50 for cnt 100 whatever the range is; with range 0.4, cnt 0 gives 20 and cnt
            ' 100 gives 0.5*100*0.6 + 20 = 50. pp_CreateMeshes reports 92 and 94, and
            ' pp_CreateAdjacencyList 94 to 100, after this.
            RaiseEvent ReportProgress(CInt(0.5 * cnt * (1 - Me.pp_progressRange) + Me.pp_progressRange * 50))
        End Sub

        Public Event ReportProgress(ByVal percent As Integer)


        ''' <summary>
        ''' Merges coincident points by using WireframePoint itself as a dictionary key, so equality
        ''' is whatever WireframePoint's Equals and GetHashCode define. It returns a map from every
        ''' point ID to the ID of the first equal point met in enumeration order. For example,
        ''' points 1, 2 and 3, where 3 equals 1, give {1→1, 2→2, 3→1} and a duplicate count of 1.
        ''' Points are not removed from pp_points.
        ''' </summary>
        Private Function pp_RemoveDuplicatePoints() As Dictionary(Of Integer, Integer)
            Dim DoublePointIDs As New Dictionary(Of Integer, Integer)
            Dim DoublePoints As New Dictionary(Of WireframePoint, Integer)

            For Each p As WireframePoint In Me.pp_points.Values
                If Not DoublePoints.ContainsKey(p) Then
                    DoublePoints.Add(p, p.ID)
                    ' A kept point maps to itself, so every ID in pp_points has an entry;
                    ' pp_RemoveTrianglesWithDoublePoints relies on this.
                    DoublePointIDs.Item(p.ID) = p.ID
                Else
                    Me.pp_duplicatePoints += 1
                    DoublePointIDs.Item(p.ID) = DoublePoints(p)
                End If
            Next
            Me.pp_loadlog.AppendLine(String.Format(LanguageTranslationString.DataMineMeshReader_14, Me.pp_duplicatePoints.ToString()))

            Return DoublePointIDs
        End Function

        ''' <summary>
        ''' Uses the map from pp_RemoveDuplicatePoints. A triangle with a corner ID that has no
        ''' entry, meaning the point is absent from pp_points, is removed; every other triangle has
        ''' its corners rewritten to the surviving IDs. Rewriting can make two corners equal, so
        ''' pp_RemoveDoubleTriangles must run afterwards.
        ''' </summary>
        Private Sub pp_RemoveTrianglesWithDoublePoints(ByVal pointIDList As Dictionary(Of Integer, Integer))
            If True Then

                Dim TrianglesToRemove As New List(Of Integer)

                For Each t As KeyValuePair(Of Integer, WireframeTriangle) In Me.pp_triangles
                    With t.Value
                        If Not pointIDList.ContainsKey(.PID1) OrElse Not pointIDList.ContainsKey(.PID2) OrElse Not pointIDList.ContainsKey(.PID3) Then
                            TrianglesToRemove.Add(t.Key)
                        Else
                            .PID1 = pointIDList(.PID1)
                            .PID2 = pointIDList(.PID2)
                            .PID3 = pointIDList(.PID3)
                        End If
                    End With
                Next

                ' Removal is deferred to this second loop because a Dictionary cannot be changed
                ' while it is being enumerated.
                For Each i As Integer In TrianglesToRemove
                    Me.pp_triangles.Remove(i)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Builds pp_linkedTriangles from the current pp_triangles, so the lists match only the
        ''' triangles that remain when it runs. Any later removal from pp_triangles leaves stale
        ''' entries here.
        ''' </summary>
        Private Sub pp_CreatePointTriangleLinks()
            If True Then
                Me.pp_linkedTriangles = New Dictionary(Of Integer, List(Of WireframeTriangle))

                For Each tri As WireframeTriangle In Me.pp_triangles.Values
                    For Each pntid As Integer In {tri.PID1, tri.PID2, tri.PID3}
                        Dim linked As List(Of WireframeTriangle) = Nothing
                        If Me.pp_linkedTriangles.ContainsKey(pntid) Then
                            linked = Me.pp_linkedTriangles(pntid)
                        Else
                            linked = New List(Of WireframeTriangle)
                            Me.pp_linkedTriangles.Add(pntid, linked)
                        End If
                        linked.Add(tri)
                    Next
                Next
            End If
        End Sub

        ''' <summary>
        ''' Breadth-first collection of the triangles reachable from tri through shared corner
        ''' points, keeping only triangles of tri's colour. A triangle is flagged added when it is
        ''' queued, so each one is queued once. The flags stay set after the call, so a triangle
        ''' already flagged is never collected again, and repeated calls yield disjoint groups.
        ''' </summary>
        Private Function pp_GetLinkedTrianglesList(ByVal tri As WireframeTriangle) As List(Of WireframeTriangle)
            Dim alltriangles As New List(Of WireframeTriangle)
            tri.added = True
            Dim color As Integer = tri.Color
            Dim queue As New Queue(Of WireframeTriangle)(New WireframeTriangle() {tri})

            Do
                tri = queue.Dequeue()
                alltriangles.Add(tri)
                For Each pntid As Integer In {tri.PID1, tri.PID2, tri.PID3}
                    For Each linked As WireframeTriangle In Me.pp_linkedTriangles(pntid)
                        ' Colour is compared with the start triangle, and traversal continues only
                        ' from queued triangles, so a differently coloured triangle never links
                        ' two groups.
                        If Not linked.added AndAlso linked.Color = color Then
                            queue.Enqueue(linked)
                            linked.added = True
                        End If
                    Next
                Next
            Loop While queue.Count <> 0

            Return alltriangles
        End Function

        ''' <summary>
        ''' Same breadth-first walk as pp_GetLinkedTrianglesList, except that neighbours are
        ''' triangles sharing an edge in Triangle2EdgeDict and colour is ignored. Each call returns
        ''' one edge-connected component. Triangle2EdgeDict must hold the ID of every triangle
        ''' reached; that is the case when pp_CreateAdjacencyList built it from the same triangle
        ''' list.
        ''' </summary>
        Private Function pp_GetAdjacentTrianglesList(ByVal tri As WireframeTriangle, ByVal Triangle2EdgeDict As Dictionary(Of Integer, List(Of EdgeOnlyByVertexIDCache))) As List(Of WireframeTriangle)
            Dim alltriangles As New List(Of WireframeTriangle)
            tri.added = True
            Dim queue As New Queue(Of WireframeTriangle)(New WireframeTriangle() {tri})

            Do
                tri = queue.Dequeue()
                alltriangles.Add(tri)
                ' Each edge's Triangles list includes tri itself, which is skipped because it is
                ' already flagged.
                For Each edge As EdgeOnlyByVertexIDCache In Triangle2EdgeDict(tri.ID)
                    For Each adjacent As WireframeTriangle In edge.Triangles
                        If Not adjacent.added Then
                            queue.Enqueue(adjacent)
                            adjacent.added = True
                        End If
                    Next
                Next
            Loop While queue.Count <> 0

            Return alltriangles
        End Function

        ''' <summary>
        ''' First drops triangles with two equal corner IDs, then drops later copies of a triangle
        ''' already seen, with equality taken from WireframeTriangle's own Equals and GetHashCode.
        ''' The first copy met in enumeration order is kept.
        ''' </summary>
        Private Sub pp_RemoveDoubleTriangles()
            If True Then
                Dim doubleTriangleTest As New HashSet(Of WireframeTriangle)

                ' ToArray takes a snapshot, so entries can be removed from pp_triangles inside the
                ' loop.
                For Each tri As WireframeTriangle In Me.pp_triangles.Values.ToArray()

                    ' Together the two branches cover all three pairs of corners.
                    If tri.PID1 = tri.PID2 OrElse tri.PID1 = tri.PID3 Then
                        Me.pp_triangles.Remove(tri.ID)
                        Me.pp_degenerateTriangles += 1
                        Continue For
                    ElseIf tri.PID2 = tri.PID3 Then ' or any other degenerate case...
                        Me.pp_triangles.Remove(tri.ID)
                        Me.pp_degenerateTriangles += 1
                        Continue For
                    End If

                    If doubleTriangleTest.Contains(tri) Then
                        Me.pp_triangles.Remove(tri.ID)
                        Me.pp_duplicateTriangles += 1
                    Else
                        doubleTriangleTest.Add(tri)
                    End If
                Next

                Me.pp_loadlog.AppendLine(String.Format(LanguageTranslationString.DataMineMeshReader_102, Me.pp_duplicateTriangles.ToString()))
                Me.pp_loadlog.AppendLine(String.Format(LanguageTranslationString.DataMineMeshReader_106, Me.pp_degenerateTriangles.ToString()))
            End If
        End Sub

        ''' <summary>
        ''' Intersects ray with each triangle's plane and keeps the hit with the largest line
        ''' parameter that lies inside its triangle; returns Nothing when no triangle is hit.
        ''' Because dMinDist starts at negative infinity, the first inside hit wins whatever its
        ''' sign.
        ''' </summary>
        Private Function pp_GetLineTriangleIntersection(ByVal ray As Line, ByVal triangles As List(Of WireframeTriangle)) As WireframeTriangle
            Dim dMinDist As Double = Double.NegativeInfinity
            Dim minTriangle As WireframeTriangle = Nothing

            For Each Triangle As WireframeTriangle In triangles
                Dim P1 As WireframePoint = Me.pp_points(Triangle.PID1)
                Dim P2 As WireframePoint = Me.pp_points(Triangle.PID2)
                Dim P3 As WireframePoint = Me.pp_points(Triangle.PID3)

                Dim vTriA As New Vector3(P2.X - P1.X, P2.Y - P1.Y, P2.Z - P1.Z)
                Dim vTriB As New Vector3(P3.X - P1.X, P3.Y - P1.Y, P3.Z - P1.Z)

                Dim vP0 As New Point3(P1.X, P1.Y, P1.Z)
                ' The normal is not normalised; its length is twice the triangle's area, and only
                ' its direction matters for the plane.
                Dim vNormal As Vector3 = vTriA.crossProduct(vTriB)

                Dim pl1 As New Plane3(vP0, vNormal)

                Dim dist As Double = Intersections.LineIntersectionComponent(pl1, ray)

                If dist > dMinDist Then
                    Dim p As Point3
                    Dim v As Vector3
                    p = ray.getPointAt(dist)
                    Dim p1p As Point3 = pl1.project(p)
                    Dim d As Double = p.distanceTo(p1p)
                    v = p - vP0
                    ' Solves v = altA·A + altB·B in the triangle's plane with Cramer's rule on the
                    ' dot products. The determinant equals minus the squared length of A×B, so it
                    ' is zero for collinear corners. Example: A=(1,0,0), B=(0,1,0) and
                    ' v=(0.25,0.25,0) give determinant -1, altA 0.25 and altB 0.25.
                    Dim determant As Double = (vTriA.dotProduct(vTriB) ^ 2) - (vTriA.dotProduct(vTriA) * vTriB.dotProduct(vTriB))
                    Dim altA As Double = ((vTriA.dotProduct(vTriB) * v.dotProduct(vTriB)) - (vTriB.dotProduct(vTriB) * v.dotProduct(vTriA))) / determant
                    Dim altB As Double = ((vTriA.dotProduct(vTriB) * v.dotProduct(vTriA)) - (vTriA.dotProduct(vTriA) * v.dotProduct(vTriB))) / determant
                    ' Inside test: both coefficients are non-negative and their sum is at most 1,
                    ' so edges count as inside. With a zero determinant the coefficients are NaN
                    ' or infinite, and the test always fails.
                    If (altA >= 0) AndAlso (altB >= 0) AndAlso (altA + altB <= 1) Then
                        dMinDist = dist
                        minTriangle = Triangle
                    End If
                End If
            Next

            Return minTriangle
        End Function


        ''' <summary>
        ''' Gives each triangle its three edges as shared EdgeOnlyByVertexIDCache objects. The first
        ''' triangle to use an edge creates it, and later triangles reuse the same instance from
        ''' edgedict, so edge.Triangles ends up listing every triangle on that edge. Returns a map
        ''' from triangle ID to its three edges; a repeated triangle ID makes Add throw
        ''' ArgumentException.
        ''' </summary>
        Private Function pp_CreateAdjacencyList(ByVal triangles As ICollection(Of WireframeTriangle)) As Dictionary(Of Integer, List(Of EdgeOnlyByVertexIDCache))
            ' Example: 250 triangles gives a step of 2, reporting 94 + cntr/250*6, that is 94 to
            ' 100. Under 100 triangles the step is 0 and nothing is reported; the progcntr > 0
            ' test also prevents Mod by zero, which throws for integers.
            Dim progcntr As Integer = triangles.Count \ 100
            Dim cntr As Integer = 0

            Dim edgedict As New Dictionary(Of EdgeOnlyByVertexIDCache, EdgeOnlyByVertexIDCache)
            Const Basevalue As Double = 94.0

            Dim Tria2EdgeDict As New Dictionary(Of Integer, List(Of EdgeOnlyByVertexIDCache))

            For Each Triangle As WireframeTriangle In triangles
                cntr += 1
                If progcntr > 0 AndAlso (cntr Mod progcntr = 0) Then
                    RaiseEvent ReportProgress(CInt(Basevalue + cntr / triangles.Count * (100.0 - Basevalue)))
                End If

                Dim TriangleEdges As New List(Of EdgeOnlyByVertexIDCache)
                For i As Integer = 0 To 2
                    Dim t() As Integer = {Triangle.PID1, Triangle.PID2, Triangle.PID3}
                    ' The pair is stored lowest ID first, so (a,b) and (b,a) give the same key.
                    Dim edge As EdgeOnlyByVertexIDCache = New EdgeOnlyByVertexIDCache(Math.Min(t(i), t((i + 1) Mod 3)), Math.Max(t(i), t((i + 1) Mod 3)))

                    ' The lookup relies on EdgeOnlyByVertexIDCache.Equals comparing PID1 and PID2
                    ' in order, which is why the pair is sorted first.
                    If edgedict.ContainsKey(edge) Then
                        edge = edgedict.Item(edge)
                    Else
                        edgedict.Add(edge, edge)
                    End If

                    edge.Triangles.Add(Triangle)

                    TriangleEdges.Add(edge)
                Next
                Tria2EdgeDict.Add(Triangle.ID, TriangleEdges)
            Next
            Return Tria2EdgeDict
        End Function

        ''' <summary>
        ''' Builds one Mesh from a triangle list, renumbering points compactly in first-use order.
        ''' Example: triangles (10,20,30) and (20,30,40) store points 10, 20, 30 and 40 at indices 0
        ''' to 3 and give index triangles (0,1,2) and (1,2,3). A point shared by several triangles
        ''' is stored once.
        ''' </summary>
        Private Function pp_CreateMesh(ByVal triangles As List(Of WireframeTriangle)) As Mesh
            Dim nextpointId As Integer = 0
            Dim mapPointIdToMeshPointId As New Dictionary(Of Integer, Integer)
            Dim meshPoints As New List(Of Point3)
            Dim meshtriangles As New List(Of TrianglePointIndexSet)
            ' Stays -1 only for an empty list; otherwise it ends as the colour of the last
            ' triangle, which then applies to the whole mesh.
            Dim colorIndex As Integer = -1

            Dim token As New TokenCounter()

            For Each Tria As WireframeTriangle In triangles
                colorIndex = Tria.Color

                Dim cornerIndex As Integer = 0
                Dim meshPointIds(2) As Integer
                ' The converter check is made per triangle; the two branches differ only in
                ' applying ConvertToBase to each coordinate.
                If pp_uconverter Is Nothing Then
                    For Each pntid As Integer In {Tria.PID1, Tria.PID2, Tria.PID3}
                        If Not mapPointIdToMeshPointId.ContainsKey(pntid) Then
                            Dim p As WireframePoint = Me.pp_points(pntid)
                            meshPoints.Add(New Point3(p.X, p.Y, p.Z))
                            mapPointIdToMeshPointId(pntid) = nextpointId
                            meshPointIds(cornerIndex) = nextpointId
                            nextpointId += 1
                        Else
                            meshPointIds(cornerIndex) = mapPointIdToMeshPointId(pntid)
                        End If
                        cornerIndex += 1
                    Next
                Else
                    For Each pntid As Integer In {Tria.PID1, Tria.PID2, Tria.PID3}
                        If Not mapPointIdToMeshPointId.ContainsKey(pntid) Then
                            Dim p As WireframePoint = Me.pp_points(pntid)
                            meshPoints.Add(New Point3(pp_uconverter.ConvertToBase(p.X), pp_uconverter.ConvertToBase(p.Y), pp_uconverter.ConvertToBase(p.Z)))
                            mapPointIdToMeshPointId(pntid) = nextpointId
                            meshPointIds(cornerIndex) = nextpointId
                            nextpointId += 1
                        Else
                            meshPointIds(cornerIndex) = mapPointIdToMeshPointId(pntid)
                        End If
                        cornerIndex += 1
                    Next
                End If

                meshtriangles.Add(New TrianglePointIndexSet(meshPointIds(0), meshPointIds(1), meshPointIds(2)))

                ' Only M4DNUM and Group values from 0 to 255 are counted as tag candidates.
                If Tria.M4DNUM >= 0 AndAlso Tria.M4DNUM <= 255 Then
                    token.Add(String.Format(LanguageTranslationString.DataMineMeshReader_50, Tria.M4DNUM))
                End If
                If Tria.Group >= 0 AndAlso Tria.Group <= 255 Then
                    token.Add(String.Format(LanguageTranslationString.DataMineMeshReader_54, Tria.Group))
                End If
            Next

            Dim colorPaletteMap As New DatamineColorPaletteMap()
            ' Color.Empty from the palette means no colour is assigned and nothing is logged.
            Dim col As System.Drawing.Color = colorPaletteMap.GetColor(colorIndex)
            Dim m As New Mesh(meshPoints, meshtriangles)
            If col <> System.Drawing.Color.Empty Then
                Me.pp_loadlog.AppendLine(String.Format(LanguageTranslationString.DataMineMeshReader_58, colorIndex.ToString()))
                m.ImportedColor = col
            End If

            ' The tag is formatted from the first key of token.counter; a mesh with no in-range
            ' values keeps whatever Tag a new Mesh has.
            If token.counter.Count >= 1 Then
                m.Tag = String.Format(LanguageTranslationString.DataMineMeshReader_62, token.counter.Keys(0))
            End If
            Return m
        End Function

        ''' <summary>
        ''' Maps each directed edge to the IDs of the triangles that use it in that direction.
        ''' Unlike pp_CreateAdjacencyList, the pair is not sorted, so (a,b) and (b,a) are separate
        ''' keys. Two neighbours with consistent winding traverse their shared edge in opposite
        ''' directions and land in different entries, while a key listing two triangles means both
        ''' run the edge the same way.
        ''' </summary>
        Private Function pp_FindNewEdges(ByVal triangles As IEnumerable(Of WireframeTriangle)) As Dictionary(Of EdgeOnlyByVertexIDCache, List(Of Integer))
            Dim edgedict As New Dictionary(Of EdgeOnlyByVertexIDCache, List(Of Integer))

            For Each triangle As WireframeTriangle In triangles
                Dim edgelist As New List(Of EdgeOnlyByVertexIDCache)
                For i As Integer = 0 To 2
                    Dim t() As Integer = {triangle.PID1, triangle.PID2, triangle.PID3}
                    Dim edge As New EdgeOnlyByVertexIDCache(t(i), t((i + 1) Mod 3))

                    Dim triangleIDlist As List(Of Integer)
                    If edgedict.ContainsKey(edge) Then
                        triangleIDlist = edgedict.Item(edge)
                        triangleIDlist.Add(triangle.ID)
                    Else
                        ' Starts with a capacity of 2; the list still grows if more triangles use
                        ' the same directed edge.
                        triangleIDlist = New List(Of Integer)(2)
                        triangleIDlist.Add(triangle.ID)
                        edgedict.Add(edge, triangleIDlist)
                    End If
                Next
            Next

            Return edgedict
        End Function

        ''' <summary>
        ''' Appends triangle to the list under key, creating a one-element list when the key is new.
        ''' </summary>
        Private Sub pp_AddTriangleToDictionary(ByVal dict As Dictionary(Of String, List(Of WireframeTriangle)), ByVal key As String, ByVal triangle As WireframeTriangle)
            If dict.ContainsKey(key) Then
                dict(key).Add(triangle)
            Else
                dict.Add(key, New List(Of WireframeTriangle)(New WireframeTriangle() {triangle}))
            End If
        End Sub

        ''' <summary>
        ''' Order matters: point merging produces the ID map, the map rewrites triangle corners, and
        ''' only then can degenerate and repeated triangles be detected.
        ''' </summary>
        Private Sub pp_CreateMeshes()
            If True Then
                Dim mapPointIdToMeshPointId As Dictionary(Of Integer, Integer) = pp_RemoveDuplicatePoints()

                ' Fixed progress values after the read stages, whatever pp_progressRange is.
                RaiseEvent ReportProgress(92)
                pp_RemoveTrianglesWithDoublePoints(mapPointIdToMeshPointId)

                RaiseEvent ReportProgress(94)
                pp_RemoveDoubleTriangles()
            End If

            '' Separate triangles per group or surface
            Dim triangleGroups As New Dictionary(Of String, List(Of WireframeTriangle))
            ' Each triangle is grouped by SurfaceID when that is 0 or more, otherwise by Surface
            ' when that is 0 or more, otherwise under the fixed DataMineMeshReader_72 key.
            For Each triangle As WireframeTriangle In Me.pp_triangles.Values
                If triangle.SurfaceID > -1 Then
                    pp_AddTriangleToDictionary(triangleGroups, String.Format(LanguageTranslationString.DataMineMeshReader_66, triangle.SurfaceID), triangle)

                ElseIf triangle.Surface > -1 Then
                    pp_AddTriangleToDictionary(triangleGroups, String.Format(LanguageTranslationString.DataMineMeshReader_70, triangle.Surface), triangle)
                Else
                    pp_AddTriangleToDictionary(triangleGroups, LanguageTranslationString.DataMineMeshReader_72, triangle)
                End If
            Next

            For Each kvp As KeyValuePair(Of String, List(Of WireframeTriangle)) In triangleGroups
                Dim m As Mesh = Nothing
                ' Only the group whose key equals DataMineMeshReader_76 is split into
                ' edge-connected pieces, each added directly as its own mesh; every other group
                ' becomes exactly one mesh through m.
                If String.Compare(kvp.Key, LanguageTranslationString.DataMineMeshReader_76) = 0 Then
                    Dim Triangle2EdgeDict As Dictionary(Of Integer, List(Of EdgeOnlyByVertexIDCache)) = pp_CreateAdjacencyList(kvp.Value)

                    For Each tri As WireframeTriangle In kvp.Value
                        ' Triangles reached by an earlier walk are skipped, so each piece is built
                        ' once.
                        If tri.added Then
                            Continue For
                        End If
                        Dim alltriangles As List(Of WireframeTriangle) = pp_GetAdjacentTrianglesList(tri, Triangle2EdgeDict)
                        Me.meshes.Add(pp_CreateMesh(alltriangles))
                    Next
                Else
                    m = pp_CreateMesh(kvp.Value)
                End If

                If m IsNot Nothing Then
                    Me.meshes.Add(m)
                End If
            Next

            ' Groups meshes by Tag, then clears any tag carried by only one mesh to an empty
            ' string, so only tags shared by several meshes remain. Tag must not be Nothing here,
            ' since a Dictionary key cannot be null.
            Dim allmeshes As New Dictionary(Of String, List(Of Mesh))

            For Each m As Mesh In Me.meshes
                If Not allmeshes.ContainsKey(m.Tag) Then
                    allmeshes(m.Tag) = New List(Of Mesh)
                End If
                allmeshes(m.Tag).Add(m)
            Next

            For Each k As KeyValuePair(Of String, List(Of Mesh)) In allmeshes
                If k.Value.Count = 1 Then
                    k.Value.First().Tag = String.Empty
                End If
            Next

            RaiseEvent ReportProgress(100)
        End Sub

        ''' <summary>
        ''' Computes the same tag text that pp_CreateMesh builds inline, from a triangle list alone;
        ''' returns an empty string when no M4DNUM or Group value lies in 0 to 255.
        ''' </summary>
        Private Function CreateTag(ByVal triangles As List(Of WireframeTriangle)) As String
            Dim token As New TokenCounter()

            For Each tr In triangles
                If tr.M4DNUM >= 0 AndAlso tr.M4DNUM <= 255 Then
                    token.Add(String.Format(LanguageTranslationString.DataMineMeshReader_50, tr.M4DNUM))
                End If
                If tr.Group >= 0 AndAlso tr.Group <= 255 Then
                    token.Add(String.Format(LanguageTranslationString.DataMineMeshReader_54, tr.Group))
                End If
            Next

            Dim s As String
            If token.counter.Count >= 1 Then
                s = String.Format(LanguageTranslationString.DataMineMeshReader_62, token.counter.Keys(0))
            Else
                s = String.Empty
            End If

            Return s
        End Function

        ''' <summary>
        ''' Returns the point reader's own ToString text.
        ''' </summary>
        Public Function getPointString() As String
            Return Me.pp_pointfile.ToString()
        End Function

        ''' <summary>
        ''' Returns the triangle reader's own ToString text.
        ''' </summary>
        Public Function getTriangleString() As String
            Return Me.pp_trianglefile.ToString()
        End Function

        ''' <summary>
        ''' Returns the accumulated load log rather than a description of the object.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return Me.pp_loadlog.ToString()
        End Function

        ''' <summary>
        ''' Counts the triangles of mesh that the line meets at a parameter above -0.00001, using
        ''' the same plane and inside test as pp_GetLineTriangleIntersection. A hit exactly on a
        ''' shared edge or vertex passes the inside test for every triangle touching it, so it is
        ''' counted once per such triangle.
        ''' </summary>
        Private Function pp_CountMeshIntersectionAt(ByVal ray As Line, ByVal mesh As List(Of WireframeTriangle)) As Integer

            Dim intersectioncounter As Integer = 0

            For Each Triangle As WireframeTriangle In mesh
                Dim P1 As WireframePoint = Me.pp_points(Triangle.PID1)
                Dim P2 As WireframePoint = Me.pp_points(Triangle.PID2)
                Dim P3 As WireframePoint = Me.pp_points(Triangle.PID3)

                Dim vTriA As New Vector3(P2.X - P1.X, P2.Y - P1.Y, P2.Z - P1.Z)
                Dim vTriB As New Vector3(P3.X - P1.X, P3.Y - P1.Y, P3.Z - P1.Z)

                Dim vP0 As New Point3(P1.X, P1.Y, P1.Z)
                Dim vNormaal As Vector3 = vTriA.crossProduct(vTriB)
                Dim d As Double = Intersections.LineIntersectionComponent(New Plane3(vP0, vNormaal), ray)

                ' The small negative tolerance keeps hits at the line's start point despite
                ' rounding; a parameter of positive infinity is rejected explicitly.
                If d > -0.00001 AndAlso d <> Double.PositiveInfinity Then
                    ' inside test
                    Dim vPQ As Vector3 = ray.getPointAt(d) - vP0

                    Dim determant As Double = vTriA.dotProduct(vTriB) ^ 2 - (vTriA.dotProduct(vTriA) * vTriB.dotProduct(vTriB))

                    Dim altA As Double = ((vTriA.dotProduct(vTriB) * vPQ.dotProduct(vTriB)) - (vTriB.dotProduct(vTriB) * vPQ.dotProduct(vTriA))) / determant
                    Dim altB As Double = ((vTriA.dotProduct(vTriB) * vPQ.dotProduct(vTriA)) - (vTriA.dotProduct(vTriA) * vPQ.dotProduct(vTriB))) / determant

                    If altA >= 0 AndAlso altB >= 0 AndAlso (altA + altB <= 1) Then
                        intersectioncounter += 1
                    End If
                End If
            Next

            Return intersectioncounter
        End Function


        ''' <summary>
        ''' Cross product of the edges from corner 1 to corners 2 and 3, not normalised. Its
        ''' direction follows the corner order by the right-hand rule, so swapping two corners flips
        ''' it.
        ''' </summary>
        Private Function pp_getNormalVector(ByVal pTriangle As WireframeTriangle) As Vector3
            Dim p1 As WireframePoint
            Dim p2 As WireframePoint
            Dim p3 As WireframePoint

            p1 = Me.pp_points(pTriangle.PID1)
            p2 = Me.pp_points(pTriangle.PID2)
            p3 = Me.pp_points(pTriangle.PID3)

            Dim vTriA As Vector3 = New Vector3(p2.X - p1.X, p2.Y - p1.Y, p2.Z - p1.Z)

            Dim vTriB As Vector3 = New Vector3(p3.X - p1.X, p3.Y - p1.Y, p3.Z - p1.Z)
            Dim cross As Vector3 = vTriA.crossProduct(vTriB)

            Return cross
        End Function

        Private Function pp_getRandomLineInTriangle(ByVal pTriangle As WireframeTriangle) As Line
            Dim p1 As WireframePoint
            Dim p2 As WireframePoint
            Dim p3 As WireframePoint

            p1 = Me.pp_points(pTriangle.PID1)
            p2 = Me.pp_points(pTriangle.PID2)
            p3 = Me.pp_points(pTriangle.PID3)

            ' Calculate some point in the center of the triangle...
            Dim vcenter As New Point3(0.33333 * (p1.X + p2.X + p3.X), 0.33333 * (p1.Y + p2.Y + p3.Y), 0.33333 * (p1.Z + p2.Z + p3.Z))
            ' The line is not random: it starts at 0.33333 times the corner sum, just short of the
            ' exact centroid, and runs along the unnormalised normal. Example: corners (0,0,0),
            ' (3,0,0) and (0,3,0) give start (0.99999, 0.99999, 0) and direction (0,0,9).
            Return New Line(vcenter, pp_getNormalVector(pTriangle))
        End Function

        Private Shared pp_colorTable As Byte(,) = {
            {240, 248, 255}, {250, 235, 215}, {255, 193, 165}, {51, 204, 204}, {0, 242, 214}, {240, 255, 255}, {245, 245, 220}, {255, 228, 196}, {206, 10, 0}, {0, 0, 0},
            {255, 255, 205}, {0, 0, 255}, {0, 181, 168}, {25, 0, 63}, {123, 123, 192}, {163, 2, 0}, {0, 255, 0}, {165, 42, 0}, {222, 184, 135}, {181, 79, 0},
            {142, 25, 12}, {79, 79, 142}, {0, 81, 102}, {127, 255, 0}, {210, 105, 30}, {132, 53, 0}, {255, 127, 80}, {255, 248, 220}, {107, 107, 255}, {100, 149, 237},
            {220, 20, 60}, {229, 191, 0}, {0, 0, 139}, {63, 32, 0}, {0, 139, 139}, {184, 134, 11}, {0, 85, 0}, {189, 183, 107}, {139, 0, 139}, {0, 64, 64},
            {255, 140, 0}, {153, 50, 204}, {255, 89, 132}, {128, 0, 0}, {233, 150, 122}, {143, 188, 143}, {72, 61, 139}, {47, 79, 79}, {181, 40, 0}, {0, 0, 94},
            {0, 206, 209}, {148, 0, 211}, {139, 139, 0}, {0, 191, 255}, {105, 105, 105}, {30, 144, 255}, {178, 34, 34}, {255, 250, 240}, {0, 91, 22}, {220, 220, 220},
            {248, 248, 255}, {255, 215, 0}, {218, 165, 32}, {255, 91, 0}, {0, 147, 0}, {0, 147, 204}, {229, 255, 0}, {192, 192, 192}, {102, 102, 102}, {127, 127, 127},
            {40, 40, 40}, {240, 255, 240}, {255, 105, 180}, {127, 0, 0}, {51, 51, 153}, {255, 255, 240}, {0, 165, 102}, {240, 230, 140}, {204, 153, 255}, {255, 240, 245},
            {124, 252, 0}, {255, 250, 205}, {255, 219, 10}, {240, 128, 128}, {224, 255, 255}, {250, 250, 210}, {255, 173, 91}, {255, 182, 193}, {255, 160, 122}, {32, 178, 170},
            {135, 206, 250}, {119, 136, 153}, {176, 196, 222}, {153, 204, 0}, {250, 240, 230}, {255, 0, 155}, {135, 0, 0}, {255, 170, 0}, {127, 0, 58}, {102, 205, 170},
            {0, 0, 205}, {186, 85, 211}, {147, 112, 219}, {123, 104, 238}, {0, 250, 154}, {72, 209, 204}, {199, 21, 133}, {244, 94, 76}, {25, 25, 112}, {245, 255, 250},
            {255, 228, 181}, {193, 0, 119}, {255, 222, 173}, {0, 0, 128}, {0, 0, 122}, {253, 245, 230}, {128, 128, 0}, {107, 142, 35}, {124, 124, 0}, {255, 104, 32},
            {191, 7, 0}, {255, 127, 0}, {242, 56, 206}, {153, 204, 255}, {238, 232, 170}, {204, 255, 204}, {204, 255, 255}, {219, 112, 147}, {255, 255, 153}, {255, 239, 213},
            {255, 163, 124}, {255, 218, 185}, {173, 191, 255}, {205, 133, 63}, {0, 91, 68}, {255, 0, 255}, {153, 51, 102}, {176, 224, 230}, {147, 56, 2}, {81, 38, 0},
            {255, 0, 0}, {255, 10, 0}, {158, 0, 140}, {255, 153, 204}, {188, 143, 143}, {65, 105, 225}, {63, 0, 102}, {139, 69, 19}, {250, 128, 114}, {244, 164, 96},
            {60, 179, 113}, {255, 245, 238}, {160, 82, 45}, {0, 204, 255}, {106, 90, 205}, {112, 128, 144}, {255, 250, 250}, {188, 255, 66}, {70, 130, 180}, {204, 0, 51},
            {255, 204, 153}, {255, 101, 0}, {56, 142, 142}, {0, 102, 81}, {209, 10, 16}, {255, 99, 71}, {0, 255, 255}, {0, 142, 163}, {128, 0, 128}, {163, 0, 63},
            {245, 222, 179}, {255, 255, 255}, {245, 245, 245}, {255, 255, 0}, {124, 255, 0}, {255, 58, 0}}

        Partial Private Class EdgeOnlyByVertexIDCache
            ''' <summary>
            ''' Vertex IDs of the edge; pp_CreateAdjacencyList stores them lowest first, while
            ''' pp_FindNewEdges keeps triangle order.
            ''' </summary>
            Private pp_pid1 As Integer
            Private pp_pid2 As Integer
            ''' <summary>
            ''' Created lazily by the Triangles getter, which therefore never returns Nothing.
            ''' </summary>
            Private pp_edgeTriangles As List(Of WireframeTriangle)

            Public Property PID1 As Integer
                Get
                    Return Me.pp_pid1
                End Get
                Set(ByVal value As Integer)
                    Me.pp_pid1 = value
                End Set
            End Property

            Public Property PID2 As Integer
                Get
                    Return Me.pp_pid2
                End Get
                Set(ByVal value As Integer)
                    Me.pp_pid2 = value
                End Set
            End Property

            Public ReadOnly Property Triangles As List(Of WireframeTriangle)
                Get
                    If Me.pp_edgeTriangles Is Nothing Then
                        Me.pp_edgeTriangles = New List(Of WireframeTriangle)
                    End If
                    Return Me.pp_edgeTriangles
                End Get
            End Property

            ''' <summary>
            ''' Equal only to another edge with the same PID1 and the same PID2 in the same order,
            ''' so (3,7) and (7,3) are different.
            ''' </summary>
            Public Overrides Function Equals(ByVal obj As Object) As Boolean
                Dim result As Boolean
                If TypeOf obj Is EdgeOnlyByVertexIDCache Then
                    Dim other As EdgeOnlyByVertexIDCache = CType(obj, EdgeOnlyByVertexIDCache)
                    If Me.PID1 = other.PID1 AndAlso Me.PID2 = other.PID2 Then
                        result = True
                    Else
                        result = False
                    End If
                Else
                    result = False
                End If
                Return result
            End Function

            ''' <summary>
            ''' XOR of the two IDs, which ignores their order. Because Integer.GetHashCode returns
            ''' the value itself, edge (3,7) hashes to 4, as does (7,3), and any edge (a,a) hashes
            ''' to 0.
            ''' </summary>
            Public Overrides Function GetHashCode() As Integer
                Return Me.PID1.GetHashCode() Xor Me.PID2.GetHashCode()
            End Function
        End Class

    End Class
End Namespace
