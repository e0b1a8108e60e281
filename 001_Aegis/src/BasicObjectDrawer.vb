' Draws highlight and marker shapes with GDI+ for polygons, points, segments and polylines, and
' fills, labels, hatches and outlines complex polygons that may have holes. The highlight routines
' share HighlightColors, which turns the hot, selected and focused flags into three colors.
' Overloads that take a Viewport2D or Matrix map model points to device space on a copied array,
' so the caller's point data is left unchanged. The segment and polyline highlights end in
' DrawPolyline, which fills the outer ring of each polygon that the outline builder returns.
' Routines that exclude areas from the clip save the Graphics clip first and restore it before
' returning.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Drawing.Drawing2D
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports UUBase.Common.Math.Geometry.PolylineFExtensions
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles


''' <summary>
''' Holds only shared drawing helpers; the private constructor stops instances from being created.
''' </summary>
Public NotInheritable Class BasicObjectDrawer

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns a fill color for the shape center, a color for the shape rim, and a color for the
    ''' pen or outline. Only the R, G and B channels of the two base colors are read. When alpha
    ''' ends at 0, the three fixed greys below are returned unchanged.
    ''' </summary>
    Private Shared Function HighlightColors(hot As Boolean, selected As Boolean, focused As Boolean
                                           ) As Tuple(Of Color, Color, Color)

        Dim fillPathColor As Color = Color.FromArgb(16767305)
        Dim fillPathColor2 As Color = Color.FromArgb(12493678)
        ' Each channel of the first base color is raised by 30 and clamped at 255, giving a
        ' lighter variant for the center color.
        Dim fillPathColorHot As Color = Color.FromArgb(255, Math.Min(255, fillPathColor.R + 30),
                                                       Math.Min(255, fillPathColor.G + 30),
                                                       Math.Min(255, fillPathColor.B + 30))

        Dim alpha As Integer = 255
        Dim colorLower1 As Color = Color.FromArgb(255, 250, 250, 250)
        Dim colorUpper1 As Color = Color.FromArgb(255, 229, 229, 229)
        Dim colorLower2 As Color = Color.FromArgb(255, 217, 217, 217)

        ' The flags map to an alpha: hot and selected give 255; hot alone gives 96; not hot but
        ' focused gives 160; otherwise 0. Selected only matters when hot is set.
        If hot And selected Then
            alpha = 255
        ElseIf Not hot Then
            If focused Then
                alpha = 160
            Else
                alpha = 0
            End If
        Else
            alpha = 96
        End If

        ' The center and pen colors are 64 more opaque than the rim, clamped at 255. For example,
        ' alpha 96 gives 160 for those two and 96 for the rim, and alpha 255 gives 255 for all
        ' three.
        If alpha > 0 Then
            colorLower1 = Color.FromArgb(If(alpha + 64 >= 255, 255, alpha + 64),
                                         fillPathColorHot.R, fillPathColorHot.G, fillPathColorHot.B)
            colorUpper1 = Color.FromArgb(alpha, fillPathColor.R, fillPathColor.G, fillPathColor.B)
            colorLower2 = Color.FromArgb(If(alpha + 64 >= 255, 255, alpha + 64),
                                         fillPathColor2.R, fillPathColor2.G, fillPathColor2.B)
        End If

        Return New Tuple(Of Color, Color, Color)(colorLower1, colorUpper1, colorLower2)
    End Function


    ''' <summary>
    ''' Draws a rounded band around the polygon, offset outward by radius, filled with a radial
    ''' gradient. Item3 is the pen color, Item1 the center and Item2 the rim.
    ''' </summary>
    Public Shared Sub HighlightPolygon(g As Graphics, points As PointF(), hot As Boolean, selected As Boolean,
                                       focused As Boolean, radius As Single)

        Dim fillColors = HighlightColors(hot, selected, focused)

        Dim outlinePen As Pen = New Pen(fillColors.Item3, 1.0F)

        Try
            ' A closed ring repeats its first point at the end. That point is dropped, for example
            ' five points become four, so the wrap-around below does not create a zero-length
            ' edge.
            If points.Last() = points(0) Then
                Dim pointsCopy As PointF() = New PointF(points.Count - 2) {}
                Array.Copy(points, pointsCopy, points.Count - 1)
                points = pointsCopy
            End If

            Using path As GraphicsPath = New GraphicsPath()

                Dim cp As Single = 0.5F
                Dim numberOfPoints As Integer = points.Count

                ' Each pass adds one edge shifted by radius along its perpendicular. It then adds
                ' a Bezier corner at the shared vertex that joins this edge's offset to the next
                ' edge's offset. Mod wraps the last edges back to the start.
                For i = 0 To points.Count - 1
                    Dim pt1 As PointF = points(i)
                    Dim pt2 As PointF = points((i + 1) Mod numberOfPoints)
                    Dim pt3 As PointF = points((i + 2) Mod numberOfPoints)

                    Dim d1 As VectorF = VectorF.FromDifferenceOf(pt2, pt1)
                    Dim u1 As VectorF = d1.Norm()
                    Dim p1 As VectorF = radius * u1.Perp()

                    path.AddLine(pt1 + p1, pt2 + p1)

                    Dim d2 As VectorF = VectorF.FromDifferenceOf(pt3, pt2)
                    Dim u2 As VectorF = d2.Norm()
                    Dim p2 As VectorF = radius * u2.Perp()

                    ' The inner control points lie cp times radius along each edge direction. With
                    ' radius 10, they sit 5 units past the end of the first offset edge and 5
                    ' units before the start of the next.
                    path.AddBezier(pt2 + p1, pt2 + p1 + cp * radius * u1, pt2 + p2 - cp * radius * u2,
                                   pt2 + p2)
                Next

                Using origPath As GraphicsPath = New GraphicsPath()
                    origPath.AddClosedCurve(points)

                    Using brush As PathGradientBrush = New PathGradientBrush(path)
                        brush.CenterColor = fillColors.Item1

                        brush.SurroundColors = New Color() {fillColors.Item2}
                        ' The center color stays solid over 80 percent of the path's extent before
                        ' it blends into the rim color.
                        brush.FocusScales = New PointF(0.8F, 0.8F)

                        ' The outline is drawn before the fill, so the fill covers the inner half
                        ' of the one-pixel outline.
                        g.DrawPath(outlinePen, path)
                        g.FillPath(brush, path)
                    End Using
                End Using
            End Using
        Finally
            outlinePen.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Draws a circle of the given radius around the point. It fills the circle with a bell-shaped
    ''' gradient from the center color to the rim color, then outlines it in the pen color.
    ''' </summary>
    Public Shared Sub HighlightPoint(g As Graphics, point As PointF, hot As Boolean, selected As Boolean,
                                     focused As Boolean, radius As Single)

        Dim fillColors As Tuple(Of Color, Color, Color) = HighlightColors(hot, selected, focused)


        Dim outlinePen As Pen = New Pen(fillColors.Item3, 1.0F)

        Try
            Using fillPathPoints As GraphicsPath = New GraphicsPath()
                fillPathPoints.AddEllipse(point.X - radius, point.Y - radius, 2 * radius, 2 * radius)

                Using brush As PathGradientBrush = New PathGradientBrush(fillPathPoints)
                    ' The gradient center is set to the point itself, which is also the circle's
                    ' center.
                    brush.CenterPoint = point
                    brush.CenterColor = fillColors.Item1

                    brush.SurroundColors = New Color() {fillColors.Item2}
                    ' Focus 1 puts the full center color at the gradient center, and the color
                    ' falls off toward the rim along a bell curve.
                    brush.SetSigmaBellShape(1.0F, 1.0F)

                    g.FillPath(brush, fillPathPoints)
                End Using

                ' Unlike the polygon highlight, the outline is drawn after the fill, so it stays
                ' fully visible.
                g.DrawPath(outlinePen, fillPathPoints)
            End Using
        Finally
            outlinePen.Dispose()
        End Try
    End Sub


    Public Shared Sub highlightSegment(g As Graphics, segment As LineSegmentF, hot As Boolean, selected As Boolean, focused As Boolean, radius As Single)
        ' The segment becomes a two-point polyline with no associated object. The overload without
        ' a viewport is used, so the segment's coordinates are drawn as given.
        Dim polyline As PolylineF = New PolylineF(New PointF() {segment.P1, segment.P2}.ToList(), Nothing)
        BasicObjectDrawer.highlightPolyline(g, polyline, hot, selected, focused, radius)
    End Sub

    ''' <summary>
    ''' Draws a fixed-size marker of 5 device pixels radius at the mapped point, whatever the zoom
    ''' level. It returns early if there is no viewport or matrix, or if either coordinate is NaN.
    ''' </summary>
    Public Shared Sub DrawGlyph(g As Graphics, point As PointF, hot As Boolean, col As Color, viewport As Viewport2D)

        If viewport Is Nothing OrElse viewport.Matrix Is Nothing OrElse Single.IsNaN(point.X) Then
            Return
        End If

        If Single.IsNaN(point.Y) Then
            Return
        End If

        Const RADIUS_DEVICE_SPACE As Integer = 5
        Try
            ' The outline color halves each channel of col, and the top color adds 128 to each
            ' channel, clamped at 255. For example, (200, 100, 0) gives (100, 50, 0) and (255,
            ' 228, 128).
            Dim colorLower As Color = Color.FromArgb(255, col.R \ 2, col.G \ 2, col.B \ 2)
            Dim colorUpper As Color = Color.FromArgb(255, Math.Min(255, col.R + 128), Math.Min(255, col.G + 128),
                                                     Math.Min(255, col.B + 128))
            Dim fill As Color = col

            Dim tmpArray As PointF() = New PointF() {point}
            viewport.Matrix.TransformPoints(tmpArray)

            ' When hot, the colors shift brighter: the body blends from white to the lightened
            ' color, and the outline uses the base color.
            If hot Then
                fill = colorUpper
                colorUpper = Color.White
                colorLower = col
            End If

            ' CInt rounds the mapped center to whole pixels. A center at (100.4, 50.6) gives a 10
            ' by 10 box starting at (95, 46).
            Dim r As Rectangle = New Rectangle(CInt(tmpArray(0).X - RADIUS_DEVICE_SPACE),
                                               CInt(tmpArray(0).Y - RADIUS_DEVICE_SPACE),
                                               2 * RADIUS_DEVICE_SPACE, 2 * RADIUS_DEVICE_SPACE)

            If r.IsValid() Then
                ' At 90 degrees the gradient runs from colorUpper at the top to the fill color at
                ' the bottom.
                Using brush As LinearGradientBrush = New LinearGradientBrush(r, colorUpper, fill, 90.0F)
                    g.FillEllipse(brush, r)
                End Using

                Using outlinePen As Pen = New Pen(colorLower)
                    g.DrawSafeEllipse(outlinePen, r)
                End Using
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Maps the polyline through the viewport matrix into device space and highlights the mapped
    ''' copy. The associated object is kept on the copy.
    ''' </summary>
    Public Shared Sub highlightPolyline(g As Graphics, polyline As PolylineF, hot As Boolean, selected As Boolean,
                                        focused As Boolean, radius As Single, viewport As Viewport2D)

        If viewport Is Nothing Then
            Return
        End If

        If polyline Is Nothing OrElse viewport.Matrix Is Nothing Then
            Return
        End If

        Dim polyPoints As PointF() = polyline.Points.ToArray()
        ' The transform rewrites the array in place. The array is a copy of the points, so the
        ' source polyline keeps its model coordinates.
        viewport.Matrix.TransformPoints(polyPoints)

        Dim poly As PolylineF = New PolylineF(polyPoints.ToList(), polyline.AssociatedObject)
        highlightPolyline(g, poly, hot, selected, focused, radius)
    End Sub

    ''' <summary>
    ''' Highlights a polyline already in device space. It returns without drawing for fewer than two
    ''' points, a NaN length, or a radius that is NaN, infinite or below 0.00001.
    ''' </summary>
    Public Shared Sub highlightPolyline(g As Graphics, polyline As PolylineF, hot As Boolean, selected As Boolean,
                                        focused As Boolean, radius As Single)

        Try
            If polyline Is Nothing Then
                Return
            End If

            If polyline.Points Is Nothing OrElse polyline.Points.Count <= 1 Then
                Return
            End If

            If Double.IsNaN(polyline.Length) Then
                Return
            End If

            If Double.IsNaN(radius) OrElse Double.IsInfinity(radius) OrElse radius < 0.00001 Then
                Return
            End If

            Dim penColors As Tuple(Of Color, Color, Color) = HighlightColors(hot, selected, focused)
            ' The center highlight color becomes the outline pen and the rim color becomes the
            ' fill; the third color is not used here. End caps are requested, so the band is
            ' closed at both ends.
            DrawPolyline(g, polyline, radius, penColors.Item1, penColors.Item2, True)
        Catch ex As Exception
            ' Callers receive a plain Exception that carries only the original message, not its
            ' type or stack trace.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an outline of half-width radius around the polyline and paints each resulting
    ''' polygon. Only the outer ring of each polygon is filled and stroked; holes are not drawn.
    ''' </summary>
    Public Shared Sub DrawPolyline(g As Graphics, polyline As PolylineF, radius As Single, colorOutside As Color,
                                   colorInside As Color, Optional withEndCaps As Boolean = False)

        Try
            Dim polygons As List(Of ComplexPolygonF) = polyline.CreatePolylineOutline(radius, withEndCaps)
            If polygons Is Nothing Then
                Return
            End If


            Using brush As SolidBrush = New SolidBrush(colorInside)
                ' A width of 0.001 makes GDI+ draw the thinnest line it can.
                Using outlinePen As Pen = New Pen(colorOutside, 0.001F)

                    For Each poly As ComplexPolygonF In polygons
                        Dim points As PointF() = poly.OutsidePolygon.Points.ToArray()
                        g.FillPolygon(brush, points)
                        g.DrawSafePolygon(outlinePen, points)
                    Next
                End Using
            End Using
        Catch ex As ArgumentException
        End Try
    End Sub


    ''' <summary>
    ''' Treats the points as separate segments taken in pairs, (0,1), (2,3) and so on, after mapping
    ''' them through matrix. It draws each segment with the next pen in turn from path_colors.
    ''' </summary>
    Public Shared Sub DrawPointsAsMultiColorPath(g As Graphics, matrix As Matrix, points As List(Of PointF),
                                                 path_colors As List(Of Color), path_thickness As Single,
                                                 dash_style As DashStyle)

        If g IsNot Nothing AndAlso path_colors IsNot Nothing AndAlso path_colors.Count <> 0 AndAlso points IsNot Nothing AndAlso points.Count <> 0 Then
            Dim deviceSpacePoints As PointF() = points.ToArray()
            matrix.TransformPoints(deviceSpacePoints)
            Dim pens As List(Of Pen) = New List(Of Pen)()

            For Each pathColor As Color In path_colors
                Dim linePen As Pen = New Pen(pathColor, path_thickness)
                linePen.DashStyle = dash_style
                pens.Add(linePen)
            Next

            Try
                Dim colorIndex As Integer = 0

                ' A trailing point without a partner is ignored. For example, seven points give
                ' three segments.
                For i = 0 To deviceSpacePoints.Count - 1 Step 2
                    If i + 1 >= deviceSpacePoints.Count Then
                        Exit For
                    End If

                    ' The color index also advances for segments too short to draw. With three
                    ' colors, segments 0 to 4 use colors 0, 1, 2, 0, 1 whether or not any were
                    ' skipped.
                    Dim path_color As Pen = pens(colorIndex Mod pens.Count)
                    Dim distancePoints As Double = Math.Pow(deviceSpacePoints(i).X - deviceSpacePoints(i + 1).X,
                                                            2) +
                                                   Math.Pow(deviceSpacePoints(i).Y - deviceSpacePoints(i + 1).Y,
                                                            2)

                    ' The squared length is compared with 0.000001, so segments shorter than 0.001
                    ' device units are skipped.
                    If distancePoints > 0.000001 Then
                        g.DrawSafeLine(path_color, deviceSpacePoints(i), deviceSpacePoints(i + 1))
                    End If

                    colorIndex += 1
                Next
            Finally

                ' Every pen created above is disposed here, even if drawing throws.
                For Each p As System.Drawing.Pen In pens
                    p.Dispose()
                Next
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Draws the points as separate segments taken in pairs with one pen, after mapping them
    ''' through matrix. A trailing unpaired point is ignored.
    ''' </summary>
    Public Shared Sub DrawPointsAsPath(g As Graphics, matrix As Matrix, points As List(Of PointF),
                                       path_color As Color, path_thickness As Single, dash_style As DashStyle)

        If g Is Nothing OrElse points Is Nothing OrElse points.Count = 0 OrElse matrix Is Nothing Then
            Return
        End If

        Dim deviceSpacePoints As PointF() = points.ToArray()
        matrix.TransformPoints(deviceSpacePoints)
        Dim linePen As Pen = New Pen(path_color, path_thickness)
        linePen.DashStyle = dash_style

        Using linePen
            Dim i As Integer = 0

            While i < deviceSpacePoints.Count()
                ' Returning here still passes through the Using block, so the pen is disposed.
                If i + 1 >= deviceSpacePoints.Count Then
                    Return
                End If

                Dim distancePoints As Double = Math.Pow(deviceSpacePoints(i).X - deviceSpacePoints(i + 1).X, 2) +
                                               Math.Pow(deviceSpacePoints(i).Y - deviceSpacePoints(i + 1).Y, 2)

                If distancePoints > 0.000001 Then
                    g.DrawSafeLine(linePen, deviceSpacePoints(i), deviceSpacePoints(i + 1))
                End If

                i = i + 2
            End While
        End Using
    End Sub

    ''' <summary>
    ''' Paints a polygon with holes in this order: background color, centered label, then hatch
    ''' texture. Areas are excluded from the clip along the way, and the clip is restored at the
    ''' end.
    ''' </summary>
    Public Shared Sub FillComplexPolygon(polygon As ComplexPolygonF, g As Graphics, matrix As Matrix,
                                         style As PolygonStyle)

        If g Is Nothing OrElse polygon Is Nothing OrElse style Is Nothing Then
            Return
        End If

        ' Reading Graphics.Clip returns a separate Region, which is kept so the original clip can
        ' be put back and then released.
        Dim clipArea As Region = g.Clip

        ' Excluding every hole from the clip before any fill means neither the background nor the
        ' hatch paints inside a hole.
        If polygon.PolygonHoles IsNot Nothing Then
            For Each hole As PolygonF In polygon.PolygonHoles
                Using holePath As GraphicsPath = New GraphicsPath()
                    Dim holePoints As PointF() = hole.Points.ToArray()

                    matrix.TransformPoints(holePoints)
                    holePath.AddPolygon(holePoints)

                    Using holeRegion As Region = New Region(holePath)
                        g.SetClip(holeRegion, CombineMode.Exclude)
                    End Using
                End Using
            Next
        End If

        Dim outlinePoints As PointF() = polygon.OutsidePolygon.Points.ToArray()
        matrix.TransformPoints(outlinePoints)

        ' The background is only filled when its color is not fully transparent. Alternate fill
        ' mode also leaves self-overlapping parts of the ring unfilled.
        If style.BackgroundColor.A > 0 Then
            Using brush As SolidBrush = New SolidBrush(style.BackgroundColor)
                g.FillPolygon(brush, outlinePoints, FillMode.Alternate)
            End Using
        End If

        ' The label is centered on the bounding box of the device-space outline, not on the
        ' polygon's centroid.
        If Not String.IsNullOrWhiteSpace(style.Label.Text) AndAlso style.Label.TextStyle.TextColor.A > 0 Then
            Dim labelSize As SizeF = g.MeasureString(style.Label.Text, style.Label.TextStyle.TextFont)

            Dim box As AxisAlignedBoundingBoxF = New AxisAlignedBoundingBoxF(outlinePoints.ToList())
            Dim center As PointF = box.ComputeCenter()

            Dim rect As RectangleF = New RectangleF(center.X - labelSize.Width / 2, center.Y - labelSize.Height / 2,
                                                    labelSize.Width, labelSize.Height)

            Using labelBrush As SolidBrush = New SolidBrush(style.Label.TextStyle.TextColor)
                g.DrawString(style.Label.Text, style.Label.TextStyle.TextFont, labelBrush, rect)
            End Using

            ' The label's box is excluded after the background has been filled but before the
            ' hatch, so the hatch does not draw over the text.
            Using labelRegion As Region = New Region(rect)
                g.SetClip(labelRegion, CombineMode.Exclude)
            End Using
        End If

        If style.Hatch IsNot Nothing Then
            Dim hatchBrush As TextureBrush = New TextureBrush(style.Fill.DrawingPattern)

            Using hatchBrush
                ' Tile mode repeats the pattern image across the whole polygon.
                hatchBrush.WrapMode = WrapMode.Tile
                g.FillPolygon(hatchBrush, outlinePoints, FillMode.Alternate)
            End Using
        End If

        ' Restoring the saved clip removes the hole and label exclusions, so later drawing on this
        ' Graphics is not affected.
        g.Clip = clipArea
        clipArea.Dispose()
    End Sub

    ''' <summary>
    ''' Strokes the outer ring and every hole ring of a polygon in device space with one pen. The
    ''' pen takes its color, thickness and dash style from the line style and uses round joins.
    ''' </summary>
    Public Shared Sub OutlineComplexPolygon(polygon As ComplexPolygonF, g As Graphics, matrix As Matrix, style As LineStyle2)

        If g Is Nothing Then
            Return
        End If

        If polygon IsNot Nothing AndAlso style IsNot Nothing Then
            Dim clipArea As Region = g.Clip
            Dim outlinePen As Pen = New Pen(style.Color, style.Thickness)

            With outlinePen
                .DashStyle = style.DashStyle
                .LineJoin = LineJoin.Round
            End With

            Using outlinePen
                If polygon.PolygonHoles IsNot Nothing Then
                    For Each hole As PolygonF In polygon.PolygonHoles
                        Using holePath As GraphicsPath = New GraphicsPath()
                            Dim holePoints As PointF() = hole.Points.ToArray()
                            matrix.TransformPoints(holePoints)
                            holePath.AddPolygon(holePoints)
                            g.DrawSafePolygon(outlinePen, holePoints)
                        End Using
                    Next
                End If

                Dim outlinePoints As PointF() = polygon.OutsidePolygon.Points.ToArray()
                matrix.TransformPoints(outlinePoints)
                ' The outer ring is stroked last, so it is drawn over any hole outline that
                ' touches it.
                g.DrawSafePolygon(outlinePen, outlinePoints)
            End Using

            g.Clip = clipArea
            clipArea.Dispose()
        End If
    End Sub

End Class
