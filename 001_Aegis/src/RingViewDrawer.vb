' Shared GDI+ routines draw a two-dimensional ring section: hole and charge polylines, priming
' points, delay-timing labels, pivot crosses and names, pivot dimensions, reference marks,
' selection highlights, hole length and angle labels, and a drill-rig bounding box. Callers pass a
' Graphics and geometry that is already projected, mostly tuples that pair a PolylineF with a
' radius and an AssociatedObject that the drawers cast back to a Charge or Hole. Some routines
' draw in the current transform of g. Others map points themselves through a Matrix, or through a
' Double(,) plane transform whose result keeps only the x and z components. Routines that change
' the transform of g save it first and put it back before returning, and the class keeps no state
' of its own, so the drawers can be called in any order within one paint.
Imports calmeZo.Utilities.Extensions
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports System.Drawing.Drawing2D
Imports System.Text
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Extensions
Imports System.Drawing.Text

''' <summary>
''' Has only shared members, and its private constructor prevents instances, so every member is
''' called through the type name.
''' </summary>
Public NotInheritable Class RingViewDrawer
    Private Sub New()
    End Sub

#Region "Primers"
#Region "Timings"
    ''' <summary>
    ''' Strokes one hole polyline with a pen whose width is the full diameter, so the line's
    ''' thickness is the hole's drawn size in the current transform of g. A null Graphics or
    ''' polyline draws nothing.
    ''' </summary>
    Public Shared Sub DrawHole(g As Graphics, hole As PolylineF, diameter As Single, hole_color As Color, hole_line_style As DashStyle)
        If g Is Nothing Then
            Exit Sub
        End If
        If hole Is Nothing Then
            Exit Sub
        End If
        ' Using disposes the pen after the single DrawLines call, because a new pen is needed for
        ' each colour, width and dash combination.
        Using sw As New Pen(hole_color, diameter)
            sw.DashStyle = hole_line_style
            ' Round joins keep wide strokes from forming mitred spikes where the polyline bends
            ' sharply.
            sw.LineJoin = LineJoin.Round
            ' GDI+ DrawLines needs at least two points, so the polyline must hold a collar and at
            ' least one further point.
            g.DrawLines(sw, hole.Points.ToArray)
        End Using
    End Sub
    ''' <summary>
    ''' Draws every tuple in holes in one colour and dash style. Item2 acts as a radius and
    ''' hole_scale as a multiplier on it, not as an absolute pen width.
    ''' </summary>
    Public Shared Sub DrawHoles(g As Graphics, holes As List(Of Tuple(Of PolylineF, Single)), hole_color As Color, hole_scale As Single, hole_line_style As DashStyle)
        If g Is Nothing OrElse holes Is Nothing OrElse holes.Count = 0 Then
            Exit Sub
        End If
        For Each hole_tuple As Tuple(Of PolylineF, Single) In holes
            ' The diameter is 2 × radius × scale. For example, a radius of 0.05 with hole_scale
            ' 1.5 gives a 0.15-wide stroke.
            DrawHole(g, hole_tuple.Item1, 2 * hole_tuple.Item2 * hole_scale, hole_color, hole_line_style)
        Next
    End Sub
    ''' <summary>
    ''' Unpacks a LineStyle2. Its Thickness becomes the radius multiplier of the other overload, so
    ''' a Thickness of 1 draws holes at their true diameter.
    ''' </summary>
    Public Shared Sub DrawHoles(g As Graphics, holes As List(Of Tuple(Of PolylineF, Single)), line_style As UUBase.Common.ObjectStyles.LineStyle2)
        If g Is Nothing OrElse holes Is Nothing OrElse holes.Count = 0 OrElse line_style Is Nothing Then
            Exit Sub
        End If
        DrawHoles(g, holes, line_style.Color, line_style.Thickness, line_style.DashStyle)
    End Sub
    ''' <summary>
    ''' Draws a boxed text label beside each hole, listing every time and/or delay value for that
    ''' hole, one per line. Each label is pushed a distance along the hole direction, with its sign
    ''' mirrored for collar-side labels and for holes whose rotation falls in the lower half turn.
    ''' It is then anchored by PositionTextWithLine so the text sits off the line rather than across
    ''' it.
    ''' </summary>
    Public Shared Sub DrawTimings(g As Graphics, timingsFont As Font, scale_multiplier As Double, timingoffset As PointF, timings As List(Of RingRenderer2D.DelayTimingData), distance_along_borehole As Single, background_color As Color, is_collars As Boolean, showDelayType As UUBase.Common.Sorting.TableSortOptions.RingDelayTypeFilter, timing_font_color As Color, delay_rounding_provider As UUBase.Common.Math.RoundingWithTrailingZeros, viewport_scale As Double)
        If timings Is Nothing OrElse timings.Count = 0 OrElse g Is Nothing Then
            Exit Sub
        End If
        For Each HoleTiming As RingRenderer2D.DelayTimingData In timings
            ' Holes without timing entries get no label and no background box.
            If Not HoleTiming.DelayTimings Is Nothing AndAlso HoleTiming.DelayTimings.Count > 0 Then
                ' The converter maps milliseconds to milliseconds, so Key values are only
                ' formatted through it, not rescaled.
                Dim milliseconds_unit_converter = New UUBase.Common.Math.Units.TimeConverter(UUBase.Common.Math.Units.Time.Unit.Millisecond, UUBase.Common.Math.Units.Time.Unit.Millisecond)

                Dim ms As New StringBuilder()

                ' Each DelayTimings pair holds the time in its Key and the delay in its Value.
                ' Entries whose selected part is NaN are left out, so a hole whose entries are all
                ' NaN still gets an empty background box.
                If showDelayType = 1 Then 'TIME
                    For Each DelayTiming As KeyValuePair(Of Double, Double) In HoleTiming.DelayTimings
                        If Not Double.IsNaN(DelayTiming.Key) Then
                            ms.AppendLine(DelayTiming.Key.FormatDecimal(milliseconds_unit_converter, True, delay_rounding_provider.Digits, delay_rounding_provider.ShowTrailingZeros, True, " "c))
                        End If
                    Next
                ElseIf showDelayType = 2 Then 'DELAY
                    For Each DelayTiming As KeyValuePair(Of Double, Double) In HoleTiming.DelayTimings
                        If Not Double.IsNaN(DelayTiming.Value) Then
                            ms.AppendLine(DelayTiming.Value.FormatDecimal(delay_rounding_provider.Digits, delay_rounding_provider.ShowTrailingZeros))
                        End If
                    Next
                ElseIf showDelayType = 3 Then 'DELAY AND TIME
                    For Each DelayTiming As KeyValuePair(Of Double, Double) In HoleTiming.DelayTimings
                        If Not Double.IsNaN(DelayTiming.Value) Then
                            ' When the delay is present both values go on one line, for example
                            ' "25 / t = 125". When only the time is known, the time alone is
                            ' written.
                            ms.AppendLine(String.Format("{0} / t = {1}", DelayTiming.Value.FormatDecimal(delay_rounding_provider.Digits, delay_rounding_provider.ShowTrailingZeros), DelayTiming.Key.FormatDecimal(milliseconds_unit_converter, True, delay_rounding_provider.Digits, delay_rounding_provider.ShowTrailingZeros, True, " "c)))
                        ElseIf Not Double.IsNaN(DelayTiming.Key) Then
                            ms.AppendLine(DelayTiming.Key.FormatDecimal(milliseconds_unit_converter, True, delay_rounding_provider.Digits, delay_rounding_provider.ShowTrailingZeros, True, " "c))
                        End If
                    Next
                End If

                Dim id As String = HoleTiming.Hole.Id
                ' VB Mod keeps the sign of the dividend, so a negative angle is lifted by 2π to
                ' fall in [0, 2π). For example, -π/2 becomes 3π/2.
                Dim rotation_angle As Double = UUBase.Common.Core.HoleExtensions.CalculateRotationAngle(HoleTiming.Hole) Mod (2 * Math.PI)
                If rotation_angle < 0 Then
                    rotation_angle += 2 * Math.PI
                End If
                Dim timing_direction As Integer

                ' Rotations in the half turn from π to 2π mirror the X part of the along-hole
                ' offset. For example, 3π/2 gives timing_direction = -1.
                If rotation_angle >= Math.PI AndAlso rotation_angle <= 2 * Math.PI Then
                    timing_direction = -1
                Else
                    timing_direction = 1
                End If

                Dim dir As Integer
                ' Collar labels mirror the Y part of the offset, so they are pushed the opposite
                ' way from labels at the far end of the hole.
                If is_collars Then
                    dir = -1
                Else
                    dir = 1
                End If


                Dim points As PointF() = {HoleTiming.Position2D}
                ' Dividing by viewport_scale keeps the label a fixed size relative to the zoom.
                ' For example, a size-9 font with multiplier 1 at viewport scale 3 becomes a
                ' 3-unit font in model space. A fresh Font is created for each hole and disposed
                ' at the end of the iteration.
                Dim timingFontSegment As Font = New Font(timingsFont.FontFamily, timingsFont.Size * scale_multiplier / viewport_scale)
                ' The user's label offset is scaled the same way as the font, so the gap between
                ' text and hole stays in proportion to the text.
                Dim new_timingoffset As PointF = New PointF(timingoffset.X * scale_multiplier / viewport_scale, timingoffset.Y * scale_multiplier / viewport_scale)

                Dim hole_direction As UUBase.Common.Math.Geometry.VectorF = HoleTiming.HoleVector.Norm()
                ' The unit hole vector times distance_along_borehole places the label that far
                ' along the hole, before the direction signs above are applied.
                Dim offsetFromHolePoint As New PointF(timing_direction * hole_direction.X * distance_along_borehole / viewport_scale, dir * hole_direction.Y * distance_along_borehole / viewport_scale)


                ' The saved state holds the caller's transform. The Y reflection applied below
                ' must not leak into later drawing.
                Dim gs As System.Drawing.Drawing2D.GraphicsState = g.Save()

                Dim textSize As SizeF = g.MeasureString(ms.ToString, timingFontSegment)

                ' ScaleTransform prepends a Y reflection, so glyphs are flipped relative to the
                ' incoming transform. Positions drawn under it must carry a negated Y, which
                ' PositionTextWithLine supplies.
                g.ScaleTransform(1, -1)
                Dim point_with_offset As PointF = New PointF(points(0).X + offsetFromHolePoint.X, points(0).Y + offsetFromHolePoint.Y)

                ' Returns the upper-left corner for the text block, already in the reflected
                ' coordinates, chosen from the hole's angle so the text sits beside the line end.
                Dim upper_left_text_point As PointF = PositionTextWithLine(g, ms.ToString(), timingFontSegment, point_with_offset, hole_direction.Angle, new_timingoffset, offsetFromHolePoint)

                Dim xOrigin As PointF = New PointF(upper_left_text_point.X, upper_left_text_point.Y)

                Using background_brush As New SolidBrush(background_color)
                    ' The filled rectangle masks the hole and charge lines behind the label so the
                    ' digits stay readable. It uses the same size as the text measurement.
                    g.FillRectangle(background_brush, xOrigin.X, xOrigin.Y, textSize.Width, textSize.Height)
                End Using

                Using font_brush As New SolidBrush(timing_font_color)
                    g.DrawString(ms.ToString(), timingFontSegment, font_brush, xOrigin)
                End Using
                g.ResetTransform()
                ' Restore brings back the transform saved before the reflection, so the next hole
                ' starts from the caller's transform.
                g.Restore(gs)
                timingFontSegment.Dispose()
            End If
        Next

    End Sub
    ''' <summary>
    ''' Picks the corner from which to draw text near origin so that the block lies off the line at
    ''' line_angle. It adds a signed user offset and hole_point_offset, then negates Y for use under
    ''' the Y reflection set by the caller. It returns (0,0) when the chosen corner works out to
    ''' exactly (0,0).
    ''' </summary>
    Public Shared Function PositionTextWithLine(g As Graphics, text As String, font As Font, origin As PointF, line_angle As Double, timing_offset As PointF, hole_point_offset As PointF) As PointF
        Dim pointToDrawStringAt As PointF
        Dim temp_size As SizeF = g.MeasureString(text, font)
        Dim adjustedAngle As Double

        ' Only one 2π is added, so an angle of -π/4 becomes 7π/4. Angles below -2π stay negative
        ' and fall through to the last branch below.
        If line_angle < 0 Then
            adjustedAngle = 2 * Math.PI + line_angle
        Else
            adjustedAngle = line_angle
        End If

        Dim pi As Double = Math.PI
        ' The sign of each offset component follows the half of the circle the angle is in. For
        ' example, 3π/4 gives +X (within 0..π) and +Y (within π/2..3π/2), while 7π/4 gives -X and
        ' -Y.
        Dim d_x As Single
        Dim d_y As Single

        'Starts from point so needs to shift down, to the left, /below depending on angle 
        If adjustedAngle >= 0 AndAlso adjustedAngle <= pi Then
            d_x = timing_offset.X
        Else
            d_x = -timing_offset.X
        End If

        If adjustedAngle >= pi / 2 AndAlso adjustedAngle <= 3 * (pi / 2) Then
            d_y = timing_offset.Y
        Else
            d_y = -timing_offset.Y
        End If


        ' Left at (0,0) only until one of the branches below sets it. The check at the end treats
        ' an exact (0,0) as having no position.
        Dim rotatedOrigin As PointF = New PointF(0, 0)

        ' Angles within ±5% of a quarter turn centre the text on that side, so a line pointing
        ' straight along an axis is not covered by one text corner. For π/2 the window is about
        ' 1.492 to 1.649.
        If WithinTolerance(adjustedAngle, pi / 2) Then
            rotatedOrigin = New PointF(origin.X, origin.Y + temp_size.Height / 2)
        ElseIf WithinTolerance(adjustedAngle, pi) Then
            rotatedOrigin = New PointF(origin.X - temp_size.Width / 2, origin.Y + temp_size.Height)
        ElseIf WithinTolerance(adjustedAngle, 3 * (pi / 2)) Then
            rotatedOrigin = New PointF(origin.X - temp_size.Width, origin.Y + temp_size.Height / 2)
        ElseIf WithinTolerance(adjustedAngle, 2 * (pi)) OrElse WithinTolerance(adjustedAngle, 0) Then
            ' WithinTolerance against 0 accepts only exactly 0, so a small positive angle such as
            ' 0.01 goes to the first-quadrant branch instead. The 2π window covers about 5.969 to
            ' 6.597.
            rotatedOrigin = New PointF(origin.X - temp_size.Width / 2, origin.Y)
        ElseIf adjustedAngle < pi / 2 Then
            ' First quadrant: the text starts at the origin itself.
            rotatedOrigin = New PointF(origin.X, origin.Y)
        ElseIf adjustedAngle < pi Then
            ' Second quadrant: the text is moved down by its full height.
            rotatedOrigin = New PointF(origin.X, origin.Y + temp_size.Height)
        Else
            If adjustedAngle < 3 * (pi / 2) Then
                ' Third quadrant: the text is moved left by its full width and down by its height.
                rotatedOrigin = New PointF(origin.X - temp_size.Width, origin.Y + temp_size.Height)
            Else
                ' Fourth quadrant: the text is moved left by its full width only.
                rotatedOrigin = New PointF(origin.X - temp_size.Width, origin.Y)
            End If


        End If

        ' The offsets are added only when a non-zero corner was found. An exact (0,0) corner is
        ' returned unchanged as (0,0).
        If Not rotatedOrigin = New PointF Then
            ' Y is negated because the caller draws under ScaleTransform(1, -1). A model Y of 4
            ' becomes -4, which the reflection maps back to 4.
            pointToDrawStringAt = New PointF(rotatedOrigin.X + d_x + hole_point_offset.X, -(rotatedOrigin.Y + d_y + hole_point_offset.Y))
            Return pointToDrawStringAt
        Else
            Return New PointF(0, 0)
        End If
    End Function

    ''' <summary>
    ''' Relative ±5% band test. For expected = π the band is [0.95π, 1.05π]. With expected = 0 both
    ''' bounds are 0, so only an exact 0 passes.
    ''' </summary>
    Public Shared Function WithinTolerance(actual As Double, expected As Double) As Boolean
        If actual >= (0.95 * expected) Then
            If actual <= (1.05 * expected) Then
                Return True
            Else
                Return False
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Simpler single-line variant of DrawTimings. It uses only the first DelayTimings entry of
    ''' each hole and always places the text to the +X side, vertically centred on the point. Both
    ''' the user offset and the along-hole offset are scaled by viewport_scale as in DrawTimings.
    ''' </summary>
    Public Shared Sub DrawTiming(g As Graphics, timingsFont As Font, scale_multiplier As Double, timingoffset As PointF, timings As List(Of RingRenderer2D.DelayTimingData), distance_along_borehole As Double, background_color As Color, showDelayType As UUBase.Common.Sorting.TableSortOptions.RingDelayTypeFilter, timing_font_color As Color, delay_rounding_provider As UUBase.Common.Math.RoundingWithTrailingZeros, viewport_scale As Double)

        If timings Is Nothing OrElse timings.Count = 0 OrElse g Is Nothing Then
            Exit Sub
        End If
        For Each HoleTiming As RingRenderer2D.DelayTimingData In timings
            If HoleTiming.DelayTimings Is Nothing OrElse HoleTiming.DelayTimings.Count = 0 Then
                Continue For
            End If
            ' Holes are skipped when the first entry has no time. That time is needed by every
            ' display mode except pure delay.
            If Double.IsNaN(HoleTiming.DelayTimings.First().Key) Then
                Continue For
            End If

            Dim time As Double = HoleTiming.DelayTimings.First().Key
            Dim delay As Double = HoleTiming.DelayTimings.First().Value
            Dim milliseconds_unit_converter = New UUBase.Common.Math.Units.TimeConverter(UUBase.Common.Math.Units.Time.Unit.Millisecond, UUBase.Common.Math.Units.Time.Unit.Millisecond)

            Dim rotation_angle As Double = UUBase.Common.Core.HoleExtensions.CalculateRotationAngle(HoleTiming.Hole) Mod (2 * Math.PI)
            Dim timing_direction As Integer
            Dim angleDown As Boolean
            If rotation_angle <= Math.PI Then
                timing_direction = 1
                angleDown = False
            Else
                timing_direction = -1
                angleDown = True
            End If

            Dim points As PointF() = {HoleTiming.Position2D}
            Dim timingFontSegment As Font = New Font(timingsFont.FontFamily, timingsFont.Size * scale_multiplier / viewport_scale)
            Dim new_timingoffset As PointF = New PointF(timingoffset.X * scale_multiplier / viewport_scale, timingoffset.Y * scale_multiplier / viewport_scale)

            Dim hole_direction As UUBase.Common.Math.Geometry.VectorF = HoleTiming.HoleVector.Norm()
            ' Unlike DrawTimings, the hole direction is used here without any sign mirroring.
            Dim offsetFromHolePoint As New VectorF(hole_direction.X * distance_along_borehole / viewport_scale, hole_direction.Y * distance_along_borehole / viewport_scale)

            Dim ms As String = String.Empty

            ' Chooses the label text the same way as DrawTimings, but for one entry. Mode 2 with a
            ' NaN delay yields an empty string, which still draws a zero-width background.
            If showDelayType = 1 Then
                ms = time.FormatDecimal(milliseconds_unit_converter, True, delay_rounding_provider.Digits, delay_rounding_provider.ShowTrailingZeros, True, " "c)
            ElseIf showDelayType = 2 Then
                If Double.IsNaN(delay) Then
                    ms = String.Empty
                Else
                    ms = delay.FormatDecimal(delay_rounding_provider.Digits, delay_rounding_provider.ShowTrailingZeros)
                End If

            ElseIf showDelayType = 3 Then
                If Not Double.IsNaN(delay) Then
                    ms = String.Format("{0} / t = {1}", delay.FormatDecimal(delay_rounding_provider.Digits, delay_rounding_provider.ShowTrailingZeros), time.FormatDecimal(milliseconds_unit_converter, True, delay_rounding_provider.Digits, delay_rounding_provider.ShowTrailingZeros, True, " "c))
                Else
                    ms = time.FormatDecimal(milliseconds_unit_converter, True, delay_rounding_provider.Digits, delay_rounding_provider.ShowTrailingZeros, True, " "c)
                End If
            End If

            Dim gs As System.Drawing.Drawing2D.GraphicsState = g.Save()

            Dim textSize As SizeF = g.MeasureString(ms, timingFontSegment)
            g.ScaleTransform(1, -1)
            ' Y is negated for the reflected transform, and half the text height is removed so the
            ' line of text is centred vertically on the offset point.
            Dim xOrigin As PointF = New PointF(points(0).X + new_timingoffset.X + offsetFromHolePoint.X, -points(0).Y - textSize.Height / 2 - new_timingoffset.Y - offsetFromHolePoint.Y)

            Using background_brush As New SolidBrush(background_color)
                g.FillRectangle(background_brush, xOrigin.X, xOrigin.Y, textSize.Width, textSize.Height)
            End Using
            Using font_brush As New SolidBrush(timing_font_color)
                g.DrawString(ms, timingFontSegment, font_brush, xOrigin)
            End Using
            g.ResetTransform()
            g.Restore(gs)
            timingFontSegment.Dispose()

        Next
    End Sub

#End Region
    ''' <summary>
    ''' Draws one priming point as a shaded disc on a charge in the 3D model, projected onto the
    ''' view plane. The centre is filled with the chosen colour and the rim with the same colour at
    ''' half intensity. The colour comes from the primer, the detonator or the detonator leg length,
    ''' according to priming_point_settings.ColorSetting.
    ''' </summary>
    Public Shared Sub DrawPrimer(g As Graphics, charge As Charge, charge_radius As Single, charge_vector As Vector3, primer As PrimingPoint, default_primer_color As Color, use_default_primer_color As Boolean, charge_scale As Single, plane As CoordinatePlane3, priming_point_settings As RingViewPrimingPointDisplaySettings)
        Dim position As PointF

        Dim transform As Double(,) = plane.getXZTransform
        ' charge_vector is a unit vector from toe to collar, so relativePosition is the distance
        ' from the toe along the charge. The plane's XZ transform then keeps x and z as the 2D
        ' drawing coordinates.
        Dim positionV3 As Point3 = (charge.toe + primer.relativePosition * charge_vector).transform(transform)
        position = New PointF(positionV3.x, positionV3.z)

        Using gp As New System.Drawing.Drawing2D.GraphicsPath
            ' The disc's radius is PrimerScale × charge_scale × charge_radius. For example, 2 × 1
            ' × 0.05 gives a 0.1 radius in a 0.2-wide bounding square centred on the primer.
            Dim halfsize As Single = CSng(priming_point_settings.PrimerScale) * charge_scale * charge_radius
            Dim fullsize As Single = CSng(priming_point_settings.PrimerScale) * charge_scale * 2 * charge_radius
            gp.AddEllipse(New RectangleF(position.X - halfsize, position.Y - halfsize, fullsize, fullsize))

            ' HotPink remains only when ColorSetting matches none of the three cases below.
            Dim baseColor As Color = Color.HotPink

            Select Case priming_point_settings.ColorSetting
                Case RingViewPrimingPointDisplaySettings.ColorSettingEnum.Primer
                    If use_default_primer_color OrElse primer.Primer Is Nothing Then
                        baseColor = default_primer_color
                    Else
                        baseColor = primer.Primer.Color
                    End If
                Case RingViewPrimingPointDisplaySettings.ColorSettingEnum.Detonator
                    baseColor = primer.Detonator.DetonatorDisplayColor
                Case RingViewPrimingPointDisplaySettings.ColorSettingEnum.LegLength
                    ' The straight 3D distance from the primer to the hole collar is passed to the
                    ' detonator, which turns it into a leg-length value and then a colour, with
                    ' DefaultColor as its fallback.
                    Dim legLength As Double = Point3.distanceBetween(primer.Position, primer.Charge.Hole.Collar)
                    Dim legLengthValue As Double = primer.Detonator.GetLegLength(legLength)
                    baseColor = primer.Detonator.GetLegLengthColor(legLengthValue, priming_point_settings.DefaultColor)
            End Select


            Dim col1 As Color = baseColor
            ' Halving each channel gives the rim colour. For example, (200, 100, 50) at the centre
            ' fades to (100, 50, 25) at the edge.
            Dim col3 As Color = Color.FromArgb(255, CInt(0.5 * baseColor.R), CInt(0.5 * baseColor.G), CInt(0.5 * baseColor.B))

            ' The path gradient blends from CenterColor at the primer position to the single
            ' surround colour on the ellipse boundary, which gives the disc a raised look.
            Using pgb As New PathGradientBrush(gp)
                pgb.CenterPoint = position
                pgb.CenterColor = col1
                pgb.SurroundColors = {col3}
                g.FillPath(pgb, gp)
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Draws all priming points of one charge polyline. A null Graphics or tuple draws nothing.
    ''' Item2 is the charge radius used to size each primer disc.
    ''' </summary>
    Public Shared Sub DrawPrimers(g As Graphics, charge_tuple As Tuple(Of PolylineF, Single), default_primer_color As Color, use_default_primer_color As Boolean, charge_scale As Single, plane As CoordinatePlane3, priming_point_settings As RingViewPrimingPointDisplaySettings)
        If g Is Nothing Then
            Exit Sub
        End If
        If charge_tuple Is Nothing Then
            Exit Sub
        End If
        ' DirectCast requires AssociatedObject to be a Charge. Any other object raises an
        ' InvalidCastException.
        Dim charge As Charge = DirectCast(charge_tuple.Item1.AssociatedObject, Charge)
        ' Computed once for the charge and reused for every primer on it.
        Dim chargeVector As Vector3 = (charge.collar - charge.toe).norm
        For Each primer As PrimingPoint In charge.primingPoints
            DrawPrimer(g, charge, charge_tuple.Item2, chargeVector, primer, default_primer_color, use_default_primer_color, charge_scale, plane, priming_point_settings)
        Next
    End Sub
    ''' <summary>
    ''' Same disc and colour logic as DrawPrimer, but for primers whose 2D position and radius were
    ''' computed in advance. Item1 is the centre, Item2 the radius and Item3 the priming point
    ''' supplying colours.
    ''' </summary>
    Public Shared Sub DrawPrimers(g As Graphics, primers As List(Of Tuple(Of PointF, Single, PrimingPoint)), default_primer_color As Color, use_default_primer_color As Boolean, charge_scale As Single, priming_point_settings As RingViewPrimingPointDisplaySettings)
        If g Is Nothing Then
            Exit Sub
        End If
        If primers Is Nothing OrElse primers.Count = 0 Then
            Exit Sub
        End If
        For Each charge_tuple As Tuple(Of PointF, Single, PrimingPoint) In primers
            ' A zero or negative radius would give an empty or inverted ellipse, so such primers
            ' are skipped.
            If charge_tuple.Item2 <= 0 Then
                Continue For
            End If

            Dim primer As PrimingPoint = charge_tuple.Item3

            Using gp As New System.Drawing.Drawing2D.GraphicsPath
                ' Example: PrimerScale 1.5, charge_scale 2 and radius 0.04 give a 0.12 radius and
                ' a 0.24-wide square.
                Dim halfsize As Single = CSng(priming_point_settings.PrimerScale) * charge_scale * charge_tuple.Item2
                Dim fullsize As Single = CSng(priming_point_settings.PrimerScale) * charge_scale * 2 * charge_tuple.Item2
                gp.AddEllipse(New RectangleF(charge_tuple.Item1.X - halfsize, charge_tuple.Item1.Y - halfsize, fullsize, fullsize))

                Dim baseColor As Color = Color.HotPink

                Select Case priming_point_settings.ColorSetting
                    Case RingViewPrimingPointDisplaySettings.ColorSettingEnum.Primer
                        If use_default_primer_color OrElse primer.Primer Is Nothing Then
                            baseColor = default_primer_color
                        Else
                            baseColor = primer.Primer.Color
                        End If
                    Case RingViewPrimingPointDisplaySettings.ColorSettingEnum.Detonator
                        baseColor = primer.Detonator.DetonatorDisplayColor
                    Case RingViewPrimingPointDisplaySettings.ColorSettingEnum.LegLength
                        Dim legLength As Double = Point3.distanceBetween(primer.Position, primer.Charge.Hole.Collar)
                        Dim legLengthValue As Double = primer.Detonator.GetLegLength(legLength)
                        baseColor = primer.Detonator.GetLegLengthColor(legLengthValue, priming_point_settings.DefaultColor)
                End Select

                Dim col1 As Color = baseColor
                Dim col3 As Color = Color.FromArgb(255, CInt(0.5 * baseColor.R), CInt(0.5 * baseColor.G), CInt(0.5 * baseColor.B))


                Using pgb As New PathGradientBrush(gp)
                    pgb.CenterPoint = charge_tuple.Item1
                    pgb.CenterColor = col1
                    pgb.SurroundColors = {col3}
                    g.FillPath(pgb, gp)
                End Using

            End Using
        Next

    End Sub
