' A scene layer that lets the user pick ringset holes by hovering, clicking or dragging a
' rectangle, and that reports clicks on ring lines through the RingClicked event. It only reads
' screen geometry from two screen elements: hole centres and radii from RingsetHolesScreenElement,
' and ring polylines from RingsetRingsScreenElement. Mouse move sets HotHole or HotRing and the
' cursor, with holes taking priority. Mouse down first tries a hole toggle and falls back to a
' ring hit test. A child rectangle overlay reports dragged rectangles that add the enclosed holes,
' and Draw paints the ring highlight and the hole glows. Every hit test skips the holes returned
' by GetUnavailableHoles.
Imports System.Drawing.Drawing2D
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering
Imports VectorF = UUBase.Common.Math.Geometry.VectorF

Public Class RingSetHolesToggleClickSelectionLayer
    Inherits Aegis.Rendering.SceneItem

    Private _savedCursor As Cursor

    ''' <summary>
    ''' Calls OnCursorChanged only when the cursor really changes, so repeated mouse moves over the
    ''' same hole or ring do not raise it again.
    ''' </summary>
    Private Property SavedCursor As Cursor
        Get
            Return _savedCursor
        End Get
        Set(value As Cursor)
            If _savedCursor = value Then Exit Property
            _savedCursor = value
            OnCursorChanged(_savedCursor)
        End Set
    End Property

    Private _ringsetHolesScreenElement As HolesScreenElement
    ''' <summary>
    ''' Created lazily, so the getter never returns Nothing. Assigning Nothing only makes the next
    ''' read create a fresh empty element.
    ''' </summary>
    Public Property RingsetHolesScreenElement As HolesScreenElement
        Get
            If _ringsetHolesScreenElement Is Nothing Then
                _ringsetHolesScreenElement = New HolesScreenElement()
            End If
            Return _ringsetHolesScreenElement
        End Get
        Set(value As HolesScreenElement)
            If value IsNot _ringsetHolesScreenElement Then
                _ringsetHolesScreenElement = value
            End If
        End Set
    End Property

    Private _ringsetRingsScreenElement As RingMarkerScreenElement
    ''' <summary>
    ''' Lazily created like the holes element, so the unguarded loops over RingLines in OnMouseMove
    ''' and Draw always have an element to read.
    ''' </summary>
    Public Property RingsetRingsScreenElement As RingMarkerScreenElement
        Get
            If _ringsetRingsScreenElement Is Nothing Then
                _ringsetRingsScreenElement = New RingMarkerScreenElement()
            End If
            Return _ringsetRingsScreenElement
        End Get
        Set(value As RingMarkerScreenElement)
            If value IsNot _ringsetRingsScreenElement Then
                _ringsetRingsScreenElement = value
            End If
        End Set
    End Property

    Private _rectangleSelectionLayer As RectangularSelectionOverlay
    ''' <summary>
    ''' Read-only, and the handler is attached only on the single creation path, so the rectangle
    ''' event is subscribed exactly once.
    ''' </summary>
    Public ReadOnly Property RectangleSelectionLayer As RectangularSelectionOverlay
        Get
            If _rectangleSelectionLayer Is Nothing Then
                _rectangleSelectionLayer = New RectangularSelectionOverlay()
                AddHandler _rectangleSelectionLayer.SelectionRectangleDefined, AddressOf holeRectangularSelctorOverlay_SelectionRectangleDefined
            End If
            Return _rectangleSelectionLayer
        End Get
    End Property

    Public Const PI_HOT_HOLE As String = "HotHole"
    Private _hotHole As Hole
    ''' <summary>
    ''' The hole under the cursor, set by OnMouseMove. It is compared by reference, and
    ''' PropertyChanged fires only on a real change.
    ''' </summary>
    Public Property HotHole As Hole
        Get
            Return _hotHole
        End Get
        Set(value As Hole)
            If _hotHole Is value Then Exit Property
            _hotHole = value
            OnPropertyChanged(PI_HOT_HOLE)
        End Set
    End Property

    Public Const PI_HOT_RING As String = "HotRing"
    Private _hotRing As RingEntity
    ''' <summary>
    ''' The ring line near the cursor. It is only set while no hole is under the cursor, so HotHole
    ''' and HotRing are never both set by OnMouseMove.
    ''' </summary>
    Public Property HotRing As RingEntity
        Get
            Return _hotRing
        End Get
        Set(value As RingEntity)
            If _hotRing Is value Then Exit Property
            _hotRing = value
            OnPropertyChanged(PI_HOT_RING)
        End Set
    End Property

    Private _selectedHoles As ObservableCollectionWithElementPropertyChanged(Of Hole)
    ''' <summary>
    ''' Toggled by mouse down and extended by the rectangle overlay. Both paths check Contains
    ''' first, so a hole appears at most once.
    ''' </summary>
    Public ReadOnly Property SelectedHoles As ObservableCollectionWithElementPropertyChanged(Of Hole)
        Get
            If _selectedHoles Is Nothing Then
                _selectedHoles = New ObservableCollectionWithElementPropertyChanged(Of Hole)
            End If
            Return _selectedHoles
        End Get
    End Property

    'command replaced by events because this KO object can exist only in one place at a time in the WP project,
    'while we want to process Aegis commands also in, e.g., MM scene
    Public Event RingClicked(sender As Object, e As RingClickedEventArgs)

    ''' <summary>
    ''' Carries the entity that owns the clicked ring line.
    ''' </summary>
    Public Class RingClickedEventArgs
        Public Property RingEntity As RingEntity
    End Class

#Region "Initializaton"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reading the property here both creates the overlay and hooks its rectangle event before it
    ''' is added as a child item.
    ''' </summary>
    Protected Overrides Sub SetupItems()
        Items.Add(RectangleSelectionLayer)
    End Sub

#End Region

#Region "Deawing"

    Public Overrides Sub Draw(g As System.Drawing.Graphics, viewport As Viewport, plane As CoordinatePlane3, base_units As Boolean)
        MyBase.Draw(g, viewport, plane, base_units)

        ' Nothing is drawn until a ringset is assigned.
        If RingsetHolesScreenElement?.Ringset Is Nothing Then Exit Sub
        If g Is Nothing OrElse viewport Is Nothing OrElse plane Is Nothing Then Exit Sub

        ' Painted before the holes, so hole glows sit on top of the ring highlight.
        DrawHightlightForHotRing(g, viewport)

        For Each entity In RingsetHolesScreenElement.Ringset.RingEntities
            If entity.Ring Is Nothing Then Continue For

            For Each ringHole In entity.Ring.Holes
                DrawHole(g, ringHole, viewport)
            Next

            ' A ring's slot is optional; when present, its holes are drawn like the ring's own
            ' holes.
            If entity.Ring.Slot IsNot Nothing Then
                For Each slotHole In entity.Ring.Slot.Holes
                    DrawHole(g, slotHole, viewport)
                Next
            End If
        Next

    End Sub

    Private Sub DrawHightlightForHotRing(g As System.Drawing.Graphics, viewport As Viewport)

        ' A hot ring without a screen line is skipped. The single line is wrapped into a
        ' one-element polyline for the highlighter.
        If HotRing IsNot Nothing AndAlso RingsetRingsScreenElement.RingLines.ContainsKey(HotRing) Then
            Dim highlightLine As PolylineF = New PolylineF({RingsetRingsScreenElement.RingLines(HotRing)}.ToList(), Nothing)
            BasicObjectDrawer.highlightPolyline(g, highlightLine, True, False, True, 5.0F)
        End If
    End Sub

    Private Sub DrawHole(g As Graphics, targetHole As Hole, viewport As Viewport)
        ' Only selected or hot holes that have a screen entry are drawn; other holes get no
        ' overlay.
        Dim selected As Boolean = SelectedHoles.Contains(targetHole)
        Dim hot As Boolean = targetHole Is HotHole

        If (selected OrElse hot) AndAlso RingsetHolesScreenElement.HoleCenters.ContainsKey(targetHole) Then
            Dim holeOnScreen As ScreenHole = RingsetHolesScreenElement.HoleCenters(targetHole)
            If holeOnScreen Is Nothing Then Exit Sub
            ' Bounding box of the hole circle. For centre (100, 50) and radius 8 it starts at (92,
            ' 42) with size 16 by 16.
            Dim rect = New RectangleF(New PointF(holeOnScreen.CenterPoint.X - holeOnScreen.Radius, holeOnScreen.CenterPoint.Y - holeOnScreen.Radius), New SizeF(2 * holeOnScreen.Radius, 2 * holeOnScreen.Radius))

            'glow
            Using p_highlight As New GraphicsPath()
                ' The glow reaches 5 units beyond the hole edge.
                Dim r = holeOnScreen.Radius + 5
                p_highlight.AddEllipse(New RectangleF(New PointF(holeOnScreen.CenterPoint.X - r, holeOnScreen.CenterPoint.Y - r), New SizeF(2 * r, 2 * r)))

                Dim alpha As Integer = 0

                Dim baseColor = Color.FromArgb(255, 216, 74)

                ' Stronger glow means more state. Selected and hot gives 200, selected only 150,
                ' hot only 75. The outer guard rules out the 0 case.
                If selected AndAlso hot Then
                    alpha = 200
                ElseIf selected Then
                    alpha = 150
                ElseIf hot Then
                    alpha = 75
                End If

                Using glowBrush As PathGradientBrush = New PathGradientBrush(p_highlight)
                    glowBrush.CenterPoint = holeOnScreen.CenterPoint
                    ' The centre is 50 less opaque than the rim, clamped at 0. A hot-only hole
                    ' gets centre alpha 25 and rim alpha 75.
                    glowBrush.CenterColor = Color.FromArgb(System.Math.Max(alpha - 50, 0), baseColor)
                    glowBrush.SurroundColors = {Color.FromArgb(alpha, baseColor)}
                    ' Blends between centre and rim colours along a bell-shaped curve instead of
                    ' linearly.
                    glowBrush.SetSigmaBellShape(1, 1)

                    g.FillPath(glowBrush, p_highlight)
                End Using
            End Using

            ' The width follows viewport.Scale, so a scale of 200 gives a 2 unit outline. Inset
            ' alignment keeps the stroke inside the hole rectangle.
            Using outlinePen = New Pen(System.Drawing.Color.Black, 0.01F * viewport.Scale)
                outlinePen.DashStyle = DashStyle.Solid
                outlinePen.Alignment = PenAlignment.Inset

                g.DrawSafeEllipse(outlinePen, rect)
            End Using
        End If
    End Sub

#End Region

#Region "Events forwarding to interactor"

    Public Overrides Sub OnMouseMove(e As MouseEventArgs, viewport As Viewport)
        MyBase.OnMouseMove(e, viewport)

        If viewport Is Nothing OrElse RingsetHolesScreenElement Is Nothing OrElse RingsetHolesScreenElement.HoleCenters Is Nothing Then
            Exit Sub
        End If

        Dim location As PointF = e.Location

        ' Unavailable holes can never become hot, so they never show the hand cursor or the hover
        ' glow.
        Dim blacklistedHoles As List(Of Hole) = RingsetHolesScreenElement.GetUnavailableHoles()

        For Each kvp_hole In RingsetHolesScreenElement.HoleCenters
            Dim currentHole = kvp_hole.Key
            Dim holeOnScreen As ScreenHole = kvp_hole.Value

            If holeOnScreen Is Nothing Then Continue For
            If blacklistedHoles.Contains(currentHole) Then Continue For

            Dim v_toCenter = VectorF.FromDifferenceOf(location, holeOnScreen.CenterPoint)

            ' The point must be strictly inside the radius. When circles overlap, the first hole
            ' in HoleCenters order wins.
            If v_toCenter.Length() < holeOnScreen.Radius Then
                Me.HotHole = currentHole
                SavedCursor = Cursors.Hand
                ' Hovering a hole clears any hot ring and returns early, which gives holes
                ' priority over nearby ring lines.
                Me.HotRing = Nothing
                Exit Sub
            End If
        Next

        Me.HotHole = Nothing


        For Each r_line In RingsetRingsScreenElement.RingLines
            Dim line = r_line.Value

            ' A ring becomes hot within 5 screen units of its line, using the first match in
            ' RingLines order.
            If line.distanceTo(location) < 5 Then
                Me.HotRing = r_line.Key
                SavedCursor = Cursors.Hand
                Exit Sub
            End If
        Next
        Me.HotRing = Nothing


        ' Only reached when neither a hole nor a ring is under the cursor.
        SavedCursor = Cursors.Arrow
    End Sub

    Public Overrides Sub OnMouseDown(e As MouseEventArgs, viewport As Viewport)
        MyBase.OnMouseDown(e, viewport)
        ' The ring handler runs only when no hole took the click. HandleHoleMouseDown may still
        ' have cleared the selection before returning False.
        If HandleHoleMouseDown(e, viewport) Then
            Exit Sub
        End If
        HandleRingMouseDown(e, viewport)
    End Sub

    ''' <summary>
    ''' Adds nothing to the base behaviour; selection is decided on mouse down.
    ''' </summary>
    Public Overrides Sub OnMouseUp(e As MouseEventArgs, viewport As Viewport)
        MyBase.OnMouseUp(e, viewport)
    End Sub

