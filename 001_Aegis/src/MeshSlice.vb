' Draws the cross-section where the viewing plane cuts a mesh, as a filled area, an outline, or
' both, depending on the display style. Each Draw call stores the plane, then picks or creates a
' cache entry for that plane. Intersection segments, fill polygons and outline points are computed
' into that entry only when first needed, so later draws on the same plane reuse them. The
' bounding box is taken from the entry last chosen by Draw. Changing the mesh or the style raises
' PropertyChanged so the scene can refresh.
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles
Imports UUBase.Rendering

Public Class MeshSlice
    Inherits Rendering.SceneItem

    ''' <summary>
    ''' Cache of at most 8 plane entries, kept in insertion order; once full, the oldest entry is
    ''' dropped first.
    ''' </summary>
    Private outlines As New List(Of oulinePlaneMesh)
	'to have some cached data, since repeated queries are performed on the same plane/mesh data
	Private currentOulinesData As oulinePlaneMesh	'geometric data of the current cut plane/mesh
    Private plane As CoordinatePlane3
	Private displayStyle_ As PolygonStyle
    Public Const PI_DRAWING_STYLE As String="DrawingStyle"

    ''' <summary>The outline of the mesh where the viewing plane cuts it.</summary>
    Public Sub New(mesh As Mesh)
        sliceMesh = mesh
    End Sub

    Public Property DisplayStyle() As PolygonStyle
        Get
            ' The default style goes through the setter, so the change handler is attached and a
            ' DrawingStyle notification is raised on first access.
            If displayStyle_ Is Nothing Then
                Me.DisplayStyle = New PolygonStyle With {.OutlineColor = Drawing.Color.Black, .OutlineStyle = Drawing2D.DashStyle.Solid, .OutlineThickness = 1}
            End If
            Return displayStyle_
        End Get
        Set
            ' Assigning the same instance again returns early, so the handler is never attached
            ' twice.
            If displayStyle_ Is Value Then Return
            If displayStyle_ IsNot Nothing Then RemoveHandler displayStyle_.PropertyChanged, AddressOf DrawingStyleChangedHandler

            displayStyle_ = Value
            If displayStyle_ IsNot Nothing Then
                AddHandler displayStyle_.PropertyChanged, AddressOf DrawingStyleChangedHandler
            End If
            OnPropertyChanged(PI_DRAWING_STYLE)
        End Set
    End Property

	Private sliceMesh As Mesh
    Public Const PI_MESH As String="Mesh"

    Public Property Mesh() As Mesh
        Get
            Return sliceMesh
        End Get
        Set(ByVal value As Mesh)
            ' Cached segments belong to the old mesh, so the whole cache is cleared and rebuilt
            ' for the last drawn plane; before any Draw the plane is Nothing and nothing is built.
            If Object.Equals(value, sliceMesh) Then Return
            sliceMesh = value
            outlines.Clear()
            currentOulinesData = Nothing
            prepareOutlinesForPlane(plane, sliceMesh)
            'update scene item content
            OnPropertyChanged(PI_MESH)
        End Set
    End Property

	'Handle some basic rendering
    Private Const tolerance As Double = 0.000001
    Public Overrides Sub Draw(g As Graphics, viewport As Viewport, viewing_plane As CoordinatePlane3, base_units As Boolean)
        If Show AndAlso g IsNot Nothing AndAlso viewport IsNot Nothing Then
            Me.plane = viewing_plane
            prepareOutlinesForPlane(plane, sliceMesh)
            ' Nothing here means the plane or mesh was Nothing when the entry was chosen.
            If currentOulinesData Is Nothing Then Return
            If DisplayStyle.Fill.isFilled Then
                ' Segments, Polygons and Outline are filled once per cache entry; a later draw on
                ' the same plane skips this work.
                If currentOulinesData.Segments Is Nothing Then
                    currentOulinesData.Segments = getIntersectionSegments(Me.sliceMesh, currentOulinesData.Plane)
                End If
                If currentOulinesData.Polygons Is Nothing Then
                    currentOulinesData.Polygons = Geometry.Plane3Extensions.CalculatePolygons(currentOulinesData.Plane, currentOulinesData.Segments)
                End If
                If currentOulinesData.Polygons IsNot Nothing Then
                    For Each p As ComplexPolygonF In currentOulinesData.Polygons
                        BasicObjectDrawer.FillComplexPolygon(p, g, viewport.Matrix, Me.DisplayStyle)
                    Next
                End If
            End If

            'update outlines

            If (Me.DisplayStyle.Outline IsNot Nothing) Then
                If Me.DisplayStyle.OutlineColor <> Color.Transparent AndAlso Me.DisplayStyle.OutlineThickness > 0 Then
                    If currentOulinesData.Segments Is Nothing Then
                        currentOulinesData.Segments = getIntersectionSegments(Me.sliceMesh, currentOulinesData.Plane)
                    End If
                    ' The outline is a flat list of point pairs, one pair per segment, and is
                    ' drawn from that list.
                    If currentOulinesData.Outline Is Nothing Then currentOulinesData.Outline = getOutlinesFromSegemnts(currentOulinesData.Segments, currentOulinesData.Plane)
                    If currentOulinesData.Outline Is Nothing Then Return
                    BasicObjectDrawer.DrawPointsAsPath(g, viewport.Matrix, currentOulinesData.Outline, Me.DisplayStyle.OutlineColor, Me.DisplayStyle.OutlineThickness, Me.DisplayStyle.OutlineStyle)
                End If
            End If
        End If
    End Sub


    Private Sub prepareOutlinesForPlane(ByVal plane_ As CoordinatePlane3, ByVal mesh_ As Mesh)
        If plane_ Is Nothing OrElse mesh_ Is Nothing Then Return
        If outlines Is Nothing Then
            outlines = New List(Of oulinePlaneMesh)()
        Else
            For Each item As oulinePlaneMesh In outlines
                ' An entry matches when both its origin and its u vector lie within 0.000001 of
                ' the requested plane's; other plane axes are not compared.
                If (item.Plane.origin - plane_.origin).magnitude() < tolerance AndAlso (item.Plane.uVector - plane_.uVector).magnitude() < tolerance Then
                    currentOulinesData = item
                    Return
                End If
            Next
        End If
        'add new plane/ mesh combination
        currentOulinesData = New oulinePlaneMesh(plane_)
        outlines.Add(currentOulinesData)
        ' Example: adding a 9th entry makes the count 9, so the entry at index 0, the oldest, is
        ' removed.
        If outlines.Count > 8 Then
            outlines.RemoveAt(0)
        End If
        If currentOulinesData.Segments IsNot Nothing Then Return
        currentOulinesData.Segments = getIntersectionSegments(sliceMesh, plane_)
    End Sub

    ''' <summary>
    ''' Each segment's ends are projected to 2D with the plane's XZ transform. Pairs whose projected
    ''' ends are equal are left out, so the list always holds whole start/end pairs.
    ''' </summary>
    Private Function getOutlinesFromSegemnts(ByVal segments As List(Of LineSegment), ByVal plane_ As CoordinatePlane3) As List(Of Drawing.PointF)
		Dim result As List(Of Drawing.PointF) = New List(Of Drawing.PointF)()
		For Each segment As LineSegment In segments
			Dim startPoint As Drawing.PointF = CType(segment, Line).Point.To2d(New Matrix4(plane_.getXZTransform()).Rows)
			Dim endPoint As Drawing.PointF = segment.SecondPoint.To2d(New Matrix4(plane_.getXZTransform()).Rows)
			If startPoint.X <> endPoint.X Or startPoint.Y <> endPoint.Y Then
				result.Add(startPoint)
				result.Add(endPoint)
			End If
		Next
		Return result
	End Function

	Private Function getIntersectionSegments(ByVal Mesh As Mesh, ByVal plane_ As CoordinatePlane3) As List(Of LineSegment)
		If Mesh Is Nothing Then Return Nothing
		Return Mesh.intersect(plane_, True)
	End Function

	Protected Overrides Function CalculateBoundingBox(viewing_plane As CoordinatePlane3) As AxisAlignedBoundingBoxF
		' Returns Nothing until a Draw has cached non-empty segments for a plane.
		If currentOulinesData Is Nothing OrElse currentOulinesData.Segments Is Nothing OrElse currentOulinesData.Segments.Count = 0 OrElse Me.sliceMesh Is Nothing Then Return Nothing

		' Only the start point of each segment is used. Points are projected onto the plane passed
		' in, not onto the cached entry's plane.
		Dim points As IEnumerable(Of Point3) = currentOulinesData.Segments.Select(Function(s) CType(s, Line).Point)
		Dim outline As List(Of Drawing.PointF) = New List(Of Drawing.PointF)
		For Each p As Point3 In points
			outline.Add(viewing_plane.World3d_To_Local2d(p))
		Next
		If Not (outline Is Nothing) AndAlso outline.Count > 0 Then
			Return New AxisAlignedBoundingBoxF(outline)
		Else
			Return Nothing
		End If

	End Function

	''' <summary>
	''' Any property change on the style is reported as a DrawingStyle change on this item.
	''' </summary>
	Public Sub DrawingStyleChangedHandler(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)
		OnPropertyChanged(PI_DRAWING_STYLE)
	End Sub

	Partial Public Class oulinePlaneMesh
		Public Segments As List(Of LineSegment)
		Public Polygons As List(Of ComplexPolygonF)
		Public Outline As List(Of Drawing.PointF)
		Public Plane As CoordinatePlane3
		Public BoundingBox As AxisAlignedBoundingBoxF

		Public Sub New(plane As CoordinatePlane3)
			Me.Plane = plane
		End Sub
	End Class
End Class