#End Region

#Region "Charges"
    ''' <summary>
    ''' Draws one charge polyline as a shaded tube whose width comes from the charge radius times
    ''' charge_scale. A blastID other than -1 switches on blast highlighting, where charge colours
    ''' depend on whether the charge belongs to that blast.
    ''' </summary>
    Public Shared Sub DrawCharge(g As Graphics, chargeSegment As Tuple(Of PolylineF, Single), baseColor As Color, charge_scale As Single, blastID As Integer)
        If chargeSegment.Item2 <= 0 Then
            Exit Sub
        End If
        ' GDI+ reports some invalid-geometry failures as OutOfMemoryException. Catching it here
        ' drops only this charge instead of ending the whole paint.
        Try
            Dim col3 As Color = Color.FromArgb(255, CInt(0.5 * baseColor.R), CInt(0.5 * baseColor.G), CInt(0.5 * baseColor.B))
            Dim col1 As Color = baseColor
            Dim charge_radius As Single

            ' With a blast selected, each charge falls into one of three groups: no blast (BlastId
            ' -1), the selected blast, or any other blast.
            If Not blastID = -1 Then
                Dim charge As Charge = DirectCast(chargeSegment.Item1.AssociatedObject, Charge)

                If charge.BlastId = -1 Then
                    ' Charges not assigned to any blast are darkened: the rim gets a quarter of
                    ' each channel and the centre a half.
                    col3 = Color.FromArgb(255, CInt(0.25 * baseColor.R), CInt(0.25 * baseColor.G), CInt(0.25 * baseColor.B))
                    col1 = Color.FromArgb(255, CInt(0.5 * baseColor.R), CInt(0.5 * baseColor.G), CInt(0.5 * baseColor.B))
                ElseIf charge.BlastId = blastID Then
                    col3 = baseColor
                    ' Charges in the selected blast are brightened. The centre adds 64 per
                    ' channel, capped at 255, so (220, 100, 0) becomes (255, 164, 64), and the rim
                    ' keeps the base colour.
                    col1 = Color.FromArgb(255, Math.Min(255, baseColor.R + 64), Math.Min(255, baseColor.G + 64), Math.Min(255, baseColor.B + 64))
                Else
                    ' Charges in other blasts become a translucent grey, with alpha 64 out of 255,
                    ' so the selected blast stands out.
                    col3 = Color.FromArgb(64, 64, 64, 64)
                    col1 = Color.FromArgb(64, 64, 64, 64)
                End If
            End If

            ' The tuple radius is multiplied by charge_scale and then passed to
            ' BasicObjectDrawer.DrawPolyline together with the rim colour and the centre colour.
            charge_radius = chargeSegment.Item2 * charge_scale
            'Highlight both if blast is selected.

            BasicObjectDrawer.DrawPolyline(g, chargeSegment.Item1, charge_radius, col3, col1, False)
        Catch ex As OutOfMemoryException
        End Try
    End Sub

    ''' <summary>
    ''' Draws slot charges first and ring charges after them, so ring charges paint over any slot
    ''' charge they overlap. Priming points are drawn here only for slot charges, right after each
    ''' one. Charges whose Explosive is Nothing are skipped.
    ''' </summary>
    Public Shared Sub DrawCharges(g As Graphics, charges As List(Of Tuple(Of PolylineF, Single)), slotCharges As List(Of Tuple(Of PolylineF, Single)),
                            defaultExplosiveColor As Color, useDefaultExplosiveColor As Boolean, chargeScale As Single,
                            defaultPrimerColor As Color, useDefaultPrimerColor As Boolean, plane As CoordinatePlane3,
                            blastId As Integer, showPrimers As Boolean, primingPointSettings As RingViewPrimingPointDisplaySettings)
        'draw slot charges first so can make the transparent
        If Not slotCharges Is Nothing Then
            ' Slot charges with no positive radius are skipped before the Charge cast. Ring
            ' charges rely on the same check inside DrawCharge.
            For Each chargeTuple As Tuple(Of PolylineF, Single) In slotCharges
                If chargeTuple.Item2 <= 0 Then
                    Continue For
                End If

                Dim explosives As Explosive = DirectCast(chargeTuple.Item1.AssociatedObject, Charge).Explosive
                If explosives Is Nothing Then
                    Continue For
                End If

                ' The explosive's own colour is used unless the caller forces the single default
                ' colour.
                Dim color = If(useDefaultExplosiveColor, defaultExplosiveColor, explosives.Color)
                DrawCharge(g, chargeTuple, color, chargeScale, blastId)

                ' Each slot charge's primers are drawn over that charge before the next charge is
                ' drawn.
                If showPrimers Then
                    DrawPrimers(g, chargeTuple, defaultPrimerColor, useDefaultPrimerColor, chargeScale, plane, primingPointSettings)
                End If
            Next
        End If
        If Not charges Is Nothing Then
            ' Each AssociatedObject must be a Charge, because DirectCast raises an exception for
            ' any other type.
            For Each chargeTuple As Tuple(Of PolylineF, Single) In charges

                Dim explosives As Explosive = DirectCast(chargeTuple.Item1.AssociatedObject, Charge).Explosive
                If explosives Is Nothing Then
                    Continue For
                End If

                Dim color = If(useDefaultExplosiveColor, defaultExplosiveColor, explosives.Color)
                DrawCharge(g, chargeTuple, color, chargeScale, blastId)
            Next
        End If


    End Sub
