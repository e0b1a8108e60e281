' Draws a world-space grid with labels over the viewport. The screen rectangle's corners are
' mapped onto the viewing plane and bounded to find the visible world extent. Minor and major step
' sizes come either from a power of ten of that extent or from each axis's settings. Each axis is
' then walked from the first step multiple inside the extent, and every line's endpoints are
' projected back to the screen. All stepping and labelling run in world units multiplied by
' UnitsPerInch, and positions are divided back before projection. Major-line labels go through
' DrawRangeText, which finds where the line meets the screen edges, and DrawText, which
' temporarily rotates the Graphics transform along the line.
Imports Aegis.Base
Imports Aegis.Common
Imports Aegis.Rendering
Imports Aegis.Rendering.Extensions
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles
Imports UUBase.Common.Settings
Imports UUBase.Rendering

Public Class WorldGridOverlay
    Inherits Rendering.SceneItem

    Public Const PI_DISPLAY_SETTINGS As String = "GridDisplaySettings"
    Private _GridDisplaySettings As GridDisplaySettings
    Public Property GridDisplaySettings() As GridDisplaySettings
        Get
            ' The getter assigns through the property setter, so the first read that creates
            ' defaults also raises a change notification.
            If _GridDisplaySettings Is Nothing Then Me.GridDisplaySettings = New GridDisplaySettings
            Return _GridDisplaySettings
        End Get
        Set(ByVal value As GridDisplaySettings)
            ' Equals with two arguments treats the same reference, or a value whose own Equals
            ' reports equality, as unchanged, and then no notification is raised.
            If Equals(value, _GridDisplaySettings) Then Return
            _GridDisplaySettings = value
            OnPropertyChanged("GridDisplaySettings")
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics, ByVal viewport As UUBase.Rendering.Viewport, ByVal viewing_plane As UUBase.Common.Math.Geometry.CoordinatePlane3, ByVal project_uses_base_units As Boolean)
        ' This is the largest number of minor steps allowed across the longer view dimension
        ' before the automatic minor step is doubled.
        Const FUDGE_FACTOR As Integer = 40
        If GridDisplaySettings IsNot Nothing AndAlso GridDisplaySettings.ShowGridLines Then
            ' When base units are not used, this is the result of converting one inch to
            ' millimetres. World coordinates and typed step sizes are scaled by it so that the
            ' steps and labels share one unit.
            Dim UnitsPerInch = If(project_uses_base_units, 1.0, Units.Length.Convert(1, Units.Length.Unit.Inch, Units.Length.Unit.Millimeter))
            '2) Viewport screen display rectangle, use to determine world limits of view
            Dim rect As RectangleF = viewport.ScreenRectangle
            ' All four corners are mapped, not just two, because a rotated or tilted viewing plane
            ' need not turn the screen rectangle into an axis-aligned world rectangle.
            Dim tl As PointF = rect.Location
            Dim tr As PointF = New PointF(rect.Location.X + rect.Width, rect.Location.Y)
            Dim br As PointF = New PointF(rect.Location.X + rect.Width, rect.Location.Y + rect.Height)
            Dim bl As PointF = New PointF(rect.Location.X, rect.Location.Y + rect.Height)

            '3) get screen rectangle in world coordinates
            Dim tl_world As Point3 = ScreenCoordinates.To_World(viewport, viewing_plane, tl)
            Dim tr_world As Point3 = ScreenCoordinates.To_World(viewport, viewing_plane, tr)
            Dim br_world As Point3 = ScreenCoordinates.To_World(viewport, viewing_plane, br)
            Dim bl_world As Point3 = ScreenCoordinates.To_World(viewport, viewing_plane, bl)

            '4) Find min, max x,y coordinates
            Dim bounding_box = New List(Of Point3)({tl_world, tr_world, br_world, bl_world}).boundingBox
            ' Item1 of the bounding box is used as the lower corner and Item2 as the upper corner.
            ' Width and height are their differences in scaled units.
            Dim MinWorldX As Double = bounding_box.Item1.x * UnitsPerInch
            Dim viewWidth = bounding_box.Item2.x * UnitsPerInch - MinWorldX
            Dim MinWorldY As Double = bounding_box.Item1.y * UnitsPerInch
            Dim viewHeight = bounding_box.Item2.y * UnitsPerInch - MinWorldY
            '5) Get gridsize and interval
            Dim logDist As Double = System.Math.Floor(System.Math.Log10(Math.Min(viewWidth, viewHeight)) - 0.25)
            ' A zero smaller extent gives Log10 = -Infinity, which Floor keeps, so the exponent
            ' falls back to 1 and the steps become 1 and 10.
            If Double.IsInfinity(logDist) Then logDist = 1
            ' calculate step size, lower and upper grid size
            Dim PrimaryStep = Math.Pow(10, logDist - 1)
            Dim SecondaryStep = Math.Pow(10, logDist)
            ' The step is doubled only once. For example, 300 / 1 = 300 is greater than 40, so the
            ' step becomes 2, yet that still gives about 150 minor lines.
            If Math.Max(viewWidth, viewHeight) / PrimaryStep > FUDGE_FACTOR Then PrimaryStep *= 2

            '--------------------------------- X axis ----------------------------
            '6) Draw gridlines
            Dim SmallXStep = If(GridDisplaySettings.XAxisDisplaySettings.AutomaticStepSize, PrimaryStep, GridDisplaySettings.XAxisDisplaySettings.StepSize * UnitsPerInch)
            Dim BigXStep = If(GridDisplaySettings.XAxisDisplaySettings.AutomaticStepSize, SecondaryStep, GridDisplaySettings.XAxisDisplaySettings.MajorStep * UnitsPerInch)

            ' This rounding is used only for labels, and only when NoRounding is off.
            Dim XRounding As New Rounding(Rounding.RoundingOptions.LeadingZeros, GridDisplaySettings.XAxisDisplaySettings.LabelRounding)
            ' Tiny steps, automatic or typed, would make the loops below run almost without end. This
            ' return also skips the Y axis.
            If Math.Min(SmallXStep, BigXStep) < 0.000001 Then Return

            ' Turning off ShowAxis skips every X line and label, but the Y axis below still runs.
            If GridDisplaySettings.XAxisDisplaySettings.ShowAxis Then
                ' Both pens are disposed at End Using, so they must not be kept beyond this block.
                Using MinorLinePen As New Pen(GridDisplaySettings.XAxisDisplaySettings.MinorLineStyle.Color, GridDisplaySettings.XAxisDisplaySettings.MinorLineStyle.Thickness) With {.DashStyle = GridDisplaySettings.XAxisDisplaySettings.MinorLineStyle.DashStyle},
                      MajorLinePen As New Pen(GridDisplaySettings.XAxisDisplaySettings.MajorLineStyle.Color, GridDisplaySettings.XAxisDisplaySettings.MajorLineStyle.Thickness) With {.DashStyle = GridDisplaySettings.XAxisDisplaySettings.MajorLineStyle.DashStyle}
                    'draw on xAxis
                    If (viewWidth > 0.0001) Then
                        ' Ceiling selects the first multiple of the step that is not below the
                        ' left edge. For example, MinWorldX = -23 with step 10 gives Ceiling(-2.3)
                        ' = -2, so the first line is at -20.
                        Dim FirstX As Double = Math.Ceiling(MinWorldX / SmallXStep) * SmallXStep
                        'draw small marker
                        If GridDisplaySettings.XAxisDisplaySettings.ShowMinorGridLines Then
                            ' The limit of a For loop is evaluated once and is inclusive. Because
                            ' the Double counter accumulates by addition, a line that falls
                            ' exactly on the edge can be gained or lost through rounding.
                            For nextXinWorld As Double = FirstX To MinWorldX + viewWidth Step SmallXStep
                                ' Positions are divided back by UnitsPerInch because projection
                                ' works in world units. Each line spans the full bounding-box
                                ' height, which can reach past the screen when the plane is
                                ' rotated.
                                Dim WorldFrom As New Point3(nextXinWorld / UnitsPerInch, MinWorldY / UnitsPerInch, 0)
                                Dim WorldTo As New Point3(nextXinWorld / UnitsPerInch, (MinWorldY + viewHeight) / UnitsPerInch, 0)
                                Dim ScreenFrom = WorldCoordinates.Project_To_Screen(WorldFrom, viewing_plane, viewport)
                                Dim ScreenTo = WorldCoordinates.Project_To_Screen(WorldTo, viewing_plane, viewport)
                                Dim screen_points = New PointF() {ScreenFrom, ScreenTo}
                                g.DrawSafeLine(MinorLinePen, screen_points(0), screen_points(1))
                            Next
                        End If

                        'draw primary grid lines
                        FirstX = Math.Ceiling(MinWorldX / BigXStep) * BigXStep
                        ' Major lines are walked separately from minor lines, so where the two
                        ' coincide both are drawn, with the major line over the minor one.
                        For nextXinWorld As Double = FirstX To MinWorldX + viewWidth Step BigXStep
                            Dim WorldFrom As New Point3(nextXinWorld / UnitsPerInch, MinWorldY / UnitsPerInch, 0)
                            Dim WorldTo As New Point3(nextXinWorld / UnitsPerInch, (MinWorldY + viewHeight) / UnitsPerInch, 0)
                            Dim ScreenFrom = WorldCoordinates.Project_To_Screen(WorldFrom, viewing_plane, viewport)
                            Dim ScreenTo = WorldCoordinates.Project_To_Screen(WorldTo, viewing_plane, viewport)
                            Dim screen_points = New PointF() {ScreenFrom, ScreenTo}
                            ' Labels below are still drawn when ShowMajorGridLines is off, because
                            ' only the line itself depends on that flag.
                            If (GridDisplaySettings.XAxisDisplaySettings.ShowMajorGridLines) Then g.DrawSafeLine(MajorLinePen, screen_points(0), screen_points(1))
                            'draw text number
                            If GridDisplaySettings.XAxisDisplaySettings.ShowGridLabels Then
                                ' The label shows the scaled value nextXinWorld, not the world
                                ' coordinate passed to projection.
                                Dim DrawText As String = If(GridDisplaySettings.XAxisDisplaySettings.NoRounding, nextXinWorld.ToString, XRounding.RoundToString(nextXinWorld, False, Globalization.CultureInfo.CurrentCulture))
                                If Not String.IsNullOrEmpty(GridDisplaySettings.XAxisDisplaySettings.LabelPrefix) Then DrawText = $"{GridDisplaySettings.XAxisDisplaySettings.LabelPrefix}{DrawText}"
                                If Not String.IsNullOrEmpty(GridDisplaySettings.XAxisDisplaySettings.LabelSuffix) Then DrawText = $"{DrawText}{GridDisplaySettings.XAxisDisplaySettings.LabelSuffix}"
                                ' One label is placed at each screen edge that this line crosses.
                                DrawRangeText(New LineSegmentF(screen_points(0), screen_points(1)), DrawText, g, GridDisplaySettings.XAxisDisplaySettings, viewport)
                            End If
                        Next
                    End If
                End Using
            End If

            '--------------------------------- y axis --------------------------
            Dim ySmallStep = If(GridDisplaySettings.YAxisDisplaySettings.AutomaticStepSize, PrimaryStep, GridDisplaySettings.YAxisDisplaySettings.StepSize * UnitsPerInch)
            Dim yBigStep = If(GridDisplaySettings.YAxisDisplaySettings.AutomaticStepSize, SecondaryStep, GridDisplaySettings.YAxisDisplaySettings.MajorStep * UnitsPerInch)
            Dim YRounding As New Rounding(Rounding.RoundingOptions.LeadingZeros, GridDisplaySettings.YAxisDisplaySettings.LabelRounding)
            ' Unlike the earlier guard, this return comes after the X lines have been drawn, so
            ' they stay on screen.
            If Math.Min(ySmallStep, yBigStep) < 0.000001 Then Return
            If GridDisplaySettings.YAxisDisplaySettings.ShowAxis Then
                Using MinorLinePen As New Pen(GridDisplaySettings.YAxisDisplaySettings.MinorLineStyle.Color, GridDisplaySettings.YAxisDisplaySettings.MinorLineStyle.Thickness) With {.DashStyle = GridDisplaySettings.YAxisDisplaySettings.MinorLineStyle.DashStyle},
                      MajorLinePen As New Pen(GridDisplaySettings.YAxisDisplaySettings.MajorLineStyle.Color, GridDisplaySettings.YAxisDisplaySettings.MajorLineStyle.Thickness) With {.DashStyle = GridDisplaySettings.YAxisDisplaySettings.MajorLineStyle.DashStyle}
                    ' A near-zero visible height skips all horizontal lines, just as a near-zero
                    ' width skips the vertical ones.
                    If (viewHeight > 0.0001) Then
                        ' This uses the same ceiling rule as FirstX. For example, MinWorldY = 7
                        ' with step 5 gives Ceiling(1.4) = 2, so the first line is at 10.
                        Dim FirstY As Double = Math.Ceiling(MinWorldY / ySmallStep) * ySmallStep
                        'draw minor gridline
                        If GridDisplaySettings.YAxisDisplaySettings.ShowMinorGridLines Then
                            For nextYinWorld As Double = FirstY To MinWorldY + viewHeight Step ySmallStep
                                ' Horizontal lines run the full bounding-box width at a fixed
                                ' scaled Y, divided back to world units.
                                Dim WorldFrom As New Point3(MinWorldX / UnitsPerInch, nextYinWorld / UnitsPerInch, 0)
                                Dim WorldTo As New Point3((MinWorldX + viewWidth) / UnitsPerInch, nextYinWorld / UnitsPerInch, 0)
                                Dim ScreenFrom = WorldCoordinates.Project_To_Screen(WorldFrom, viewing_plane, viewport)
                                Dim ScreenTo = WorldCoordinates.Project_To_Screen(WorldTo, viewing_plane, viewport)
                                Dim screen_points = New PointF() {ScreenFrom, ScreenTo}
                                g.DrawSafeLine(MinorLinePen, screen_points(0), screen_points(1))
                            Next
                        End If

                        'draw primary grid lines
                        FirstY = Math.Ceiling(MinWorldY / yBigStep) * yBigStep
                        ' Major Y lines follow the same pattern: walked independently, with labels
                        ' drawn whether or not the line is.
                        For nextYinWorld As Double = FirstY To MinWorldY + viewHeight Step yBigStep
                            Dim WorldFrom As New Point3(MinWorldX / UnitsPerInch, nextYinWorld / UnitsPerInch, 0)
                            Dim WorldTo As New Point3((MinWorldX + viewWidth) / UnitsPerInch, nextYinWorld / UnitsPerInch, 0)
                            Dim ScreenFrom = WorldCoordinates.Project_To_Screen(WorldFrom, viewing_plane, viewport)
                            Dim ScreenTo = WorldCoordinates.Project_To_Screen(WorldTo, viewing_plane, viewport)
                            Dim screen_points = New PointF() {ScreenFrom, ScreenTo}
                            If GridDisplaySettings.YAxisDisplaySettings.ShowMajorGridLines Then g.DrawSafeLine(MajorLinePen, screen_points(0), screen_points(1))
                            'draw text number
                            If GridDisplaySettings.YAxisDisplaySettings.ShowGridLabels Then
                                ' Formatting uses the current culture, so decimal separators
                                ' follow the user's locale.
                                Dim DrawText = If(GridDisplaySettings.YAxisDisplaySettings.NoRounding, nextYinWorld.ToString, YRounding.RoundToString(nextYinWorld, False, Globalization.CultureInfo.CurrentCulture))
                                If Not String.IsNullOrEmpty(GridDisplaySettings.YAxisDisplaySettings.LabelPrefix) Then DrawText = $"{GridDisplaySettings.YAxisDisplaySettings.LabelPrefix}{DrawText}"
                                If Not String.IsNullOrEmpty(GridDisplaySettings.YAxisDisplaySettings.LabelSuffix) Then DrawText = $"{DrawText}{GridDisplaySettings.YAxisDisplaySettings.LabelSuffix}"
                                DrawRangeText(New LineSegmentF(screen_points(0), screen_points(1)), DrawText, g, GridDisplaySettings.YAxisDisplaySettings, viewport)
                            End If
                        Next
                    End If
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' The label is placed where the projected line meets the screen rectangle's edges. Lines
    ''' steeper than 45 degrees are labelled at the top and bottom edges, and all others at the left
    ''' and right edges.
    ''' </summary>
    Private Sub DrawRangeText(ByVal cad_line As LineSegmentF, ByVal distance_text As String, ByVal g As Graphics, ByVal axis_settings As AxisDisplaySettings, ByVal viewport As UUBase.Rendering.Viewport)
        Dim style As TextStyle = axis_settings.LabelTextStyle
        ' The text size is measured once and used to build the alignment corners passed to
        ' DrawText.
        Dim min_prefix_size As SizeF = g.MeasureString(distance_text, axis_settings.LabelTextStyle.TextFont)
        Dim screen_rect = viewport.ScreenRectangle
        Dim top As LineSegmentF = New LineSegmentF(New PointF(screen_rect.Left, screen_rect.Top), New PointF(screen_rect.Right, screen_rect.Top))
        Dim left As LineSegmentF = New LineSegmentF(New PointF(screen_rect.Left, screen_rect.Top), New PointF(screen_rect.Left, screen_rect.Bottom))
        Dim bottom As LineSegmentF = New LineSegmentF(New PointF(screen_rect.Left, screen_rect.Bottom), New PointF(screen_rect.Right, screen_rect.Bottom))
        Dim right As LineSegmentF = New LineSegmentF(New PointF(screen_rect.Right, screen_rect.Top), New PointF(screen_rect.Right, screen_rect.Bottom))
        Dim dir As VectorF = cad_line.Vector()
        Dim screen_text_dir As VectorF = dir.Norm()
        ' The direction is flipped to point down the screen, so the steep or shallow choice and
        ' the text direction do not depend on the order of the line's endpoints.
        If screen_text_dir.Y < 0 Then screen_text_dir = -1.0F * screen_text_dir

        ' For example, a direction of (0.6, 0.8) counts as vertical and (0.8, 0.6) as horizontal.
        ' An exact 45-degree line falls to the horizontal branch.
        If screen_text_dir.Y > Math.Abs(screen_text_dir.X) Then
            'vertical lines, at the top then at the bottom
            Dim intersection_point = LineSegmentF.InstersectionPoint(cad_line, top)
            ' A NaN X is treated as no crossing. At the top edge the positive along-line offset
            ' moves the label down the line, into the screen.
            If Not Single.IsNaN(intersection_point.X) Then DrawText(g, distance_text, screen_text_dir, intersection_point, New PointF(0, 0), New PointF(-min_prefix_size.Width, 0), style, axis_settings.TextOffsetAlongLine, -axis_settings.TextOffsetFromLine)
            intersection_point = LineSegmentF.InstersectionPoint(cad_line, bottom)
            ' At the bottom the offsets change sign, moving the label back up the line. The
            ' alignment corners shift the text up by its height so it stays inside the screen.
            If Not Single.IsNaN(intersection_point.X) Then DrawText(g, distance_text, screen_text_dir, intersection_point, New PointF(-min_prefix_size.Width, -min_prefix_size.Height), New PointF(0, -min_prefix_size.Height), style, -axis_settings.TextOffsetAlongLine, axis_settings.TextOffsetFromLine)
        Else
            'horizontal lines, at the start and at the end
            Dim side_point = LineSegmentF.InstersectionPoint(cad_line, left)
            ' For horizontal lines the left and right crossings are used, with alignment corners
            ' chosen so the text sits above the line at its start and ends at the right edge.
            If Not Single.IsNaN(side_point.X) Then DrawText(g, distance_text, screen_text_dir, side_point, New PointF(0, -min_prefix_size.Height), New PointF(0, 0), style, axis_settings.TextOffsetAlongLine, -axis_settings.TextOffsetFromLine)
            side_point = LineSegmentF.InstersectionPoint(cad_line, right)
            If Not Single.IsNaN(side_point.X) Then DrawText(g, distance_text, screen_text_dir, side_point, New PointF(-min_prefix_size.Width, 0), New PointF(-min_prefix_size.Width, -min_prefix_size.Height), style, -axis_settings.TextOffsetAlongLine, axis_settings.TextOffsetFromLine)
        End If

    End Sub
    ''' <summary>
    ''' The insert point is offset along the line and perpendicular to it. A leftward direction is
    ''' flipped so the text never reads upside down. The Graphics transform is rotated to the line
    ''' and then restored.
    ''' </summary>
    Private Sub DrawText(ByVal g As Graphics, ByVal text As String, ByVal dir As VectorF, ByVal insert_point As PointF, ByVal align_ptA As PointF, ByVal align_ptB As PointF, ByVal style As TextStyle, ByVal along_line As Integer, ByVal fromt_from_line As Integer)
        Dim linear_point As PointF, screen_point As PointF

        ' This moves the anchor by along_line pixels in the line's direction and by
        ' fromt_from_line pixels perpendicular to it.
        linear_point = insert_point + along_line * dir.Norm()
        linear_point = linear_point + fromt_from_line * dir.Norm().Perp()
        screen_point = align_ptA
        ' When the direction points left it is reversed, and align_ptB replaces align_ptA so the
        ' text still ends up on the intended side of the anchor.
        If dir.X < 0 Then
            dir = -1.0F * dir
            screen_point = align_ptB
        End If

        ' The transform getter returns a copy, which is restored after drawing and then disposed.
        Dim gt = g.Transform
        Dim normal As VectorF = dir.Perp()
        ' The matrix maps local X onto dir and local Y onto its normal, with the origin at the
        ' anchor. The caller passes a unit vector, so the text is rotated but not scaled.
        Using rotation As New Drawing2D.Matrix(dir.X, dir.Y, normal.X, normal.Y, linear_point.X, linear_point.Y)
            ' MultiplyTransform prepends by default, so the anchor is read in the coordinates of
            ' the transform that was already in effect.
            g.MultiplyTransform(rotation)
        End Using

        Using brush As New SolidBrush(style.TextColor)
            ' The alignment point is in text-local coordinates. For example, (-width, 0) makes the
            ' text end at the anchor instead of starting there.
            g.DrawString(text, style.TextFont, brush, screen_point.X, screen_point.Y)
        End Using

        g.Transform = gt
        gt.Dispose()

    End Sub
End Class
