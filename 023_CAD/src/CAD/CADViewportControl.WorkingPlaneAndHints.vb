' Keeps a working-plane grid quad sized around the scene, reorients the working plane to face the
' camera and slices meshes with it into linear paths, routes hints to one of three display modes,
' forwards point and box picking to caller handlers, and builds extruded or swept meshes from
' paths. The members share `_workingPlaneEntity`, `_linearPaths`, `_meshes`, `_planeOrigin` and
' `_hintDisplayStatus`. After the working plane changes, the grid and sections must be refreshed
' for the view to match it.
Imports System.ComponentModel
Imports devDept.Graphics
Imports devDept.Geometry
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math.Geometry
Imports CalteNor.Notification

Namespace UU_CAD
Partial Public Class CADViewportControl
	Inherits UserControl
	Implements INotifyPropertyChanged, IBaseOrTargetUnit

	'Working Plane Entity

	'Linear Paths

	'CADMeshes

	'Working Plane Center

	'Hint display status

	Private Sub RefreshWorkingPlaneEntity()
		' The old quad is removed first so that the bounding box measured in
		' `CreateWorkingPlaneEntity` leaves out the previous padded grid; otherwise each refresh
		' would grow the new grid.
		If _workingPlaneEntity IsNot Nothing Then
			CADViewport.Entities.Remove(_workingPlaneEntity)
		End If
		_workingPlaneEntity = CreateWorkingPlaneEntity(CADViewport.workingPlane)
		' The grid is not selectable, so picking in the viewport never hits the plane itself.
		_workingPlaneEntity.Selectable = False
		CADViewport.Entities.Add(_workingPlaneEntity)
	End Sub

	Private Function CreateWorkingPlaneEntity(plane As Plane) As Quads.LicensedQuad
		Dim minX, maxX, minY, maxY As Double

		CADViewport.Entities.UpdateBoundingBox()
		' Index 0 is `BoxMax` and index 1 is `BoxMin`.
		Dim box As Point3D() = {CADViewport.Entities.BoxMax, CADViewport.Entities.BoxMin}
		Dim corners As New List(Of Point3D)
		' Bit 0 of index picks X, bit 1 picks Y and bit 2 picks Z. For example, index 5 (binary
		' 101) takes X from `BoxMin`, Y from `BoxMax` and Z from `BoxMin`.
		For index = 0 To 7
			corners.Add(New Point3D(box(index Mod 2).X, box((index \ 2) Mod 2).Y, box(index \ 4).Z))
		Next

		Dim xValues As New List(Of Double)
		Dim yValues As New List(Of Double)
		' Projecting all eight corners gives the scene's extent in plane coordinates, whatever way
		' the plane is oriented.
		For Each corner In corners
			Dim projected As Point2D = plane.Project(corner)
			xValues.Add(projected.X)
			yValues.Add(projected.Y)
		Next

		minX = xValues.Min()
		maxX = xValues.Max()
		minY = yValues.Min()
		maxY = yValues.Max()
		' The larger span is added on every side. For example, x from 0 to 10 and y from 0 to 4
		' give padding 10 and a grid spanning x -10..20 and y -10..14.
		Dim padding = Math.Max(maxX - minX, maxY - minY)
		minX -= padding
		maxX += padding
		minY -= padding
		maxY += padding

		' The corners run top-left, top-right, bottom-right, bottom-left in plane coordinates,
		' giving the quad a consistent winding.
		Dim gridp1 = plane.PointAt(New Point2D(minX, maxY))
		Dim gridp2 = plane.PointAt(New Point2D(maxX, maxY))
		Dim gridp3 = plane.PointAt(New Point2D(maxX, minY))
		Dim gridp4 = plane.PointAt(New Point2D(minX, minY))

		Dim grid = New Quads.LicensedQuad(gridp1, gridp2, gridp3, gridp4)
		grid.MaterialName = Localization.Resources2.str_WorkingPlane
		grid.ColorMethod = colorMethodType.byLayer
		Return grid

	End Function

	''' <summary>
	''' The caller's handler is stored in a selection state, and the viewport calls back into that
	''' state's `ConvertAndRaisePoints`. `SelectionMode` is cleared before point entry starts.
	''' </summary>
	Public Sub getPoints(numPoints As Integer, handler As pointsSelectedDelegate)
		Dim selectionState As New PointSelectionState(Nothing)
		selectionState._pointsCallback = handler
		SelectionMode = False
		CADViewport.getPoints(numPoints, AddressOf selectionState.ConvertAndRaisePoints)
	End Sub

	Public Sub getBox(handler As pointsSelectedDelegate)
		Dim selectionState As New BoxSelectionState(Nothing)
		selectionState._pointsCallback = handler
		SelectionMode = False
		CADViewport.getBox(AddressOf selectionState.ConvertAndRaisePoints)
	End Sub

	''' <summary>
	''' Recomputes every mesh's cross-section with the current working plane and then rebuilds the
	''' block reference; call it whenever the plane changes.
	''' </summary>
	Private Sub RebuildSections()
		_linearPaths.Clear()
		For Each cadMesh In _meshes
			_linearPaths.AddRange(cadMesh.section(CADViewport.workingPlane))
		Next
		RebuildBlockReference()
	End Sub

	Private Sub UpdateWorkingPlane()
		' The plane follows the camera only while this feature lookup is false.
		If Not Features.StringLookup.sl(168) Then
			' The camera location is refreshed first so that the view vector below uses its
			' current position.
			CADViewport.ActiveViewport.Camera.UpdateLocation()
			Dim normal As New Vector3D(0, 0, 1)
			' z points from target to camera and x is horizontal. When looking straight down, z =
			' (0,0,d) is parallel to world up, the cross product is zero, and x falls back to
			' world X.
			Dim z As Vector3D = Vector3D.Subtract(CADViewport.ActiveViewport.Camera.Location, CADViewport.ActiveViewport.Camera.Target)
			Dim x As Vector3D = Vector3D.Cross(z, normal)
			If x.Length < 0.001 Then
				x = New Vector3D(1, 0, 0)
			End If
			x.Normalize()
			z.Normalize()
			' y = z × x completes an orthogonal frame, so the plane faces the camera and stays at
			' `_planeOrigin`.
			Dim y As Vector3D = Vector3D.Cross(z, x)
			CADViewport.workingPlane = New Plane(_planeOrigin, x, y)
		End If
	End Sub

	Private Function GetSelectedEntities() As List(Of Entity)
		Dim list As New List(Of Entity)
		For Each ent In CADViewport.Entities
			If ent.Selected Then
				list.Add(ent)
			End If
		Next
		Return list
	End Function

	''' <summary>
	''' Aligns the camera with the working plane
	''' </summary>
	Public Sub alignCameraWithWorkingPlane(target As Boolean, handler As CADViewportWithOverlay.operationFinishedDelegate)
		' Passes the current working plane, so only the camera moves.
		SetWorkingPlane(CADViewport.workingPlane, target, handler)
	End Sub

	Public Sub alignCameraWith(plane As CoordinatePlane3, target As Boolean, handler As CADViewportWithOverlay.operationFinishedDelegate)
		' Only origin and normal are given, so the Plane constructor chooses the in-plane axes.
		Dim eyeshotPlane As New devDept.Geometry.Plane(New Point3D(plane.origin.toDoubles), New Vector3D(plane.normal.toDoubles))
		SetWorkingPlane(eyeshotPlane, target, handler)
	End Sub

	Public Sub panTo(camera As CADCamera, handler As CADViewportWithOverlay.operationFinishedDelegate)
		' A null camera is ignored and the handler is then never called.
		If camera IsNot Nothing Then
			CADViewport.panTo(camera.GetCamera, handler)
		End If
	End Sub

	Public Property DisplayHints() As CADHintWindowDisplayStatus
		Get
			Return _hintDisplayStatus
		End Get
		Set(ByVal value As CADHintWindowDisplayStatus)
			' The event is raised only on an actual change.
			If _hintDisplayStatus <> value Then
				_hintDisplayStatus = value
				RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(DisplayHints)))
			End If
		End Set
	End Property

	Public Sub showHint(message As String)
		' All three outputs are cleared first, so a hint left from another mode does not linger; a
		' null message therefore just clears.
		CADViewport.ShowHint(Nothing, Nothing, Nothing, 128)
		CADViewport.TextOverlay = String.Empty
		NotificationManager.ClearAllNotifications()
		If DisplayHints = CADHintWindowDisplayStatus.Full_CAD_Integration Then
			CADViewport.ShowHint(message, Nothing, Nothing, 128)
		ElseIf DisplayHints = CADHintWindowDisplayStatus.Partial_CAD_Integration Then
			If Not message Is Nothing Then
				CADViewport.TextOverlay = message
			End If
		ElseIf DisplayHints = CADHintWindowDisplayStatus.External_Hints Then
			If Not message Is Nothing Then
				NotificationManager.DisplayNotificationControl(message, Me, Nothing)
			End If
		End If
	End Sub

	Public Sub showHint(message As String, controls As ICollection(Of Control))
		showHint(message, controls, Nothing, 128)
	End Sub

	Public Sub showHint(message As String, controls As ICollection(Of Control), overlay As Bitmap)
		showHint(message, controls, overlay, 128)
	End Sub

	Public Sub showHint(message As String, controls As ICollection(Of Control), overlay As Bitmap, height As Integer)
		' When this lookup is true the method returns before clearing, so any current hint stays.
		If Features.StringLookup.sl(172) Then Return
		CADViewport.ShowHint(Nothing, Nothing, Nothing, 128)
		CADViewport.TextOverlay = String.Empty
		NotificationManager.ClearAllNotifications()
		If DisplayHints = CADHintWindowDisplayStatus.Full_CAD_Integration Then
			' Controls are added hidden to this control; showing them is left to
			' `CADViewport.ShowHint`. `controls` and `height` are used only in Full mode.
			If Not controls Is Nothing Then
				For Each c In controls
					c.Visible = False
					Me.Controls.Add(c)
				Next
			End If
			CADViewport.ShowHint(message, controls, overlay, height)
		ElseIf DisplayHints = CADHintWindowDisplayStatus.Partial_CAD_Integration Then
			If Not message Is Nothing Then
				CADViewport.TextOverlay = message
			End If
		ElseIf DisplayHints = CADHintWindowDisplayStatus.External_Hints Then
			If Not message Is Nothing Then
				NotificationManager.DisplayNotificationControl(message, Me, overlay)
			End If
		End If
	End Sub

	''' <summary>
	''' Only local entities map to a viewport entity to deselect; any other entity is ignored.
	''' </summary>
	Public Sub deSelect(entity As ICADEntity)
		If TypeOf entity Is ILocalCADEntity Then
			DirectCast(entity, ILocalCADEntity).devDeptEntity(CADViewport).Selected = False
		End If
	End Sub

	Public Sub cancelPointEntry()
		CADViewport.cancelPointEntry()
	End Sub

	Public Function extrude(path As PiecewiseLinearPath3, vector As Vector3, color As Color) As CADMesh
		Dim points As New List(Of Point3D)
		For Each pathPoint In path.points
			points.Add(New Point3D(pathPoint.toDoubles))
		Next
		Dim linearPath As New LinearPath(points)

		' Builds a planar region from the path and extrudes it along `vector` with tolerance 0.1.
		Dim extrudedMesh = New Region(linearPath).ExtrudeAsMesh(New Vector3D(vector.toDoubles), 0.1, CType(8, devDept.Geometry.Entities.GMesh.natureType))
		Return New CADMesh(extrudedMesh, color)
	End Function

	Public Function extrude(path As PiecewiseLinearPath3) As CADMesh
		Dim glyphPath As LinearPath
		Dim direction As Vector3

		' Needs at least two points. The direction is horizontal and perpendicular to the first
		' segment.
		direction = (path.points(1) - path.points(0)).norm.crossProduct(Vector3.Up)

		Dim cp = New CoordinatePlane3(path.points(0), direction, Vector3.Up)
		' Moves the path into the local XZ frame rooted at its first point, so the glyph drawn in
		' XZ sits across it.
		path = path.transform(cp.getXZTransform)
		Dim points As New List(Of Point3D)
		For Each pathPoint In path.points
			points.Add(New Point3D(pathPoint.toDoubles))
		Next
		glyphPath = New LinearPath(points)

		Dim glyph As New List(Of Point3D)
		' The outline is an arch of radius 3 from (3,0,0) over (0,0,3) to (-3,0,0), then down to z
		' = -3, across, and back up to (3,0,0).
		For angle As Double = 0 To Math.PI Step Math.PI / 10
			glyph.Add(New Point3D(3 * Math.Cos(angle), 0, 3 * Math.Sin(angle)))
		Next
		glyph.Add(New Point3D(-3, 0, -3))
		glyph.Add(New Point3D(3, 0, -3))
		glyph.Add(New Point3D(3, 0, 0))
		Dim glyphOutline As New LinearPath(glyph)

		' The swept mesh is black and is moved back to world space with the inverse transform.
		Return New CADMesh((New Region(glyphOutline).SweepAsMesh(glyphPath, 0.1, devDept.Geometry.Entities.sweepMethodType.DCM, CType(5, devDept.Geometry.Entities.GMesh.natureType))), Color.Black).transform(cp.getInverseXZTransform)
	End Function
End Class

End Namespace