#End Region

#Region "Slot Deck"
    ''' <summary>
    ''' Draws slot holes with one colour and thickness multiplier. Item3 marks out-of-plane holes,
    ''' which take outOfPlane_hole_line_style in place of the style's own dash.
    ''' </summary>
    Public Shared Sub DrawSlotHoles(g As Graphics, slot_holes As List(Of Tuple(Of PolylineF, Single, Boolean)), hole_style As UUBase.Common.ObjectStyles.LineStyle2, outOfPlane_hole_line_style As DashStyle)
        If g Is Nothing Then
            Exit Sub
        End If
        If slot_holes Is Nothing OrElse slot_holes.Count = 0 Then
            Exit Sub
        End If
        For Each hole As Tuple(Of PolylineF, Single, Boolean) In slot_holes
            ' The width is 2 × radius × Thickness, as in DrawHoles. Thickness acts as a multiplier
            ' on the hole's radius.
            DrawHole(g, hole.Item1, 2 * hole.Item2 * hole_style.Thickness, hole_style.Color, If(hole.Item3, outOfPlane_hole_line_style, hole_style.DashStyle))
        Next
    End Sub
    ''' <summary>
    ''' Bundles the separate colour, thickness and dash arguments into a LineStyle2 and forwards
    ''' them.
    ''' </summary>
    Public Shared Sub DrawSlotHoles(g As Graphics, slot_holes As List(Of Tuple(Of PolylineF, Single, Boolean)), hole_color As Color, hole_thickness As Single, hole_dashstyle As DashStyle, outOfPlane_hole_line_style As DashStyle)
        DrawSlotHoles(g, slot_holes, New UUBase.Common.ObjectStyles.LineStyle2(hole_color, hole_thickness, hole_dashstyle), outOfPlane_hole_line_style)
    End Sub

    ''' <summary>
    ''' Draws a slot outline, converting its model points to screen points with the viewport. It can
    ''' fill it gray, and it highlights it when hovered or selected.
    ''' </summary>
    Public Shared Sub DrawSlotBoundry(g As Graphics, current_viewport As Viewport2D, slot_boundry As PathF, slot_hot As Boolean, slot_selected As Boolean, is_focused As Boolean, show_slot_background As Boolean)
        Dim screenPoints() As PointF

        If g Is Nothing Then
            Exit Sub
        End If
        If current_viewport Is Nothing OrElse slot_boundry Is Nothing Then
            Exit Sub
        End If
        ' Model2DToScreen gives device coordinates, so the fill and highlight here use screen
        ' units, unlike the hole and charge drawers.
        screenPoints = current_viewport.Model2DToScreen(slot_boundry.Points)
        If show_slot_background Then
            g.FillPolygon(Brushes.Gray, screenPoints)
        End If

        ' A hovered slot is highlighted once with both state flags passed, so a hot slot that is
        ' also selected is not drawn twice. The highlight width is the viewport scale capped at
        ' 10.
        If slot_hot Then
            BasicObjectDrawer.HighlightPolygon(g, screenPoints, slot_hot, slot_selected, is_focused, Math.Min(10, current_viewport.Scale))
            Exit Sub
        End If

        ' A slot that is neither hot nor selected keeps only its optional gray fill.
        If Not slot_selected Then
            Exit Sub
        End If
        BasicObjectDrawer.HighlightPolygon(g, screenPoints, slot_hot, slot_selected, is_focused, Math.Min(10, current_viewport.Scale))
        Exit Sub
    End Sub
