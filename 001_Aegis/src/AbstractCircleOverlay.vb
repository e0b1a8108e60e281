' Draws circles around screen points, with radii in model units scaled by the viewport, and can
' add a translucent highlight disc. Subclasses implement Draw and set _primaryRadius. For each
' point they project to the screen, they call DrawActiveHighlight and DrawCirclesAroundPoint.
' DisplaySettings must be assigned before these helpers run, because they read it without checking
' for null. The spacing circle uses _primaryRadius, while each extra circle carries its own radius
' and line style.
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports System.Drawing.Drawing2D
Imports UUBase.Rendering
Imports System.Drawing
Imports UUBase.Common.ObjectStyles

Public MustInherit Class AbstractCircleOverlay
    ''' <summary>
    ''' Spacing-circle radius in model units, written by each subclass's Update before drawing.
    ''' </summary>
    Protected _primaryRadius As Double
    Public Property DisplaySettings As CircleOverlayDisplaySettings

    Public MustOverride Sub Draw(g As Graphics, viewport As Viewport)

    Protected Sub DrawCirclesAroundPoint(g As Graphics, scale As Double, point As PointF)
        ' draw central circle radius & any other defined circles of interest
        If DisplaySettings.ShowSpacingCircle Then
            DrawCircle(g, scale, DisplaySettings.DefaultCircleStyle, _primaryRadius, point)
        End If

        For Each circle As CircleSettings In DisplaySettings.Circles
            ' radius circle
            If circle.Enabled Then
                DrawCircle(g, scale, circle.LineStyle, circle.Radius, point)
            End If
        Next
    End Sub

    Protected Sub DrawCircle(g As Graphics, scale As Double, line_style As LineStyle2, radius As Double, point As PointF)
        Dim scaled_radius As Single
        ' Model radius times the viewport scale gives pixels; for example, radius 2.5 at scale 40
        ' gives 100 pixels.
        scaled_radius = Convert.ToSingle(radius * scale)
        Using line_pen As New Pen(line_style.Color, line_style.Thickness) With {.DashStyle = line_style.DashStyle}
            ' The bounding box starts one radius up and left of the point and is two radii wide
            ' and tall, so the ellipse is a circle centred on the point.
            g.DrawSafeEllipse(line_pen, point.X - scaled_radius, point.Y - scaled_radius, 2 * scaled_radius, 2 * scaled_radius)
        End Using
    End Sub

    Protected Sub DrawActiveHighlight(g As Graphics, scale As Double, point As PointF)
        Dim scaled_radius As Single
        If DisplaySettings.ShowSelectedHighlight Then
            scaled_radius = Convert.ToSingle(OutermostRadius() * scale)
            ' An alpha of 40 out of 255 keeps the fill translucent, so lines and circles around it
            ' stay visible.
            Using highlight_brush As New SolidBrush(Color.FromArgb(40, DisplaySettings.HighlightColor))
                g.FillEllipse(highlight_brush, point.X - scaled_radius, point.Y - scaled_radius, 2 * scaled_radius, 2 * scaled_radius)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Returns the largest absolute radius among the spacing circle (only if shown) and every
    ''' configured circle, including disabled ones. For example, with the spacing circle hidden and
    ''' circles of 3 and -5, the result is 5; with nothing configured, it is 0.
    ''' </summary>
    Protected Function OutermostRadius() As Double
        Dim outermost_radius As Double = If(DisplaySettings.ShowSpacingCircle, Math.Abs(_primaryRadius), 0.0)
        If DisplaySettings.Circles IsNot Nothing Then
            For Each circle As CircleSettings In DisplaySettings.Circles
                outermost_radius = Math.Max(outermost_radius, Math.Abs(circle.Radius))
            Next
        End If
        Return outermost_radius
    End Function

End Class
