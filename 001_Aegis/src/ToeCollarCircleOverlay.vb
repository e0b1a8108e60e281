' Draws spacing circles around either the toes or the collars of holes, a choice fixed at
' construction, using the toe spacing as the spacing-circle radius. Each hole point is projected
' through the plane and viewport to screen coordinates before circles are drawn around it. Update
' sets the spacing, the selected hole and the drag state. Draw covers every hole when set to draw
' all; otherwise it draws only the selected hole, and only while dragging. The selected point's
' highlight is drawn before the circles.
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Core
Imports UUBase.Rendering
Imports System.Drawing
Imports System.Collections.Generic

Public Class ToeCollarCircleOverlay
    Inherits AbstractCircleOverlay

    Public Enum DrawPoint
        Toe = 0
        Collar = 1
    End Enum

    Private _holes As List(Of Hole)
    Private _plane As CoordinatePlane3
    Private _selected_hole As Hole
    Private _is_dragging As Boolean
    Private _draw_point As DrawPoint

    Public Sub New(holes As List(Of Hole), plane As CoordinatePlane3, drawPoint As DrawPoint)
        _holes = holes
        _plane = plane
        _draw_point = drawPoint
    End Sub

    Public Overrides Sub Draw(g As Graphics, viewport As Viewport)
        If DisplaySettings IsNot Nothing AndAlso (DisplaySettings.DrawCirclesForAllElements OrElse _is_dragging) Then
            ' When not drawing all, the selected hole is wrapped in a one-item list; it may be
            ' Nothing, which the loop skips.
            Dim holes As List(Of Hole) = If(DisplaySettings.DrawCirclesForAllElements, _holes, New List(Of Hole)(New Hole() {_selected_hole}))

            If _selected_hole IsNot Nothing Then
                ' The same toe-or-collar choice drives both the highlight and the circles, so they
                ' always mark the same point.
                If _draw_point = DrawPoint.Toe Then
                    Dim selected_toe_screen As PointF = WorldCoordinates.Project_To_Screen(_selected_hole.Toe, _plane, viewport)
                    DrawActiveHighlight(g, viewport.Scale, selected_toe_screen)
                Else
                    Dim selected_collar_screen As PointF = WorldCoordinates.Project_To_Screen(_selected_hole.Collar, _plane, viewport)
                    DrawActiveHighlight(g, viewport.Scale, selected_collar_screen)
                End If
            End If

            For Each current_hole As Hole In holes
                If current_hole Is Nothing Then Continue For
                If _draw_point = DrawPoint.Toe Then
                    Dim toe_screen As PointF = WorldCoordinates.Project_To_Screen(current_hole.Toe, _plane, viewport)
                    DrawCirclesAroundPoint(g, viewport.Scale, toe_screen)
                Else
                    Dim collar_screen As PointF = WorldCoordinates.Project_To_Screen(current_hole.Collar, _plane, viewport)
                    DrawCirclesAroundPoint(g, viewport.Scale, collar_screen)
                End If
            Next
        End If
    End Sub

    Public Sub Update(actual_toe_spacing As Double, selected_hole As Hole, dragging As Boolean)
        ' The toe spacing becomes the radius even when collar points are being drawn.
        _primaryRadius = actual_toe_spacing
        _is_dragging = dragging
        _selected_hole = selected_hole
    End Sub
End Class