#End Region

#Region "Lines"
    ''' <summary>
    ''' Draws a line from each hole's collar to its pivot. Ring holes use the ring's pivot list and
    ''' slot holes use the slot's pivot list. Each list is drawn only when its holes and its pivots
    ''' are both non-empty. transformationMatrix is multiplied onto g for the drawing and removed
    ''' afterwards.
    ''' </summary>
    Public Shared Sub DrawCollarToPivotLines(g As Graphics, holes As List(Of Tuple(Of PolylineF, Single)), slotHoles As List(Of Tuple(Of PolylineF, Single, Boolean)), transformationMatrix As Matrix, linestyle As UUBase.Common.ObjectStyles.LineStyle2, matrix As Double(,), ringEntity As RingEntity)
        If g Is Nothing Then
            Return
        End If

        ' Graphics.Transform returns a copy, so this matrix keeps the caller's transform unchanged
        ' for the restore at the end.
        Dim oldTransform As Matrix = g.Transform

        If transformationMatrix IsNot Nothing Then
            g.MultiplyTransform(transformationMatrix)
        End If
        If holes IsNot Nothing AndAlso holes.Count > 0 Then
            ' The null-conditional chain skips ring holes when the entity, its ring or its pivot
            ' list is missing.
            If ringEntity?.Ring?.PivotPoints IsNot Nothing AndAlso ringEntity.Ring.PivotPoints.Count > 0 Then
                For Each hole_tuple As Tuple(Of PolylineF, Single) In holes
                    DrawCollarToPivotLine(g, hole_tuple.Item1, hole_tuple.Item2, ringEntity?.Ring?.PivotPoints, linestyle, matrix)
                Next
            End If
        End If

        If slotHoles IsNot Nothing AndAlso slotHoles.Count > 0 Then
            ' Slot holes use the slot's own pivots, and Item3 (out of plane) is not considered
            ' here.
            If ringEntity?.Ring?.Slot?.PivotPoints IsNot Nothing AndAlso ringEntity.Ring.Slot.PivotPoints.Count > 0 Then
                For Each hole_tuple As Tuple(Of PolylineF, Single, Boolean) In slotHoles
                    DrawCollarToPivotLine(g, hole_tuple.Item1, hole_tuple.Item2, ringEntity?.Ring?.Slot?.PivotPoints, linestyle, matrix)
                Next
            End If
        End If

        ' Putting back the saved matrix undoes the MultiplyTransform, so later drawers see the
        ' caller's transform.
        g.Transform = oldTransform
    End Sub

    ''' <summary>
    ''' Draws one collar-to-pivot line. The collar is the first polyline point. A pivot stored on
    ''' the hole takes precedence, and otherwise FindPivotPoint picks one from pivotPoints. Holes
    ''' that are not Hole objects, or that have no pivot, draw nothing.
    ''' </summary>
    Public Shared Sub DrawCollarToPivotLine(g As Graphics, hole As PolylineF, radius As Single, pivotPoints As List(Of Point3), linestyle As UUBase.Common.ObjectStyles.LineStyle2, matrix As Double(,))
        Dim collar As PointF = hole.Points.First

        Dim h As UUBase.Common.Core.Hole = TryCast(hole.AssociatedObject, UUBase.Common.Core.Hole)
        If h Is Nothing Then
            Return
        End If
        Dim pivotPt As Point3 = Nothing

        ' The hole's own pivot point is used whenever it is set, so pivotPoints is consulted only
        ' as a fallback.
        If h.PivotPoint IsNot Nothing Then
            pivotPt = h.PivotPoint
        Else
            pivotPt = h.FindPivotPoint(pivotPoints)
        End If

        If pivotPt Is Nothing Then
            Return
        End If
        ' The 3D pivot is mapped with the same plane transform as the rest of the view, keeping x
        ' and z as 2D coordinates.
        Dim t As Point3 = pivotPt.transform(matrix)
        Dim toe As New PointF(t.x, t.z)
        ' The pen width follows the hole's diameter times the style thickness, matching how holes
        ' themselves are sized.
        Using pn As New Pen(linestyle.Color, 2 * radius * linestyle.Thickness)
            pn.DashStyle = linestyle.DashStyle
            g.DrawSafeLine(pn, collar, toe)
        End Using

    End Sub

    ''' <summary>
    ''' Draws holes in front of and behind the current ring, each list in its own style. Each list
    ''' is drawn only when it has entries, and the style Thickness scales each hole's radius.
    ''' </summary>
    Public Shared Sub DrawLightTableHoles(g As Graphics, holes_ahead As List(Of Tuple(Of PolylineF, Single)), holes_ahead_style As UUBase.Common.ObjectStyles.LineStyle2, holes_behind As List(Of Tuple(Of PolylineF, Single)), holes_behind_style As UUBase.Common.ObjectStyles.LineStyle2)
        If holes_ahead IsNot Nothing AndAlso holes_ahead.Count > 0 Then
            DrawHoles(g, holes_ahead, holes_ahead_style.Color, holes_ahead_style.Thickness, holes_ahead_style.DashStyle)
        End If

        If holes_behind IsNot Nothing AndAlso holes_behind.Count > 0 Then
            DrawHoles(g, holes_behind, holes_behind_style.Color, holes_behind_style.Thickness, holes_behind_style.DashStyle)
        End If
    End Sub

    ''' <summary>
    ''' Draws charges in front of and behind the ring as plain thick lines through DrawHoles,
    ''' without the shading or primers of DrawCharges. A list is skipped when its style is missing.
    ''' </summary>
    Public Shared Sub DrawLightTableCharges(g As Graphics, charges_ahead As List(Of Tuple(Of PolylineF, Single)), charges_ahead_style As UUBase.Common.ObjectStyles.LineStyle2, charges_behind As List(Of Tuple(Of PolylineF, Single)), charges_behind_style As UUBase.Common.ObjectStyles.LineStyle2)
        If charges_ahead IsNot Nothing AndAlso charges_ahead.Count > 0 AndAlso charges_ahead_style IsNot Nothing Then
            DrawHoles(g, charges_ahead, charges_ahead_style.Color, charges_ahead_style.Thickness, charges_ahead_style.DashStyle)
        End If

        If charges_behind IsNot Nothing AndAlso charges_behind.Count > 0 AndAlso charges_behind_style IsNot Nothing Then
            DrawHoles(g, charges_behind, charges_behind_style.Color, charges_behind_style.Thickness, charges_behind_style.DashStyle)
        End If
    End Sub

    ''' <summary>
    ''' Draws a plus-shaped cross at each pivot after mapping it through current_matrix. Slot pivots
    ''' get arms of 3 units and ring pivots arms of 5 units, in the coordinate space of g after the
    ''' mapping.
    ''' </summary>
    Public Shared Sub DrawPivots(g As Graphics, current_matrix As Matrix, pivot_points As List(Of PointF), slot_pivots As List(Of PointF), pivot_color As Color)
        If g Is Nothing OrElse current_matrix Is Nothing Then
            Exit Sub
        End If
        'Draw the deck pivots: x, y
        Using pn As New Pen(pivot_color, 0)
            ' The pen is created with width 0, which GDI+ draws as a one-pixel line whatever the
            ' transform. Slot pivots are mapped in one batch by copying them to an array, which
            ' leaves the caller's list untouched.
            If slot_pivots IsNot Nothing AndAlso slot_pivots.Count > 0 Then
                Dim local_slot_pivots() As PointF = slot_pivots.ToArray
                current_matrix.TransformPoints(local_slot_pivots)
                For Each pivot As PointF In local_slot_pivots
                    g.DrawSafeLine(pn, pivot.X - 3, pivot.Y, pivot.X + 3, pivot.Y)
                    g.DrawSafeLine(pn, pivot.X, pivot.Y - 3, pivot.X, pivot.Y + 3)
                Next
            End If
            If pivot_points IsNot Nothing AndAlso pivot_points.Count > 0 Then
                For Each pivotPoint As PointF In pivot_points
                    Dim pivotArray() As PointF = {pivotPoint}
                    current_matrix.TransformPoints(pivotArray)
                    Dim transformedPivotPoint As PointF = pivotArray(0)
                    g.DrawSafeLine(pn, transformedPivotPoint.X - 5, transformedPivotPoint.Y, transformedPivotPoint.X + 5, transformedPivotPoint.Y)
                    g.DrawSafeLine(pn, transformedPivotPoint.X, transformedPivotPoint.Y - 5, transformedPivotPoint.X, transformedPivotPoint.Y + 5)
                Next
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Labels each pivot with the next name from a sequential namer, drawn as filled text paths.
    ''' The text formats in settings are cycled per pivot, and each format supplies an offset, a
    ''' rotation and a text style.
    ''' </summary>
    Public Shared Sub DrawPivotAutomaticNames(g As Graphics, current_matrix As Matrix, pivot_points As List(Of PointF), settings As PivotPointDisplaySettings)
        Dim namer As UUBase.Common.Names.SequentialNamingConvention = New UUBase.Common.Names.SequentialNamingConvention(String.Empty, String.Empty,
                CInt(settings.PivotAutomaticNameSequence) = 0, 1, 1, settings.PivotAutomaticNameSequenceReverse, 0, If(pivot_points Is Nothing, 0, pivot_points.Count))

        Dim ndx As Integer = 0
        ' With no text formats there is nothing to draw, and the Mod below would divide by zero.
        If pivot_points IsNot Nothing AndAlso (settings.NameTextFormats.Count > 0) Then
            For Each pivot As PointF In pivot_points
                Dim settings_index As Integer
                ' In reverse order the format index counts down from the last pivot. For example,
                ' with 5 pivots and 2 formats, pivots 0, 1 and 2 use formats 0, 1 and 0 (from 4, 3
                ' and 2 Mod 2).
                If settings.PivotAutomaticNameSequenceReverse Then
                    settings_index = (pivot_points.Count - 1 - ndx) Mod settings.NameTextFormats.Count
                Else
                    settings_index = ndx Mod settings.NameTextFormats.Count
                End If
                Dim nameSettings As PivotNameFormatSettings = settings.NameTextFormats(settings_index)

                ' The format offset is added in model coordinates before mapping, so it scales
                ' with the view.
                Dim pivotPoint() As PointF = {New PointF(pivot.X + nameSettings.Xoffset, pivot.Y + nameSettings.Yoffset)}
                current_matrix.TransformPoints(pivotPoint)
                ' Rotate is applied first about the text origin, then Translate (appended) moves
                ' the rotated text to the mapped pivot, so rotation never shifts the text away
                ' from its pivot.
                Using m As New Matrix
                    m.Rotate(nameSettings.Rotation)
                    m.Translate(pivotPoint(0).X, pivotPoint(0).Y, MatrixOrder.Append)

                    Using gp As New Drawing2D.GraphicsPath
                        Dim sf As New StringFormat()
                        sf.Alignment = StringAlignment.Near
                        sf.LineAlignment = StringAlignment.Near

                        ' The string is laid out at (0,0) with near alignment, so its top-left
                        ' corner is the point the matrix moves onto the pivot. GetNextName
                        ' advances the namer once per pivot.
                        gp.AddString(namer.GetNextName, nameSettings.TextStyle.FontFamily, nameSettings.TextStyle.FontStyle, nameSettings.TextStyle.FontSize, New PointF(0, 0), sf)
                        gp.Transform(m)


                        Using sb As New SolidBrush(nameSettings.TextStyle.TextColor)
                            g.FillPath(sb, gp)
                        End Using
                    End Using
                End Using

                ndx += 1
            Next
        End If
    End Sub

    ''' <summary>
    ''' Draws a dimension line between a pivot and a wall point using a DimensionReportItem2. The
    ''' label reports the 3D distance. The line and the text are each drawn only when that distance
    ''' reaches its own minimum.
    ''' </summary>
    Public Shared Sub DrawPivotDimensions(g As Graphics, clipRect As Rectangle, transform As Double(,), matrix As Matrix, wallPoint As Point3, pivotPoint As Point3, reflectView As Boolean, scale As Single,
                                          Font As Font, Color As Color, capsize As Single, text_offset As Single, Units As UnitType, project As Project, minimumForLine As Double, minimumForText As Double)
        Dim reportY As DimensionReportItem2
        Dim lineLength As Double
        Dim collarToWallPt() As PointF
        Dim screenPoint As PointF

        reportY = New DimensionReportItem2()
        ' The length is measured between the 3D points, before projection, so it does not shrink
        ' when the segment is not parallel to the view plane.
        lineLength = (New LineSegment(wallPoint, pivotPoint)).Length


        reportY.Points.Clear()

        ' Both points are projected to x and z with the plane transform and then mapped through
        ' the matrix into drawing space.
        collarToWallPt = {TransformToPointF(pivotPoint, transform), TransformToPointF(wallPoint, transform)}
        matrix.TransformPoints(collarToWallPt)

        ' In a reflected view the points are added wall first, which reverses the direction of the
        ' dimension line.
        If reflectView Then
            For i As Integer = collarToWallPt.Count - 1 To 0 Step -1
                reportY.Points.Add(collarToWallPt(i))
            Next
        Else
            For Each screenPoint In collarToWallPt
                reportY.Points.Add(screenPoint)
            Next
        End If

        ' Imperial is chosen when asked for directly, or when Project units are requested and the
        ' project is not metric. Otherwise the item keeps its default units.
        If Units = UnitType.Imperial Then
            reportY.Units = UnitType.Imperial
        ElseIf Units = UnitType.Project AndAlso Not project.Metric Then
            reportY.Units = UnitType.Imperial
        End If
        reportY.Font = Font
        reportY.StartArrowSize = capsize
        reportY.EndArrowSize = capsize
        reportY.Scale = scale
        reportY.LineStyle.Color = Color
        reportY.TextOffset = text_offset
        ' Each threshold counts as met when the length is larger or equal within the 0.00001
        ' tolerance passed to EffectivelyEquals. For example, 0.499999 against a 0.5 minimum still
        ' shows.
        reportY.SetDrawCondition(lineLength > minimumForLine OrElse UUBase.Extensions.DoubleExtensions.EffectivelyEquals(lineLength, minimumForLine, 0.00001), lineLength > minimumForText OrElse UUBase.Extensions.DoubleExtensions.EffectivelyEquals(lineLength, minimumForText, 0.00001))
        reportY.DrawInClip(g, clipRect)
    End Sub
