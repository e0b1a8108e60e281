' Extracts a triangle surface from a scalar field sampled on a regular 3D grid, where the surface
' passes through points whose value equals an isolevel. Mesh drives the work: Constructflagdata
' first places one interpolated vertex on every grid edge whose end values straddle the isolevel
' and records that vertex's index in edgeTableIndex. Mesh then splits each grid cube into six
' tetrahedra, and TriangulateTetrahedron emits triangles that refer to those vertex indices. The
' vertex and triangle lists are shared fields rebuilt on each Mesh call, so the edge table must be
' complete before any cube is triangulated. Each new triangle is also reported through the
' background worker, and Progress fires once per finished x slab.
Imports System.ComponentModel
Imports System.Threading
Imports UUBase.Common.Math.Geometry

Namespace Debugging
Public Class MesherNew

	''' <summary>
	''' Raised after each x slab of cubes with the fraction done, reaching exactly 1 after the last
	''' slab.
	''' </summary>
	Public Event Progress(ratio As Double)

	''' <summary>
	''' Triangles found so far, each holding three indices into verticesPointList; its count is what
	''' DisplayAddCADView reports.
	''' </summary>
	Private verticesList As List(Of TrianglePointIndexSet)
	''' <summary>
	''' Positions of the interpolated surface vertices; a vertex's place in this list is the number
	''' stored in edgeTableIndex.
	''' </summary>
	Private verticesPointList As List(Of Point3)
	''' <summary>
	''' Scalar samples stored with x varying fastest, so point (x, y, z) sits at x + y * pointCountX
	''' + z * pointCountX * pointCountY.
	''' </summary>
	Private flagDataArray() As Single
	''' <summary>
	''' Isolevel subtracted from every sample, so a sign change between two samples marks a surface
	''' crossing.
	''' </summary>
	Private flagDataConstant As Single
	''' <summary>
	''' Grid point (x, y, z) lies at origin + x * dx + y * dy + z * dz, so the step vectors need not
	''' be axis aligned.
	''' </summary>
	Private origin As Point3
	Private pointCountX As Integer 'grid points
	Private pointCountY As Integer
	Private pointCountZ As Integer
	Private dx As Vector3
	Private dy As Vector3
	Private dz As Vector3

	''' <summary>
	''' Seven slots per grid point, one for each forward edge leaving it: 0 to the opposite cube
	''' corner, 1 along +y, 2 along +y+z, 3 along +z, 4 along +x, 5 along +x+y and 6 along +x+z; -1
	''' means no vertex on that edge.
	''' </summary>
	Private edgeTableIndex() As Integer

	Private cancellationToken As CancellationToken

	Dim bgWorker As BackgroundWorker

	Public debugCadViewPort As UU_CAD.CADViewportControl

	''' <summary>
	''' Runs Mesh on the worker thread with the default isolevel of 0 and a token that is never
	''' cancelled.
	''' </summary>
	Public Sub StartCalculation()
		bgWorker.RunWorkerAsync(0)
	End Sub

	Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs)
		Mesh()
	End Sub

	Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs)

		If debugCadViewPort IsNot Nothing Then

			' ProgressPercentage carries the triangle count right after an add, so subtracting one
			' selects the triangle just added.
			Dim triangle = New TrianglePointIndexSet(verticesList(e.ProgressPercentage - 1).P1, verticesList(e.ProgressPercentage - 1).P2, verticesList(e.ProgressPercentage - 1).P3)

			' Builds a one-triangle mesh over the full vertex list, because the triangle's indices
			' point into that list.
			Dim mesh = New Mesh(verticesPointList, {triangle})

		End If
	End Sub

	Public Sub DisplayAddCADView(str As String)


		' Passes the triangle count rather than a percentage, which the progress handler turns
		' back into a list index.
		Me.bgWorker.ReportProgress(verticesList.Count)

	End Sub

	Private Sub Constructflagdata()


		' Every edge a tetrahedron can use runs from a lower corner to a higher one, so seven
		' forward edges per point cover all of them. Example: with pointCountX = 4 and pointCountY
		' = 3, point (1, 2, 1) has flat index 21 and owns slots 147 to 153.
		ReDim edgeTableIndex(0 To 7 * pointCountX * pointCountY * pointCountZ - 1)

		' Marks every edge as not crossed before any vertices are placed.
		For i = 0 To 7 * pointCountX * pointCountY * pointCountZ - 1
			edgeTableIndex(i) = -1
		Next

		'edges of the inner grid points
		For x As Integer = 0 To pointCountX - 2
			' Cancellation is checked only once per x slice here, so a request takes effect at the
			' next slice.
			If cancellationToken.IsCancellationRequested Then Exit For
			For y As Integer = 0 To pointCountY - 2
				For z As Integer = 0 To pointCountZ - 2

					Dim p000 As Point3 = origin + x * dx + y * dy + z * dz
					Dim p100 As Point3 = p000 + dx
					Dim p010 As Point3 = p000 + dy
					Dim p110 As Point3 = p100 + dy
					Dim p001 As Point3 = p000 + dz
					Dim p101 As Point3 = p001 + dx
					Dim p011 As Point3 = p001 + dy
					Dim p111 As Point3 = p101 + dy

					Dim index As Integer = x + y * pointCountX + z * pointCountX * pointCountY

					Dim val000 = flagDataArray(index) - flagDataConstant
					Dim val100 = flagDataArray(index + 1) - flagDataConstant
					Dim val010 = flagDataArray(index + pointCountX) - flagDataConstant
					Dim val110 = flagDataArray(index + pointCountX + 1) - flagDataConstant
					Dim val001 = flagDataArray(index + pointCountY * pointCountX) - flagDataConstant
					Dim val101 = flagDataArray(index + pointCountY * pointCountX + 1) - flagDataConstant
					Dim val011 = flagDataArray(index + (pointCountY + 1) * pointCountX) - flagDataConstant
					Dim val111 = flagDataArray(index + (pointCountY + 1) * pointCountX + 1) - flagDataConstant

					Dim edgeIndex As Integer = 7 * index

					' A product of zero or less means the ends differ in sign or one of them sits
					' exactly on the isolevel. TriangulateTetrahedron counts only values above
					' zero as inside, so every edge it looks up passes this test and never reads
					' -1.
					If val000 * val111 <= 0 Then
						InterpolateVertex(p000, val000, p111, val111, edgeIndex)
					End If
					If val000 * val010 <= 0 Then
						InterpolateVertex(p000, val000, p010, val010, edgeIndex + 1)
					End If
					If val000 * val011 <= 0 Then
						InterpolateVertex(p000, val000, p011, val011, edgeIndex + 2)
					End If
					If val000 * val001 <= 0 Then
						InterpolateVertex(p000, val000, p001, val001, edgeIndex + 3)
					End If
					If val000 * val100 <= 0 Then
						InterpolateVertex(p000, val000, p100, val100, edgeIndex + 4)
					End If
					If val000 * val110 <= 0 Then
						InterpolateVertex(p000, val000, p110, val110, edgeIndex + 5)
					End If
					If val000 * val101 <= 0 Then
						InterpolateVertex(p000, val000, p101, val101, edgeIndex + 6)
					End If
				Next
			Next
		Next

		If cancellationToken.IsCancellationRequested Then
			Return
		End If

		'last face in x direction
		For y As Integer = 0 To pointCountY - 2
			For z As Integer = 0 To pointCountZ - 2

				Dim p000 As Point3 = origin + (pointCountX - 1) * dx + y * dy + z * dz
				Dim p010 As Point3 = p000 + dy
				Dim p001 As Point3 = p000 + dz
				Dim p011 As Point3 = p001 + dy

				Dim index As Integer = pointCountX - 1 + y * pointCountX + z * pointCountX * pointCountY

				Dim val000 = flagDataArray(index) - flagDataConstant
				Dim val010 = flagDataArray(index + pointCountX) - flagDataConstant
				Dim val001 = flagDataArray(index + pointCountY * pointCountX) - flagDataConstant
				Dim val011 = flagDataArray(index + (pointCountY + 1) * pointCountX) - flagDataConstant

				Dim edgeIndex As Integer = 7 * index

				If val000 * val010 <= 0 Then
					InterpolateVertex(p000, val000, p010, val010, edgeIndex + 1)
				End If
				If val000 * val011 <= 0 Then
					InterpolateVertex(p000, val000, p011, val011, edgeIndex + 2)
				End If
				If val000 * val001 <= 0 Then
					InterpolateVertex(p000, val000, p001, val001, edgeIndex + 3)
				End If
			Next
		Next

		If cancellationToken.IsCancellationRequested Then
			Return
		End If

		'last face in y direction
		For x As Integer = 0 To pointCountX - 1
			For z As Integer = 0 To pointCountZ - 2

				Dim p000 As Point3 = origin + x * dx + (pointCountY - 1) * dy + z * dz
				Dim p100 As Point3 = p000 + dx
				Dim p001 As Point3 = p000 + dz
				Dim p101 As Point3 = p001 + dx

				Dim index As Integer = x + (pointCountY - 1) * pointCountX + z * pointCountX * pointCountY

				Dim val000 = flagDataArray(index) - flagDataConstant
				Dim val001 = flagDataArray(index + pointCountY * pointCountX) - flagDataConstant

				Dim edgeIndex As Integer = 7 * index

				If val000 * val001 <= 0 Then
					InterpolateVertex(p000, val000, p001, val001, edgeIndex + 3)
				End If

				' Edges toward +x exist only while a next column remains; p100 and p101 are
				' computed regardless but used only inside this check.
				If x < pointCountX - 1 Then
					Dim val101 = flagDataArray(index + pointCountY * pointCountX + 1) - flagDataConstant
					Dim val100 = flagDataArray(index + 1) - flagDataConstant

					If val000 * val101 <= 0 Then
						InterpolateVertex(p000, val000, p101, val101, edgeIndex + 6)
					End If
					If val000 * val100 <= 0 Then
						InterpolateVertex(p000, val000, p100, val100, edgeIndex + 4)
					End If
				End If
			Next
		Next

		If cancellationToken.IsCancellationRequested Then
			Return
		End If

		'last face in z direction
		For x As Integer = 0 To pointCountX - 1
			For y As Integer = 0 To pointCountY - 1

				Dim p000 As Point3 = origin + x * dx + y * dy + (pointCountZ - 1) * dz
				Dim p100 As Point3 = p000 + dx
				Dim p010 As Point3 = p000 + dy
				Dim p110 As Point3 = p100 + dy

				Dim index As Integer = x + y * pointCountX + (pointCountZ - 1) * pointCountX * pointCountY
				Dim edgeIndex As Integer = 7 * index

				Dim val000 = flagDataArray(index) - flagDataConstant

				If x < pointCountX - 1 Then
					Dim val100 = flagDataArray(index + 1) - flagDataConstant
					If val000 * val100 <= 0 Then
						InterpolateVertex(p000, val000, p100, val100, edgeIndex + 4)
					End If
				End If

				If y < pointCountY - 1 Then
					Dim val010 = flagDataArray(index + pointCountX) - flagDataConstant
					If val000 * val010 <= 0 Then
						InterpolateVertex(p000, val000, p010, val010, edgeIndex + 1)
					End If
				End If

				If x < pointCountX - 1 And y < pointCountY - 1 Then
					Dim val110 = flagDataArray(index + pointCountX + 1) - flagDataConstant
					If val000 * val110 <= 0 Then
						InterpolateVertex(p000, val000, p110, val110, edgeIndex + 5)
					End If
				End If
			Next
		Next

	End Sub


	Private Sub InterpolateVertex(p1 As Point3, v1 As Single, p2 As Point3, v2 As Single, edgeIndex As Integer)

		' mu is where the linear ramp from v1 to v2 reaches zero. Example: v1 = -1 and v2 = 3 give
		' mu = 0.25, a quarter of the way from p1 to p2. Callers only pass pairs whose product is
		' zero or less, so equal values can only both be zero, and the vertex then lands on p1.
		Dim mu As Double = If(v1 = v2, 0.0, v1 / (v1 - v2))
		Dim p As New Point3((1 - mu) * p1.X + mu * p2.X, (1 - mu) * p1.Y + mu * p2.Y, (1 - mu) * p1.Z + mu * p2.Z)

		' The index is the list count before the add, which is exactly the slot the new point
		' takes.
		edgeTableIndex(edgeIndex) = verticesPointList.Count

		verticesPointList.Add(p)
	End Sub

	''' <summary>
	''' The surface is left in verticesPointList and verticesList. Nothing is returned either on
	''' cancellation or on completion.
	''' </summary>
	Public Function Mesh(Optional isolevel As Single = 0, Optional cancellationToken As CancellationToken = Nothing) As Mesh

		Me.cancellationToken = cancellationToken
		flagDataConstant = isolevel

		' Fresh lists on every call keep indices from an earlier run from mixing with the new edge
		' table.
		verticesPointList = New List(Of Point3)
		verticesList = New List(Of TrianglePointIndexSet)

		Constructflagdata()

		For x As Integer = 0 To pointCountX - 2 'cubes

			If Me.cancellationToken.IsCancellationRequested Then
				Return Nothing
			End If

			For y As Integer = 0 To pointCountY - 2 'cubes
				For z As Integer = 0 To pointCountZ - 2 'cubes

					' Corner k of a cube sits at offset (k And 1) along x, (k And 2) along y and
					' (k And 4) along z, so val3 is at +x+y and val6 is at +y+z.
					Dim cubeIndex = x + y * pointCountX + z * pointCountX * pointCountY

					'the values of our 8 neighbors in the cube
					Dim val0 = flagDataArray(cubeIndex) - flagDataConstant
					Dim val1 = flagDataArray(cubeIndex + 1) - flagDataConstant
					Dim val2 = flagDataArray(cubeIndex + pointCountX) - flagDataConstant
					Dim val3 = flagDataArray(cubeIndex + pointCountX + 1) - flagDataConstant

					Dim val4 = flagDataArray(cubeIndex + pointCountY * pointCountX) - flagDataConstant
					Dim val5 = flagDataArray(cubeIndex + pointCountY * pointCountX + 1) - flagDataConstant
					Dim val6 = flagDataArray(cubeIndex + (pointCountY + 1) * pointCountX) - flagDataConstant
					Dim val7 = flagDataArray(cubeIndex + (pointCountY + 1) * pointCountX + 1) - flagDataConstant

					' Edge slots of corner 0; the other corners' slots are reached by adding 7
					' times their flat index offset.
					Dim edgeIndex As Integer = 7 * (x + y * pointCountX + z * pointCountX * pointCountY)

					'vertices on the edges of the cube, named by their corners
					Dim vertexIndex01 As Integer = edgeTableIndex(edgeIndex + 4)
					Dim vertexIndex02 As Integer = edgeTableIndex(edgeIndex + 1)
					Dim vertexIndex03 As Integer = edgeTableIndex(edgeIndex + 5)
					Dim vertexIndex04 As Integer = edgeTableIndex(edgeIndex + 3)
					Dim vertexIndex05 As Integer = edgeTableIndex(edgeIndex + 6)
					Dim vertexIndex06 As Integer = edgeTableIndex(edgeIndex + 2)
					Dim vertexIndex07 As Integer = edgeTableIndex(edgeIndex)
					Dim vertexIndex13 As Integer = edgeTableIndex(edgeIndex + 7 + 1)
					Dim vertexIndex15 As Integer = edgeTableIndex(edgeIndex + 7 + 3)
					Dim vertexIndex17 As Integer = edgeTableIndex(edgeIndex + 7 + 2)
					Dim vertexIndex23 As Integer = edgeTableIndex(edgeIndex + 7 * pointCountX + 4)
					Dim vertexIndex26 As Integer = edgeTableIndex(edgeIndex + 7 * pointCountX + 3)
					Dim vertexIndex27 As Integer = edgeTableIndex(edgeIndex + 7 * pointCountX + 6)
					Dim vertexIndex37 As Integer = edgeTableIndex(edgeIndex + 7 * (1 + pointCountX) + 3)
					Dim vertexIndex45 As Integer = edgeTableIndex(edgeIndex + 7 * pointCountX * pointCountY + 4)
					Dim vertexIndex46 As Integer = edgeTableIndex(edgeIndex + 7 * pointCountX * pointCountY + 1)
					Dim vertexIndex47 As Integer = edgeTableIndex(edgeIndex + 7 * pointCountX * pointCountY + 5)
					Dim vertexIndex57 As Integer = edgeTableIndex(edgeIndex + 7 * (pointCountX * pointCountY + 1) + 1)
					Dim vertexIndex67 As Integer = edgeTableIndex(edgeIndex + 7 * pointCountX * (pointCountY + 1) + 4)

					'six tetrahedra around the diagonal 0-7
					TriangulateTetrahedron(val0, val3, val1, val7, vertexIndex03, vertexIndex01, vertexIndex07, vertexIndex13, vertexIndex37, vertexIndex17)
					TriangulateTetrahedron(val0, val2, val3, val7, vertexIndex02, vertexIndex03, vertexIndex07, vertexIndex23, vertexIndex27, vertexIndex37)
					TriangulateTetrahedron(val0, val6, val2, val7, vertexIndex06, vertexIndex02, vertexIndex07, vertexIndex26, vertexIndex67, vertexIndex27)
					TriangulateTetrahedron(val0, val4, val6, val7, vertexIndex04, vertexIndex06, vertexIndex07, vertexIndex46, vertexIndex47, vertexIndex67)
					TriangulateTetrahedron(val0, val5, val4, val7, vertexIndex05, vertexIndex04, vertexIndex07, vertexIndex45, vertexIndex57, vertexIndex47)
					TriangulateTetrahedron(val0, val1, val5, val7, vertexIndex01, vertexIndex05, vertexIndex07, vertexIndex15, vertexIndex17, vertexIndex57)
				Next

			Next

			' VB's / operator gives a Double. Example: pointCountX = 5 gives four slabs reporting
			' 0.25, 0.5, 0.75 and 1.
			RaiseEvent Progress((x + 1) / (pointCountX - 1))

		Next

		Return Nothing
	End Function

	''' <summary>
	''' Each corner counts as inside only when its value is above zero. No triangle comes out when
	''' all four corners fall on one side. A single corner differing from the other three yields one
	''' triangle across its three edges. A two-two split yields a quad cut into two triangles.
	''' </summary>
	Private Sub TriangulateTetrahedron(val0 As Single, val1 As Single, val2 As Single, val3 As Single, vertexIndex01 As Integer, vertexIndex02 As Integer, vertexIndex03 As Integer, vertexIndex12 As Integer, vertexIndex13 As Integer, vertexIndex23 As Integer)

		If val0 > 0 Then
			If val1 > 0 Then
				If val2 > 0 Then
					If Not (val3 > 0) Then
						' Only corner 3 is outside. Its mirror case, where only corner 3 is
						' inside, lists the same vertices in reverse order, so a change to one
						' branch has to be mirrored in its counterpart.
						verticesList.Add(New TrianglePointIndexSet(vertexIndex23, vertexIndex13, vertexIndex03))
						DisplayAddCADView("")
					End If
				ElseIf val3 > 0 Then
					verticesList.Add(New TrianglePointIndexSet(vertexIndex12, vertexIndex23, vertexIndex02))
					DisplayAddCADView("")
				Else
					' Corners 0 and 1 are inside, and 2 and 3 are outside; the quad across edges
					' 02, 03, 13 and 12 is split along the 02-13 diagonal.
					verticesList.Add(New TrianglePointIndexSet(vertexIndex13, vertexIndex03, vertexIndex02))
					DisplayAddCADView("")
					verticesList.Add(New TrianglePointIndexSet(vertexIndex02, vertexIndex12, vertexIndex13))
					DisplayAddCADView("")
				End If
			ElseIf val2 > 0 Then
				If val3 > 0 Then
					verticesList.Add(New TrianglePointIndexSet(vertexIndex13, vertexIndex12, vertexIndex01))
					DisplayAddCADView("")
				Else
					verticesList.Add(New TrianglePointIndexSet(vertexIndex23, vertexIndex12, vertexIndex03))
					DisplayAddCADView("")
					verticesList.Add(New TrianglePointIndexSet(vertexIndex03, vertexIndex12, vertexIndex01))
					DisplayAddCADView("")
				End If
			ElseIf val3 > 0 Then
				verticesList.Add(New TrianglePointIndexSet(vertexIndex23, vertexIndex01, vertexIndex13))
				DisplayAddCADView("")
				verticesList.Add(New TrianglePointIndexSet(vertexIndex02, vertexIndex01, vertexIndex23))
				DisplayAddCADView("")
			Else
				verticesList.Add(New TrianglePointIndexSet(vertexIndex03, vertexIndex02, vertexIndex01))
				DisplayAddCADView("")
			End If
		ElseIf val1 > 0 Then
			If val2 > 0 Then
				If val3 > 0 Then
					' Only corner 0 is outside; this is the reverse-order counterpart of the
					' branch where only corner 0 is inside.
					verticesList.Add(New TrianglePointIndexSet(vertexIndex02, vertexIndex03, vertexIndex01))
					DisplayAddCADView("")
				Else
					verticesList.Add(New TrianglePointIndexSet(vertexIndex23, vertexIndex13, vertexIndex01))
					DisplayAddCADView("")
					verticesList.Add(New TrianglePointIndexSet(vertexIndex02, vertexIndex23, vertexIndex01))
					DisplayAddCADView("")
				End If
			ElseIf val3 > 0 Then
				verticesList.Add(New TrianglePointIndexSet(vertexIndex23, vertexIndex03, vertexIndex12))
				DisplayAddCADView("")
				verticesList.Add(New TrianglePointIndexSet(vertexIndex03, vertexIndex01, vertexIndex12))
				DisplayAddCADView("")
			Else
				verticesList.Add(New TrianglePointIndexSet(vertexIndex12, vertexIndex13, vertexIndex01))
				DisplayAddCADView("")
			End If
		ElseIf val2 > 0 Then
			If val3 > 0 Then
				verticesList.Add(New TrianglePointIndexSet(vertexIndex13, vertexIndex02, vertexIndex03))
				DisplayAddCADView("")
				verticesList.Add(New TrianglePointIndexSet(vertexIndex02, vertexIndex13, vertexIndex12))
				DisplayAddCADView("")
			Else
				verticesList.Add(New TrianglePointIndexSet(vertexIndex23, vertexIndex12, vertexIndex02))
				DisplayAddCADView("")
			End If
		ElseIf val3 > 0 Then
			' Only corner 3 is inside, which is the last case before the all-outside case that
			' adds nothing.
			verticesList.Add(New TrianglePointIndexSet(vertexIndex13, vertexIndex23, vertexIndex03))
			DisplayAddCADView("")
		End If
	End Sub

End Class
End Namespace
