' Renders a slot pattern of holes into a 2D CAD view that can be turned by an azimuth plus a base
' rotation, and finds the hole under a screen point. Construction and every change of either angle
' recompute the rotated model extents in the inherited _xMin/_xMax/_yMin/_yMax fields, which
' GenerateMatrix turns into the drawing matrix. Draw rotates the Graphics by minus the combined
' angle, paints grid, boundary, highlights, holes, ghost preview and labels, undoes the rotation,
' then draws the compass and calls the base renderer. The grid takes three passes: GetCadEndPoints
' finds the area to cover, CoefficientsCalculationForGrid lays out lines in it, and two draw
' methods paint those lines and their labels.
#Region " Imports "

Imports calmeZo.Utilities.Extensions
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles

Imports System.Drawing.Drawing2D
Imports System.Math

#End Region

Partial Public Class SlotPatternRenderer2D
    Inherits CadRenderer2d

#Region " Declarations "

    ''' <summary>
    ''' _slotPattern must not be Nothing, because the constructor enumerates its holes at once.
    ''' _hotHole is the one hole given its own highlight in DrawHotHoleHighlight; the selected-hole
    ''' pass skips it so it is never drawn twice.
    ''' </summary>
    Private _slotPattern As SlotPattern, _hotHole As SlotPatternHole
    ''' <summary>
    ''' When True, DrawGhostPreviewHoles outlines every ghost ring with Pens.Red instead of the pen
    ''' Draw passes in.
    ''' </summary>
    Private _ghostPreviewError As Boolean
    ''' <summary>
    ''' Azimuth and BaseRotation are in degrees, as GDI+ rotations take them. Almost every step uses
    ''' their sum; the compass arrow follows the azimuth alone.
    ''' </summary>
    Private _azimuth As Single
    Private _baseRotation As Single
    ''' <summary>
    ''' Backing field for GridSettings; the getter fills it with defaults on the first read while it
    ''' is Nothing.
    ''' </summary>
    Private _gridSettings As GridDisplaySettings

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Both angles start at zero, so the first extents are those of the unrotated pattern.
    ''' </summary>
    Public Sub New(slot_pattern As SlotPattern)
        Me._slotPattern = slot_pattern
        Me.CalculateRotatedBounds()
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Setting the hot hole only stores it; it shows up on the next Draw.
    ''' </summary>
    Public Overloads Property HotHole As SlotPatternHole
        Get
            Return Me._hotHole
        End Get
        Set(value As SlotPatternHole)
            Me._hotHole = value
        End Set
    End Property

    Public Overloads Property GhostPreviewError As Boolean
        Get
            Return Me._ghostPreviewError
        End Get
        Set(value As Boolean)
            Me._ghostPreviewError = value
        End Set
    End Property

    Public Property ShowGrid As Boolean
    ''' <summary>
    ''' Sequence numbers appear only on loaded holes whose Sequence is not -1.
    ''' </summary>
    Public Property ShowSequenceLabels As Boolean
    ''' <summary>
    ''' Lets GetHoleNear return holes whose Loaded flag is False; otherwise only loaded holes can be
    ''' picked.
    ''' </summary>
    Public Property AllowSelectUnloaded As Boolean
    Public Property GridColor As Color
    Public Property TextColor As Color
    Public Property ShowHoleLabels As Boolean
    Public Property HoleLabelColor As Color
    Public Property HoleLabelFont As Font
    ''' <summary>
    ''' Draws the pattern's boundary polygon, and only when the pattern has one.
    ''' </summary>
    Public Property ShowSlotBoundry As Boolean
    Public Property ShowDelayLabels As Boolean
    ''' <summary>
    ''' Delay text keyed by hole ID. A hole whose ID has no entry gets no delay label, and a Nothing
    ''' or empty dictionary draws none.
    ''' </summary>
    Public Property DelayValues As Dictionary(Of String, String)
    Public Property DelayLabelColor As Color
    Public Property DelayLabelFont As Font
    Public Property ShowAxisLabels As Boolean

    ''' <summary>
    ''' The list object itself never changes; callers change the selection by adding or removing
    ''' holes, and Draw reads it on every call.
    ''' </summary>
    Public ReadOnly Property SelectedHoles As New List(Of SlotPatternHole)

    ''' <summary>
    ''' Holes drawn as a translucent preview on top of the real holes; they take no part in bounds
    ''' or picking.
    ''' </summary>
    Public ReadOnly Property GhostPreviewHoles As New List(Of SlotPatternHole)

    ''' <summary>
    ''' Only a real change recomputes the rotated extents; the matrix itself is rebuilt later by
    ''' GenerateMatrix. Assigning the current value does nothing.
    ''' </summary>
    Public Overloads Property Azimuth As Single
        Get
            Return Me._azimuth
        End Get
        Set(value As Single)
            If Me._azimuth <> value Then
                Me._azimuth = value
                Me.CalculateRotatedBounds()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changes smaller than 0.0001 degree are ignored: setting 10.00005 after 10 keeps 10 and skips
    ''' the bounds recompute.
    ''' </summary>
    Public Overloads Property BaseRotation As Single
        Get
            Return Me._baseRotation
        End Get
        Set(value As Single)
            If Abs(Me._baseRotation - value) > 0.0001 Then
                Me._baseRotation = value
                Me.CalculateRotatedBounds()
            End If
        End Set
    End Property

    Public Overloads Property ShowCompass As Boolean

    ''' <summary>
    ''' Any value other than the eight named placements falls back to the bottom-left position in
    ''' DrawCompass.
    ''' </summary>
    Public Overloads Property CompassLocation As SectionRenderer2D.CompassLocationChoices

    ''' <summary>
    ''' Multiplies every compass length: the arrow spans 20 units, the base bar 8, the pen is 2
    ''' wide, and the inset from the edge is 12 units plus 4 pixels.
    ''' </summary>
    Public Overloads Property CompassScale As Single

    Public Overloads Property CompassColor As Color

    ''' <summary>
    ''' The default grid uses automatic step sizes on both axes, translucent black minor (alpha 32)
    ''' and major (alpha 64) lines, a black X-axis line, a red Y-axis line, 10 point labels and both
    ''' axes shown.
    ''' </summary>
    Public Overloads Property GridSettings As GridDisplaySettings
        Get
            If Me._gridSettings Is Nothing Then
                Me._gridSettings = New GridDisplaySettings()
                Me._gridSettings.XAxisDisplaySettings.AutomaticStepSize = True
                Me._gridSettings.YAxisDisplaySettings.AutomaticStepSize = True

                Me._gridSettings.XAxisDisplaySettings.MinorLineStyle = New LineStyle2(Color.FromArgb(32, Color.Black), 1.0F, DashStyle.Solid)
                Me._gridSettings.XAxisDisplaySettings.MajorLineStyle = New LineStyle2(Color.FromArgb(64, Color.Black), 1.0F, DashStyle.Solid)
                Me._gridSettings.YAxisDisplaySettings.MinorLineStyle = New LineStyle2(Color.FromArgb(32, Color.Black), 1.0F, DashStyle.Solid)
                Me._gridSettings.YAxisDisplaySettings.MajorLineStyle = New LineStyle2(Color.FromArgb(64, Color.Black), 1.0F, DashStyle.Solid)

                Me._gridSettings.XAxisDisplaySettings.LabelTextStyle = New TextStyle() With {.TextFont = New Font("Grid Label Font", 10.0F)}
                Me._gridSettings.YAxisDisplaySettings.LabelTextStyle = New TextStyle() With {.TextFont = New Font("Grid Label Font", 10.0F)}

                Me._gridSettings.XAxisDisplaySettings.AxisLineStyle = New LineStyle2(Color.Black, 1.0F, DashStyle.Solid)
                Me._gridSettings.YAxisDisplaySettings.AxisLineStyle = New LineStyle2(Color.Red, 1.0F, DashStyle.Solid)

                Me._gridSettings.XAxisDisplaySettings.ShowAxis = True
                Me._gridSettings.YAxisDisplaySettings.ShowAxis = True
            End If

            Return Me._gridSettings
        End Get
        Set(value As GridDisplaySettings)
            ' Assigning Nothing clears the field, so the next read rebuilds the defaults.
            If Not Object.Equals(value, Me._gridSettings) Then
                Me._gridSettings = value
            End If
        End Set
    End Property