#End Region

#Region "Adornments"
    ''' <summary>
    ''' Draws the reference point as a small X whose arms reach 3 units each way from the mapped
    ''' point, using a hairline (width 0) pen.
    ''' </summary>
    Public Shared Sub DrawReferencePoint(g As Graphics, current_matrix As Matrix, reference_point As PointF, reference_point_color As Color)
        'Instead of drawing on the smaller ringPicture.Image, draw the reference point directly on ringPictureNonSVG.Image
        If g Is Nothing Then
            Exit Sub
        End If
        If current_matrix Is Nothing Then
            Exit Sub
        End If
        Using pn As New Pen(reference_point_color, 0)
            Dim pointArray() As PointF = {reference_point}
            current_matrix.TransformPoints(pointArray)
            ' The two diagonals cross at the mapped point, giving a 6 × 6 X.
            g.DrawSafeLine(pn, pointArray(0).X - 3, pointArray(0).Y - 3, pointArray(0).X + 3, pointArray(0).Y + 3)
            g.DrawSafeLine(pn, pointArray(0).X + 3, pointArray(0).Y - 3, pointArray(0).X - 3, pointArray(0).Y + 3)
        End Using
    End Sub

    ''' <summary>
    ''' Same X as the other overload, but the caller sets the arm length (length_delta) and the pen
    ''' width.
    ''' </summary>
    Public Shared Sub DrawReferencePoint(g As Graphics, current_matrix As Matrix, reference_point As PointF, reference_point_color As Color, length_delta As Single, width As Single)
        'Instead of drawing on the smaller ringPicture.Image, draw the reference point directly on ringPictureNonSVG.Image
        If g Is Nothing Then
            Exit Sub
        End If
        If current_matrix Is Nothing Then
            Exit Sub
        End If
        Using pn As New Pen(reference_point_color, width)
            Dim pointArray() As PointF = {reference_point}
            current_matrix.TransformPoints(pointArray)
            g.DrawSafeLine(pn, pointArray(0).X - length_delta, pointArray(0).Y - length_delta, pointArray(0).X + length_delta, pointArray(0).Y + length_delta)
            g.DrawSafeLine(pn, pointArray(0).X + length_delta, pointArray(0).Y - length_delta, pointArray(0).X - length_delta, pointArray(0).Y + length_delta)
        End Using
    End Sub

    ''' <summary>
    ''' Draws a vertical reference line through the reference point, extending
    ''' reference_line_height_below down and reference_line_height_above up in model Y before
    ''' mapping through current_matrix.
    ''' </summary>
    Public Shared Sub DrawReferenceLine(g As Graphics, current_matrix As Matrix, reference_point As PointF, reference_line_style As UUBase.Common.ObjectStyles.LineStyle2, reference_line_height_above As Single, reference_line_height_below As Single, UsePathReportStyle As Boolean, reportstyle As UUBase.Common.ObjectStyles.LineStyle2)
        'Instead of drawing on the smaller ringPicture.Image, draw the reference line directly on ringPictureNonSVG.Image
        Dim pn As Pen
        Dim bottomPoint As PointF
        Dim topPoint As PointF
        ' The report style replaces the reference style only when it is both requested and
        ' supplied.
        If UsePathReportStyle AndAlso reportstyle IsNot Nothing Then
            pn = New Pen(reportstyle.Color, reportstyle.Thickness)
            pn.DashStyle = reportstyle.DashStyle
        Else
            pn = New Pen(reference_line_style.Color, reference_line_style.Thickness)
            pn.DashStyle = reference_line_style.DashStyle
        End If
        ' The pen is created in either branch above and handed to Using so it is disposed
        ' whichever style was picked.
        Using pnn As Pen = pn
            Dim pointArray() As PointF
            bottomPoint = reference_point
            topPoint = reference_point
            ' The heights are applied in model units before mapping, so they scale with the view.
            ' For example, 2 below and 3 above around Y = 10 gives a line from 8 to 13.
            bottomPoint.Y -= reference_line_height_below
            topPoint.Y += reference_line_height_above
            pointArray = {bottomPoint, topPoint}
            current_matrix.TransformPoints(pointArray)

            g.DrawSafeLine(pnn, pointArray(0).X, pointArray(0).Y, pointArray(1).X, pointArray(1).Y)
        End Using
    End Sub

    ''' <summary>
    ''' Draws a horizontal reference line through the reference point, extending left and right by
    ''' the given model lengths before mapping through current_matrix.
    ''' </summary>
    Public Shared Sub DrawHorizontalReferenceLine(g As Graphics, current_matrix As Matrix, reference_point As PointF, reference_line_style As UUBase.Common.ObjectStyles.LineStyle2, reference_line_length_left As Single, reference_line_length_right As Single)
        'Instead of drawing on the smaller ringPicture.Image, draw the reference line directly on ringPictureNonSVG.Image
        Dim pn As New Pen(reference_line_style.Color, reference_line_style.Thickness)
        pn.DashStyle = reference_line_style.DashStyle
        ' The pen created above is disposed by this Using block. The endpoints differ from
        ' reference_point only in X.
        Using pnn As Pen = pn
            Dim leftPoint As PointF = reference_point
            Dim rightPoint As PointF = reference_point
            leftPoint.X -= reference_line_length_left
            rightPoint.X += reference_line_length_right
            Dim pointArray() As PointF = {leftPoint, rightPoint}
            current_matrix.TransformPoints(pointArray)

            g.DrawSafeLine(pnn, pointArray(0).X, pointArray(0).Y, pointArray(1).X, pointArray(1).Y)
        End Using
    End Sub
#End Region

#Region "Highlights"

    ''' <summary>
    ''' Highlights the hot (hovered) and selected hole or charge. When both are the same tuple it is
    ''' drawn once with both flags. Otherwise selected is drawn first and hot over it.
    ''' </summary>
    Public Shared Sub DrawHighlightedHoleOrCharge(g As Graphics, current_viewport As Viewport2D, hot_polyline As Tuple(Of PolylineF, Single), selected_polyline As Tuple(Of PolylineF, Single), is_focused As Boolean)
        If g Is Nothing Then
            Exit Sub
        End If
        If current_viewport Is Nothing Then
            Exit Sub
        End If

        If hot_polyline Is selected_polyline AndAlso hot_polyline IsNot Nothing Then
            ' The highlight width is at least the polyline's on-screen diameter and at least the
            ' scale capped at 10. For example, scale 4 with radius 0.25 gives max(4, 2) = 4, and
            ' scale 20 with radius 0.5 gives max(10, 20) = 20.
            BasicObjectDrawer.highlightPolyline(g, hot_polyline.Item1, True, True, is_focused, Math.Max(Math.Min(10, current_viewport.Scale), 2 * hot_polyline.Item2 * current_viewport.Scale), current_viewport)
            Exit Sub
        End If

        ' Reached only when hot and selected differ, or when hot is Nothing.
        If selected_polyline IsNot Nothing Then
            BasicObjectDrawer.highlightPolyline(g, selected_polyline.Item1, False, True, is_focused, Math.Max(Math.Min(10, current_viewport.Scale), 2 * selected_polyline.Item2 * current_viewport.Scale), current_viewport)
        End If

        If hot_polyline IsNot Nothing Then
            BasicObjectDrawer.highlightPolyline(g, hot_polyline.Item1, True, False, is_focused, Math.Max(Math.Min(10, current_viewport.Scale), 2 * hot_polyline.Item2 * current_viewport.Scale), current_viewport)
        End If
    End Sub


    ''' <summary>
    ''' Highlights hot and selected slot decks by their outline, converted to screen points. A deck
    ''' that is both is drawn once with both flags. Otherwise hot is drawn first and selected over
    ''' it, the reverse of the hole order.
    ''' </summary>
    Public Shared Sub DrawHighlightedSlotDeck(g As Graphics, current_viewport As Viewport2D,
                                              hot_slot_deck As Tuple(Of UUBase.Common.Math.Geometry.PathF, UUBase.Common.Core.SlotDeck),
                                              selected_slot_deck As Tuple(Of UUBase.Common.Math.Geometry.PathF, UUBase.Common.Core.SlotDeck), is_focused As Boolean)
        If g Is Nothing OrElse current_viewport Is Nothing Then
            Exit Sub
        End If

        ' Object identity, not value equality, decides whether the same deck is both hot and
        ' selected.
        If hot_slot_deck IsNot Nothing AndAlso hot_slot_deck Is selected_slot_deck Then
            BasicObjectDrawer.HighlightPolygon(g, current_viewport.Model2DToScreen(hot_slot_deck.Item1.Points), True, True, is_focused, Math.Min(10, current_viewport.Scale))
            Exit Sub
        End If

        ' The width here is only the scale capped at 10, because a deck has no radius to widen it.
        If hot_slot_deck IsNot Nothing Then
            BasicObjectDrawer.HighlightPolygon(g, current_viewport.Model2DToScreen(hot_slot_deck.Item1.Points), True, False, is_focused, Math.Min(10, current_viewport.Scale))
        End If

        If selected_slot_deck IsNot Nothing Then
            BasicObjectDrawer.HighlightPolygon(g, current_viewport.Model2DToScreen(selected_slot_deck.Item1.Points), False, True, is_focused, Math.Min(10, current_viewport.Scale))
        End If

        Exit Sub
    End Sub


    ''' <summary>
    ''' Highlights hot and selected priming points as screen points. The same identity rule applies,
    ''' and the width rule matches the hole highlights, using the primer's radius.
    ''' </summary>
    Public Shared Sub DrawHighlightedPrimer(g As Graphics, current_viewport As Viewport2D,
                                              hot_primer As Tuple(Of PointF, Single, PrimingPoint),
                                              selected_primer As Tuple(Of PointF, Single, PrimingPoint), is_focused As Boolean)
        If g Is Nothing Then
            Exit Sub
        End If
        If current_viewport Is Nothing Then
            Exit Sub
        End If

        ' In this branch hot_primer and selected_primer are the same object, so taking the radius
        ' from hot_primer is equivalent.
        If Not selected_primer Is Nothing AndAlso selected_primer Is hot_primer Then
            BasicObjectDrawer.HighlightPoint(g, current_viewport.Model2DToScreen(selected_primer.Item1), True, True, is_focused, Math.Max(Math.Min(10, current_viewport.Scale), 2 * hot_primer.Item2 * current_viewport.Scale))
            Exit Sub
        End If

        If selected_primer IsNot Nothing Then
            BasicObjectDrawer.HighlightPoint(g, current_viewport.Model2DToScreen(selected_primer.Item1), False, True, is_focused, Math.Max(Math.Min(10, current_viewport.Scale), 2 * selected_primer.Item2 * current_viewport.Scale))
        End If

        If hot_primer IsNot Nothing Then
            BasicObjectDrawer.HighlightPoint(g, current_viewport.Model2DToScreen(hot_primer.Item1), True, False, is_focused, Math.Max(Math.Min(10, current_viewport.Scale), 2 * hot_primer.Item2 * current_viewport.Scale))
        End If
    End Sub

    ''' <summary>
    ''' Highlights hot and selected polygons. The hot one is drawn first and carries the selected
    ''' flag when it is also the selection, and a distinct selection is drawn after it.
    ''' </summary>
    Public Shared Sub DrawHighlightedPolygon(g As Graphics, current_viewport As Viewport2D, hot_polygon As PathF, selected_polygon As PathF, is_focused As Boolean)
        If g Is Nothing Then
            Exit Sub
        End If
        If current_viewport Is Nothing Then
            Exit Sub
        End If
        If hot_polygon IsNot Nothing Then
            ' When hot and selected are the same object this single call covers both states, and
            ' the checks below then return early.
            BasicObjectDrawer.HighlightPolygon(g, current_viewport.Model2DToScreen(hot_polygon.Points), True, hot_polygon Is selected_polygon, is_focused, Math.Min(10, current_viewport.Scale))
        End If
        If selected_polygon Is Nothing Then
            Exit Sub
        End If
        If hot_polygon Is selected_polygon Then
            Exit Sub
        End If
        BasicObjectDrawer.HighlightPolygon(g, current_viewport.Model2DToScreen(selected_polygon.Points), False, True, is_focused, Math.Min(10, current_viewport.Scale))
    End Sub
