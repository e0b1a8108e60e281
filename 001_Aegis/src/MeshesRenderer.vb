' Draws the cross-sections of a list of meshes on a plane. GetMeshSlice must run before Draw. It
' picks the current Slice from a cache shared by all instances, or builds a new one. Draw computes
' each mesh's intersection segments, fill polygons and outline only when first needed. It stores
' them on the MeshSlice, so a later cache hit reuses them. Styles maps a mesh to its fill and
' outline style, and a default PolygonStyle is used when a mesh has no entry.
Imports System.Drawing.Drawing2D
Imports UUBase
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles

Partial Public Class MeshesRenderer

    ''' <summary>
    ''' Shared by every MeshesRenderer and holds at most eight slices. The oldest added is removed
    ''' first, and a cache hit does not move an entry.
    ''' </summary>
    Private Shared _cache As List(Of Slice)
    Private _slice As Slice
    Private _styles As Dictionary(Of Mesh, PolygonStyle)
    Private _show As Boolean

    ''' <summary>
    ''' Maximum length of the difference between plane origins and between plane axis vectors for
    ''' two planes to count as equal.
    ''' </summary>
    Private Const TOLERANCE = 0.000001

    ''' <summary>
    ''' Setting Show only stores the flag. Draw exits early while it is False.
    ''' </summary>
    Public Property Show As Boolean
        Get
            Return _show
        End Get
        Set(value As Boolean)
            If _show <> value Then
                _show = value

            End If
        End Set
    End Property

    Sub GetMeshSlice(ByVal plane As CoordinatePlane3, ByVal meshes As List(Of Mesh))
        If plane Is Nothing OrElse meshes Is Nothing Then Exit Sub

        If _cache Is Nothing Then
            _cache = New List(Of Slice)
        Else
            For Each slice In _cache
                Dim plane1 = slice.Plane
                ' A cached slice matches only when origin, uVector and vVector each differ by less
                ' than TOLERANCE and the mesh count agrees. Origins 0.0000005 apart still match.
                If (plane1.origin - plane.origin).magnitude() < TOLERANCE AndAlso
                    (plane1.uVector - plane.uVector).magnitude() < TOLERANCE AndAlso
                    (plane1.vVector - plane.vVector).magnitude() < TOLERANCE AndAlso
                    slice.MeshSlices.Count = meshes.Count Then

                    Dim foundMatch As Boolean = True
                    ' Meshes are compared by reference and by position, so the same meshes in
                    ' another order build a new slice.
                    For i = 0 To meshes.Count - 1
                        If Not meshes(i) Is slice.MeshSlices(i).AssociatedMesh Then
                            foundMatch = False
                            Exit For
                        End If
                    Next
                    If foundMatch Then
                        _slice = slice
                        Return
                    End If
                End If
            Next
        End If

        Dim meshSlices = New List(Of MeshSlice)
        For Each mesh In meshes
            meshSlices.Add(New MeshSlice(mesh))
        Next
        _slice = New Slice(plane, meshSlices)
        _cache.Add(_slice)
        ' Adding a ninth slice removes index 0, the earliest inserted.
        If _cache.Count > 8 Then
            _cache.RemoveAt(0)
        End If
    End Sub

    Sub Draw(ByVal g As Graphics, ByVal matrix As Matrix)
        If Not Show OrElse g Is Nothing Then Exit Sub

        If matrix Is Nothing Then Exit Sub

        If _slice Is Nothing Then Exit Sub

        Dim color_index As Integer = 0

        For Each meshSlice In _slice.MeshSlices
            If meshSlice Is Nothing Then Continue For

            ' Default style used when Styles is Nothing, has no key for the mesh, or maps it to
            ' Nothing.
            Dim style = New PolygonStyle
            If Not Styles Is Nothing AndAlso Styles.ContainsKey(meshSlice.AssociatedMesh) AndAlso
                Not Styles(meshSlice.AssociatedMesh) Is Nothing Then
                style = Styles(meshSlice.AssociatedMesh)
            End If

            If style.Fill.isFilled Then
                ' Segments are shared by the fill and outline paths, so whichever runs first
                ' computes them once.
                If meshSlice.Segments Is Nothing Then
                    meshSlice.Segments = GetMeshSegments(meshSlice.AssociatedMesh, _slice.Plane)
                End If

                If meshSlice.Polygons Is Nothing Then
                    ' If CalculatePolygons returns Nothing, the field stays Nothing and the
                    ' calculation is tried again on the next Draw.
                    meshSlice.Polygons = _slice.Plane.CalculatePolygons(meshSlice.Segments)
                End If

                If Not meshSlice.Polygons Is Nothing Then
                    For Each polygon In meshSlice.Polygons
                        BasicObjectDrawer.FillComplexPolygon(polygon, g, matrix, style)
                    Next
                End If
            End If

            ' The outline is drawn only when an outline exists, its colour is not transparent, and
            ' its thickness is above zero.
            If Not style.Outline Is Nothing AndAlso style.OutlineColor <> Color.Transparent AndAlso style.OutlineThickness > 0 Then
                If meshSlice.Segments Is Nothing Then
                    meshSlice.Segments = GetMeshSegments(meshSlice.AssociatedMesh, _slice.Plane)
                End If

                If meshSlice.Outline Is Nothing Then
                    meshSlice.Outline = GetMeshOutline(meshSlice.Segments, _slice.Plane)
                End If

                If Not meshSlice.Outline Is Nothing Then
                    If 0 = 0 Then
                        BasicObjectDrawer.DrawPointsAsPath(g, matrix, meshSlice.Outline, style.OutlineColor, style.OutlineThickness, style.OutlineStyle)
                    Else
                        Dim colors = New List(Of Color)
                        colors.Add(Color.Black)
                        colors.Add(Color.Blue)
                        colors.Add(Color.Red)
                        colors.Add(Color.Yellow)
                        colors.Add(Color.Green)
                        BasicObjectDrawer.DrawPointsAsMultiColorPath(g, matrix, meshSlice.Outline, colors, style.OutlineThickness, style.OutlineStyle)
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Maps each segment's two endpoints into the plane's 2D coordinates. Returns them as a flat
    ''' list in which each consecutive pair is one segment. A segment whose endpoints coincide in 2D
    ''' is skipped, so (1,2)–(1,2) adds nothing and (1,2)–(3,2) adds two points.
    ''' </summary>
    Private Function GetMeshOutline(ByVal segments As List(Of LineSegment), ByVal plane As CoordinatePlane3) As List(Of PointF)
        Dim boundaryPoints As New List(Of PointF)

        For Each segment In segments
            Dim from = segment.Point.To2d(New Matrix4(plane.getXZTransform()).Rows)
            Dim [to] = segment.SecondPoint.To2d(New Matrix4(plane.getXZTransform()).Rows)

            If Not from.X = [to].X Or Not from.Y = [to].Y Then
                boundaryPoints.Add(from)
                boundaryPoints.Add([to])
            End If
        Next

        Return boundaryPoints
    End Function

    Private Function GetMeshSegments(ByVal mesh As Mesh, ByVal plane As CoordinatePlane3) As List(Of LineSegment)
        ' A Nothing mesh yields Nothing, which leaves Segments unset.
        If mesh Is Nothing Then Return Nothing

        Return mesh.intersect(plane, True)
    End Function

    Partial Public Class Slice
        ''' <summary>
        ''' Meshes in the same order as the list passed to GetMeshSlice, which is how cache matching
        ''' compares them by position.
        ''' </summary>
        Public MeshSlices As List(Of MeshSlice)
        Public Plane As CoordinatePlane3

        Public Sub New(plane As CoordinatePlane3, mesh_slices As List(Of MeshSlice))
            Me.Plane = plane
            Me.MeshSlices = mesh_slices
        End Sub
    End Class

    Partial Public Class MeshSlice
        ''' <summary>
        ''' Segments, Polygons and Outline start as Nothing and are filled lazily by Draw. They then
        ''' persist with the cached slice.
        ''' </summary>
        Public AssociatedMesh As Mesh
        Public Segments As List(Of LineSegment)
        Public Polygons As List(Of UUBase.Common.Math.Geometry.ComplexPolygonF)
        Public Outline As List(Of PointF)

        Public Sub New(mesh As Mesh)
            AssociatedMesh = mesh
        End Sub
    End Class

    Public Property Styles As Dictionary(Of Mesh, PolygonStyle)
        Get
            Return _styles
        End Get
        Set(value As Dictionary(Of Mesh, PolygonStyle))
            ' Styles are read on every Draw and affect no cached geometry, so replacing them needs
            ' no cache reset.
            If Not _styles Is value Then
                _styles = value

            End If
        End Set
    End Property
End Class
