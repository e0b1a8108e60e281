Imports System.Drawing.Drawing2D

''' <summary>
''' Drawing helpers shared by the views and report items: text along a line, arrow heads,
''' rectangles from two corners and angle snapping.
''' </summary>
Public NotInheritable Class GDIHelper

    ''' <summary>How a text drawn along a line is turned.</summary>
    Public Enum TextAlignmentOptions
        ''' <summary>Along the line.</summary>
        Aligned
        ''' <summary>Level, whatever the line's direction.</summary>
        Horizontal
        ''' <summary>Upright, reading upwards.</summary>
        Vertical
    End Enum

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Draws a text centred on the middle of a line (the point halfway along the polyline through
    ''' points), moved offset_along_line pixels along it and offset pixels to its left (seen going
    ''' from the first point to the last), turned as alignment says. Brush Nothing writes in black.
    ''' </summary>
    Public Shared Sub DrawTextAlongLine(g As Graphics, points As PointF(), text As String, font As Font, offset As Single,
                                        alignment As TextAlignmentOptions, brush As Brush, offset_along_line As Single)
        If g Is Nothing OrElse points Is Nothing OrElse points.Length < 2 OrElse String.IsNullOrEmpty(text) OrElse font Is Nothing Then Return

        ' The segment that holds the point halfway along the polyline.
        Dim total As Single = 0
        For i = 1 To points.Length - 1
            total += Distance(points(i - 1), points(i))
        Next
        Dim half As Single = total / 2.0F
        Dim startPoint As PointF = points(0), endPoint As PointF = points(1)
        Dim along As Single = 0
        For i = 1 To points.Length - 1
            Dim length = Distance(points(i - 1), points(i))
            startPoint = points(i - 1) : endPoint = points(i)
            If along + length >= half Then Exit For
            along += length
        Next
        Dim segmentLength = Distance(startPoint, endPoint)
        If segmentLength = 0 OrElse Single.IsNaN(segmentLength) Then Return

        Dim ux As Single = (endPoint.X - startPoint.X) / segmentLength
        Dim uy As Single = (endPoint.Y - startPoint.Y) / segmentLength
        Dim t As Single = half - along
        ' The left normal of the direction on a screen whose y grows downwards.
        Dim nx As Single = uy, ny As Single = -ux
        Dim anchor As New PointF(startPoint.X + ux * (t + offset_along_line) + nx * offset,
                                 startPoint.Y + uy * (t + offset_along_line) + ny * offset)

        Dim angle As Single
        Select Case alignment
            Case TextAlignmentOptions.Aligned
                angle = CSng(System.Math.Atan2(uy, ux) * 180.0 / System.Math.PI)
            Case TextAlignmentOptions.Vertical
                angle = -90.0F
            Case Else
                angle = 0.0F
        End Select

        Dim size As SizeF = g.MeasureString(text, font)
        Dim state As GraphicsState = g.Save()
        Try
            g.TranslateTransform(anchor.X, anchor.Y)
            g.RotateTransform(angle)
            g.DrawString(text, font, If(brush, Brushes.Black), -size.Width / 2.0F, -size.Height / 2.0F)
        Finally
            g.Restore(state)
        End Try
    End Sub

    ''' <summary>
    ''' Draws an arrow head at end_point, pointing from start_point to end_point: size pixels long,
    ''' its half width size * flatness / 4; filled, or only outlined.
    ''' </summary>
    Public Shared Sub AddArrowCap(g As Graphics, color As Color, start_point As PointF, end_point As PointF, size As Single, flatness As Single, filled As Boolean)
        If g Is Nothing Then Return
        Dim length = Distance(start_point, end_point)
        If length = 0 OrElse Single.IsNaN(length) OrElse size <= 0 Then Return
        Dim ux As Single = (end_point.X - start_point.X) / length
        Dim uy As Single = (end_point.Y - start_point.Y) / length
        Dim halfWidth As Single = size * flatness / 4.0F
        Dim baseCentre As New PointF(end_point.X - ux * size, end_point.Y - uy * size)
        Dim head As PointF() = {end_point,
                                New PointF(baseCentre.X - uy * halfWidth, baseCentre.Y + ux * halfWidth),
                                New PointF(baseCentre.X + uy * halfWidth, baseCentre.Y - ux * halfWidth)}
        If filled Then
            Using b As New SolidBrush(color)
                g.FillPolygon(b, head)
            End Using
        Else
            Using p As New Pen(color)
                g.DrawPolygon(p, head)
            End Using
        End If
    End Sub

    ''' <summary>The rectangle with two opposite corners at the given points.</summary>
    Public Shared Function RectangleFFromTwoPoints(p1 As PointF, p2 As PointF) As RectangleF
        Return RectangleF.FromLTRB(System.Math.Min(p1.X, p2.X), System.Math.Min(p1.Y, p2.Y), System.Math.Max(p1.X, p2.X), System.Math.Max(p1.Y, p2.Y))
    End Function

    ''' <summary>
    ''' The point as far from origin as point, in the multiple of 45 degrees nearest to the
    ''' direction from origin to point.
    ''' </summary>
    Public Shared Function FindPointSnappedToRegularAngle(point As Point, origin As Point) As PointF
        Dim dx As Double = point.X - origin.X, dy As Double = point.Y - origin.Y
        Dim length As Double = System.Math.Sqrt(dx * dx + dy * dy)
        If length = 0 Then Return point
        Dim stepAngle As Double = System.Math.PI / 4.0
        Dim angle As Double = System.Math.Round(System.Math.Atan2(dy, dx) / stepAngle) * stepAngle
        Return New PointF(CSng(origin.X + length * System.Math.Cos(angle)), CSng(origin.Y + length * System.Math.Sin(angle)))
    End Function

    Private Shared Function Distance(a As PointF, b As PointF) As Single
        Return CSng(System.Math.Sqrt((b.X - a.X) ^ 2 + (b.Y - a.Y) ^ 2))
    End Function

End Class
