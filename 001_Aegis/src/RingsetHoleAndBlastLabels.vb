' Draws hole ID labels and blast-name labels around each drill hole of a ringset in a 2D view.
' Draw walks every ring's holes and its slot's holes. It looks up each hole's on-screen centre and
' radius in the screen element's HoleCenters map, then sends the hole to one placement routine per
' label kind and chosen position. Blast text comes from the distinct non-negative BlastId values
' of a hole's charges, turned into names through ActiveScenario. Routines for the same side read
' the other label's settings so that two labels on one side stack instead of overlapping, and
' replacing DisplayStyle, changing its properties or switching ActiveScenario invalidates the
' scene item.
Imports calmeZo.Utilities.Strings
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

Public Class RingsetHoleAndBlastLabels
    Inherits Rendering.SceneItem

    ''' <summary>
    ''' Backing field for DisplayStyle; the getter creates it on first read, so drawing code never
    ''' sees Nothing.
    ''' </summary>
    Private _DisplayStyle As RingsetHoleAndBlastLabelsDisplaySettings

    ''' <summary>
    ''' Property name raised through OnPropertyChanged when the whole settings object is replaced.
    ''' </summary>
    Public Const PI_DISPLAY_STYLE As String = "DisplayStyle"

    ''' <summary>
    ''' Scenario whose Blasts list turns blast indices into names; while it is Nothing, every blast
    ''' label shows the error string.
    ''' </summary>
    Private _ActiveScenario As Scenario
    ''' <summary>
    ''' Supplies the ringset to draw and the projected centre and radius of each hole.
    ''' </summary>
    Private _RingsetHolesScreenElement As HolesScreenElement

    ''' <summary>
    ''' <see cref="RingsetHoleAndBlastLabels"/>
    ''' </summary>
    Public Property DisplayStyle As RingsetHoleAndBlastLabelsDisplaySettings
        Get
            ' The default goes through the property setter rather than the field, so the new
            ' settings object gets its PropertyChanged handler attached and the item is
            ' invalidated.
            If _DisplayStyle Is Nothing Then Me.DisplayStyle = New RingsetHoleAndBlastLabelsDisplaySettings
            Return _DisplayStyle
        End Get
        Set(value As RingsetHoleAndBlastLabelsDisplaySettings)
            ' Assigning the same or an equal object does nothing, so the handler is never attached
            ' twice.
            If Equals(value, _DisplayStyle) Then Exit Property
            ' Detach from the outgoing settings so its later changes no longer redraw this item.
            If _DisplayStyle IsNot Nothing Then RemoveHandler _DisplayStyle.PropertyChanged, AddressOf OnDisplayStylePropertyChanged
            _DisplayStyle = value
            ' Nothing may be stored here, but the next read through the getter replaces it with a
            ' fresh default.
            If _DisplayStyle IsNot Nothing Then
                AddHandler _DisplayStyle.PropertyChanged, AddressOf OnDisplayStylePropertyChanged
            End If
            OnSceneItemInvalidated()
            OnPropertyChanged(PI_DISPLAY_STYLE)
        End Set
    End Property

    Public Property ActiveScenario As Scenario
        Get
            Return _ActiveScenario
        End Get
        Set(value As Scenario)
            ' Reference comparison; reassigning the same scenario causes no redraw.
            If _ActiveScenario Is value Then Exit Property
            _ActiveScenario = value
            OnSceneItemInvalidated()
        End Set
    End Property

    Public Property RingsetHolesScreenElement As HolesScreenElement
        Get
            ' Created lazily, so reads through this property never return Nothing.
            If _RingsetHolesScreenElement Is Nothing Then _RingsetHolesScreenElement = New HolesScreenElement
            Return _RingsetHolesScreenElement
        End Get
        Set(value As HolesScreenElement)
            ' Unlike DisplayStyle and ActiveScenario, replacing the screen element does not
            ' invalidate the scene item.
            If value IsNot _RingsetHolesScreenElement Then
                _RingsetHolesScreenElement = value
            End If
        End Set
    End Property


    ''' <param name="g">graphics</param>
    ''' <param name="viewport">viewport</param>
    ''' <param name="plane">coordinate plane</param>
    ''' <param name="base_units">
    ''' if true, coordinates are specified in base units
    ''' (i.e. the top-level coordinate system)
    ''' </param>
    Public Overrides Sub Draw(g As Graphics, viewport As Viewport, plane As CoordinatePlane3, base_units As Boolean)
        ' Nothing is drawn without both a graphics surface and a viewport.
        If g Is Nothing OrElse viewport Is Nothing Then Return
        If RingsetHolesScreenElement Is Nothing OrElse RingsetHolesScreenElement.Ringset Is Nothing Then Return

        ' Each ring's own holes are labelled first, then the holes of its slot; a ring entity with
        ' no ring is skipped entirely.
        For Each entity As RingEntity In RingsetHolesScreenElement.Ringset.RingEntities
            If entity.Ring Is Nothing Then Continue For
            For Each drillHole In entity.Ring.Holes
                DrawHoleBlastLabels(g, drillHole, viewport)
            Next
            ' A missing slot only skips the slot holes, because the ring's own holes are already
            ' drawn by this point.
            If entity.Ring.Slot Is Nothing Then Continue For
            For Each drillHole In entity.Ring.Slot.Holes
                DrawHoleBlastLabels(g, drillHole, viewport)
            Next
        Next

    End Sub



    Private Sub DrawHoleBlastLabels(g As Graphics, drillHole As Hole, view As Viewport)
        Dim scH As ScreenHole

        ' Holes with no projected centre are skipped silently; checking ContainsKey before Item
        ' avoids a missing-key exception.
        If Not RingsetHolesScreenElement.HoleCenters.ContainsKey(drillHole) Then Exit Sub

        scH = RingsetHolesScreenElement.HoleCenters.Item(drillHole)
        If scH Is Nothing Then Exit Sub

        ' The ID label is drawn before the blasts label, so blasts text paints over the ID
        ' wherever the two overlap. A position that matches no Case draws nothing.
        If DisplayStyle.ShowHoleIDLabel Then
            Select Case DisplayStyle.HoleLabelPosition
                Case RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Inside
                    DrawHoleLabelInside(g, drillHole, scH, view)
                Case RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Above
                    DrawHoleLabelAbove(g, drillHole, scH, view)
                Case RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Below
                    DrawHoleLabelBelow(g, drillHole, scH, view)
                Case RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Right
                    DrawHoleLabelRight(g, drillHole, scH, view)
                Case RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Left
                    DrawHoleLabelLeft(g, drillHole, scH, view)
            End Select
        End If

        ' The blast label is chosen independently of the ID label; each routine reads the ID
        ' settings itself to decide whether to stack.
        If DisplayStyle.ShowBlastsLabel Then
            Select Case DisplayStyle.BlastsLabelPosition
                Case RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Inside
                    DrawHoleBlastsLabelInside(g, drillHole, scH, view)
                Case RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Above
                    DrawHoleBlastsLabelAbove(g, drillHole, scH, view)
                Case RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Below
                    DrawHoleBlastsLabelBelow(g, drillHole, scH, view)
                Case RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Right
                    DrawHoleBlastsLabelRight(g, drillHole, scH, view)
                Case RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Left
                    DrawHoleBlastsLabelLeft(g, drillHole, scH, view)
            End Select
        End If

    End Sub


    ''' <summary>
    ''' Centres the text horizontally and puts its bottom edge 5 pixels above the top of the circle.
    ''' For example, centre (100,50), radius 4 and text 20x10 give a start point of (90,31).
    ''' DrawHoleLabelAbove repeats this formula to stack the ID above it.
    ''' </summary>
    Private Sub DrawHoleBlastsLabelAbove(g As Graphics, drillHole As Hole, holeCenter As ScreenHole, view As Viewport)

        Dim blastsText = GetFormattedBlastsLabelContent(drillHole)
        ' Empty when no charge has a BlastId of zero or more, in which case nothing is drawn.
        If String.IsNullOrEmpty(blastsText) Then Exit Sub

        Dim textMeasureSize = g.MeasureString(blastsText, DisplayStyle.HoleBlastsTextStyle.TextFont)

        Dim startLocation As New PointF(holeCenter.CenterPoint.X - textMeasureSize.Width / 2,
                                        holeCenter.CenterPoint.Y - holeCenter.Radius - textMeasureSize.Height - 5)

        Using b As New SolidBrush(DisplayStyle.HoleBlastsTextStyle.TextColor)
            g.DrawString(blastsText, DisplayStyle.HoleBlastsTextStyle.TextFont, b, startLocation)
        End Using

    End Sub

    ''' <summary>
    ''' Places the blast names below the hole, under the ID label when that label is also below.
    ''' </summary>
    Private Sub DrawHoleBlastsLabelBelow(g As Graphics, drillHole As Hole, holeCenter As ScreenHole, view As Viewport)

        Dim blastIdText As String
        Dim blastIDSize As SizeF
        Dim startLocation As PointF
        Dim startLocation_HoleID As PointF

        If DisplayStyle.HoleBlastsTextStyle.FontSize < 1 Then Exit Sub
        blastIdText = GetFormattedBlastsLabelContent(drillHole)
        If String.IsNullOrEmpty(blastIdText) Then Exit Sub
        blastIDSize = g.MeasureString(blastIdText, DisplayStyle.HoleBlastsTextStyle.TextFont)
        Dim holeIDSize = g.MeasureString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont)

        ' Same spot DrawHoleLabelBelow uses for the ID label (top edge at the circle's bottom),
        ' recomputed here so the blasts can sit directly beneath it.
        startLocation_HoleID = New PointF(holeCenter.CenterPoint.X - holeIDSize.Width / 2,
                                          holeCenter.CenterPoint.Y + holeCenter.Radius)

        startLocation = New PointF(holeCenter.CenterPoint.X - blastIDSize.Width / 2,
                                   startLocation_HoleID.Y + holeIDSize.Height)

        ' The offset scales with the viewport. For example, centre Y 50, radius 4 and view.Scale
        ' 20 put the ID spot at Y 54 and the blasts at Y 56, instead of at 54 plus the ID height.
        If Not DisplayStyle.ShowHoleIDLabel OrElse
           DisplayStyle.HoleLabelPosition <> RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Below Then

            'extra offset to tuck the BlastID closer to the hole graphic
            startLocation.Y = startLocation_HoleID.Y + CSng(0.1 * view.Scale)
        End If

        Using b As New SolidBrush(DisplayStyle.HoleBlastsTextStyle.TextColor)
            g.DrawString(blastIdText, DisplayStyle.HoleBlastsTextStyle.TextFont, b, startLocation)
        End Using

    End Sub

    ''' <summary>
    ''' Centres blast names inside the hole's bounding square. When the ID label is also inside, the
    ''' blasts get only the lower half, from the centre down.
    ''' </summary>
    Private Sub DrawHoleBlastsLabelInside(g As Graphics, drillHole As Hole, holeCenter As ScreenHole, view As Viewport)

        Dim holeBlastsSize As SizeF
        Dim holeBlastsRect As RectangleF
        Dim holeRect As RectangleF

        Dim blastsFormat As StringFormat
        Dim blastsTextContent As String

        If DisplayStyle.HoleBlastsTextStyle.FontSize < 1 Then Exit Sub

        ' Lower half of the hole's square: top at the centre, height one radius.
        holeBlastsRect = New RectangleF(New PointF(holeCenter.CenterPoint.X - holeCenter.Radius, holeCenter.CenterPoint.Y),
                                        New SizeF(2 * holeCenter.Radius, holeCenter.Radius))
        holeRect = New RectangleF(New PointF(holeCenter.CenterPoint.X - holeCenter.Radius, holeCenter.CenterPoint.Y - holeCenter.Radius),
                                  New SizeF(2 * holeCenter.Radius, 2 * holeCenter.Radius))

        ' A NaN centre or radius would give meaningless rectangles, so nothing is drawn.
        If System.Single.IsNaN(holeBlastsRect.X) OrElse
            System.Single.IsNaN(holeBlastsRect.Y) OrElse
            System.Single.IsNaN(holeRect.X) OrElse
            System.Single.IsNaN(holeRect.Y) Then
            Exit Sub
        End If

        ' Disposed in Finally, so it is released even on the early Exit Sub paths inside the Try.
        blastsFormat = New StringFormat
        Try
            blastsFormat.LineAlignment = StringAlignment.Center
            blastsFormat.Alignment = StringAlignment.Center
            ' Passing False gives the ConvertToCsvList form on one line instead of one name per
            ' line, which suits the small area inside the circle.
            blastsTextContent = GetFormattedBlastsLabelContent(drillHole, False)

            If DisplayStyle.HoleLabelPosition = RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Inside Then
                holeBlastsSize = g.MeasureString(blastsTextContent, DisplayStyle.HoleBlastsTextStyle.TextFont, CInt(holeBlastsRect.Width))
                ' Text is measured wrapped to the rectangle's width and is dropped unless it is
                ' strictly shorter than the rectangle. For example, with radius 6 the half
                ' rectangle is 6 high, so text 9 high is skipped even though it would fit the full
                ' 12-high square.
                If Not holeBlastsSize.Height < holeBlastsRect.Height Then Exit Sub
                Using b As New SolidBrush(DisplayStyle.HoleBlastsTextStyle.TextColor)
                    g.DrawString(blastsTextContent, DisplayStyle.HoleBlastsTextStyle.TextFont, b, holeBlastsRect, blastsFormat)
                End Using
            Else
                ' With the ID elsewhere, the blasts may use the whole square, from top to bottom
                ' of the circle.
                holeBlastsSize = g.MeasureString(blastsTextContent, DisplayStyle.HoleBlastsTextStyle.TextFont, CInt(holeRect.Width))
                If Not holeBlastsSize.Height < holeRect.Height Then Exit Sub
                Using b As New SolidBrush(DisplayStyle.HoleBlastsTextStyle.TextColor)
                    g.DrawString(blastsTextContent, DisplayStyle.HoleBlastsTextStyle.TextFont, b, holeRect, blastsFormat)
                End Using
            End If
        Finally
            blastsFormat.Dispose()
        End Try

    End Sub


    ''' <summary>
    ''' Places the ID label above the hole, stacked on top of the blasts label when that label is
    ''' also above.
    ''' </summary>
    Private Sub DrawHoleLabelAbove(g As Graphics, drillHole As Hole, holeCenter As ScreenHole, view As Viewport)

        Dim startLocation As PointF
        Dim holeIdSize As SizeF
        Dim startLocationY As Single
        Dim startLocationX As Single

        If Not DisplayStyle.ShowHoleIDLabel OrElse DisplayStyle.HoleIDTextStyle.FontSize < 1 Then Exit Sub

        ' Recomputes the blasts label's position with the same formula as
        ' DrawHoleBlastsLabelAbove. For example, centre Y 50, radius 4, blasts height 10 and ID
        ' height 12 put the blasts at Y 31 and the ID at Y 19.
        Dim blastsText = GetFormattedBlastsLabelContent(drillHole)
        Dim blastsSize = g.MeasureString(blastsText, DisplayStyle.HoleBlastsTextStyle.TextFont)
        Dim blastsLocation = New PointF(holeCenter.CenterPoint.X - blastsSize.Width / 2,
                                        holeCenter.CenterPoint.Y - holeCenter.Radius - blastsSize.Height - 5)
        holeIdSize = g.MeasureString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont)

        startLocationX = holeCenter.CenterPoint.X - (holeIdSize.Width / 2)
        startLocationY = blastsLocation.Y - holeIdSize.Height

        ' Without blasts above, the ID sits right on the circle's top with no 5-pixel gap: 50 - 4
        ' - 12 = 38 in the example.
        If Not DisplayStyle.ShowBlastsLabel OrElse DisplayStyle.BlastsLabelPosition <> RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Above Then
            startLocationY = holeCenter.CenterPoint.Y - holeCenter.Radius - holeIdSize.Height
        End If

        startLocation = New PointF(startLocationX, startLocationY)

        Using b As New SolidBrush(DisplayStyle.HoleIDTextStyle.TextColor)
            g.DrawString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont, b, startLocation)
        End Using

    End Sub

    ''' <summary>
    ''' Centres the ID horizontally with its top edge on the bottom of the circle;
    ''' DrawHoleBlastsLabelBelow stacks under this same position.
    ''' </summary>
    Private Sub DrawHoleLabelBelow(g As Graphics, drillHole As Hole, holeCenter As ScreenHole, view As Viewport)

        Dim startLocation As PointF
        Dim size = New SizeF

        If DisplayStyle.ShowHoleIDLabel Then
            If DisplayStyle.HoleIDTextStyle.FontSize < 1 Then Exit Sub
            size = g.MeasureString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont)
            startLocation = New PointF(holeCenter.CenterPoint.X - size.Width / 2,
                                       holeCenter.CenterPoint.Y + holeCenter.Radius)

            Using b As New SolidBrush(DisplayStyle.HoleIDTextStyle.TextColor)
                g.DrawString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont, b, startLocation)
            End Using
        End If

    End Sub

    ''' <summary>
    ''' Centres the ID inside the hole's bounding square, using only the upper half when blast names
    ''' are also drawn inside.
    ''' </summary>
    Private Sub DrawHoleLabelInside(g As Graphics, drillHole As Hole, holeCenter As ScreenHole, view As Viewport)

        Dim holeLabelSize As SizeF
        Dim holeLabelRect As RectangleF
        Dim holeRect As RectangleF
        Dim centerFormat As StringFormat

        If DisplayStyle.HoleIDTextStyle.FontSize < 1 Then Exit Sub

        ' Upper half of the square, from the circle's top down to its centre, mirroring the lower
        ' half used by the blasts.
        holeLabelRect = New RectangleF(New PointF(holeCenter.CenterPoint.X - holeCenter.Radius, holeCenter.CenterPoint.Y - holeCenter.Radius),
                                       New SizeF(2 * holeCenter.Radius, holeCenter.Radius))
        holeRect = New RectangleF(New PointF(holeCenter.CenterPoint.X - holeCenter.Radius, holeCenter.CenterPoint.Y - holeCenter.Radius),
                                  New SizeF(2 * holeCenter.Radius, 2 * holeCenter.Radius))

        If System.Single.IsNaN(holeLabelRect.X) OrElse
            System.Single.IsNaN(holeLabelRect.Y) OrElse
            System.Single.IsNaN(holeRect.X) OrElse
            System.Single.IsNaN(holeRect.Y) Then
            Exit Sub
        End If

        centerFormat = New StringFormat
        Try
            centerFormat.LineAlignment = StringAlignment.Center
            centerFormat.Alignment = StringAlignment.Center

            If DisplayStyle.BlastsLabelPosition = RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Inside Then
                holeLabelSize = g.MeasureString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont, CInt(holeLabelRect.Width))
                ' Same fit rule as the blasts: the wrapped ID must be strictly shorter than the
                ' rectangle, or nothing is drawn.
                If Not holeLabelSize.Height < holeLabelRect.Height Then Exit Sub
                Using b As New SolidBrush(DisplayStyle.HoleIDTextStyle.TextColor)
                    g.DrawString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont, b, holeLabelRect, centerFormat)
                End Using
            Else
                holeLabelSize = g.MeasureString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont, CInt(holeRect.Width))
                If Not holeLabelSize.Height < holeRect.Height Then Exit Sub
                Using b As New SolidBrush(DisplayStyle.HoleIDTextStyle.TextColor)
                    g.DrawString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont, b, holeRect, centerFormat)
                End Using
            End If
        Finally
            centerFormat.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Places the ID with its left edge on the circle's right edge, vertically centred alone or as
    ''' the top half of an ID-plus-blasts stack.
    ''' </summary>
    Private Sub DrawHoleLabelRight(g As Graphics, drillHole As Hole, holeCenter As ScreenHole, view As Viewport)

        Dim startLocationX As Single
        Dim startLocationY As Single

        If Not DisplayStyle.ShowHoleIDLabel OrElse DisplayStyle.HoleIDTextStyle.FontSize < 1 Then Exit Sub

        Dim blastsText = GetFormattedBlastsLabelContent(drillHole)
        Dim blastsSize = g.MeasureString(blastsText, DisplayStyle.HoleBlastsTextStyle.TextFont)
        GetLabelStartLocation(holeCenter, blastsSize)
        Dim holeIDSize = g.MeasureString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont)
        ' The blasts height is measured even when no blasts label will be drawn; it is used only
        ' when the stacking condition below fails to reset the Y.
        Dim totalHeight = blastsSize.Height + holeIDSize.Height

        startLocationX = holeCenter.CenterPoint.X + holeCenter.Radius
        ' Reduces to centre Y minus half the combined height, so the pair is centred on the hole
        ' with the ID on top. For example, centre Y 50, ID 12 high and blasts 10 high: total 22,
        ' ID Y = 50 - (11 - 12) - 12 = 39.
        startLocationY = holeCenter.CenterPoint.Y - (totalHeight / 2 - holeIDSize.Height) - holeIDSize.Height

        ' Alone, the ID is centred on the hole: 50 - 12/2 = 44 in the example.
        If Not DisplayStyle.ShowBlastsLabel OrElse String.IsNullOrEmpty(blastsText) OrElse DisplayStyle.BlastsLabelPosition <> RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Right Then
            startLocationY = holeCenter.CenterPoint.Y - holeIDSize.Height / 2
        End If

        Dim startLocation = New PointF(startLocationX, startLocationY)

        Using b As New SolidBrush(DisplayStyle.HoleIDTextStyle.TextColor)
            g.DrawString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont, b, startLocation)
        End Using

    End Sub

    ''' <summary>
    ''' Places blast names to the right of the hole, directly under the ID when that label is also
    ''' on the right.
    ''' </summary>
    Private Sub DrawHoleBlastsLabelRight(g As Graphics, drillHole As Hole, holeCenter As ScreenHole, view As Viewport)

        Dim startLocationX As Single
        Dim startLocationY As Single

        If DisplayStyle.HoleBlastsTextStyle.FontSize < 1 Then Exit Sub
        Dim blastsText = GetFormattedBlastsLabelContent(drillHole)
        If String.IsNullOrEmpty(blastsText) Then Exit Sub

        Dim holeBlastsSize = g.MeasureString(blastsText, DisplayStyle.HoleBlastsTextStyle.TextFont)
        Dim holeIDSize = g.MeasureString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont)
        Dim totalHeight = holeBlastsSize.Height + holeIDSize.Height

        startLocationX = holeCenter.CenterPoint.X + holeCenter.Radius
        ' Starts where the stacked ID ends: with the numbers above, 50 - (11 - 12) = 51, which is
        ' 39 + 12.
        startLocationY = holeCenter.CenterPoint.Y - (totalHeight / 2 - holeIDSize.Height)

        ' Alone, the blasts are centred on the hole: 50 - 10/2 = 45 for a 10-high label.
        If Not DisplayStyle.ShowHoleIDLabel OrElse DisplayStyle.HoleLabelPosition <> RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Right Then
            startLocationY = holeCenter.CenterPoint.Y - holeBlastsSize.Height / 2
        End If

        Dim startLocation = New PointF(startLocationX, startLocationY)

        Using b As New SolidBrush(DisplayStyle.HoleBlastsTextStyle.TextColor)
            g.DrawString(blastsText, DisplayStyle.HoleBlastsTextStyle.TextFont, b, startLocation)
        End Using

    End Sub

    ''' <summary>
    ''' Mirror of DrawHoleLabelRight. Subtracting the ID's own width puts its right edge on the
    ''' circle's left edge, so labels of different widths still touch the hole.
    ''' </summary>
    Private Sub DrawHoleLabelLeft(g As Graphics, drillHole As Hole, holeCenter As ScreenHole, view As Viewport)

        Dim startLocationX As Single
        Dim startLocationY As Single

        If Not DisplayStyle.ShowHoleIDLabel OrElse DisplayStyle.HoleIDTextStyle.FontSize < 1 Then Exit Sub

        Dim blastsText = GetFormattedBlastsLabelContent(drillHole)
        Dim blastsSize = g.MeasureString(blastsText, DisplayStyle.HoleBlastsTextStyle.TextFont)
        GetLabelStartLocation(holeCenter, blastsSize)
        Dim holeIDSize = g.MeasureString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont)
        Dim totalHeight = blastsSize.Height + holeIDSize.Height

        startLocationX = holeCenter.CenterPoint.X - holeCenter.Radius - holeIDSize.Width
        ' Same vertical stacking formula as on the right side, so the ID sits above the blasts
        ' label.
        startLocationY = holeCenter.CenterPoint.Y - (totalHeight / 2 - holeIDSize.Height) - holeIDSize.Height

        ' Without blasts on the left, or with empty blast text, the ID is centred on the hole
        ' instead.
        If Not DisplayStyle.ShowBlastsLabel OrElse String.IsNullOrEmpty(blastsText) OrElse DisplayStyle.BlastsLabelPosition <> RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Left Then
            startLocationY = holeCenter.CenterPoint.Y - holeIDSize.Height / 2
        End If

        Dim startLocation = New PointF(startLocationX, startLocationY)

        Using b As New SolidBrush(DisplayStyle.HoleIDTextStyle.TextColor)
            g.DrawString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont, b, startLocation)
        End Using

    End Sub

    ''' <summary>
    ''' Mirror of DrawHoleBlastsLabelRight for the left side, with the blasts placed under the ID
    ''' when both are on the left.
    ''' </summary>
    Private Sub DrawHoleBlastsLabelLeft(g As Graphics, drillHole As Hole, holeCenter As ScreenHole, view As Viewport)

        Dim blastsText As String
        Dim holeIDSize As SizeF
        Dim holeBlastsSize As SizeF
        Dim holeLabelMaxHeight As Single
        Dim startLocationX As Single
        Dim startLocationY As Single

        If DisplayStyle.HoleBlastsTextStyle.FontSize < 1 Then Exit Sub
        blastsText = GetFormattedBlastsLabelContent(drillHole)
        If String.IsNullOrEmpty(blastsText) Then Exit Sub
        holeBlastsSize = g.MeasureString(blastsText, DisplayStyle.HoleBlastsTextStyle.TextFont)
        holeIDSize = g.MeasureString(drillHole.Id, DisplayStyle.HoleIDTextStyle.TextFont)

        holeLabelMaxHeight = holeBlastsSize.Height + holeIDSize.Height

        ' Right edge of the text on the circle's left edge, whatever the text width.
        startLocationX = holeCenter.CenterPoint.X - holeCenter.Radius - holeBlastsSize.Width
        ' Top of the blasts equals the bottom of the stacked ID, as on the right side.
        startLocationY = holeCenter.CenterPoint.Y - (holeLabelMaxHeight / 2 - holeIDSize.Height)

        If Not DisplayStyle.ShowHoleIDLabel OrElse DisplayStyle.HoleLabelPosition <> RingsetHoleAndBlastLabelsDisplaySettings.LabelPosition.Left Then
            startLocationY = holeCenter.CenterPoint.Y - holeBlastsSize.Height / 2
        End If

        Dim startLocation = New PointF(startLocationX, startLocationY)

        Using b As New SolidBrush(DisplayStyle.HoleBlastsTextStyle.TextColor)
            g.DrawString(blastsText, DisplayStyle.HoleBlastsTextStyle.TextFont, b, startLocation)
        End Using

    End Sub

    ''' <summary>
    ''' Builds the blast label text from a hole's charges. It skips null charges and negative
    ''' BlastIds, keeps each id once in first-seen order and maps each to a name. For example,
    ''' BlastIds 2, -1, 2, 0 give the names for 2 and then 0. When no charge qualifies, the result
    ''' is empty.
    ''' </summary>
    Private Function GetFormattedBlastsLabelContent(ii_Hole As UUBase.Common.Core.Hole,
                                                    Optional ib_IncludeUnits As Boolean = True) As String
        Dim strContent As String = String.Empty
        Dim strings As IEnumerable(Of String)

        strings = ii_Hole.
            Charges.
            Where(Function(c) c IsNot Nothing AndAlso c.BlastId >= 0).
            Select(Function(c) c.BlastId).
            Distinct.
            Select(AddressOf GetBlastNameByIndex)

        If ib_IncludeUnits Then
            ' One name per line, so measured height grows with the number of blasts, which shifts
            ' every stacked position computed from it.
            strContent = String.Join(Environment.NewLine, strings)
        Else
            strContent = strings.ConvertToCsvList
        End If

        Return strContent
    End Function

    '''<Summary>
    ''' generate the final point that labels can display on
    '''</Summary>
    Private Function GetLabelStartLocation(ii_screenHole As ScreenHole, isz_SizeOfItem As SizeF) As PointF
        ' Centres the item horizontally on the hole and puts its bottom edge on the circle's top.
        ' For example, centre (100,50), radius 4 and size 20x10 give (90,36).
        Return New PointF((ii_screenHole.CenterPoint.X - (isz_SizeOfItem.Width / 2)),
                           ii_screenHole.CenterPoint.Y - ii_screenHole.Radius - isz_SizeOfItem.Height)
    End Function


    ''' <summary>
    ''' Any change to a display setting redraws the item; the parameterless signature is accepted by
    ''' AddHandler through relaxed delegate conversion.
    ''' </summary>
    Private Sub OnDisplayStylePropertyChanged()
        OnSceneItemInvalidated()
    End Sub

    Private Function GetBlastNameByIndex(idx As Integer) As String
        ' BlastId is used as a position in the scenario's Blasts list. With no scenario or an
        ' index out of range, the localized error string is returned, so each distinct id still
        ' produces one entry.
        If ActiveScenario IsNot Nothing AndAlso idx >= 0 AndAlso idx < ActiveScenario.Blasts.Count Then
            Return ActiveScenario.Blasts(idx).Id
        End If
        Return My.Resources.UI_Strings.str_Blast_Error
    End Function


End Class
