' Lets the user pick holes of a ringset on screen: it highlights the hovered (hot) and selected
' holes, tracks hover on mouse move, toggles a hole on left click and adds every hole inside a
' dragged rectangle. Every hit test goes through RingsetHolesScreenElement.HoleCenters, which maps
' each Hole to a ScreenHole with a center and radius, and skips holes from GetUnavailableHoles.
' The rectangle overlay is a child item added in SetupItems, and its event handler is wired on
' first access. Mouse handlers write SelectedHoles and the hot hole, and Draw reads them.
Imports CalteNor
Imports System.Drawing.Drawing2D
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ExtensionMethods
Imports UUBase.Rendering
Imports calmeZo.Utilities.Extensions.SystemGraphics

Public Class RingsetHoleUserInteractionLayer
	Inherits Rendering.SceneItem
	Private _cursorForHotHoleSelection As Cursor
	Private Property CursorForHotHoleSelection As Cursor
		Get
			Return _cursorForHotHoleSelection
		End Get
		Set(value As Cursor)
			' OnCursorChanged is raised only when the cursor really differs, so repeated moves
			' over the same hole raise nothing.
			If _cursorForHotHoleSelection = value Then Exit Property
			_cursorForHotHoleSelection = value
			OnCursorChanged(_cursorForHotHoleSelection)
		End Set
	End Property
	Private _holesScreenElement As HolesScreenElement
	Public Property RingsetHolesScreenElement As HolesScreenElement
		Get
			' The getter never returns Nothing: if Nothing is assigned, a fresh element is created
			' on the next read.
			If _holesScreenElement Is Nothing Then _holesScreenElement = New HolesScreenElement
			Return _holesScreenElement
		End Get
		Set
			If Not Value Is _holesScreenElement Then _holesScreenElement = Value
		End Set
	End Property
	Private _rectangleSelectionLayer As RectangularSelectionOverlay
	Public ReadOnly Property RectangleSelectionLayer As RectangularSelectionOverlay
		Get
			If _rectangleSelectionLayer Is Nothing Then
				_rectangleSelectionLayer = New RectangularSelectionOverlay
				' The handler is attached only once, when the overlay is created, which happens at
				' the latest when SetupItems reads this property.
				AddHandler _rectangleSelectionLayer.SelectionRectangleDefined, AddressOf RectangleSelectionLayer_SelectionRectangleDefined
			End If
			Return _rectangleSelectionLayer
		End Get
	End Property

	Public Const PI_HOT_HOLE As String = "HotHole"
	Private _hotHole As Hole = Nothing
	Public Property HotHole As Hole
		Get
			Return _hotHole
		End Get
		Set
			If _hotHole Is Value Then Exit Property
			_hotHole = Value
			OnPropertyChanged(PI_HOT_HOLE)
		End Set
	End Property

	Private _selectedHoles As ObservableCollectionWithElementPropertyChanged(Of Hole)
	Public ReadOnly Property SelectedHoles As ObservableCollectionWithElementPropertyChanged(Of Hole)
		Get
			If _selectedHoles Is Nothing Then _selectedHoles = New ObservableCollectionWithElementPropertyChanged(Of Hole)
			Return _selectedHoles
		End Get
	End Property

	Protected Overrides Sub SetupItems()
		Items.Add(RectangleSelectionLayer)
	End Sub

	Public Overrides Sub Draw(g As Graphics, viewport As Viewport, plane As CoordinatePlane3, base_units As Boolean)
		MyBase.Draw(g, viewport, plane, base_units)

		If RingsetHolesScreenElement IsNot Nothing AndAlso
			RingsetHolesScreenElement.Ringset IsNot Nothing Then
			If g IsNot Nothing AndAlso
				viewport IsNot Nothing AndAlso
				plane IsNot Nothing Then
				' Both ring holes and slot holes are passed to DrawHole, which draws only the
				' selected or hot ones.
				For Each ring In RingsetHolesScreenElement.Ringset.RingEntities
					If ring.Ring IsNot Nothing Then
						For Each ringHole In ring.Ring.Holes
							DrawHole(g, ringHole, viewport)
						Next
						If ring.Ring.Slot IsNot Nothing Then
							For Each slotHole In ring.Ring.Slot.Holes
								DrawHole(g, slotHole, viewport)
							Next
						End If
					End If
				Next
			End If
		End If
	End Sub
	Private Sub DrawHole(g As Graphics, targetHole As Hole, view As Viewport)
		Dim selected = SelectedHoles.Contains(targetHole)
		' Hot is matched by reference, while selection uses the collection's Contains.
		Dim isHot = ReferenceEquals(targetHole, HotHole)
		If selected OrElse isHot Then
			' A hole with no screen position in HoleCenters is not drawn.
			If RingsetHolesScreenElement.HoleCenters.ContainsKey(targetHole) Then
				Dim sHole = RingsetHolesScreenElement.HoleCenters(targetHole)
				If sHole IsNot Nothing Then
					Dim pt = sHole.CenterPoint
					Dim rect = New RectangleF(New PointF(pt.X - sHole.Radius, pt.Y - sHole.Radius), New SizeF(2 * sHole.Radius, 2 * sHole.Radius))


					Using path As New GraphicsPath
						' The glow reaches 5 pixels past the hole. For example, radius 10 gives a
						' 30 by 30 glow ellipse starting at (cx-15, cy-15).
						Dim borderRadius As Single = sHole.Radius + 5

						path.AddEllipse(New RectangleF(New PointF(sHole.CenterPoint.X - borderRadius, sHole.CenterPoint.Y - borderRadius), New SizeF(2 * borderRadius, 2 * borderRadius)))
						Dim alphaAtEdge = 0
						Dim baseColor As Color = Color.FromArgb(255, 216, 74)
						' Edge alpha is 200 for a hole that is both selected and hot, 150 for
						' selected only and 75 for hot only.
						If selected AndAlso
							isHot Then alphaAtEdge = 200
						If selected AndAlso
							Not isHot Then alphaAtEdge = 150
						If isHot AndAlso
							Not selected Then alphaAtEdge = 75
						Using bgBrush As New PathGradientBrush(path)
							bgBrush.CenterPoint = sHole.CenterPoint
							' The constant selector always runs the Case 2 branch.
							Select Case 2
								Case 0
								Case 1
								Case 2
									' The center is 50 less opaque than the edge, floored at 0.
									' For a hot-only hole that gives 25 at the center and 75 at
									' the rim, so the glow is strongest at its border.
									bgBrush.CenterColor = Color.FromArgb(Math.Max(alphaAtEdge - 50, 0), baseColor)
									bgBrush.SurroundColors = New Color() {Color.FromArgb(alphaAtEdge, baseColor)}
							End Select
							bgBrush.SetSigmaBellShape(1, 1)
							g.FillPath(bgBrush, path)
						End Using
					End Using

					Dim borderWidth As Double = 0.04F * view.Scale
					' Pen width follows the viewport scale: a Scale of 100 gives a 1-pixel
					' outline.
					Using p As New Pen(Color.Black, 0.01F * view.Scale)
						p.DashStyle = DashStyle.Solid
						Select Case 2
							Case 0
							Case 1
							Case 2
								' Inset keeps the stroke inside rect, so the outline stays within
								' the hole's own radius rather than the wider glow.
								p.Alignment = PenAlignment.Inset
						End Select
						g.DrawSafeEllipse(p, rect)
					End Using
				End If
			End If
		End If
	End Sub
	Public Overrides Sub OnMouseMove(e As System.Windows.Forms.MouseEventArgs, viewport As Viewport)
		MyBase.OnMouseMove(e, viewport)

		If viewport Is Nothing OrElse
			RingsetHolesScreenElement Is Nothing OrElse
			RingsetHolesScreenElement.Ringset Is Nothing OrElse
			RingsetHolesScreenElement.HoleCenters Is Nothing Then Exit Sub

		Dim mousePoint = CType(e.Location, PointF)

		Dim unavailabelHoles = RingsetHolesScreenElement.GetUnavailableHoles

		' The first hole whose center is strictly closer than its radius wins, so among
		' overlapping holes the HoleCenters enumeration order decides. For example, center
		' (100,100), radius 8 and mouse (105,105) give about 7.07, so that hole is hot.
		Using holeEnum As IEnumerator(Of KeyValuePair(Of Hole, ScreenHole)) = RingsetHolesScreenElement.HoleCenters.GetEnumerator()
			Do While holeEnum.MoveNext
				With holeEnum.Current
					Dim currentHole = .Key
					Dim sHole = .Value
					If Not unavailabelHoles.Contains(currentHole) AndAlso
						sHole IsNot Nothing Then
						Dim pt = sHole.CenterPoint
						Dim p = VectorF.FromDifferenceOf(mousePoint, pt)
						If p.Length < sHole.Radius Then
							' The field is set directly, so this path raises no PI_HOT_HOLE change
							' notification.
							_hotHole = currentHole
							CursorForHotHoleSelection = Cursors.Hand
							Exit Sub
						End If
					End If
				End With
			Loop
		End Using
		' Reached only when no hole was hit: the cursor reverts to the arrow and hover is cleared.
		CursorForHotHoleSelection = Cursors.Arrow
		_hotHole = Nothing
	End Sub
	Public Overrides Sub OnMouseDown(e As MouseEventArgs, viewport As Viewport)
		MyBase.OnMouseDown(e, viewport)

		If viewport Is Nothing OrElse
			RingsetHolesScreenElement Is Nothing OrElse
			RingsetHolesScreenElement.Ringset Is Nothing Then Exit Sub

		If e.Button <> Windows.Forms.MouseButtons.Left Then Exit Sub
		Dim mousePoint = CType(e.Location, PointF)
		Dim unavailabelHoles = RingsetHolesScreenElement.GetUnavailableHoles

		' Without Shift or Ctrl the selection is cleared first, so clicking empty space deselects
		' everything and clicking a hole makes it the only selection.
		If Not CBool(My.Computer.Keyboard.ShiftKeyDown Or My.Computer.Keyboard.CtrlKeyDown) Then
			SelectedHoles.Clear()
		End If
		Using holeEnum As IEnumerator(Of KeyValuePair(Of Hole, ScreenHole)) = RingsetHolesScreenElement.HoleCenters.GetEnumerator()
			Do While holeEnum.MoveNext
				Dim kvp = holeEnum.Current
				Dim currentHole = kvp.Key
				If Not unavailabelHoles.Contains(currentHole) Then
					Dim sHole = kvp.Value
					If sHole IsNot Nothing Then
						Dim pt = sHole.CenterPoint
						Dim p = VectorF.FromDifferenceOf(mousePoint, pt)
						If p.Length < sHole.Radius Then
							' A click toggles the hole, so with a modifier held, clicking a
							' selected hole removes it.
							If SelectedHoles.Contains(currentHole) Then
								SelectedHoles.Remove(currentHole)
							Else
								SelectedHoles.Add(currentHole)
							End If
							' Only the first hit hole is affected.
							Exit Sub
						End If
					End If
				End If
			Loop
		End Using

	End Sub
	''' <summary>
	''' The override only forwards to the base implementation.
	''' </summary>
	Public Overrides Sub OnMouseUp(e As MouseEventArgs, viewport As Viewport)
		MyBase.OnMouseUp(e, viewport)
	End Sub

	''' <summary>
	''' Only a hole's center has to fall inside the dragged rectangle, not its whole circle.
	''' </summary>
	Private Sub RectangleSelectionLayer_SelectionRectangleDefined(sender As Object, e As RectangularSelectionOverlay.RectangleDefinedEventArgs)
		Dim postSelectionInclusiveRectangle As RectangleF = e.Rectangle
		Dim newlySelectedHoles As List(Of Hole) = New List(Of Hole)
		Dim unavailableHoles = RingsetHolesScreenElement.GetUnavailableHoles
		Using enumerator As IEnumerator(Of KeyValuePair(Of Hole, ScreenHole)) = RingsetHolesScreenElement.HoleCenters.GetEnumerator()
			While enumerator.MoveNext()
				Dim holeCenter As KeyValuePair(Of Hole, ScreenHole) = enumerator.Current
				Dim currentHole = holeCenter.Key
				If Not unavailableHoles.Contains(currentHole) AndAlso
				holeCenter.Value IsNot Nothing AndAlso
				postSelectionInclusiveRectangle.Contains(holeCenter.Value.CenterPoint) Then
					newlySelectedHoles.Add(currentHole)
				End If
			End While
		End Using

		' Modifiers are compared for exact equality, so Ctrl and Shift held together count as
		' neither and the old selection is cleared.
		If Not Control.ModifierKeys = Keys.Control AndAlso Not Control.ModifierKeys = Keys.Shift Then
			' If we are not adding new selected holes or providing a selection union, clear old selected
			If SelectedHoles.Count > 0 Then SelectedHoles.Clear()
		End If
		' Already selected holes are dropped from the new list, so a rectangle only adds holes and
		' never toggles them off, unlike a click.
		newlySelectedHoles.RemoveAll(Function(h) SelectedHoles.Contains(h))
		SelectedHoles.AddRange(newlySelectedHoles)

	End Sub
End Class
