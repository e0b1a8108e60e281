' Builds and draws a coordinate grid over a 3D view projected to the screen. SetupGridlines works
' one world axis at a time. It lays parallel planes at minor and major step positions along the
' axis, cuts each plane against ViewingPlane to get a line, and clips that line to the bounding
' box of ViewQuad to get a 3D segment. ViewQuad, ViewingPlane and GridSettings must be set before
' SetupGridlines runs, and SetupGridlines must run before Draw. Draw projects the cached segments
' to 2D, orders their endpoints and places value labels on major lines near the view rectangle's
' edges. GridLineAxisPlane and GridLineAxisIntersectionLine carry each plane or line through this
' pipeline along with its major flag and axis value.
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math
Imports calmeZo.Utilities.Extensions.SystemGraphics
Public Class GridOverlayRenderer
    ''' <summary>
    ''' Per-axis segment caches filled only by SetupGridlines. They stay Nothing until it runs, and
    ''' DrawGridLines then draws nothing for that axis.
    ''' </summary>
    Private m_GridlinesX As List(Of ViewingPlaneGridLineSegment)
    Private m_GridlinesY As List(Of ViewingPlaneGridLineSegment)
    Private m_GridlinesZ As List(Of ViewingPlaneGridLineSegment)
    Public Property GridSettings As GridDisplaySettings
    Public Property ViewingPlane As Plane3
    ''' <summary>
    ''' Every non-Nothing assignment rebuilds the bounding box from the given points, and
    ''' SetupGridlines clips against that box. Assigning Nothing keeps the old box but clears
    ''' m_ViewQuad, so SetupGridlines then returns early.
    ''' </summary>
    Public Property ViewQuad As Point3()
        Set(value As Point3())
            If Not value Is Nothing Then
                ' A fresh box is built here so that points from an earlier quad cannot widen the
                ' new extent.
                m_ViewQuadAxisAlignedBoundingBox = New AxisAlignedBoundingBox3()
                For Each p As Point3 In value
                    m_ViewQuadAxisAlignedBoundingBox.Update(p)
                Next
            End If
            m_ViewQuad = value
        End Set
        Get
            Return m_ViewQuad
        End Get
    End Property
    Private m_ViewQuad As Point3()
    Private m_ViewQuadAxisAlignedBoundingBox As AxisAlignedBoundingBox3
    Public Sub SetupGridlines(scale_multiplier As Double)
        ' The early return leaves any previously generated gridline lists in place, so Draw keeps
        ' showing the old grid.
        If ViewQuad Is Nothing OrElse m_ViewQuadAxisAlignedBoundingBox Is Nothing OrElse GridSettings Is Nothing Then Return
        ' Each axis passes its own extent from the box and a unit vector that selects that axis
        ' for placing plane points.
        m_GridlinesX = GenerateGridLines(m_ViewQuadAxisAlignedBoundingBox.XMin,
                                         m_ViewQuadAxisAlignedBoundingBox.XMax,
                                         scale_multiplier,
                                         GridSettings.XAxisDisplaySettings,
                                     New Vector3(1, 0, 0))
        m_GridlinesY = GenerateGridLines(m_ViewQuadAxisAlignedBoundingBox.YMin,
                                         m_ViewQuadAxisAlignedBoundingBox.YMax,
                                         scale_multiplier,
                                         GridSettings.YAxisDisplaySettings,
                                     New Vector3(0, 1, 0))
        m_GridlinesZ = GenerateGridLines(m_ViewQuadAxisAlignedBoundingBox.ZMin,
                                         m_ViewQuadAxisAlignedBoundingBox.ZMax,
                                         scale_multiplier,
                                         GridSettings.ZAxisDisplaySettings,
                                     New Vector3(0, 0, 1))
    End Sub
    ''' <summary>
    ''' Turns the axis's intersection lines into finite segments. Each line is clipped to the view
    ''' quad's bounding box using the first two intersection points returned. A line that meets the
    ''' box at fewer than two points is dropped.
    ''' </summary>
    Private Function GenerateGridLines(axisMin As Double,
                                       axisMax As Double,
                                       scale_multiplier As Double,
                                       axisSettings As AxisDisplaySettings,
                                       intersection_vector As Vector3) As List(Of ViewingPlaneGridLineSegment)
        Dim retVal As List(Of ViewingPlaneGridLineSegment) = New List(Of ViewingPlaneGridLineSegment)
        Dim gridline_intersection_lines = _
            GetGridLineAxisIntersections(axisMin, axisMax, scale_multiplier, axisSettings, intersection_vector)
        If gridline_intersection_lines Is Nothing OrElse gridline_intersection_lines.Count = 0 Then
            Return retVal
        End If
        If m_ViewQuadAxisAlignedBoundingBox Is Nothing Then
            Return retVal
        End If
        For Each gl As GridLineAxisIntersectionLine In gridline_intersection_lines
            Dim intersection_points = Intersections.GetIntersections(gl.Line, m_ViewQuadAxisAlignedBoundingBox)
            If intersection_points IsNot Nothing AndAlso intersection_points.Count >= 2 Then
                Dim gridline_segment As New LineSegment(intersection_points(0), intersection_points(1))
                retVal.Add(New ViewingPlaneGridLineSegment(gridline_segment, gl.IsMajorGridline, gl.Value))
            End If
        Next
        Return retVal
    End Function
    ''' <summary>
    ''' Generates 2 sets of gridlines:
    ''' Set 1: Projections of the lines onto 3 planes defined by the X, Y, and Z axis. 
    ''' Set 2: Lines of intersection between the gridline planes generated above and the viewing plane
    ''' </summary>
    ''' <param name="axisMin">The minimum point on the axis that will need a gridline generated. In XYZ coordinates</param>
    ''' <param name="axisMax">The maximum point on the axis that will need a gridline generated. In XYZ coordinates</param>
    ''' <param name="scale_multiplier">1/scale for geometry data converted to counts for screen in GridOverlayRenderer.</param>
    Private Function GetGridLineAxisIntersections(axisMin As Double, axisMax As Double, scale_multiplier As Double,
                                                  axisSettings As AxisDisplaySettings, intersection_vector As Vector3) As List(Of GridLineAxisIntersectionLine)
        ' Spans of 0.0001 or less yield no gridlines. This also keeps a zero or negative length
        ' away from the Log10 call in GenerateGridLineAxisPlanes.
        Dim axis_length As Double = axisMax - axisMin
        If axis_length > 0.0001 Then
            Dim gridline_axis_planes As List(Of GridLineAxisPlane) =
                GenerateGridLineAxisPlanes(axisMin, axis_length, intersection_vector, axisSettings, scale_multiplier)
            Return FindGridLineAxisIntersectionLines(gridline_axis_planes)
        Else
            Return New List(Of GridLineAxisIntersectionLine)
        End If
    End Function
    ''' <summary>
    ''' Generates a list of planes normal to the axis_vector cross some constant vector and passing through 
    ''' the axis_vector. The list contains a plane for each gridline starting at axis_min to (axis_min + axis_length)
    ''' </summary>
    Private Function GenerateGridLineAxisPlanes(axis_min As Double, axis_length As Double,
                                                axis_vector As Vector3, axisSettings As AxisDisplaySettings,
                                                scale_multiplier As Double) As List(Of GridLineAxisPlane)
        ' Picks the two vectors that are passed with the point to Plane3. The first positive
        ' component of axis_vector decides the branch, so any vector without a positive X or Y
        ' component takes the last branch.
        Dim plane_normal, plane_point_vector As Vector3
        If axis_vector.X > 0 Then
            plane_normal = New Vector3(0, 1, 0)
            plane_point_vector = New Vector3(0, 0, 1)
        ElseIf axis_vector.Y > 0 Then
            plane_normal = New Vector3(1, 0, 0)
            plane_point_vector = New Vector3(0, 0, 1)
        Else
            plane_normal = New Vector3(0, 1, 0)
            plane_point_vector = New Vector3(1, 0, 0)
        End If
        ' The 0.25 shift drops the order by one for lengths from 10^n up to about 1.78×10^n. For
        ' example, with length 150: Log10 is 2.176, minus 0.25 gives 1.926, and the floor is 1, so
        ' the minor step is 1 and the major step is 10. With length 350: the order is 2, the minor
        ' step is 10 and the major step is 100. With length 0.05: the order is -2, the minor step
        ' is 0.001, the major step is 0.01, and fractional_digits is 2.
        Dim auto_step_order As Double = Math.Floor(Math.Log10(axis_length) - 0.25)
        Dim auto_step_gridline As Double = 10 ^ (auto_step_order - 1)
        Dim auto_step_major_gridline As Double = 10 ^ (auto_step_order)
        Dim fractional_digits As Integer = Math.Max(0, CType(Math.Round(-auto_step_order), Integer))

        ' The minor step is doubled at most once. With length 350 and step 10 the ratio is 35, so
        ' the step stays 10. With length 150 and step 1 the ratio is 150, so the step becomes 2,
        ' which still gives 75 lines.
        If (axis_length / auto_step_gridline) > 40 Then
            auto_step_gridline *= 2
        End If

        Dim gridline_axis_planes As New List(Of GridLineAxisPlane)
        ' Manual step sizes are multiplied by scale_multiplier, while automatic steps come
        ' straight from the axis length.
        Dim gridline_step As Double = If(axisSettings.AutomaticStepSize,
                                         auto_step_gridline, axisSettings.StepSize * scale_multiplier)
        Dim major_gridline_step As Double = If(axisSettings.AutomaticStepSize,
                                         auto_step_major_gridline, axisSettings.MajorStep * scale_multiplier)
        ' A minor step below 1e-6, including zero or a negative value, returns an empty list
        ' before the loops below can run with such a step.
        If gridline_step < 0.000001 Then
            Return gridline_axis_planes
        End If
        ' Starts at the first multiple of the step at or above axis_min and stops at the last one
        ' not past the max. For example, with min 13, max 47 and step 10: Ceiling(1.3) is 2, so
        ' the planes sit at 20, 30 and 40.
        For cur_axis_pt As Double = Math.Ceiling(axis_min / gridline_step) * gridline_step To axis_min + axis_length Step gridline_step
            Dim pt As New Point3(axis_vector.X * cur_axis_pt, axis_vector.Y * cur_axis_pt, axis_vector.Z * cur_axis_pt)
            Dim plane As New Plane3(pt, plane_point_vector, plane_normal)
            gridline_axis_planes.Add(New GridLineAxisPlane(plane, False, cur_axis_pt))
        Next
        ' Major planes are added as separate entries. A position that is a multiple of both steps
        ' therefore produces both a minor and a major gridline at the same place.
        For cur_axis_pt As Double = Math.Ceiling(axis_min / major_gridline_step) * major_gridline_step To axis_min + axis_length Step major_gridline_step
            Dim pt As New Point3(axis_vector.X * cur_axis_pt, axis_vector.Y * cur_axis_pt, axis_vector.Z * cur_axis_pt)
            Dim plane As New Plane3(pt, plane_point_vector, plane_normal)
            gridline_axis_planes.Add(New GridLineAxisPlane(plane, True, cur_axis_pt))
        Next
        Return gridline_axis_planes
    End Function
    ''' <summary>
    ''' Cuts each gridline plane with ViewingPlane. Nothing entries are skipped, as are results
    ''' whose point or direction equals the default value. Each kept line carries the plane's major
    ''' flag and axis value forward.
    ''' </summary>
    Private Function FindGridLineAxisIntersectionLines(lst_gridline_axis_planes As List(Of GridLineAxisPlane)) As List(Of GridLineAxisIntersectionLine)
        Dim retVal As New List(Of GridLineAxisIntersectionLine)
        If lst_gridline_axis_planes Is Nothing OrElse lst_gridline_axis_planes.Count = 0 Then
            Return retVal
        End If
        If ViewingPlane Is Nothing Then
            Return retVal
        End If
        For Each ps As GridLineAxisPlane In lst_gridline_axis_planes
            If ps Is Nothing Then Continue For
            Dim intersection_line As Line = Intersections.LineIntersectionBetweenPlanes(ps.Plane, ViewingPlane)
            If intersection_line.Point = Nothing OrElse intersection_line.Direction = Nothing Then Continue For
            retVal.Add(New GridLineAxisIntersectionLine(intersection_line, ps.IsMajorGridline, ps.Value))
        Next
        Return retVal
    End Function
    ''' <summary>
    ''' Returns without drawing if the view rectangle equals the default empty RectangleF or grid
    ''' display is off. Each axis is drawn only when its own ShowAxis flag is set, in X, Y, Z order.
    ''' </summary>
    Public Sub Draw(g As Graphics, matrix As Drawing2D.Matrix, transform As Double(,), view As RectangleF)
        If g Is Nothing OrElse GridSettings Is Nothing OrElse Not GridSettings.ShowGridLines OrElse
            view = Nothing Then Return
        If GridSettings.XAxisDisplaySettings.ShowAxis Then
            DrawGridLines(g, m_GridlinesX, GridSettings.XAxisDisplaySettings, matrix, transform, view)
        End If
        If GridSettings.YAxisDisplaySettings.ShowAxis Then
            DrawGridLines(g, m_GridlinesY, GridSettings.YAxisDisplaySettings, matrix, transform, view)
        End If
        If GridSettings.ZAxisDisplaySettings.ShowAxis Then
            DrawGridLines(g, m_GridlinesZ, GridSettings.ZAxisDisplaySettings, matrix, transform, view)
        End If
    End Sub
    ''' <summary>
    ''' Draws one axis's segments, skipping major or minor lines according to the axis settings.
    ''' Both pens are created once per call and released by the Using blocks.
    ''' </summary>
    Private Sub DrawGridLines(g As Graphics, gridlines As List(Of ViewingPlaneGridLineSegment),
                              axisSettings As AxisDisplaySettings, matrix As Drawing2D.Matrix,
                              transform As Double(,), view As RectangleF)
        If gridlines Is Nothing OrElse gridlines.Count = 0 Then Return
        Using gridline_pen As New Pen(axisSettings.MinorLineStyle.Color, axisSettings.MinorLineStyle.Thickness)
            gridline_pen.DashStyle = axisSettings.MinorLineStyle.DashStyle
            Using grid_major_pen As New Pen(axisSettings.MajorLineStyle.Color, axisSettings.MajorLineStyle.Thickness)
                grid_major_pen.DashStyle = axisSettings.MajorLineStyle.DashStyle
                For Each gl As ViewingPlaneGridLineSegment In gridlines
                    If (gl.IsMajorGridline AndAlso axisSettings.ShowMajorGridLines) OrElse
                        Not gl.IsMajorGridline AndAlso axisSettings.ShowMinorGridLines Then
                        Dim pen As Pen = If(gl.IsMajorGridline, grid_major_pen, gridline_pen)
                        ' Each endpoint is projected with the transform array through To2d, then
                        ' mapped by the matrix. TransformPoints overwrites the array in place.
                        Dim gl_pts() As PointF =
                            {gl.LineSegment.SecondPoint.To2d(transform), gl.LineSegment.Point.To2d(transform)}
                        matrix.TransformPoints(gl_pts)
                        Dim ls As New LineSegmentF(gl_pts(0), gl_pts(1))
                        ' This unit direction only decides the endpoint order in GetTopLeftPoints.
                        Dim mag = Math.Sqrt((ls.Vector.X ^ 2) + (ls.Vector.Y ^ 2))
                        Dim norm_2d As VectorF =
                            New VectorF(ls.Vector.X / mag, ls.Vector.Y / mag).Norm
                        gl_pts = GetTopLeftPoints(gl_pts(0), gl_pts(1), norm_2d)
                        If gl.IsMajorGridline AndAlso axisSettings.ShowGridLabels Then
                            ' The direction is recomputed here because reordering the endpoints
                            ' may have reversed the segment, and the label placement and text
                            ' vector depend on the new direction.
                            ls = New LineSegmentF(gl_pts(0), gl_pts(1))
                            mag = Math.Sqrt((ls.Vector.X ^ 2) + (ls.Vector.Y ^ 2))
                            norm_2d = New VectorF(ls.Vector.X / mag, ls.Vector.Y / mag).Norm
                            Dim text_top_left As PointF = FindClosestPtOnViewQuad(ls, view)
                            ' The text vector runs the measured label width plus 50 along the
                            ' line. When both components are positive it is reversed. For example,
                            ' with direction (0.6, 0.8) and width 30, the vector is 80 × (-0.6,
                            ' -0.8), which is (-48, -64).
                            Dim vTextLength As VectorF = (g.MeasureString(gl.Value.ToString(),
                                axisSettings.LabelTextStyle.TextFont).Width + 50) * norm_2d
                            If norm_2d.X > 0 AndAlso norm_2d.Y > 0 Then
                                vTextLength = (g.MeasureString(gl.Value.ToString(),
                                axisSettings.LabelTextStyle.TextFont).Width + 50) * New VectorF(norm_2d.X * -1, norm_2d.Y * -1)
                            End If
                            Dim text_rounder As Rounding = New Rounding() With {
                                .RoundTo = axisSettings.LabelRounding,
                                .RoundingOption = Rounding.RoundingOptions.Round}
                            If axisSettings.ShowGridLabels Then
                                Using label_brush As New SolidBrush(axisSettings.LabelTextStyle.TextColor)
                                    ' The label is the prefix, then the value (rounded to
                                    ' LabelRounding when ApplyRounding is set, otherwise as plain
                                    ' text), then the suffix. It is drawn along the segment that
                                    ' starts at the edge point.
                                    GDIHelper.DrawTextAlongLine(g,
                                                {text_top_left, New PointF(text_top_left.X + vTextLength.X, text_top_left.Y + vTextLength.Y)},
                                                $"{axisSettings.LabelPrefix}{If(axisSettings.ApplyRounding, text_rounder.RoundToString(gl.Value), gl.Value.ToString())}{axisSettings.LabelSuffix}",
                                                axisSettings.LabelTextStyle.TextFont,
                                                axisSettings.TextOffsetFromLine,
                                                axisSettings.TextAlignment,
                                                label_brush,
                                                axisSettings.TextOffsetAlongLine)
                                End Using
                            End If
                        End If
                        ' The line itself is drawn after its label, so it is painted over any
                        ' label text it crosses.
                        g.DrawSafeLine(pen, gl_pts(0), gl_pts(1))
                    End If
                Next
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Finds where the label line crosses the view rectangle's sides and picks one as the label
    ''' anchor. A vertical line uses the bottom crossing and a horizontal line uses the left
    ''' crossing. A line with positive X and negative Y uses the bottom crossing when it lies within
    ''' the view, otherwise the left one. Any other direction uses the bottom crossing when it lies
    ''' within the view, otherwise the right one.
    ''' </summary>
    Private Function FindClosestPtOnViewQuad(ls As LineSegmentF, view As RectangleF) As PointF
        Dim left_int, right_int, top_int, bottom_int As PointF
        'Check intersection of viewquad and text line.
        Dim rect As RectangleF = view

        ' Define the four sides of the rectangle as line segments
        Dim leftSide As New LineSegmentF(New PointF(rect.Left, rect.Bottom), New PointF(rect.Left, rect.Top))
        Dim rightSide As New LineSegmentF(New PointF(rect.Right, rect.Bottom), New PointF(rect.Right, rect.Top))
        Dim topSide As New LineSegmentF(New PointF(rect.Left, rect.Top), New PointF(rect.Right, rect.Top))
        Dim bottomSide As New LineSegmentF(New PointF(rect.Left, rect.Bottom), New PointF(rect.Right, rect.Bottom))

        left_int = Intersections.GetLineSegFLineSegFContinousIntersection(ls, leftSide)
        right_int = Intersections.GetLineSegFLineSegFContinousIntersection(ls, rightSide)
        top_int = Intersections.GetLineSegFLineSegFContinousIntersection(ls, topSide)
        bottom_int = Intersections.GetLineSegFLineSegFContinousIntersection(ls, bottomSide)
        Dim direction = ls.Vector
        ' For example, direction (3, -4) takes the X>0, Y<0 branch, while direction (3, 4) or (-3,
        ' 4) falls through to the final bottom-or-right check.
        If direction.X = 0 Then
            Return bottom_int
        ElseIf direction.Y = 0 Then
            Return left_int
        ElseIf direction.X > 0 Then
            If direction.Y < 0 Then
                If IsPointInsideView(bottom_int, view) Then
                    Return bottom_int
                Else
                    Return left_int
                End If
            End If
        End If
        'We always want to display the labels on the left side and at the bottom of the grid.
        'If we wrap just to the right-most coordinate on the screen, we would clip the left labels.
        'So what we do is we check of we are to the left or right of the current edge 
        'as well as above or below each edge.
        If IsPointInsideView(bottom_int, view) Then
            Return bottom_int
        Else
            Return right_int
        End If
    End Function
    ''' <summary>
    ''' The rectangle is enlarged by 5 on every side, so edge crossings that land slightly outside
    ''' still count. For example, with a view spanning X from 0 to 100, X=103 counts as inside but
    ''' X=106 does not.
    ''' </summary>
    Private Function IsPointInsideView(pt As PointF, view As RectangleF) As Boolean
        If pt.X <= view.Right + 5 Then
            If pt.X >= view.Left - 5 Then
                If pt.Y <= view.Bottom + 5 Then
                    If pt.Y >= view.Top - 5 Then
                        Return True
                    End If
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Orders two screen points from the line direction's signs. A horizontal direction puts the
    ''' smaller X first. A vertical direction, or one with mixed signs, puts the larger Y first. A
    ''' direction whose components share a sign puts the smaller X first. The And operators evaluate
    ''' both comparisons, with no side effects.
    ''' </summary>
    Private Function GetTopLeftPoints(pt1 As PointF, pt2 As PointF, norm As VectorF) As PointF()

        If norm.Y = 0 Then
            If pt1.X < pt2.X Then
                Return {pt1, pt2}
            Else
                Return {pt2, pt1}
            End If
        ElseIf norm.X = 0 Then
            If pt1.Y > pt2.Y Then
                Return {pt1, pt2}
            Else
                Return {pt2, pt1}
            End If
        ElseIf norm.X > 0 And norm.Y < 0 Then
            If pt1.Y > pt2.Y Then
                Return {pt1, pt2}
            Else
                Return {pt2, pt1}
            End If
        ElseIf norm.X < 0 And norm.Y > 0 Then
            If pt1.Y > pt2.Y Then
                Return {pt1, pt2}
            Else
                Return {pt2, pt1}
            End If
        Else
            If pt1.X < pt2.X Then
                Return {pt1, pt2}
            Else
                Return {pt2, pt1}
            End If
        End If
    End Function
End Class
''' <summary>
''' Holds one gridline plane with its major flag and its coordinate on the axis.
''' GenerateGridLineAxisPlanes builds these, and the value later becomes the label text.
''' </summary>
Public Class GridLineAxisPlane
    Property Plane As Plane3
    Property IsMajorGridline As Boolean
    Property Value As Double

    Public Sub New(plane_ As Plane3, is_major_gridline As Boolean, value As Double)
        Me.Plane = plane_
        Me.IsMajorGridline = is_major_gridline
        Me.Value = value
    End Sub
End Class
''' <summary>
''' Holds the line where a gridline plane meets the viewing plane, carrying the plane's major flag
''' and axis value on to clipping and drawing.
''' </summary>
Public Class GridLineAxisIntersectionLine
    Property Line As Line
    Property IsMajorGridline As Boolean
    Property Value As Double

    Public Sub New(line_ As Line, is_major_gridline As Boolean, value As Double)
        Me.Line = line_
        Me.IsMajorGridline = is_major_gridline
        Me.Value = value
    End Sub
End Class
