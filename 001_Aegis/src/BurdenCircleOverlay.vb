' Draws spacing circles around both endpoints of ring line segments, using the burden as the
' spacing-circle radius. Callers pass the burden, the current ring segment and the drag state
' through Update before Draw. Draw covers every segment given to the constructor when set to draw
' all; otherwise it draws only the current segment, and only while dragging. The current segment's
' endpoints are highlighted first, so the circles are drawn over the fill.
Imports UUBase.Common.Math.Geometry
Imports System.Drawing
Imports UUBase.Rendering
Imports System.Collections.Generic

Public Class BurdenCircleOverlay
    Inherits AbstractCircleOverlay

    ''' <summary>
    ''' The caller's list is held by reference, so later changes to it appear on the next Draw.
    ''' </summary>
    Private _ring_lines As List(Of LineSegmentF)
    Private _current_ring As LineSegmentF
    Private _is_dragging As Boolean

    Public Sub New(ring_lines As List(Of LineSegmentF))
        _ring_lines = ring_lines
    End Sub

    Public Overrides Sub Draw(g As Graphics, viewport As Viewport)
        If DisplaySettings IsNot Nothing AndAlso (DisplaySettings.DrawCirclesForAllElements OrElse _is_dragging) Then
            ' When not drawing all, the current segment is wrapped in a one-item list so the loop
            ' below handles both cases.
            Dim lines As List(Of LineSegmentF) = If(DisplaySettings.DrawCirclesForAllElements, _ring_lines, New List(Of LineSegmentF)(New LineSegmentF() {_current_ring}))

            ' The highlight is skipped when no current ring segment has been set.
            If Not _current_ring.IsNull Then
                Dim p1 As PointF = viewport.Model2DToScreen(_current_ring.P1)
                Dim p2 As PointF = viewport.Model2DToScreen(_current_ring.P2)
                DrawActiveHighlight(g, viewport.Scale, p1)
                DrawActiveHighlight(g, viewport.Scale, p2)
            End If

            For Each ln As LineSegmentF In lines
                Dim start_screen As PointF = viewport.Model2DToScreen(ln.P1)
                Dim end_screen As PointF = viewport.Model2DToScreen(ln.P2)
                DrawCirclesAroundPoint(g, viewport.Scale, start_screen)
                DrawCirclesAroundPoint(g, viewport.Scale, end_screen)
            Next
        End If
    End Sub

    Public Sub Update(actual_burden As Double, current_ring As LineSegmentF, dragging As Boolean)
        _primaryRadius = actual_burden
        _is_dragging = dragging
        _current_ring = current_ring
    End Sub
End Class