#End Region

#Region "Interaction handling"

    Private Function handleMouseClick(e As MouseEventArgs, viewport As Viewport) As Boolean
        If viewport Is Nothing Then
            Return False
        ElseIf (RingsetHolesScreenElement Is Nothing) Then
            Return False
        End If

        If e.Button <> MouseButtons.Left Then Return False

        Dim location As PointF = e.Location

        Dim blacklistedHoles As List(Of Hole) = RingsetHolesScreenElement.GetUnavailableHoles()

        For Each kvp_hole In RingsetHolesScreenElement.HoleCenters
            Dim currentHole = kvp_hole.Key
            If blacklistedHoles.Contains(currentHole) Then Continue For
            Dim holeOnScreen As ScreenHole = kvp_hole.Value
            If holeOnScreen Is Nothing Then Continue For

            Dim v_toCenter = VectorF.FromDifferenceOf(location, holeOnScreen.CenterPoint)
            If v_toCenter.Length() < holeOnScreen.Radius Then

                If SelectedHoles.Contains(currentHole) Then
                    SelectedHoles.Remove(currentHole)
                Else
                    SelectedHoles.Add(currentHole)
                End If

                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns True when a hole was toggled, which tells OnMouseDown to skip ring handling.
    ''' </summary>
    Private Function HandleHoleMouseDown(e As MouseEventArgs, viewport As Viewport) As Boolean
        If viewport Is Nothing Then
            Return False
        ElseIf (RingsetHolesScreenElement Is Nothing) Then
            Return False
        End If

        If e.Button <> MouseButtons.Left Then Return False

        Dim location As PointF = e.Location

        Dim blacklistedHoles As List(Of Hole) = RingsetHolesScreenElement.GetUnavailableHoles()

        ' The comparison is exact, so only Ctrl alone or Shift alone keeps the current selection;
        ' Ctrl+Shift or no modifier clears it. A plain click on a selected hole first clears
        ' everything and then re-adds it, leaving that hole as the only selection. With Ctrl, the
        ' same click deselects it.
        If Control.ModifierKeys <> Keys.Control AndAlso Control.ModifierKeys <> Keys.Shift Then
            If SelectedHoles.Count > 0 Then
                SelectedHoles.Clear()
            End If
        End If

        For Each kvp_hole In RingsetHolesScreenElement.HoleCenters
            Dim currentHole = kvp_hole.Key
            If blacklistedHoles.Contains(currentHole) Then Continue For
            Dim holeOnScreen As ScreenHole = kvp_hole.Value
            If holeOnScreen Is Nothing Then Continue For

            Dim v_toCenter = VectorF.FromDifferenceOf(location, holeOnScreen.CenterPoint)
            ' The same strict inside-radius test as hover, so the clicked hole matches the hot
            ' one.
            If v_toCenter.Length() < holeOnScreen.Radius Then

                If SelectedHoles.Contains(currentHole) Then
                    SelectedHoles.Remove(currentHole)
                Else
                    SelectedHoles.Add(currentHole)
                End If

                Return True
            End If
        Next

        Return False
    End Function

    Private Sub HandleRingMouseDown(e As MouseEventArgs, viewport As Viewport)
        ' Only left clicks can raise RingClicked.
        If viewport Is Nothing OrElse RingsetRingsScreenElement Is Nothing OrElse e.Button <> MouseButtons.Left Then
            Exit Sub
        End If

        Dim location As PointF = e.Location

        For Each r_line In RingsetRingsScreenElement.RingLines
            Dim line = r_line.Value

            ' Uses the same 5 unit tolerance as hover, so a highlighted ring is the one reported.
            ' Only the first matching line raises the event.
            If line.distanceTo(location) < 5 Then
                RaiseEvent RingClicked(Me, New RingClickedEventArgs With {.RingEntity = r_line.Key})
                Exit Sub
            End If
        Next
    End Sub

#End Region


    ''' <summary>
    ''' A hole counts as enclosed when its centre lies inside the rectangle, even if part of the
    ''' circle sticks out.
    ''' </summary>
    Private Sub holeRectangularSelctorOverlay_SelectionRectangleDefined(sender As Object, e As RectangularSelectionOverlay.RectangleDefinedEventArgs)
        Dim rect As RectangleF = e.Rectangle
        Dim holesInRectangle As New List(Of Hole)

        Dim blacklistedHoles As List(Of Hole) = RingsetHolesScreenElement.GetUnavailableHoles()

        For Each kvp_hole In RingsetHolesScreenElement.HoleCenters
            If blacklistedHoles.Contains(kvp_hole.Key) Then Continue For
            If kvp_hole.Value Is Nothing Then Continue For
            If Not rect.Contains(kvp_hole.Value.CenterPoint) Then Continue For
            holesInRectangle.Add(kvp_hole.Key)
        Next

        ' Uses the same modifier rule as mouse down: only Ctrl alone or Shift alone extends the
        ' existing selection.
        If Control.ModifierKeys <> Keys.Control AndAlso Control.ModifierKeys <> Keys.Shift Then
            If SelectedHoles.Count > 0 Then
                SelectedHoles.Clear()
            End If
        End If

        ' ToList evaluates the filter before AddRange runs, so SelectedHoles is not modified while
        ' Where is still reading it. HoleCenters keys are unique, so no hole is added twice.
        SelectedHoles.AddRange(holesInRectangle.Where(Function(h) Not SelectedHoles.Contains(h)).ToList())
    End Sub
End Class