#End Region

    ''' <summary>
    ''' With no holes and no boundary, CalculateRotatedBounds leaves the extents at the infinities
    ''' it starts from; a 4 by 4 box centered on the origin is then used so the base matrix gets
    ''' finite input.
    ''' </summary>
    Protected Overrides Sub GenerateMatrix()
        If Single.IsInfinity(Me._xMin) Or Single.IsInfinity(Me._xMax) Or Single.IsInfinity(Me._yMin) Or Single.IsInfinity(Me._yMax) Then
            Me._xMin = -2
            Me._xMax = 2
            Me._yMin = -2
            Me._yMax = 2
        End If

        MyBase.GenerateMatrix()
    End Sub

    ''' <summary>
    ''' Maps the boundary from model to screen with the given matrix and outlines it in GridColor.
    ''' Fewer than three points make no polygon, so nothing is drawn. Points are copied into a new
    ''' array first, so the in-place transform leaves the boundary's own points untouched.
    ''' </summary>
    Public Sub DrawSlotBoundary(g As Graphics, matrix As Matrix, slot_boundry As PathF)
        If g Is Nothing Then Exit Sub

        If matrix Is Nothing OrElse slot_boundry Is Nothing OrElse slot_boundry.Points.Count() < 3 Then Exit Sub

        Dim points As PointF() = slot_boundry.Points.ToArray()

        matrix.TransformPoints(points)

        Using pn As New Pen(Me.GridColor)
            g.DrawSafePolygon(pn, points)
        End Using
    End Sub

    ''' <summary>
    ''' The center goes through TransformPoints, the radius through TransformVectors, which ignores
    ''' the translation and keeps scale and rotation, giving the radius in pixels. The ring passed
    ''' on is 5 pixels wider than the hole. The fourth argument tells HighlightPoint whether the hot
    ''' hole is also selected; Draw passes its focused flag as show_delay_labels.
    ''' </summary>
    Private Sub DrawHotHoleHighlight(g As Graphics, matrix As Matrix, selected_holes As List(Of SlotPatternHole), show_delay_labels As Boolean)
        If g Is Nothing OrElse matrix Is Nothing OrElse Me.HotHole Is Nothing Then Exit Sub

        Dim center As PointF() = {New PointF(Me.HotHole.X, Me.HotHole.Y)}
        matrix.TransformPoints(center)

        Dim radius As PointF() = {New PointF(Me.HotHole.Radius, Me.HotHole.Radius)}
        matrix.TransformVectors(radius)

        BasicObjectDrawer.HighlightPoint(g, center(0), True, selected_holes.Contains(Me.HotHole), show_delay_labels, radius(0).X + 5.0F)
    End Sub

    ''' <summary>
    ''' Handles every selected hole except the hot one. Example: with holes A and B selected and B
    ''' hot, only A is drawn here, as not hot and selected.
    ''' </summary>
    Private Sub DrawSelectedHolesHighLight(g As Graphics, matrix As Matrix, selected_holes As List(Of SlotPatternHole), show_delay_labels As Boolean)
        If g Is Nothing OrElse matrix Is Nothing OrElse selected_holes Is Nothing OrElse selected_holes.Count = 0 Then Exit Sub

        For Each h In selected_holes
            If h Is Me.HotHole Then Continue For

            Dim center As PointF() = {New PointF(h.X, h.Y)}
            matrix.TransformPoints(center)

            Dim radius As PointF() = {New PointF(h.Radius, h.Radius)}
            matrix.TransformVectors(radius)

            BasicObjectDrawer.HighlightPoint(g, center(0), False, True, show_delay_labels, radius(0).X + 5.0F)
        Next
    End Sub

    ''' <summary>
    ''' Paints each hole as a disc at its outer Radius, then one outline per entry in Radii, then an
    ''' optional centered sequence number. Loaded holes take foreColor and unloaded ones backColor;
    ''' Draw passes translucent red and translucent white. X and Y radii are transformed separately,
    ''' so an unequal scale yields ellipses.
    ''' </summary>
    Private Sub DrawHolesHighlight(g As Graphics, matrix As Matrix, holes As IEnumerable(Of SlotPatternHole), foreColor As SolidBrush, backColor As SolidBrush, pen As Pen)
        If g Is Nothing OrElse matrix Is Nothing OrElse holes Is Nothing OrElse holes.Count = 0 OrElse foreColor Is Nothing OrElse backColor Is Nothing OrElse pen Is Nothing Then Exit Sub

        Using brush As New SolidBrush(Color.FromArgb(128, 192, 192, 192))
            For Each Hole In holes
                Dim Center As PointF() = {New PointF(Hole.X, Hole.Y)}
                matrix.TransformPoints(Center)

                Dim Radius As PointF() = {New PointF(Hole.Radius, Hole.Radius)}
                matrix.TransformVectors(Radius)

                ' Example: center (100, 50) with a transformed radius of 8 gives the rectangle at
                ' (92, 42), 16 by 16.
                Dim rfEllipse As New RectangleF(New PointF(Center(0).X - Radius(0).X, Center(0).Y - Radius(0).Y), New SizeF(2.0F * Radius(0).X, 2.0F * Radius(0).Y))

                g.FillEllipse(If(Hole.Loaded, foreColor, backColor), rfEllipse)

                ' Each entry in Radii is a further ring around the same center, converted to
                ' pixels the same way as the outer radius.
                For Each r In Hole.Radii
                    Radius = {New PointF(CSng(r), CSng(r))}
                    matrix.TransformVectors(Radius)

                    rfEllipse = New RectangleF(New PointF(Center(0).X - Radius(0).X, Center(0).Y - Radius(0).Y), New SizeF(2.0F * Radius(0).X, 2.0F * Radius(0).Y))

                    g.DrawSafeEllipse(pen, rfEllipse)
                Next

                ' And evaluates all three tests; a Sequence of -1 means no number is shown.
                If Me.ShowSequenceLabels And Hole.Loaded And Hole.Sequence <> -1 Then
                    Dim Text As String = Hole.Sequence.ToString()

                    Using foreBrush As New SolidBrush(Me.TextColor)
                        ' Centers the text on the hole: text measured 14 by 10 at center (100, 50)
                        ' starts at (93, 45).
                        Dim sz As SizeF = g.MeasureString(Text, Me.Font)
                        Dim pt As New Point(CInt(Center(0).X - sz.Width / 2.0F), CInt(Center(0).Y - sz.Height / 2.0F))

                        g.DrawString(Text, Me.Font, foreBrush, pt.X, pt.Y)
                    End Using
                End If
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Uses the same disc-and-rings layout as DrawHolesHighlight but with fixed colors: translucent
    ''' red for loaded holes and translucent white for unloaded ones.
    ''' </summary>
    Private Sub DrawGhostPreviewHoles(g As Graphics, matrix As Matrix, holes As List(Of SlotPatternHole), pen As Pen)
        If g Is Nothing OrElse matrix Is Nothing OrElse holes Is Nothing OrElse holes.Count = 0 OrElse pen Is Nothing Then Exit Sub

        Using highlight_pen As New System.Drawing.Pen(Color.FromArgb(128, 0, 0, 0))
            Using back_brush As New System.Drawing.SolidBrush(Color.FromArgb(96, 255, 255, 255)),
                fore_brush As New System.Drawing.SolidBrush(Color.FromArgb(72, 192, 0, 0))
                For Each Hole In Me.GhostPreviewHoles
                    Dim Center As PointF() = {New PointF(Hole.X, Hole.Y)}
                    matrix.TransformPoints(Center)

                    Dim Radius As PointF() = {New PointF(Hole.Radius, Hole.Radius)}
                    matrix.TransformVectors(Radius)

                    Dim rfEllipse As New RectangleF(New PointF(Center(0).X - Radius(0).X, Center(0).Y - Radius(0).Y), New SizeF(2 * Radius(0).X, 2 * Radius(0).Y))

                    g.FillEllipse(If(Hole.Loaded, fore_brush, back_brush), rfEllipse)

                    For Each r In Hole.Radii
                        Radius = {New PointF(CSng(r), CSng(r))}
                        matrix.TransformVectors(Radius)

                        rfEllipse = New RectangleF(New PointF(Center(0).X - Radius(0).X, Center(0).Y - Radius(0).Y), New SizeF(2.0F * Radius(0).X, 2.0! * Radius(0).Y))

                        ' The error flag turns all ghost rings red, whatever pen was passed.
                        g.DrawSafeEllipse(If(Me.GhostPreviewError, Pens.Red, pen), rfEllipse)
                    Next
                Next
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Painting order matters: grid and boundary go under the holes, highlights are drawn before
    ''' the hole fills so the discs lie on top of them, and labels come last so nothing covers them.
    ''' </summary>
    Public Overrides Sub Draw(g As Graphics, focused As Boolean)
        ' A renderer that has no viewport yet builds its matrix on the first draw; if that still
        ' yields no matrix, nothing is drawn.
        If Me._viewport Is Nothing Then Me.GenerateMatrix()

        If Me._matrix Is Nothing Then Exit Sub

        ' The clip is cloned so it can be put back after it is narrowed to this renderer's bounds.
        Dim clip_region As Region = g.Clip.Clone
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        ' The clip is narrowed before the rotation, so it stays the upright bounds rectangle, not
        ' a rotated one.
        g.IntersectClip(Me._bounds)

        ' From here on every drawing call is turned by minus the combined angle about the Graphics
        ' origin; the matching positive rotation further down undoes it.
        g.RotateTransform(-(Me.Azimuth + Me.BaseRotation))

        If Me.ShowGrid Then Me.DrawGrid(g)
        If Me.ShowSlotBoundry AndAlso Me._slotPattern.Boundary IsNot Nothing Then Me.DrawSlotBoundary(g, Me._matrix, Me._slotPattern.Boundary)

        Using unloadedBrush As New SolidBrush(Color.FromArgb(128, 255, 255, 255))
            Using highlightBrush As New SolidBrush(Color.FromArgb(96, 192, 0, 0))
                ' Both highlight passes receive the selection so the hot hole can show whether it
                ' is selected too.
                Me.DrawHotHoleHighlight(g, Me._matrix, Me.SelectedHoles, focused)
                Me.DrawSelectedHolesHighLight(g, Me._matrix, Me.SelectedHoles, focused)

                Using pen As New Pen(Me.GridColor)
                    Me.DrawHolesHighlight(g, Me._matrix, Me._slotPattern.Holes, highlightBrush, unloadedBrush, pen)
                    Me.DrawGhostPreviewHoles(g, Me._matrix, Me.GhostPreviewHoles, pen)
                End Using
            End Using
        End Using

        ' Hole IDs and delay values are drawn while the rotation is still active; DrawAngledText
        ' cancels it for the text itself, so labels follow their holes but read level.
        If Me.ShowHoleLabels Then Me.DrawHoleLabels(g, Me._matrix, Me._slotPattern, Me.HoleLabelFont, Me.HoleLabelColor)
        If Me.ShowDelayLabels Then Me.DrawDelays(g, Me._slotPattern)

        ' The compass is drawn after the rotation is undone, so its frame is the screen; its arrow
        ' direction is computed from the azimuth in DrawCompass.
        g.RotateTransform(Me.Azimuth + Me.BaseRotation)
        If Me.ShowCompass Then Me.DrawCompass(g)

        ' Restoring the clip before the base Draw means the base drawing is not limited to the
        ' narrowed bounds.
        g.Clip = clip_region

        MyBase.Draw(g, focused)
    End Sub

    ''' <summary>
    ''' Centers each hole's ID horizontally over the hole, with its top edge offset from the center
    ''' by the transformed radius. The angle minus the combined rotation makes DrawAngledText rotate
    ''' back by the same amount, so the text is level on screen.
    ''' </summary>
    Private Sub DrawHoleLabels(g As Graphics, matrix As Matrix, slot_pattern As SlotPattern, font As Font, color As Color)
        Using fore_brush As New SolidBrush(color)
            For Each hole In slot_pattern.Holes
                Dim center As PointF() = {New PointF(hole.X, hole.Y)}
                matrix.TransformPoints(center)

                Dim radius As PointF() = {New PointF(hole.Radius, hole.Radius)}
                matrix.TransformVectors(radius)

                Dim text As String = hole.ID

                Dim size As SizeF = g.MeasureString(text, font)
                ' Example: center (100, 50), radius 8 pixels, ID measured 20 wide gives a text box
                ' starting at (90, 42).
                Dim pt As New Point(CInt(center(0).X - size.Width / 2), CInt(center(0).Y - radius(0).Y))

                Dim angle As Single = -Me.Azimuth - Me.BaseRotation

                Me.DrawAngledText(g, text, font, fore_brush, angle, New PointF(pt.X, pt.Y))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Looks up each hole's delay text by its ID and skips holes that have no entry. Uses the
    ''' stored _matrix directly rather than a passed-in matrix.
    ''' </summary>
    Private Sub DrawDelays(g As Graphics, slot_pattern As SlotPattern)
        If Me.DelayValues Is Nothing OrElse Me.DelayValues.Count = 0 Then Exit Sub

        Using fore_brush As New SolidBrush(Me.DelayLabelColor)
            For Each Hole In slot_pattern.Holes
                If Me.DelayValues.ContainsKey(Hole.ID) Then
                    Dim Center As PointF() = {New PointF(Hole.X, Hole.Y)}
                    _matrix.TransformPoints(Center)

                    Dim radius As PointF() = {New PointF(Hole.Radius, Hole.Radius)}
                    _matrix.TransformVectors(radius)

                    Dim str As String = Me.DelayValues(Hole.ID)
                    Dim sz As SizeF = g.MeasureString(str, Me.DelayLabelFont)
                    ' The box starts at center.Y minus text height plus radius, so its bottom edge
                    ' sits at center.Y + radius.Y, across the hole from the ID label.
                    Dim Pt As New Point(CInt(Center(0).X - sz.Width / 2.0F), CInt(Center(0).Y - sz.Height + radius(0).Y))

                    Dim Angle As Single = -Me.Azimuth - Me.BaseRotation

                    Me.DrawAngledText(g, str, Me.DelayLabelFont, fore_brush, Angle, New PointF(Pt.X, Pt.Y))
                End If
            Next
        End Using
    End Sub


#Region " Hole Selection "

    ''' <summary>
    ''' Example: the rectangle (10, 20, 40, 60) has center (30, 50).
    ''' </summary>
    Private Function GetRectangleCenter(r As RectangleF) As PointF
        Return New PointF(r.X + r.Width / 2.0F, r.Y + r.Height / 2.0F)
    End Function

    ''' <summary>
    ''' Converts the screen point to model units with the viewport and returns the nearest hole
    ''' whose center is within 1.1 times its radius, or Nothing if none qualifies. Unloaded holes
    ''' count only when AllowSelectUnloaded is set.
    ''' </summary>
    Public Function GetHoleNear(screenPoint As Point) As SlotPatternHole
        Dim ModelPoint As PointF = Me._viewport.ScreenTo2DModel(screenPoint)
        Dim Hole As SlotPatternHole = Nothing
        Dim ShortestDistance As Double = Double.PositiveInfinity

        For Each ThisHole In Me._slotPattern.Holes
            Dim Distance As Double = Sqrt((ModelPoint.X - ThisHole.X) ^ 2 + (ModelPoint.Y - ThisHole.Y) ^ 2)

            ' Example: radius 2 gives a reach of 2.2, so a point 2.1 away picks the hole and one
            ' 2.3 away does not. The strict less-than keeps the first hole in list order when two
            ' are equally near.
            If Distance < ShortestDistance And Distance <= 1.1 * ThisHole.Radius And (ThisHole.Loaded Or Me.AllowSelectUnloaded) Then
                Hole = ThisHole
                ShortestDistance = Distance
            End If
        Next

        Return Hole
    End Function

    ''' <summary>
    ''' Moves the origin to the center of the text box, rotates by minus angle, draws the text
    ''' centered on that origin, then undoes both steps in reverse order. Undoing them out of order
    ''' would leave later drawing shifted, since the translation would be undone in the rotated
    ''' frame.
    ''' </summary>
    Private Sub DrawAngledText(graphics As Graphics,
                               text As String, font As Font, brush As SolidBrush,
                               angle As Single,
                               loc As PointF)

        Dim size As SizeF = graphics.MeasureString(text, font)

        graphics.TranslateTransform(loc.X + size.Width / 2, loc.Y + size.Height / 2)

        ' Graphics transforms are prepended, so the text is rotated about its own center before
        ' being placed at loc.
        graphics.RotateTransform(-angle)
        graphics.DrawString(text, font, brush, -size.Width / 2, -size.Height / 2)
        graphics.RotateTransform(angle)

        graphics.TranslateTransform(-loc.X - size.Width / 2, -loc.Y - size.Height / 2)
    End Sub

    ''' <summary>
    ''' Like DrawAngledText but turns the text about its top-left corner at loc rather than its
    ''' center, using the style's font and color. With angle 90 the text is rotated by -90 degrees
    ''' relative to the current frame.
    ''' </summary>
    Private Sub DrawSingleAngledText(graphics As Graphics,
                                     label As String, style As TextStyle,
                                     angle As Single,
                                     loc As PointF)

        graphics.MeasureString(label, style.TextFont)

        graphics.TranslateTransform(loc.X, loc.Y)
        graphics.RotateTransform(-angle)

        Using brush As New SolidBrush(style.TextColor)
            graphics.DrawString(label, style.TextFont, brush, 0, 0)
        End Using

        ' Undoes the rotation first and the translation second, restoring the transform the caller
        ' had.
        graphics.RotateTransform(angle)
        graphics.TranslateTransform(-loc.X, -loc.Y)
    End Sub