#End Region

#Region "Report"
    ''' <summary>
    ''' Labels each hole along its mapped line with its length, its rotation angle, or both as
    ''' "length, angle". Lengths are converted to feet for imperial units. The text runs left to
    ''' right whatever the hole's direction.
    ''' </summary>
    Public Shared Sub DrawHoleLengthsAndAngles(g As Graphics, holes As List(Of Tuple(Of PolylineF, Single)), transformation_matrix As Matrix, units As UnitType,
                                               hole_length_rounding_precision As Integer, hole_angle_rounding_precision As Integer, font As Font,
                                               text_offset As Single, text_alignment As GDIHelper.TextAlignmentOptions, rotation_convention As UUBase.Common.Classes.AngularConverter,
                                               project As Project, draw_hole_lengths As Boolean, draw_hole_angles As Boolean)
        Dim rounding As UUBase.Common.Math.Rounding

        ' With both label types off, the method returns before changing the SmoothingMode of g.
        If Not draw_hole_angles AndAlso Not draw_hole_lengths Then Exit Sub

        g.SmoothingMode = SmoothingMode.HighQuality

        ' The rounding step is 10^-precision. For example, precision 2 gives a step of 0.01, so an
        ' angle of 35.678 rounds to 35.68.
        rounding = New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.RoundToNearest, 10.0 ^ (-hole_angle_rounding_precision))

        For Each hole_tuple As Tuple(Of PolylineF, Single) In holes
            Dim hole_angle_text As String = String.Empty
            Dim hp() As PointF = hole_tuple.Item1.Points.ToArray
            transformation_matrix.TransformPoints(hp)
            Dim hole As UUBase.Common.Core.Hole = DirectCast(hole_tuple.Item1.AssociatedObject, UUBase.Common.Core.Hole)
            Dim format As String

            If draw_hole_lengths Then
                format = String.Format("F{0}", hole_length_rounding_precision)
                ' hole_angle_text is still empty here, so the resource pattern receives an empty
                ' string and the length formatted with the "F" specifier. For example, F2 turns
                ' 12.3456 into "12.35".
                hole_angle_text = String.Format(My.Resources.UI_Strings.String3009, hole_angle_text, hole_tuple.Item1.Length.ToString(format))
                ' In feet the resource pattern is replaced by the bare number. The metric text
                ' measures the drawn polyline, while this text converts the hole's own length from
                ' metres.
                If units = UnitType.Imperial Then
                    hole_angle_text = String.Format("{0}", UUBase.Common.Math.Units.Length.Convert(hole.length, UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.Foot).ToString(format))
                ElseIf (project IsNot Nothing) AndAlso (units = UnitType.Project) AndAlso (Not project.Metric) Then
                    hole_angle_text = String.Format("{0}", UUBase.Common.Math.Units.Length.Convert(hole.length, UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.Foot).ToString(format))
                End If
            End If
            ' The separator is added only when a length is already in the text.
            If draw_hole_angles Then
                If draw_hole_lengths Then
                    hole_angle_text = String.Format("{0}, ", hole_angle_text)
                End If
            End If
            If draw_hole_angles Then
                hole_angle_text = String.Format("{0}{1}", hole_angle_text, rotation_convention.ConvertRotationRadianToRotationFormat(UUBase.Common.Core.HoleExtensions.CalculateRotationAngle(hole), False, rounding, False))
            End If

            ' Comparing the first two mapped points and reversing when the first lies to the right
            ' keeps the label's baseline going left to right, so it is not drawn upside down.
            If hp(0).X > hp(1).X Then
                Array.Reverse(hp)
            End If
            GDIHelper.DrawTextAlongLine(g, hp, hole_angle_text, font, text_offset, text_alignment, Nothing, 0F)
        Next
    End Sub

    ''' <summary>
    ''' Labels each hole with its rotation angle alone, rounded to 10^-precision and formatted by
    ''' the rotation convention, along the hole's mapped line.
    ''' </summary>
    Public Shared Sub DrawHoleAngles(g As Graphics, holes As List(Of Tuple(Of PolylineF, Single)), transformation_matrix As Matrix, hole_angle_rounding_precision As Integer, hole_angle_font As Font, hole_angle_text_offset As Single, hole_angle_text_alignment As GDIHelper.TextAlignmentOptions, rotation_convention As UUBase.Common.Classes.AngularConverter)
        Dim hole_angle_text As String

        g.SmoothingMode = SmoothingMode.HighQuality

        Dim angle_rounding As New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.RoundToNearest, 10.0 ^ (-hole_angle_rounding_precision))

        For Each hole_tuple As Tuple(Of PolylineF, Single) In holes
            Dim hp() As PointF = hole_tuple.Item1.Points.ToArray
            transformation_matrix.TransformPoints(hp)
            Dim Hole As UUBase.Common.Core.Hole = DirectCast(hole_tuple.Item1.AssociatedObject, UUBase.Common.Core.Hole)
            hole_angle_text = String.Format("{0}", rotation_convention.ConvertRotationRadianToRotationFormat(UUBase.Common.Core.HoleExtensions.CalculateRotationAngle(Hole), False, angle_rounding, False))

            If hp(0).X > hp(1).X Then
                Array.Reverse(hp)
            End If
            GDIHelper.DrawTextAlongLine(g, hp, hole_angle_text, hole_angle_font, hole_angle_text_offset, hole_angle_text_alignment, Nothing, 0F)
        Next
    End Sub

    ''' <summary>
    ''' Labels each hole with its length alone, using the same unit rules as
    ''' DrawHoleLengthsAndAngles, and restores the SmoothingMode of g afterwards.
    ''' </summary>
    Public Shared Sub DrawHoleLengths(g As Graphics, holes As List(Of Tuple(Of PolylineF, Single)), transformation_matrix As Matrix, units As UnitType,
                                      hole_length_rounding_precision As Integer, hole_length_font As Font, hole_length_text_offset As Single,
                                      hole_length_text_alignment As GDIHelper.TextAlignmentOptions, project As Project)
        Dim smoothing As SmoothingMode

        ' Keeping the caller's SmoothingMode lets it be put back once the high-quality text pass
        ' is done.
        smoothing = g.SmoothingMode
        g.SmoothingMode = SmoothingMode.HighQuality

        For Each hole_tuple In holes
            Dim hole_length_text As String

            Dim hpp() As PointF = hole_tuple.Item1.Points.ToArray
            transformation_matrix.TransformPoints(hpp)
            Dim Hole As UUBase.Common.Core.Hole = DirectCast(hole_tuple.Item1.AssociatedObject, UUBase.Common.Core.Hole)
            Dim format As String = String.Format("F{0}", hole_length_rounding_precision)
            hole_length_text = String.Format(My.Resources.UI_Strings.String3010, hole_tuple.Item1.Length.ToString(format))
            If units = UnitType.Imperial Then
                hole_length_text = String.Format("{0}", UUBase.Common.Math.Units.Length.Convert(Hole.length, UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.Foot).ToString(format))
            ElseIf (project IsNot Nothing) AndAlso (units = UnitType.Project) AndAlso (Not project.Metric) Then
                hole_length_text = String.Format("{0}", UUBase.Common.Math.Units.Length.Convert(Hole.length, UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.Foot).ToString(format))
            End If

            If hpp(0).X > hpp(1).X Then
                Array.Reverse(hpp)
            End If
            GDIHelper.DrawTextAlongLine(g, hpp, hole_length_text, hole_length_font, hole_length_text_offset, hole_length_text_alignment, Nothing, 0F)
        Next

        ' Restores the smoothing mode saved above so later drawing is unaffected.
        g.SmoothingMode = smoothing
    End Sub
#End Region


    ''' <summary>
    ''' Draws a thin green circle at the toe of each hole, with radius × radius_scale as the
    ''' circle's radius, in the transform of g combined with transformation_matrix.
    ''' </summary>
    Public Shared Sub DrawToeCircles(g As Graphics, holes As List(Of Tuple(Of PolylineF, Single)), radius As Single, transformation_matrix As Matrix, radius_scale As Single)
        If g Is Nothing Then
            Exit Sub
        End If
        If holes Is Nothing OrElse holes.Count = 0 Then
            Exit Sub
        End If

        'Draw toe circles
        Dim oldTransform As Matrix = g.Transform
        If transformation_matrix IsNot Nothing Then
            g.MultiplyTransform(transformation_matrix)
        End If

        For Each hole As Tuple(Of PolylineF, Single) In holes
            ' The toe is taken as the last point of the hole polyline, while the collar elsewhere
            ' is the first.
            Dim toe As PointF = hole.Item1.Points.Last
            ' The 0.025 pen width is in the combined transform's units, so the outline thickens as
            ' the view zooms in.
            Using gpn As New Pen(Brushes.Green, 0.025)
                Dim rad As Single = radius * radius_scale
                g.DrawSafeEllipse(gpn, toe.X - rad, toe.Y - rad, 2 * rad, 2 * rad)
            End Using
        Next
        ' Putting back the copy taken before MultiplyTransform removes the toe transform.
        g.Transform = oldTransform
    End Sub

    ''' <summary>
    ''' Projects a 3D point through the plane transform and keeps x and z. A null point gives
    ''' PointF.Empty, (0,0), which callers here treat as "no point".
    ''' </summary>
    Private Shared Function TransformToPointF(point As Point3, transform As Double(,)) As PointF
        Dim result As PointF
        If point Is Nothing Then
            result = PointF.Empty
        Else
            Dim transformed As Point3 = point.transform(transform)
            result = New PointF(transformed.x, transformed.z)
        End If
        Return result
    End Function

    ''' <summary>
    ''' Draws the drill rig's outline as a rectangle near the ring's reference point. The height
    ''' allows for the tilt between the ring and the rig. The box is kept between the projected
    ''' walls when it fits, and its bottom is set on the floor line found from the pivots or the
    ''' collar centroid. Nothing is drawn when a needed projection is missing.
    ''' </summary>
    Public Shared Sub DrawDrillRigBoundingBox(g As Graphics, re As RingEntity, scale As Double, transform As Double(,), matrix As Matrix, style As UUBase.Common.ObjectStyles.LineStyle2)

        Dim dr As UUBase.Common.Core.DrillRig
        Dim drilldiffangle As Double
        Dim height As Double
        Dim width As Double
        Dim rotationAngle As Double

        If re Is Nothing Then
            Exit Sub
        End If
        dr = re.RingSet.Drill
        If dr Is Nothing Then
            Exit Sub
        End If
        ' The angle of the rig's diagonal. For example, height 2 and length 4 give atan(0.5) ≈
        ' 0.4636 rad.
        rotationAngle = Math.Atan(dr.Height / dr.Length)

        ' Only the size of the dump matters. Values above π/2 have π/2 removed, and the result is
        ' measured from the vertical by subtracting it from π/2. For example, a dump of -0.3 gives
        ' π/2 - 0.3 ≈ 1.271.
        If re.Dump < 0 Then
            drilldiffangle = re.Dump * -1
        Else
            drilldiffangle = re.Dump
        End If
        If drilldiffangle > Math.PI / 2 Then
            drilldiffangle = drilldiffangle - Math.PI / 2
        End If
        drilldiffangle = Math.PI / 2 - drilldiffangle

        '<--- COMPUTE EXPECTED BOUNDING HEIGHTS/WIDTHS GIVEN NOMINAL DRILL LENGTHS/WIDTHS --->
        ' Boundng width can have correction for angle of drilled hole relative to 
        ' drill rig bar. 
        If drilldiffangle = 0 Then
            ' At 0 the rig's length alone sets the height, and at π/2 its height alone does.
            ' Between them the limiting side is chosen by comparing against the diagonal angle.
            height = dr.Length * scale
        ElseIf drilldiffangle = Math.PI / 2 Then
            height = dr.Height * scale
        ElseIf drilldiffangle >= rotationAngle Then
            ' For example, rig height 2, length 4 and an angle of 1.271 (above 0.4636) give 2 /
            ' sin(1.271) ≈ 2.094 before scaling.
            height = dr.Height * scale / Math.Sin(drilldiffangle)
        Else
            height = dr.Length * scale / Math.Cos(drilldiffangle)
        End If

        ' The width is not corrected for angle, only scaled.
        width = dr.Width * scale
        '<--- COMPUTE EXPECTED BOUNDING HEIGHTS/WIDTHS GIVEN NOMINAL DRILL LENGTHS/WIDTHS --->

        '<--- COMPUTE CENTROID IN SCREEN COORDINATES OF DRILL RING --->
        Dim refPtScreenPoints() As PointF = {TransformToPointF(re.ReferencePoint, transform)}
        ' The reference point is mapped to drawing space, and the box starts centred on it.
        matrix.TransformPoints(refPtScreenPoints)
        Dim screenXY As PointF = New PointF(Convert.ToSingle(refPtScreenPoints(0).X - width / 2),
                                            Convert.ToSingle(refPtScreenPoints(0).Y - height / 2))
        '<--- COMPUTE CENTROID IN SCREEN COORDINATES OF DRILL RING --->

        Dim z_pts As New List(Of Point3)
        ' The collar centroid of the ring's holes is the point projected onto the walls and, in
        ' some cases below, onto the floor.
        For Each holeEnd As UUBase.Common.Core.Hole In re.Ring.Holes
            z_pts.Add(holeEnd.Collar)
        Next
        Dim centroid As Point3 = z_pts.Centroid()

        ' The first two projected points are read next, so the wall projection is expected to
        ' return one point per wall.
        Dim projectedCentroids = RingEntityAccessors.GetCentroidsProjectedToWalls(re, centroid)
        If projectedCentroids Is Nothing OrElse projectedCentroids.Count = 0 Then
            Exit Sub
        End If
        Dim projectedPointF1 As PointF = TransformToPointF(projectedCentroids(0), transform)
        Dim projectedPointF2 As PointF = TransformToPointF(projectedCentroids(1), transform)

        Dim wallScreenPoints() As PointF = {projectedPointF1, projectedPointF2}
        matrix.TransformPoints(wallScreenPoints)
        projectedPointF1 = wallScreenPoints(0)
        projectedPointF2 = wallScreenPoints(1)

        ' Ordering the wall points by X makes the clamping independent of which wall came first.
        Dim projectedPointLower As PointF = If(projectedPointF1.X < projectedPointF2.X, projectedPointF1, projectedPointF2)
        Dim projectedPointHigher As PointF = If(projectedPointF1.X < projectedPointF2.X, projectedPointF2, projectedPointF1)

        'Keep the box between the walls when it fits
        If projectedPointHigher.X - projectedPointLower.X > width Then
            ' The box is clamped inside the walls with a 1-unit margin. For example, walls at x
            ' 100 and 300, a width of 80 and a box at x 90 give a shift of 11, to x 101.
            If screenXY.X < projectedPointLower.X Then
                Dim shiftRight As Single = projectedPointLower.X - screenXY.X + 1
                screenXY = New PointF(screenXY.X + shiftRight, screenXY.Y)
            End If
            If screenXY.X + width > projectedPointHigher.X Then
                Dim shiftLeft As Single = projectedPointHigher.X - Convert.ToSingle(screenXY.X + width) - 1
                screenXY = New PointF(screenXY.X + shiftLeft, screenXY.Y)
            End If
        End If

        ' With at most one pivot there is no pivot floor line, so the box is set on the floor
        ' below the collar centroid.
        If re.Ring.PivotPoints Is Nothing OrElse re.Ring.PivotPoints.Count <= 1 Then
            screenXY = GetBoxOriginOnFloor(re, centroid, matrix, transform, screenXY, height)
            If screenXY = New PointF Then
                Exit Sub
            End If
            DrawBoundingRectangle(g, Convert.ToSingle(screenXY.X), Convert.ToSingle(screenXY.Y), Convert.ToSingle(width), Convert.ToSingle(height), style)
            Exit Sub
        End If

        ' The last and first pivots are each projected to the floor. GetProjectedPivotPoint may
        ' draw the box itself and return (0,0), which ends the method here.
        Dim firstFloorPoint As PointF = GetProjectedPivotPoint(g, screenXY, re, re.Ring.PivotPoints.Last, matrix, transform, height, width, style, centroid)
        If firstFloorPoint = New PointF Then
            Exit Sub
        End If
        Dim secondFloorPoint As PointF = GetProjectedPivotPoint(g, screenXY, re, re.Ring.PivotPoints.First, matrix, transform, height, width, style, centroid)
        If secondFloorPoint = New PointF Then
            Exit Sub
        End If
        ' Two pivots projecting to the same floor point give no slope, so the collar centroid
        ' replaces the second point.
        If firstFloorPoint = secondFloorPoint Then
            secondFloorPoint = GetProjectedPivotPoint(g, screenXY, re, centroid, matrix, transform, height, width, style, centroid)
        End If
        If secondFloorPoint = New PointF Then
            Exit Sub
        End If

        ' The floor points come back in plane coordinates, so they are mapped here before the line
        ' through them is formed.
        Dim floorScreenPoints() As PointF = {firstFloorPoint, secondFloorPoint}
        matrix.TransformPoints(floorScreenPoints)
        Dim leftFloorPoint As PointF = If(floorScreenPoints(0).X < floorScreenPoints(1).X, floorScreenPoints(0), floorScreenPoints(1))
        Dim rightFloorPoint As PointF = If(floorScreenPoints(0).X >= floorScreenPoints(1).X, floorScreenPoints(0), floorScreenPoints(1))
        ' This is the slope and intercept of the floor line in drawing space. For example, points
        ' (0,100) and (200,80) give a gradient of -0.1 and an intercept of 100.
        Dim gradient As Single = (rightFloorPoint.Y - leftFloorPoint.Y) / (rightFloorPoint.X - leftFloorPoint.X)
        Dim intercept As Single = leftFloorPoint.Y - gradient * leftFloorPoint.X

        ' A level or undefined (NaN) slope falls back to the centroid floor point below.
        If Not Double.IsNaN(gradient) AndAlso Not gradient = 0 Then
            'Find which wall is to the left / right. If left use left side to determine height of box, else use right
            Dim pointY As PointF
            ' The edge whose line Y is smaller is used: the right edge for a negative slope and
            ' the left edge for a positive one. With the example line and a box at x 50 and width
            ' 40, the Y at x 90 is 91.
            If gradient <= 0 Then
                Dim point_val As Double = (screenXY.X + width) * gradient + intercept
                pointY = New PointF(Convert.ToSingle(screenXY.X + width), Convert.ToSingle(point_val))
            Else
                Dim point_val As Single = screenXY.X * gradient + intercept
                pointY = New PointF(Convert.ToSingle(screenXY.X + width), Convert.ToSingle(point_val))
            End If

            ' The box top is the line Y minus the box height, so the bottom edge meets the floor
            ' line at the chosen edge.
            screenXY = New PointF(screenXY.X, Convert.ToSingle(pointY.Y - height))

        Else
            ' Fallback: the box is set on the floor point below the collar centroid, and nothing
            ' is drawn if that projection is missing.
            screenXY = GetBoxOriginOnFloor(re, centroid, matrix, transform, screenXY, height)
            If screenXY = New PointF Then
                Exit Sub
            End If
        End If

        DrawBoundingRectangle(g, Convert.ToSingle(screenXY.X), Convert.ToSingle(screenXY.Y), Convert.ToSingle(width), Convert.ToSingle(height), style)
    End Sub
    ''' <summary>
    ''' Projects ref onto the ceiling and floor and returns the projected point with the smaller Y,
    ''' in plane coordinates before matrix mapping. When the projection fails it draws the box on
    ''' the floor under wall_melliFirstPt and returns (0,0) so the caller stops.
    ''' </summary>
    Private Shared Function GetProjectedPivotPoint(g As Graphics, screenXY As PointF, re As RingEntity, ref As Point3, matrix As Matrix, transform As Double(,), height As Double, width As Double, style As UUBase.Common.ObjectStyles.LineStyle2, wall_melliFirstPt As Point3) As PointF
        Dim xyProjectedPivotPoints = RingEntityAccessors.GetCentroidsProjectedToCeilingAndFloor(re, ref)
        ' Here the rectangle is drawn from inside the helper, so the (0,0) return tells the caller
        ' the box has already been drawn, or could not be.
        If xyProjectedPivotPoints Is Nothing OrElse xyProjectedPivotPoints.Count = 0 Then
            Dim lineStartPoint As PointF = GetBoxOriginOnFloor(re, wall_melliFirstPt, matrix, transform, screenXY, height)
            If lineStartPoint = New PointF() Then
                Return New PointF()
            End If
            DrawBoundingRectangle(g, Convert.ToSingle(lineStartPoint.X), Convert.ToSingle(lineStartPoint.Y), Convert.ToSingle(width), Convert.ToSingle(height), style)
            Return New PointF()
        End If
        Dim projectedPointF1 As PointF = TransformToPointF(xyProjectedPivotPoints(0), transform)
        Dim projectedPointF2 As PointF = TransformToPointF(xyProjectedPivotPoints(1), transform)
        ' Of the two projections, the one with the smaller Y is returned, and ties return the
        ' first.
        If projectedPointF1.Y > projectedPointF2.Y Then
            Return projectedPointF2
        Else
            Return projectedPointF1
        End If
    End Function
    ''' <summary>
    ''' Strokes the box outline with the style's colour, thickness and dash.
    ''' </summary>
    Private Shared Sub DrawBoundingRectangle(graphics As Graphics, x As Single, y As Single, width As Single, height As Single, style As UUBase.Common.ObjectStyles.LineStyle2)
        Using pn As New Pen(style.Color, style.Thickness)
            pn.DashStyle = style.DashStyle
            graphics.DrawSafeRectangle(pn, Convert.ToSingle(x), Convert.ToSingle(y), Convert.ToSingle(width), Convert.ToSingle(height))
        End Using
    End Sub

    ''' <summary>
    ''' Projects a point onto the ceiling and floor, maps both projections into drawing space, and
    ''' returns point1.X with the larger Y minus height, so the box bottom rests on that projection.
    ''' It returns (0,0) when no projection exists.
    ''' </summary>
    Private Shared Function GetBoxOriginOnFloor(re As RingEntity, sideSnapPivot_Midpt As Point3, matrix As Matrix, transform As Double(,), point1 As PointF, height As Double) As PointF
        Dim lineEndPoint As PointF
        Dim xyProjectedPivotPoints = RingEntityAccessors.GetCentroidsProjectedToCeilingAndFloor(re, sideSnapPivot_Midpt)
        If xyProjectedPivotPoints Is Nothing OrElse xyProjectedPivotPoints.Count = 0 Then
            Return New PointF()
        End If
        Dim projectedPointF1 As PointF = TransformToPointF(xyProjectedPivotPoints(0), transform)
        Dim projectedPointF2 As PointF = TransformToPointF(xyProjectedPivotPoints(1), transform)

        Dim ptArray() As PointF = {projectedPointF1, projectedPointF2}
        matrix.TransformPoints(ptArray)
        projectedPointF1 = ptArray(0)
        projectedPointF2 = ptArray(1)

        ' Taking the projection with the larger drawing-space Y decides which one the box bottom
        ' sits on. For example, projections at Y 40 and Y 220 with height 60 put the box top at
        ' 160.
        Dim higherPointY = If(projectedPointF1.Y < projectedPointF2.Y, projectedPointF2, projectedPointF1)
        lineEndPoint = New PointF(point1.X, Convert.ToSingle(higherPointY.Y - height))
        Return lineEndPoint
    End Function
End Class