#End Region

#Region " Grid Drawing "

    ''' <summary>
    ''' Rotates the four corners of the drawing bounds by plus the combined angle and returns the
    ''' upright box around them. As drawing happens under minus that angle, this box covers the
    ''' visible area in the grid's frame. Example: bounds 100 by 50 at the origin with 90 degrees
    ''' give corners (0,0), (0,100), (-50,100), (-50,0), so a box at (-50, 0) sized 50 by 100.
    ''' </summary>
    Private Function GetCadEndPoints() As RectangleF
        Dim CadEndPoints As PointF() = {New PointF(Me._bounds.Location.X, Me._bounds.Location.Y), New PointF(Me._bounds.Location.X + Me._bounds.Size.Width, Me._bounds.Location.Y),
                                        New PointF(Me._bounds.Location.X + Me._bounds.Size.Width, Me._bounds.Location.Y + Me._bounds.Size.Height),
                                        New PointF(Me._bounds.Location.X, Me._bounds.Location.Y + Me._bounds.Size.Height)}

        Dim rotation_matrix As Matrix = New Matrix
        rotation_matrix.Rotate(Me.Azimuth + Me.BaseRotation)
        rotation_matrix.TransformPoints(CadEndPoints)

        Dim MinX As Single = CadEndPoints.Min(Function(s) s.X)
        Dim MaxX As Single = CadEndPoints.Max(Function(s) s.X)
        Dim MinY As Single = CadEndPoints.Min(Function(s) s.Y)
        Dim MaxY As Single = CadEndPoints.Max(Function(s) s.Y)
        Dim Width As Single = MaxX - MinX
        Dim Height As Single = MaxY - MinY

        Return New RectangleF(MinX, MinY, Width, Height)
    End Function

    ''' <summary>
    ''' Fills the first list with vertical lines (X values) and the second with horizontal lines (Y
    ''' values), each tagged as major or minor. Positions come from the view span in model units; if
    ''' the larger span is under 0.0001 both lists stay empty.
    ''' </summary>
    Private Sub CoefficientsCalculationForGrid(ByRef ListOfMajorGridLines As List(Of LineGrid),
                                               ByRef listOfMinorGridLines As List(Of LineGrid),
                                               rect As RectangleF,
                                               displaySettings As GridDisplaySettings)
        If ListOfMajorGridLines Is Nothing Then ListOfMajorGridLines = New List(Of LineGrid)
        If listOfMinorGridLines Is Nothing Then listOfMinorGridLines = New List(Of LineGrid)

        ' Screen edges become model values by removing the offset, dividing by the viewport scale
        ' and applying ScaleMultipler.
        Dim X0 As Double = (rect.Left - Me._viewport.Matrix.OffsetX) / Me._viewport.Scale * Me.ScaleMultipler
        Dim Y0 As Double = (rect.Top - Me._viewport.Matrix.OffsetY) / Me._viewport.Scale * Me.ScaleMultipler
        Dim X1 As Double = (rect.Right - Me._matrix.OffsetX) / Me._viewport.Scale * Me.ScaleMultipler
        Dim Y1 As Double = (rect.Bottom - Me._matrix.OffsetY) / Me._viewport.Scale * Me.ScaleMultipler
        Dim dX As Double = X1 - X0
        Dim dY As Double = Y1 - Y0
        Dim MinMax As Double = Max(dX, dY)

        If MinMax < 0.0001 Then Exit Sub

        ' Picks a power of ten from the larger span. Example: span 250 gives log10 of 2.398, minus
        ' 0.25 is 2.148, floor 2, so minor steps of 10 and major steps of 100. Span 1.5 gives
        ' floor(-0.074) = -1, so steps of 0.01 and 0.1.
        Dim n As Double = Floor(Log10(MinMax) - 0.25)
        Dim dXStep As Double = 10.0 ^ (n - 1)
        Dim dYStep As Double = 10.0 ^ n

        Dim ndigits As Integer = Max(0, CInt(-n))
        ' Doubles the minor step when it would give more than 40 lines: span 500 with step 10
        ' gives 50, so the step becomes 20. Span 1.5 with step 0.01 becomes 0.02.
        If MinMax / dXStep > 40 Then dXStep *= 2.0

        ' With automatic sizing both axes share the same minor and major steps; otherwise each
        ' axis uses its own StepSize and MajorStep scaled by ScaleMultipler.
        Dim xStep As Double = If(displaySettings.XAxisDisplaySettings.AutomaticStepSize, dXStep, displaySettings.XAxisDisplaySettings.StepSize * Me.ScaleMultipler)
        Dim xMajorStep As Double = If(displaySettings.XAxisDisplaySettings.AutomaticStepSize, dYStep, displaySettings.XAxisDisplaySettings.MajorStep * Me.ScaleMultipler)

        ' Steps at or below 0.000001 skip the loop entirely rather than generating an enormous
        ' number of lines.
        If xStep > 0.000001 Then
            ' Starts at the first step multiple at or above X0: X0 = -23 with step 10 gives -20,
            ' -10, 0, and so on up to X1. Minor lines are laid on every step, so they also land
            ' where major lines fall.
            For X As Double = Ceiling(X0 / xStep) * xStep To X1 Step xStep
                ' Linear map back to the rectangle: a value halfway between X0 and X1 lands at
                ' rect.X + rect.Width / 2.
                Dim x_loc As Single = rect.X + CSng(rect.Width * (X - X0) / dX)
                Dim line As New LineSegmentF(New PointF(x_loc, rect.Y), New PointF(x_loc, rect.Bottom))

                ListOfMajorGridLines.Add(New LineGrid(line, CSng(X), False))
            Next
        End If

        If xMajorStep > 0.000001 Then
            For XMajor As Double = Ceiling(X0 / xMajorStep) * xMajorStep To X1 Step xMajorStep
                Dim xLine As Single = rect.X + CSng(rect.Width * (XMajor - X0) / dX)
                Dim Line As New LineSegmentF(New PointF(xLine, rect.Y), New PointF(xLine, rect.Bottom))

                ListOfMajorGridLines.Add(New LineGrid(Line, CSng(XMajor), True))
            Next
        End If

        ' The Y axis repeats the X layout, filling the second list with horizontal lines.
        Dim yStep As Double = If(displaySettings.YAxisDisplaySettings.AutomaticStepSize, dXStep, displaySettings.YAxisDisplaySettings.StepSize * Me.ScaleMultipler)
        Dim yMajorStep As Double = If(displaySettings.YAxisDisplaySettings.AutomaticStepSize, dYStep, displaySettings.YAxisDisplaySettings.MajorStep * Me.ScaleMultipler)

        If yStep > 0.000001 Then
            For Y As Double = Ceiling(Y0 / yStep) * yStep To Y1 Step yStep
                Dim yLine As Single = rect.Y + CSng(rect.Height * (Y - Y0) / dY)
                Dim Line As New LineSegmentF(New PointF(rect.X, yLine), New PointF(rect.Right, yLine))

                listOfMinorGridLines.Add(New LineGrid(Line, CSng(Y), False))
            Next
        End If

        If yMajorStep > 0.000001 Then
            For yMajor As Double = Ceiling(Y0 / yMajorStep) * yMajorStep To Y1 Step yMajorStep
                Dim yLine As Single = rect.Y + CSng(rect.Height * (yMajor - Y0) / dY)
                Dim Line As New LineSegmentF(New PointF(rect.X, yLine), New PointF(rect.Right, yLine))

                listOfMinorGridLines.Add(New LineGrid(Line, CSng(yMajor), True))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rotates one point about the origin by angle degrees. Example: (10, 0) at -90 becomes (0,
    ''' -10).
    ''' </summary>
    Private Function RotatePoint(inputPoint As PointF, angle As Single) As PointF
        Dim transformedPolygon = {inputPoint}
        RotatePointArray(transformedPolygon, angle)
        Return transformedPolygon(0)
    End Function

    ''' <summary>
    ''' The rotation matrix is disposed after use; the points are rewritten in place in the caller's
    ''' array.
    ''' </summary>
    Private Sub RotatePointArray(ByRef input() As PointF, angle As Single)
        Using rotationMatrix As Matrix = New Matrix()
            rotationMatrix.Rotate(angle)
            rotationMatrix.TransformPoints(input)
        End Using
    End Sub

    ''' <summary>
    ''' Vertical lines from the first list are drawn with the X-axis styles and horizontal lines
    ''' from the second with the Y-axis styles. Minor and major lines each have their own visibility
    ''' switch. A line whose value is within 0.00001 of zero is also drawn as the axis line, with an
    ''' optional label.
    ''' </summary>
    Private Sub DrawMajorAndMinorGridLines(g As Graphics,
                                           MajorLineList As List(Of LineGrid),
                                           listOfMinorGridLines As List(Of LineGrid),
                                           DisplaySettings As GridDisplaySettings)
        Using axisXPen As New System.Drawing.Pen(DisplaySettings.XAxisDisplaySettings.AxisLineStyle.Color, DisplaySettings.XAxisDisplaySettings.AxisLineStyle.Thickness)
            axisXPen.DashStyle = DisplaySettings.XAxisDisplaySettings.AxisLineStyle.DashStyle

            Using minorPenX As New System.Drawing.Pen(DisplaySettings.XAxisDisplaySettings.MinorLineStyle.Color, DisplaySettings.XAxisDisplaySettings.MinorLineStyle.Thickness)
                minorPenX.DashStyle = DisplaySettings.XAxisDisplaySettings.MinorLineStyle.DashStyle

                Using majorPenX As New System.Drawing.Pen(DisplaySettings.XAxisDisplaySettings.MajorLineStyle.Color, DisplaySettings.XAxisDisplaySettings.MajorLineStyle.Thickness)
                    majorPenX.DashStyle = DisplaySettings.XAxisDisplaySettings.MajorLineStyle.DashStyle

                    For Each Line In MajorLineList
                        If Not Line.IsMajorGrid AndAlso DisplaySettings.XAxisDisplaySettings.ShowMinorGridLines Then
                            g.DrawSafeLine(minorPenX, Line.Line.P1.X, Line.Line.P1.Y, Line.Line.P2.X, Line.Line.P2.Y)
                        End If

                        If Line.IsMajorGrid AndAlso DisplaySettings.XAxisDisplaySettings.ShowMajorGridLines Then
                            g.DrawSafeLine(majorPenX, Line.Line.P1.X, Line.Line.P1.Y, Line.Line.P2.X, Line.Line.P2.Y)
                        End If

                        ' The label runs along the line from P1, over the label's width plus 15
                        ' pixels, in the line's unit direction.
                        If Abs(Line.Value) < 0.00001 AndAlso DisplaySettings.XAxisDisplaySettings.ShowAxis Then
                            Dim lineLength As Double = Sqrt(Line.Line.Vector().X ^ 2 + Line.Line.Vector().Y ^ 2)
                            Dim lineDirection As VectorF = New VectorF(CSng(Line.Line.Vector().X / lineLength), CSng(Line.Line.Vector().Y / lineLength))
                            Dim textOffset As VectorF = (g.MeasureString(My.Resources.UI_Strings.str_Reference_Line, DisplaySettings.XAxisDisplaySettings.LabelTextStyle.TextFont).Width + 15) * lineDirection

                            If ShowAxisLabels Then
                                Using labelBrush As New SolidBrush(axisXPen.Color)
                                    GDIHelper.DrawTextAlongLine(g, {Line.Line.P1, New PointF(Line.Line.P1.X + textOffset.X, Line.Line.P1.Y + textOffset.Y)},
                                                                My.Resources.UI_Strings.str_Reference_Line, DisplaySettings.XAxisDisplaySettings.LabelTextStyle.TextFont, 0.0F, GDIHelper.TextAlignmentOptions.Aligned,
                                                                labelBrush, 0.0F)
                                End Using
                            End If

                            g.DrawSafeLine(axisXPen, Line.Line.P1.X, Line.Line.P1.Y, Line.Line.P2.X, Line.Line.P2.Y)
                        End If
                    Next
                End Using
            End Using
        End Using

        Using axisYPen As New System.Drawing.Pen(DisplaySettings.YAxisDisplaySettings.AxisLineStyle.Color, DisplaySettings.YAxisDisplaySettings.AxisLineStyle.Thickness)
            axisYPen.DashStyle = DisplaySettings.YAxisDisplaySettings.AxisLineStyle.DashStyle

            Using minorPenY As New System.Drawing.Pen(DisplaySettings.YAxisDisplaySettings.MinorLineStyle.Color, DisplaySettings.YAxisDisplaySettings.MinorLineStyle.Thickness)
                minorPenY.DashStyle = DisplaySettings.YAxisDisplaySettings.MinorLineStyle.DashStyle

                Using majorPenY As New System.Drawing.Pen(DisplaySettings.YAxisDisplaySettings.MajorLineStyle.Color, DisplaySettings.YAxisDisplaySettings.MajorLineStyle.Thickness)
                    majorPenY.DashStyle = DisplaySettings.YAxisDisplaySettings.MajorLineStyle.DashStyle

                    For Each Line In listOfMinorGridLines
                        If Not Line.IsMajorGrid AndAlso DisplaySettings.YAxisDisplaySettings.ShowMinorGridLines Then
                            g.DrawSafeLine(minorPenY, Line.Line.P1.X, Line.Line.P1.Y, Line.Line.P2.X, Line.Line.P2.Y)
                        End If

                        If Line.IsMajorGrid AndAlso DisplaySettings.YAxisDisplaySettings.ShowMajorGridLines Then
                            g.DrawSafeLine(majorPenY, Line.Line.P1.X, Line.Line.P1.Y, Line.Line.P2.X, Line.Line.P2.Y)
                        End If

                        ' The Y-axis label gets 50 pixels of padding instead of the 15 used on the
                        ' X axis.
                        If Abs(Line.Value) < 0.00001 AndAlso DisplaySettings.YAxisDisplaySettings.ShowAxis Then
                            Dim lineLength As Double = Sqrt(Line.Line.Vector().X ^ 2 + Line.Line.Vector().Y ^ 2)
                            Dim lineDirection As VectorF = New VectorF(CSng(Line.Line.Vector().X / lineLength), CSng(Line.Line.Vector().Y / lineLength))
                            Dim textOffset As VectorF = (g.MeasureString(My.Resources.UI_Strings.str_Ring, DisplaySettings.YAxisDisplaySettings.LabelTextStyle.TextFont).Width + 50) * lineDirection

                            If ShowAxisLabels Then
                                Using labelBrush As New SolidBrush(axisYPen.Color)
                                    GDIHelper.DrawTextAlongLine(g, {Line.Line.P1, New PointF(Line.Line.P1.X + textOffset.X, Line.Line.P1.Y + textOffset.Y)},
                                                                My.Resources.UI_Strings.str_Ring, DisplaySettings.YAxisDisplaySettings.LabelTextStyle.TextFont, 0.0F, GDIHelper.TextAlignmentOptions.Aligned,
                                                                labelBrush, 0.0F)
                                End Using
                            End If

                            g.DrawSafeLine(axisYPen, Line.Line.P1.X, Line.Line.P1.Y, Line.Line.P2.X, Line.Line.P2.Y)
                        End If
                    Next
                End Using
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Places each major grid value where its line meets the view's edges. Lines are turned into
    ''' screen orientation, cut against the upright bounds edges, and the hit points turned back so
    ''' the text lands there under the Graphics rotation. Vertical-line labels are rotated plus or
    ''' minus 90 degrees and horizontal-line labels 0 or 180, chosen by the view angle.
    ''' </summary>
    Private Sub DrawMajorAndMinorGridLabels(g As Graphics,
                                            MajorLineList As List(Of LineGrid),
                                            ListOfMinorGridLines As List(Of LineGrid),
                                            tabletEpFromBound As RectangleF,
                                            DisplaySettings As GridDisplaySettings)
        Dim RotatedBounds As PointF() = {New PointF(_bounds.Location.X, _bounds.Location.Y), New PointF(_bounds.Location.X + _bounds.Size.Width, _bounds.Location.Y),
                                         New PointF(_bounds.Location.X + _bounds.Size.Width, _bounds.Location.Y + _bounds.Size.Height),
                                         New PointF(_bounds.Location.X, _bounds.Location.Y + _bounds.Size.Height)}

        ' These are the bounds corners in the grid's unrotated frame, used to count which edges
        ' the vertical lines cross.
        RotatePointArray(RotatedBounds, Me.Azimuth + Me.BaseRotation)

        Dim x0 As Double = (tabletEpFromBound.Left - Me._viewport.Matrix.OffsetX) / Me._viewport.Scale * Me.ScaleMultipler
        Dim y0 As Double = (tabletEpFromBound.Top - Me._viewport.Matrix.OffsetY) / Me._viewport.Scale * Me.ScaleMultipler
        Dim x1 As Double = (tabletEpFromBound.Right - Me._matrix.OffsetX) / Me._viewport.Scale * Me.ScaleMultipler
        Dim y1 As Double = (tabletEpFromBound.Bottom - Me._matrix.OffsetY) / Me._viewport.Scale * Me.ScaleMultipler
        Dim dx As Double = x1 - x0
        Dim dy As Double = y1 - y0
        Dim minMax As Double = Max(dx, dy)

        If minMax < 0.0001 Then Exit Sub

        Dim n As Double = Floor(Log10(minMax) - 0.25)
        ' Counts vertical lines crossing the top or bottom edge of the rotated bounds, against
        ' those crossing the left or right edge. The larger count decides which pair of screen
        ' edges gets labels for both line sets.
        Dim majorLines As Integer = MajorLineList.Where(Function(l) LineSegmentF.Intersection(New LineSegmentF(RotatedBounds(0), RotatedBounds(1)), l.Line).HasValue OrElse
                                                                    LineSegmentF.Intersection(New LineSegmentF(RotatedBounds(2), RotatedBounds(3)), l.Line).HasValue).Count()
        Dim valuesLines As Integer = MajorLineList.Where(Function(l) LineSegmentF.Intersection(New LineSegmentF(RotatedBounds(2), RotatedBounds(1)), l.Line).HasValue OrElse
                                                                     LineSegmentF.Intersection(New LineSegmentF(RotatedBounds(0), RotatedBounds(3)), l.Line).HasValue).Count()

        Dim Bx As PointF = New PointF(_bounds.Location.X, _bounds.Location.Y)
        Dim By As PointF = New PointF(_bounds.Location.X + _bounds.Size.Width, _bounds.Location.Y)
        Dim Bz As PointF = New PointF(_bounds.Location.X + _bounds.Size.Width, _bounds.Location.Y + _bounds.Size.Height)
        Dim Bw As PointF = New PointF(_bounds.Location.X, _bounds.Location.Y + _bounds.Size.Height)

        ' The same bounds edges left upright, in screen orientation, where the rotated grid lines
        ' are cut.
        Dim LoBoundXAx As LineSegmentF = New LineSegmentF(Bx, By)
        Dim HiBoundXAx As LineSegmentF = New LineSegmentF(Bw, Bz)

        Dim LoBoundYAx As LineSegmentF = New LineSegmentF(Bz, By)
        Dim HiBoundYAx As LineSegmentF = New LineSegmentF(Bw, Bx)

        Dim RealLoBoundXAx As UUBase.Common.Math.Geometry.Line = New UUBase.Common.Math.Geometry.Line(New Point3(Bx.X, Bx.Y, 0), New Point3(By.X, By.Y, 0))
        Dim RealHiBoundXAx As UUBase.Common.Math.Geometry.Line = New UUBase.Common.Math.Geometry.Line(New Point3(Bw.X, Bw.Y, 0), New Point3(Bz.X, Bz.Y, 0))
        Dim RealLoBoundYAx As UUBase.Common.Math.Geometry.Line = New UUBase.Common.Math.Geometry.Line(New Point3(Bz.X, Bz.Y, 0), New Point3(By.X, By.Y, 0))
        Dim RealHiBoundYAx As UUBase.Common.Math.Geometry.Line = New UUBase.Common.Math.Geometry.Line(New Point3(Bw.X, Bw.Y, 0), New Point3(Bx.X, Bx.Y, 0))

        ' Folds the combined angle into a label angle: 30 gives 330, -30 gives 390 and then 30
        ' after Mod, 0 gives 360 and then 0. For combined angles between -360 and 360 the result
        ' stays within 0 up to but not including 360, which the quadrant tests below cover.
        Dim LabelAngleInRing As Single = 360 - (Me.Azimuth + Me.BaseRotation)

        If LabelAngleInRing < 0.0F Then LabelAngleInRing = 360 + LabelAngleInRing

        LabelAngleInRing = LabelAngleInRing Mod 360
        Dim XLabelAngleInTablet As Single = Me.Azimuth + Me.BaseRotation
        ' Simple rounding to the digits set per axis, used only when NoRounding is off.
        Dim xRounding As UUBase.Common.Math.Rounding =
            New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Simple, DisplaySettings.XAxisDisplaySettings.LabelRounding)
        Dim yRounding As UUBase.Common.Math.Rounding =
            New UUBase.Common.Math.Rounding(UUBase.Common.Math.Rounding.RoundingOptions.Simple, DisplaySettings.YAxisDisplaySettings.LabelRounding)

        If DisplaySettings.XAxisDisplaySettings.ShowGridLabels() Then
            For Each Line In MajorLineList
                If Not Line.IsMajorGrid Then
                    Continue For
                End If

                ' Without rounding, values within 0.0001 of zero show the zero resource string and
                ' others use the plain value; with rounding the rounded value is shown.
                Dim Text As String = If(DisplaySettings.XAxisDisplaySettings.NoRounding,
                                        If(Abs(Line.Value) < 0.0001, My.Resources.UI_Strings.str_ShortPrefixLabel_Zero,
                                           Line.Value.ToString()),
                                            xRounding.Round(Line.Value).ToString())

                ' Prefix and suffix are joined with a single space: prefix P with value 12.5 gives
                ' "P 12.5".
                If Not String.IsNullOrEmpty(DisplaySettings.XAxisDisplaySettings.LabelPrefix) Then
                    Text = String.Format("{0} {1}",
                                          DisplaySettings.XAxisDisplaySettings.LabelPrefix,
                                          Text)
                End If

                If Not String.IsNullOrEmpty(DisplaySettings.XAxisDisplaySettings.LabelSuffix) Then
                    Text = String.Format("{0} {1}",
                                          Text,
                                          DisplaySettings.XAxisDisplaySettings.LabelSuffix)
                End If

                Dim LabelSize As SizeF = g.MeasureString(Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle.TextFont)
                Dim TextHalfHeight As Single = LabelSize.Height / 2.0F
                Dim MajorLinePoints As PointF() = {Line.Line.P1, Line.Line.P2}
                ' Rotating by minus the combined angle puts the grid line in screen orientation,
                ' matching the upright bounds edges below.
                RotatePointArray(MajorLinePoints, -XLabelAngleInTablet)
                Dim RotatedMajorLine As LineSegmentF = New LineSegmentF(MajorLinePoints(0), MajorLinePoints(1))
                Dim RotatedMajorLineProjection = New UUBase.Common.Math.Geometry.Line(New Point3(MajorLinePoints(0).X, MajorLinePoints(0).Y, 0), New Point3(MajorLinePoints(1).X, MajorLinePoints(1).Y, 0))
                ' Each bound edge is taken as a line and the point on it nearest the grid line is
                ' used, giving where the grid line meets that edge. A coordinate that is not a
                ' number skips that label.
                Dim PointOnLoBoundXAx As Point3 = RealLoBoundXAx.getPointAt(UUBase.Common.Math.Geometry.Line.getSkewComponents(RealLoBoundXAx, RotatedMajorLineProjection).Item1)
                Dim PointOnHiBoundXAx As Point3 = RealHiBoundXAx.getPointAt(UUBase.Common.Math.Geometry.Line.getSkewComponents(RealHiBoundXAx, RotatedMajorLineProjection).Item1)
                Dim PointOnLoBoundYAx As Point3 = RealLoBoundYAx.getPointAt(UUBase.Common.Math.Geometry.Line.getSkewComponents(RealLoBoundYAx, RotatedMajorLineProjection).Item1)
                Dim PointOnHiBoundYAx As Point3 = RealHiBoundYAx.getPointAt(UUBase.Common.Math.Geometry.Line.getSkewComponents(RealHiBoundYAx, RotatedMajorLineProjection).Item1)

                Dim pointN As PointF = New PointF(CSng(PointOnLoBoundYAx.x), CSng(PointOnLoBoundYAx.y))
                Dim pointM As PointF = New PointF(CSng(PointOnHiBoundYAx.x), CSng(PointOnHiBoundYAx.y))
                Dim pointO As PointF = New PointF(CSng(PointOnLoBoundXAx.x), CSng(PointOnLoBoundXAx.y))
                Dim pointP As PointF = New PointF(CSng(PointOnHiBoundXAx.x), CSng(PointOnHiBoundXAx.y))

                ' When vertical lines mostly cross the top and bottom edges, their values go on
                ' those edges; otherwise on the left and right edges.
                If majorLines > valuesLines Then
                    If Not Double.IsNaN(pointO.X) AndAlso Not Double.IsNaN(pointO.Y) Then
                        ' Turning the screen point back by plus the combined angle cancels the
                        ' Graphics rotation, so the text starts on the screen edge.
                        Dim ScreenLocLoBound = RotatePoint(pointO, XLabelAngleInTablet)

                        ' The quadrant flips the text by 180 degrees and moves its anchor by the
                        ' label width or half its height. Example: combined angle 30 gives 330, so
                        ' the last branch draws at -90 degrees.
                        If LabelAngleInRing >= 0.0F AndAlso LabelAngleInRing <= 90.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, 90, New PointF(ScreenLocLoBound.X, ScreenLocLoBound.Y + LabelSize.Width))
                        ElseIf LabelAngleInRing > 90.0F AndAlso LabelAngleInRing <= 180.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, 90, New PointF(ScreenLocLoBound.X, ScreenLocLoBound.Y))
                        ElseIf LabelAngleInRing > 180.0F AndAlso LabelAngleInRing <= 270.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, -90, New PointF(ScreenLocLoBound.X, ScreenLocLoBound.Y - LabelSize.Width))
                        ElseIf LabelAngleInRing > 270.0F AndAlso LabelAngleInRing < 360.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, -90, New PointF(ScreenLocLoBound.X, ScreenLocLoBound.Y))
                        End If
                    End If

                    If Not Double.IsNaN(pointP.X) AndAlso Not Double.IsNaN(pointP.Y) Then
                        Dim ScreenLocAxis = RotatePoint(pointP, XLabelAngleInTablet)
                        Dim TextAxisLength As Single = g.MeasureString(My.Resources.UI_Strings.str_Reference_Line, DisplaySettings.XAxisDisplaySettings.LabelTextStyle.TextFont).Width

                        If LabelAngleInRing >= 0.0F AndAlso LabelAngleInRing <= 90.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, 90, New PointF(ScreenLocAxis.X, ScreenLocAxis.Y - TextHalfHeight))
                        ElseIf LabelAngleInRing > 90.0F AndAlso LabelAngleInRing <= 180.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, 90, New PointF(ScreenLocAxis.X, ScreenLocAxis.Y + LabelSize.Width + TextHalfHeight))
                        ElseIf LabelAngleInRing > 180.0F AndAlso LabelAngleInRing <= 270.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, -90, New PointF(ScreenLocAxis.X, ScreenLocAxis.Y + TextHalfHeight))
                        ElseIf LabelAngleInRing > 270.0F AndAlso LabelAngleInRing < 360.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, -90, New PointF(ScreenLocAxis.X, ScreenLocAxis.Y - LabelSize.Width - TextHalfHeight))
                        End If
                    End If
                Else
                    If Not Double.IsNaN(pointM.X) AndAlso Not Double.IsNaN(pointM.Y) Then
                        Dim ScreenLocHiBound = RotatePoint(pointM, XLabelAngleInTablet)

                        If LabelAngleInRing >= 0.0F AndAlso LabelAngleInRing <= 90.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, 90, New PointF(ScreenLocHiBound.X, ScreenLocHiBound.Y))
                        ElseIf LabelAngleInRing > 90.0F AndAlso LabelAngleInRing <= 180.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, 90, New PointF(ScreenLocHiBound.X, ScreenLocHiBound.Y - TextHalfHeight))
                        ElseIf LabelAngleInRing > 180.0F AndAlso LabelAngleInRing <= 270.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, -90, New PointF(ScreenLocHiBound.X, ScreenLocHiBound.Y))
                        ElseIf LabelAngleInRing > 270.0F AndAlso LabelAngleInRing < 360.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, -90, New PointF(ScreenLocHiBound.X, ScreenLocHiBound.Y + TextHalfHeight))
                        End If
                    End If

                    If Not Double.IsNaN(pointN.X) AndAlso Not Double.IsNaN(pointN.Y) Then
                        Dim ScreenLocAxis = RotatePoint(pointN, XLabelAngleInTablet)

                        If LabelAngleInRing >= 0.0F AndAlso LabelAngleInRing <= 90.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, 90, New PointF(ScreenLocAxis.X, ScreenLocAxis.Y + LabelSize.Width + TextHalfHeight))
                        ElseIf LabelAngleInRing > 90.0F AndAlso LabelAngleInRing <= 180.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, 90, New PointF(ScreenLocAxis.X, ScreenLocAxis.Y + LabelSize.Width))
                        ElseIf LabelAngleInRing > 180.0F AndAlso LabelAngleInRing <= 270.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, -90, New PointF(ScreenLocAxis.X, ScreenLocAxis.Y - LabelSize.Width - TextHalfHeight))
                        ElseIf LabelAngleInRing > 270.0F AndAlso LabelAngleInRing < 360.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.XAxisDisplaySettings.LabelTextStyle, -90, New PointF(ScreenLocAxis.X, ScreenLocAxis.Y - LabelSize.Width))
                        End If
                    End If
                End If
            Next
        End If

        If DisplaySettings.YAxisDisplaySettings.ShowGridLabels() Then
            ' Horizontal lines use the same scheme with the roles swapped: when vertical lines
            ' mostly cross top and bottom, horizontal values go on the left and right edges,
            ' otherwise on top and bottom, with angles 0 or 180.
            For Each Line In ListOfMinorGridLines
                If Not Line.IsMajorGrid Then
                    Continue For
                End If

                Dim Text As String = If(DisplaySettings.YAxisDisplaySettings.NoRounding,
                                        If(Abs(Line.Value) < 0.0001, My.Resources.UI_Strings.str_ShortPrefixLabel_Zero,
                                           Line.Value.ToString()),
                                            yRounding.Round(Line.Value).ToString())

                If Not String.IsNullOrEmpty(DisplaySettings.YAxisDisplaySettings.LabelPrefix) Then
                    Text = String.Format("{0} {1}",
                                          DisplaySettings.YAxisDisplaySettings.LabelPrefix,
                                          Text)
                End If

                If Not String.IsNullOrEmpty(DisplaySettings.YAxisDisplaySettings.LabelSuffix) Then
                    Text = String.Format("{0} {1}",
                                          Text,
                                          DisplaySettings.YAxisDisplaySettings.LabelSuffix)
                End If

                Dim LabelSize As SizeF = g.MeasureString(Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle.TextFont)
                Dim textHalfHeight As Single = LabelSize.Height / 2.0F
                Dim MinorLinePoints As PointF() = {Line.Line.P1, Line.Line.P2}
                RotatePointArray(MinorLinePoints, -XLabelAngleInTablet)
                Dim RotatedMinorLine As LineSegmentF = New LineSegmentF(MinorLinePoints(0), MinorLinePoints(1))
                Dim RotatedMinorLineProjection = New UUBase.Common.Math.Geometry.Line(New Point3(MinorLinePoints(0).X, MinorLinePoints(0).Y, 0), New Point3(MinorLinePoints(1).X, MinorLinePoints(1).Y, 0))
                Dim PointOnLoBoundXAxis As Point3 = RealLoBoundXAx.getPointAt(UUBase.Common.Math.Geometry.Line.getSkewComponents(RealLoBoundXAx, RotatedMinorLineProjection).Item1)
                Dim PointOnHiBoundXAxis As Point3 = RealHiBoundXAx.getPointAt(UUBase.Common.Math.Geometry.Line.getSkewComponents(RealHiBoundXAx, RotatedMinorLineProjection).Item1)
                Dim PointOnLoBoundYAxis As Point3 = RealLoBoundYAx.getPointAt(UUBase.Common.Math.Geometry.Line.getSkewComponents(RealLoBoundYAx, RotatedMinorLineProjection).Item1)
                Dim PointOnHiBoundYAxis As Point3 = RealHiBoundYAx.getPointAt(UUBase.Common.Math.Geometry.Line.getSkewComponents(RealHiBoundYAx, RotatedMinorLineProjection).Item1)

                Dim pointE As PointF = New PointF(CSng(PointOnHiBoundYAxis.x), CSng(PointOnHiBoundYAxis.y))
                Dim pointK As PointF = New PointF(CSng(PointOnLoBoundYAxis.x), CSng(PointOnLoBoundYAxis.y))
                Dim pointH As PointF = New PointF(CSng(PointOnLoBoundXAxis.x), CSng(PointOnLoBoundXAxis.y))
                Dim pointG As PointF = New PointF(CSng(PointOnHiBoundXAxis.x), CSng(PointOnHiBoundXAxis.y))

                If majorLines > valuesLines Then
                    If Not Double.IsNaN(pointE.X) AndAlso Not Double.IsNaN(pointE.Y) Then
                        Dim ScreenLocHiBound = RotatePoint(pointE, XLabelAngleInTablet)
                        Dim TextAxisLength As Single = g.MeasureString(My.Resources.UI_Strings.str_Reference_Line, DisplaySettings.XAxisDisplaySettings.LabelTextStyle.TextFont).Width
                        Dim otherTextStyle As TextStyle = New TextStyle()
                        otherTextStyle.TextFont = DisplaySettings.YAxisDisplaySettings.LabelTextStyle.TextFont
                        otherTextStyle.TextColor = DisplaySettings.YAxisDisplaySettings.LabelTextStyle.TextColor

                        If LabelAngleInRing >= 0.0F AndAlso LabelAngleInRing <= 90.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 0, New PointF(ScreenLocHiBound.X + textHalfHeight, ScreenLocHiBound.Y))
                        ElseIf LabelAngleInRing > 90.0F AndAlso LabelAngleInRing <= 180.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 180, New PointF(ScreenLocHiBound.X, ScreenLocHiBound.Y))
                        ElseIf LabelAngleInRing > 180.0F AndAlso LabelAngleInRing <= 270.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 180, New PointF(ScreenLocHiBound.X - textHalfHeight, ScreenLocHiBound.Y))
                        ElseIf LabelAngleInRing > 270.0F AndAlso LabelAngleInRing < 360.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 0, New PointF(ScreenLocHiBound.X, ScreenLocHiBound.Y))
                        End If
                    End If

                    If Not Double.IsNaN(pointK.X) AndAlso Not Double.IsNaN(pointK.Y) Then
                        Dim ScreenLocAxis = RotatePoint(pointK, XLabelAngleInTablet)

                        If LabelAngleInRing >= 0.0F AndAlso LabelAngleInRing <= 90.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 0, New PointF(ScreenLocAxis.X - LabelSize.Width, ScreenLocAxis.Y))
                        ElseIf LabelAngleInRing > 90.0F AndAlso LabelAngleInRing <= 180.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 180, New PointF(ScreenLocAxis.X + LabelSize.Width + textHalfHeight, ScreenLocAxis.Y))
                        ElseIf LabelAngleInRing > 180.0F AndAlso LabelAngleInRing <= 270.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 180, New PointF(ScreenLocAxis.X + LabelSize.Width, ScreenLocAxis.Y))
                        ElseIf LabelAngleInRing > 270.0F AndAlso LabelAngleInRing < 360.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 0, New PointF(ScreenLocAxis.X - LabelSize.Width - textHalfHeight, ScreenLocAxis.Y))
                        End If
                    End If
                Else
                    If Not Double.IsNaN(pointH.X) AndAlso Not Double.IsNaN(pointH.Y) Then
                        Dim ScreenLocLoBound = RotatePoint(pointH, XLabelAngleInTablet)

                        If LabelAngleInRing >= 0.0F AndAlso LabelAngleInRing <= 90.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 0, New PointF(ScreenLocLoBound.X, ScreenLocLoBound.Y))
                        ElseIf LabelAngleInRing > 90.0F AndAlso LabelAngleInRing <= 180.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 180, New PointF(ScreenLocLoBound.X + LabelSize.Width, ScreenLocLoBound.Y))
                        ElseIf LabelAngleInRing > 180.0F AndAlso LabelAngleInRing <= 270.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 180, New PointF(ScreenLocLoBound.X, ScreenLocLoBound.Y))
                        ElseIf LabelAngleInRing > 270.0F AndAlso LabelAngleInRing < 360.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 0, New PointF(ScreenLocLoBound.X - LabelSize.Width, ScreenLocLoBound.Y))
                        End If
                    End If

                    If Not Double.IsNaN(pointG.X) AndAlso Not Double.IsNaN(pointG.Y) Then
                        Dim ScreenLocAxis = RotatePoint(pointG, XLabelAngleInTablet)

                        If LabelAngleInRing >= 0.0F AndAlso LabelAngleInRing <= 90.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 0, New PointF(ScreenLocAxis.X - LabelSize.Width - textHalfHeight, ScreenLocAxis.Y))
                        ElseIf LabelAngleInRing > 90.0F AndAlso LabelAngleInRing <= 180.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 180, New PointF(ScreenLocAxis.X - textHalfHeight, ScreenLocAxis.Y))
                        ElseIf LabelAngleInRing > 180.0F AndAlso LabelAngleInRing <= 270.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 180, New PointF(ScreenLocAxis.X + LabelSize.Width + textHalfHeight, ScreenLocAxis.Y))
                        ElseIf LabelAngleInRing > 270.0F AndAlso LabelAngleInRing < 360.0F Then
                            DrawSingleAngledText(g, Text, DisplaySettings.YAxisDisplaySettings.LabelTextStyle, 0, New PointF(ScreenLocAxis.X + textHalfHeight, ScreenLocAxis.Y))
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Runs the three grid passes over one set of line lists: layout in the area from
    ''' GetCadEndPoints, then lines, then labels, so labels are drawn over the lines. The clip read
    ''' at the start is assigned back afterwards.
    ''' </summary>
    Private Sub DrawGrid(g As Graphics)
        Dim ListOfMinorGridLines As List(Of LineGrid), ListOfMajorGridLines As List(Of LineGrid), CadEndPoints As RectangleF
        Dim grid_clip As Region = g.Clip

        ListOfMajorGridLines = New List(Of LineGrid)
        ListOfMinorGridLines = New List(Of LineGrid)
        CadEndPoints = GetCadEndPoints()

        Me.CoefficientsCalculationForGrid(ListOfMajorGridLines, ListOfMinorGridLines, CadEndPoints, Me.GridSettings)
        Me.DrawMajorAndMinorGridLines(g, ListOfMajorGridLines, ListOfMinorGridLines, Me.GridSettings)
        Me.DrawMajorAndMinorGridLabels(g, ListOfMajorGridLines, ListOfMinorGridLines, CadEndPoints, Me.GridSettings)
        g.Clip = grid_clip
        grid_clip.Dispose()
    End Sub

    ''' <summary>
    ''' Places the compass inset from the chosen corner or edge by 4 pixels plus 12 scale units,
    ''' then draws an arrow along the rotated north direction and a short bar across it at the
    ''' origin.
    ''' </summary>
    Private Sub DrawCompass(g As Graphics)
        Dim origin As PointF

        Select Case Me.CompassLocation
            Case SectionRenderer2D.CompassLocationChoices.BottomRight
                ' Example: scale 1 with bounds (0, 0, 200, 100) puts the bottom-right origin at
                ' (184, 84).
                origin = New PointF(Me._bounds.X + Me._bounds.Width - 4 - Me.CompassScale * 12, Me._bounds.Bottom - 4 - Me.CompassScale * 12)

            Case SectionRenderer2D.CompassLocationChoices.TopLeft
                origin = New PointF(Me._bounds.X + 4 + Me.CompassScale * 12, Me._bounds.Top + 4 + Me.CompassScale * 12)

            Case SectionRenderer2D.CompassLocationChoices.TopCenter
                origin = New PointF(Me._bounds.X + Me._bounds.Width / 2, Me._bounds.Top + 4 + Me.CompassScale * 12)

            Case SectionRenderer2D.CompassLocationChoices.TopRight
                origin = New PointF(Me._bounds.X + Me._bounds.Width - 4 - Me.CompassScale * 12, Me._bounds.Top + 4 + Me.CompassScale * 12)

            Case SectionRenderer2D.CompassLocationChoices.LeftCenter
                origin = New PointF(Me._bounds.X + 4 + Me.CompassScale * 12, Me._bounds.Top + Me._bounds.Height / 2 - 4 - Me.CompassScale * 12)

            Case SectionRenderer2D.CompassLocationChoices.RightCenter
                origin = New PointF(Me._bounds.X + Me._bounds.Width - 4 - Me.CompassScale * 12, Me._bounds.Top + Me._bounds.Height / 2 - 4 - Me.CompassScale * 12)

            Case SectionRenderer2D.CompassLocationChoices.BottomLeft
                origin = New PointF(Me._bounds.X + 4 + Me.CompassScale * 12, Me._bounds.Bottom - 4 - Me.CompassScale * 12)

            Case SectionRenderer2D.CompassLocationChoices.BottomCenter
                origin = New PointF(Me._bounds.X + Me._bounds.Width / 2, Me._bounds.Bottom - 4 - Me.CompassScale * 12)

            Case Else
                origin = New PointF(Me._bounds.X + 4 + Me.CompassScale * 12, Me._bounds.Bottom - 4 - Me.CompassScale * 12)
        End Select

        ' Screen-up (0, -1) rotated by minus the azimuth only; the base rotation does not turn the
        ' compass. Example: azimuth 90 gives (-1, 0), so the arrow points left.
        Dim rotation As PointF = Me.RotatePoint(New PointF(0, -1), -Me.Azimuth)

        Dim dir As VectorF = New VectorF(rotation.X, rotation.Y)

        Using pen As New Pen(Me.CompassColor, Me.CompassScale * 2)
            pen.CustomEndCap = New Drawing2D.AdjustableArrowCap(3, 3, True)
            ' The shaft starts 8 units behind the origin and ends 12 units ahead, where the arrow
            ' cap is drawn.
            g.DrawSafeLine(pen, origin - Me.CompassScale * 8 * dir, origin + Me.CompassScale * 12 * dir)
        End Using

        Using base_line_pen As New Pen(Me.CompassColor, Me.CompassScale * 2)
            ' The bar runs 4 units to each side of the origin along the perpendicular of the arrow
            ' direction.
            g.DrawSafeLine(base_line_pen, origin - Me.CompassScale * 4 * dir.Perp(), origin + Me.CompassScale * 4 * dir.Perp())
        End Using
    End Sub

#End Region

#Region " Rotation "

    ''' <summary>
    ''' Finds the model extents of the pattern as seen after rotating by minus the combined angle,
    ''' which GenerateMatrix then fits into view. Extents start at the infinities so the first hole
    ''' sets them, and stay infinite when there are neither holes nor boundary.
    ''' </summary>
    Private Sub CalculateRotatedBounds()
        Me._xMin = Single.PositiveInfinity
        Me._xMax = Single.NegativeInfinity
        Me._yMin = Single.PositiveInfinity
        Me._yMax = Single.NegativeInfinity

        For Each Hole In Me._slotPattern.Holes
            ' Each hole widens the box by its radius around its rotated center. Example: a hole at
            ' (10, 0) with radius 1 and a combined angle of 90 rotates to (0, -10), giving x from
            ' -1 to 1 and y from -11 to -9.
            Dim HoleLocation As PointF = Me.RotatePoint(Hole.Point, -Me.Azimuth - Me.BaseRotation),
                 Radius As Double = Hole.Radius

            Me._xMin = CSng(Min(Me._xMin, HoleLocation.X - Radius))
            Me._xMax = CSng(Max(Me._xMax, HoleLocation.X + Radius))
            Me._yMin = CSng(Min(Me._yMin, HoleLocation.Y - Radius))
            Me._yMax = CSng(Max(Me._yMax, HoleLocation.Y + Radius))
        Next

        ' Without a boundary only the holes count; otherwise every boundary vertex also widens the
        ' box.
        If Me._slotPattern.Boundary Is Nothing Then Exit Sub

        Dim BoundPoints() As PointF = Me._slotPattern.Boundary.Points.ToArray()

        For Each Point In BoundPoints
            Dim RotatedPoint = RotatePoint(Point, -Me.Azimuth - Me.BaseRotation)

            Me._xMin = Min(Me._xMin, RotatedPoint.X)
            Me._xMax = Max(Me._xMax, RotatedPoint.X)
            Me._yMin = Min(Me._yMin, RotatedPoint.Y)
            Me._yMax = Max(Me._yMax, RotatedPoint.Y)
        Next
    End Sub

#End Region

    Partial Private Class LineGrid
        ''' <summary>
        ''' Line is the segment in the grid's unrotated drawing frame; Value is the model value the
        ''' line marks, used to find the axis and to label the line; IsMajorGrid chooses the pen and
        ''' whether it is labeled.
        ''' </summary>
        Public Property Line As UUBase.Common.Math.Geometry.LineSegmentF
        Public Property Value As Single
        Public Property IsMajorGrid As Boolean

        Public Sub New(line As UUBase.Common.Math.Geometry.LineSegmentF, value As Single, is_major_grid As Boolean)
            Me.Line = line
            Me.Value = value
            Me.IsMajorGrid = is_major_grid
        End Sub
    End Class
End Class
