' Draws hole ID text and priming-time (delay) text around each hole of a ringset, using screen
' positions and radii that a HolesScreenElement already holds in its HoleCenters map. Draw walks
' each ring entity's ring holes and slot holes and passes each hole to a dispatcher. The
' dispatcher picks one ID placement routine and one delay placement routine from the display
' style's label positions. Placement routines read each other's settings, so an ID label and a
' delay label on the same side stack instead of overlapping; the offsets in each such pair must
' change together. The display style is shared state, and any change to its properties is relayed
' as a scene invalidation.
Imports System.ComponentModel

Imports calmeZo.Utilities.Strings

Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Rendering

''' <summary>
''' Holds no hole geometry of its own: positions and radii come from
''' RingsetHolesScreenElement.HoleCenters and all text appearance comes from DisplayStyle, both read
''' afresh on each Draw.
''' </summary>
Public Class RingsetHoleTimingLabels
    Inherits Rendering.SceneItem

    Public Sub New()
        MyBase.New()
    End Sub

#Region " Constants "
    ''' <summary>
    ''' Property name passed to OnPropertyChanged when DisplayStyle is replaced; it matches the
    ''' property's own name.
    ''' </summary>
    Public Const PI_DISPLAY_STYLE As String = "DisplayStyle"
#End Region

    ''' <summary>
    ''' Backing field for the style; the PropertyChanged subscription is tied to whichever instance
    ''' it holds, so it is assigned only through the setter.
    ''' </summary>
    Private _DisplayStyle As RingsetHoleTimingLabelDisplayStyle
    Public Property DisplayStyle() As RingsetHoleTimingLabelDisplayStyle
        Get
            ' Creates a default style through the setter rather than the field, so the new style
            ' gets the change handler attached; the first read therefore also invalidates the item
            ' and raises PropertyChanged.
            If _DisplayStyle Is Nothing Then
                Me.DisplayStyle = New RingsetHoleTimingLabelDisplayStyle
            End If
            Return _DisplayStyle
        End Get
        Set(ByVal value As RingsetHoleTimingLabelDisplayStyle)
            ' The shared Object.Equals treats two Nothing values as equal and otherwise defers to
            ' the style's Equals, so assigning an equal style changes nothing, not even the
            ' subscription.
            If Equals(value, _DisplayStyle) = False Then
                If _DisplayStyle IsNot Nothing Then
                    ' Detach from the outgoing style first so its later edits no longer invalidate
                    ' this item.
                    RemoveHandler _DisplayStyle.PropertyChanged, AddressOf OnStylePropertyChanged
                End If
                _DisplayStyle = value

                If _DisplayStyle IsNot Nothing Then
                    AddHandler _DisplayStyle.PropertyChanged, AddressOf OnStylePropertyChanged
                End If

                ' The redraw is requested before listeners are told that the property changed.
                Call OnSceneItemInvalidated()

                Call OnPropertyChanged(PI_DISPLAY_STYLE)
            End If
        End Set
    End Property

    Private _RingsetHolesScreenElement As HolesScreenElement
    Public Property RingsetHolesScreenElement() As HolesScreenElement
        Get
            ' Never returns Nothing: a missing element is replaced by a new HolesScreenElement, so
            ' the element null check in Draw always passes.
            If _RingsetHolesScreenElement Is Nothing Then
                _RingsetHolesScreenElement = New HolesScreenElement
            End If
            Return _RingsetHolesScreenElement
        End Get
        Set(ByVal value As HolesScreenElement)
            ' Only a different reference is stored; unlike DisplayStyle, no invalidation or
            ' PropertyChanged follows, so a redraw has to be requested elsewhere.
            If value IsNot _RingsetHolesScreenElement Then
                _RingsetHolesScreenElement = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Draws nothing unless graphics, viewport and ringset are all present. Ring entities whose
    ''' Ring is Nothing are skipped; for the rest, the ring's own holes are labelled before its
    ''' slot's holes, so slot labels paint over ring labels where they overlap.
    ''' </summary>
    Public Overrides Sub Draw(ByVal g As Graphics, ByVal viewport As UUBase.Rendering.Viewport, ByVal plane As CoordinatePlane3, ByVal base_units As Boolean)
        If g IsNot Nothing Then
            If viewport IsNot Nothing Then
                If RingsetHolesScreenElement IsNot Nothing Then
                    If RingsetHolesScreenElement.Ringset IsNot Nothing Then
                        For Each re In RingsetHolesScreenElement.Ringset.RingEntities
                            If re.Ring IsNot Nothing Then

                                For Each h In re.Ring.Holes
                                    Call RingsetHoleTimingLabels_DrawHoleLabels(g, h, viewport)
                                Next

                                If re.Ring.Slot IsNot Nothing Then
                                    For Each h In re.Ring.Slot.Holes
                                        Call RingsetHoleTimingLabels_DrawHoleLabels(g, h, viewport)
                                    Next
                                End If

                            End If
                        Next

                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Labels a hole only when ShowAllHoleTimings is on and HoleCenters has a screen entry for it;
    ''' holes without an entry are skipped silently. The ID label is drawn before the delay label,
    ''' so delay text paints over ID text where they meet. A position value outside the five listed
    ''' cases draws nothing for that label.
    ''' </summary>
    Private Sub RingsetHoleTimingLabels_DrawHoleLabels(ByVal g As Graphics, ByVal h_ As Hole, ByVal viewport As Viewport)
        Dim sh As ScreenHole

        If DisplayStyle.ShowAllHoleTimings Then
            If RingsetHolesScreenElement.HoleCenters.ContainsKey(h_) Then
                sh = RingsetHolesScreenElement.HoleCenters.Item(h_)

                If sh IsNot Nothing Then
                    If DisplayStyle.ShowHoleIDLabel Then
                        Select Case DisplayStyle.HoleLabelPosition
                            Case RingsetHoleTimingLabelDisplayStyle.LabelPosition.Inside
                                Call RingsetHoleTimingLabels_DrawHoleIDTextInside(g, h_, sh, viewport)
                            Case RingsetHoleTimingLabelDisplayStyle.LabelPosition.Above
                                Call RingsetHoleTimingLabels_DrawHoleIDLabelAbove(g, h_, sh, viewport)
                            Case RingsetHoleTimingLabelDisplayStyle.LabelPosition.Below
                                Call RingsetHoleTimingLabels_DrawHoleIDLabelBelow(g, h_, sh, viewport)
                            Case RingsetHoleTimingLabelDisplayStyle.LabelPosition.Right
                                Call RingsetHoleTimingLabels_DrawHoleIDLabelRight(g, h_, sh, viewport)
                            Case RingsetHoleTimingLabelDisplayStyle.LabelPosition.Left
                                Call RingsetHoleTimingLabels_DrawHoleIDLabelLeft(g, h_, sh, viewport)
                        End Select
                    End If

                    If DisplayStyle.ShowTimingLabel Then
                        Select Case DisplayStyle.DelayLabelPosition
                            Case RingsetHoleTimingLabelDisplayStyle.LabelPosition.Inside
                                Call RingsetHoleTimingLabels_DrawHoleDelaysTextInside(g, h_, sh, viewport)
                            Case RingsetHoleTimingLabelDisplayStyle.LabelPosition.Above
                                Call RingsetHoleTimingLabels_DrawHoleDelaysTextAbove(g, h_, sh, viewport)
                            Case RingsetHoleTimingLabelDisplayStyle.LabelPosition.Below
                                Call RingsetHoleTimingLabels_DrawHoleDelaysTextBelow(g, h_, sh, viewport)
                            Case RingsetHoleTimingLabelDisplayStyle.LabelPosition.Right
                                Call RingsetHoleTimingLabels_DrawHoleDelaysTextRight(g, h_, sh, viewport)
                            Case RingsetHoleTimingLabelDisplayStyle.LabelPosition.Left
                                Call RingsetHoleTimingLabels_DrawHoleDelaysTextLeft(g, h_, sh, viewport)
                        End Select
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stacks one line per distinct prime time, centred over the hole, with the block's bottom 5 px
    ''' above the top of the circle. Example: centre (100, 200), radius 10 and block 40 x 30 give
    ''' top-left (80, 155). DrawHoleIDLabelAbove repeats this measurement to sit the ID on top, so
    ''' the gap and formula must change in both places.
    ''' </summary>
    Private Sub RingsetHoleTimingLabels_DrawHoleDelaysTextAbove(ByVal gr As Graphics, ByVal h_ As Hole, ByVal sh As ScreenHole, ByVal viewport As Viewport)
        Dim txt As String
        Dim txts As IEnumerable(Of String)
        Dim sz As SizeF
        Dim txtLoc As PointF

        ' A font size below 1 suppresses the delay text entirely.
        If DisplayStyle.HoleDelaysTextStyle.FontSize >= 1.0 AndAlso DisplayStyle.ShowTimingLabel Then
            txt = String.Empty

            h_.GetChargesWithPrimingPoints()

            ' Priming points with a NaN time are dropped, each remaining time is converted from
            ' seconds to milliseconds and formatted with the str_ms resource, and Distinct removes
            ' repeated strings, so two primers at 0.025 s yield a single line built from 25.
            txts = h_.Charges.SelectMany(Function(c) c.primingPoints) _
                             .Where(Function(pp) Not Double.IsNaN(pp.PrimeTime)) _
                             .Select(Function(pp) String.Format(My.Resources.UI_Strings.str_ms, Time.Convert(pp.PrimeTime, Time.unit.second, Time.unit.millisecond).ToString)) _
                             .Distinct
            txt = txts.ConvertToCsvList
            ' Lines are joined with newlines, so the block height grows with the number of
            ' distinct delays; a hole with no timed primer gives an empty string and nothing is
            ' drawn.
            txt = String.Join(Environment.NewLine, txts)
            sz = gr.MeasureString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont)

            txtLoc = New PointF(sh.CenterPoint.X - sz.Width / 2, sh.CenterPoint.Y - sh.Radius - sz.Height - 5.0F)

            If String.IsNullOrEmpty(txt) = False Then
                Using br As New SolidBrush(DisplayStyle.HoleDelaysTextStyle.TextColor)
                    Call gr.DrawString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont, br, txtLoc)
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Places the delay block under the hole, leaving room for the ID that DrawHoleIDLabelBelow
    ''' puts at the circle's bottom edge. Example: centre Y 200, radius 10 and ID height 14 put the
    ''' ID top at 210 and the delay top at 224.
    ''' </summary>
    Private Sub RingsetHoleTimingLabels_DrawHoleDelaysTextBelow(ByVal gr As Graphics, ByVal h_ As Hole, ByVal sh As ScreenHole, ByVal viewport As Viewport)
        Dim txt As String
        Dim txts As IEnumerable(Of String)
        Dim sz As SizeF
        Dim holeIDTextSz As SizeF
        Dim delayTextLoc As PointF
        Dim holeIDTextLoc As PointF

        If DisplayStyle.ShowTimingLabel AndAlso DisplayStyle.HoleDelaysTextStyle.FontSize >= 1.0 Then
            txt = String.Empty

            h_.GetChargesWithPrimingPoints()

            txts = h_.Charges.SelectMany(Function(c) c.primingPoints) _
                             .Where(Function(pp) Not Double.IsNaN(pp.PrimeTime)) _
                             .Select(Function(pp) String.Format(My.Resources.UI_Strings.str_ms, Time.Convert(pp.PrimeTime, Time.unit.second, Time.unit.millisecond).ToString)) _
                             .Distinct
            txt = txts.ConvertToCsvList
            txt = String.Join(Environment.NewLine, txts)

            If String.IsNullOrEmpty(txt) = False Then
                sz = gr.MeasureString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont)
                holeIDTextSz = gr.MeasureString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont)

                holeIDTextLoc = New PointF(sh.CenterPoint.X - holeIDTextSz.Width / 2, sh.CenterPoint.Y + sh.Radius)
                delayTextLoc = New PointF(sh.CenterPoint.X - sz.Width / 2, holeIDTextLoc.Y + holeIDTextSz.Height)

                ' Without an ID below, the block moves up to just under the circle, offset by one
                ' tenth of viewport.Scale so the gap follows zoom: with Scale 50 the top is 210 +
                ' 5 = 215.
                If DisplayStyle.ShowHoleIDLabel = False OrElse DisplayStyle.HoleLabelPosition <> RingsetHoleTimingLabelDisplayStyle.LabelPosition.Below Then
                    delayTextLoc.Y = holeIDTextLoc.Y + CSng(0.1 * viewport.Scale)
                End If

                Using br As New SolidBrush(DisplayStyle.HoleDelaysTextStyle.TextColor)
                    Call gr.DrawString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont, br, delayTextLoc)
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' rect is the lower half of the circle's bounding square, from the centre down, and textRect
    ''' is the whole square. When the ID position is also Inside, the delays take the lower half and
    ''' DrawHoleIDTextInside takes the upper half, so the two do not overlap.
    ''' </summary>
    Private Sub RingsetHoleTimingLabels_DrawHoleDelaysTextInside(ByVal gr As Graphics, ByVal h_ As Hole, ByVal sh As ScreenHole, ByVal viewport As Viewport)
        Dim rect As RectangleF
        Dim textRect As RectangleF
        Dim sf As StringFormat
        Dim txt As String
        Dim sz As SizeF

        If DisplayStyle.HoleDelaysTextStyle.FontSize >= 1.0 Then
            rect = New RectangleF(New PointF(sh.CenterPoint.X - sh.Radius, sh.CenterPoint.Y), New SizeF(2 * sh.Radius, sh.Radius))
            textRect = New RectangleF(New PointF(sh.CenterPoint.X - sh.Radius, sh.CenterPoint.Y - sh.Radius), New SizeF(2 * sh.Radius, 2 * sh.Radius))

            ' A NaN centre or radius leaves no usable box, so nothing is drawn for this hole.
            If Not (Single.IsNaN(rect.X) OrElse Single.IsNaN(rect.Y) OrElse Single.IsNaN(textRect.X) OrElse Single.IsNaN(textRect.Y)) Then
                sf = New StringFormat()
                sf.LineAlignment = StringAlignment.Center
                sf.Alignment = StringAlignment.Center

                txt = String.Empty

                h_.GetChargesWithPrimingPoints()

                ' Unlike the outside placements, the distinct delays are combined by
                ' ConvertToCsvList into one string that DrawString wraps within the box width,
                ' instead of one line per delay.
                txt = h_.Charges.SelectMany(Function(c) c.primingPoints) _
                                .Where(Function(pp) Not Double.IsNaN(pp.PrimeTime)) _
                                .Select(Function(pp) String.Format(My.Resources.UI_Strings.str_ms, Time.Convert(pp.PrimeTime, Time.unit.second, Time.unit.millisecond).ToString)) _
                                .Distinct.ConvertToCsvList

                If DisplayStyle.HoleLabelPosition = RingsetHoleTimingLabelDisplayStyle.LabelPosition.Inside Then
                    ' Text is measured wrapped to the box width (CInt truncates) and drawn only if
                    ' its height is strictly below the box height; otherwise it is omitted, not
                    ' clipped. Example: radius 12 gives a 24 x 12 half box, so a wrapped block 14
                    ' tall is skipped here but would fit the 24 x 24 full box.
                    sz = gr.MeasureString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont, CInt(rect.Width))
                    If sz.Height < rect.Height Then
                        Using br As New SolidBrush(DisplayStyle.HoleDelaysTextStyle.TextColor)
                            Call gr.DrawString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont, br, rect, sf)
                        End Using
                    End If
                Else
                    sz = gr.MeasureString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont, CInt(textRect.Width))
                    If sz.Height < textRect.Height Then
                        Using br As New SolidBrush(DisplayStyle.HoleDelaysTextStyle.TextColor)
                            Call gr.DrawString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont, br, textRect, sf)
                        End Using
                    End If
                End If
                Call sf.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The delay block starts at the circle's right edge. When the ID is also on the right, the ID
    ''' and delay blocks are centred together on the hole, ID first: with centre Y 200, delay height
    ''' 30 and ID height 14 the pair spans 44, the ID starts at 178 and the delays at 200 - (22 -
    ''' 14) = 192.
    ''' </summary>
    Private Sub RingsetHoleTimingLabels_DrawHoleDelaysTextRight(ByVal gr As Graphics, ByVal h_ As Hole, ByVal sh As ScreenHole, ByVal viewport As Viewport)
        Dim txt As String
        Dim sz1 As SizeF
        Dim sz2 As SizeF
        Dim sumz As Single
        Dim txtLocX As Single
        Dim txtLocY As Single
        Dim txtLoc As PointF

        If DisplayStyle.HoleDelaysTextStyle.FontSize >= 1.0 AndAlso DisplayStyle.ShowTimingLabel Then
            txt = RingsetHoleTimingLabels_GetHoleDelaysText(h_)

            If String.IsNullOrEmpty(txt) = False Then
                sz1 = gr.MeasureString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont)
                sz2 = gr.MeasureString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont)
                sumz = sz1.Height + sz2.Height

                txtLocX = sh.CenterPoint.X + sh.Radius
                txtLocY = sh.CenterPoint.Y - (sumz / 2 - sz2.Height)

                ' Otherwise the delay block alone is centred vertically: 200 - 30 / 2 = 185.
                If Not (DisplayStyle.ShowHoleIDLabel AndAlso DisplayStyle.HoleLabelPosition = RingsetHoleTimingLabelDisplayStyle.LabelPosition.Right) Then
                    txtLocY = sh.CenterPoint.Y - sz1.Height / 2
                End If

                txtLoc = New PointF(txtLocX, txtLocY)

                Using br As New SolidBrush(DisplayStyle.HoleDelaysTextStyle.TextColor)
                    Call gr.DrawString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont, br, txtLoc)
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the right-side case: X puts the block's right edge on the circle's left edge, so
    ''' centre X 100, radius 10 and width 40 give X 50. Y uses the same shared or solo centring,
    ''' keyed on the ID label also being Left.
    ''' </summary>
    Private Sub RingsetHoleTimingLabels_DrawHoleDelaysTextLeft(ByVal gr As Graphics, ByVal h_ As Hole, ByVal sh As ScreenHole, ByVal viewport As Viewport)
        Dim txt As String
        Dim sz1 As SizeF
        Dim sz2 As SizeF
        Dim sumz As Single
        Dim txtLocX As Single
        Dim txtLocY As Single
        Dim txtLoc As PointF

        If DisplayStyle.HoleDelaysTextStyle.FontSize >= 1.0 AndAlso DisplayStyle.ShowTimingLabel Then
            txt = RingsetHoleTimingLabels_GetHoleDelaysText(h_)

            If String.IsNullOrEmpty(txt) = False Then
                sz1 = gr.MeasureString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont)
                sz2 = gr.MeasureString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont)
                sumz = sz1.Height + sz2.Height

                txtLocX = sh.CenterPoint.X - sh.Radius - sz1.Width
                txtLocY = sh.CenterPoint.Y - (sumz / 2 - sz2.Height)

                If Not (DisplayStyle.ShowHoleIDLabel AndAlso DisplayStyle.HoleLabelPosition = RingsetHoleTimingLabelDisplayStyle.LabelPosition.Left) Then
                    txtLocY = sh.CenterPoint.Y - sz1.Height / 2
                End If

                txtLoc = New PointF(txtLocX, txtLocY)

                Using br As New SolidBrush(DisplayStyle.HoleDelaysTextStyle.TextColor)
                    Call gr.DrawString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont, br, txtLoc)
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' ID above the hole. When the delays are also above, the ID sits on top of the delay block
    ''' measured here. Example: centre Y 200, radius 10, delays height 30, 5 px gap, ID height 14
    ''' give ID top Y = 200 - 10 - 30 - 5 - 14 = 141.
    ''' </summary>
    Private Sub RingsetHoleTimingLabels_DrawHoleIDLabelAbove(ByVal gr As Graphics, ByVal h_ As Hole, ByVal sh As ScreenHole, ByVal viewport As Viewport)
        If DisplayStyle.ShowHoleIDLabel AndAlso DisplayStyle.HoleIDTextStyle.FontSize >= 1.0F Then
            Dim txt = String.Empty
            Dim txts As IEnumerable(Of String)
            h_.GetChargesWithPrimingPoints()

            txts = h_.Charges.SelectMany(Function(c) c.primingPoints) _
                             .Where(Function(pp) Not Double.IsNaN(pp.PrimeTime)) _
                             .Select(Function(pp) String.Format(My.Resources.UI_Strings.str_ms, Time.Convert(pp.PrimeTime, Time.unit.second, Time.unit.millisecond).ToString)) _
                             .Distinct

            txt = txts.ConvertToCsvList
            txt = String.Join(Environment.NewLine, txts)

            ' The delay block is measured even when delays are hidden or placed elsewhere; in that
            ' case the fallback below replaces the stacked position.
            Dim sz = gr.MeasureString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont)
            Dim txtLoc = New PointF(sh.CenterPoint.X - sz.Width / 2, sh.CenterPoint.Y - sh.Radius - sz.Height - 5.0F)

            Dim holeIDSz = gr.MeasureString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont)
            Dim holeIDLocX As Single = sh.CenterPoint.X - holeIDSz.Width / 2
            Dim holeIDLocY As Single = txtLoc.Y - holeIDSz.Height

            ' Unless delays are also above, the ID's bottom rests directly on the circle with no
            ' gap: 200 - 10 - 14 = 176 with the summary's numbers.
            If Not (DisplayStyle.ShowTimingLabel AndAlso DisplayStyle.DelayLabelPosition = RingsetHoleTimingLabelDisplayStyle.LabelPosition.Above) Then
                holeIDLocY = sh.CenterPoint.Y - sh.Radius - holeIDSz.Height
            End If

            Dim holeIDLoc = New PointF(holeIDLocX, holeIDLocY)

            Using brx = New SolidBrush(DisplayStyle.HoleIDTextStyle.TextColor)
                Call gr.DrawString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont, brx, holeIDLoc)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The ID's top sits exactly on the circle's bottom edge, centred horizontally;
    ''' DrawHoleDelaysTextBelow assumes this same point when it stacks the delays under the ID.
    ''' </summary>
    Private Sub RingsetHoleTimingLabels_DrawHoleIDLabelBelow(ByVal gr As Graphics, ByVal h_ As Hole, ByVal sh As ScreenHole, ByVal viewport As Viewport)
        Dim sz As SizeF
        Dim txtLoc As PointF

        sz = gr.MeasureString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont)
        txtLoc = New PointF(sh.CenterPoint.X - sz.Width / 2, sh.CenterPoint.Y + sh.Radius)

        If DisplayStyle.ShowHoleIDLabel AndAlso DisplayStyle.HoleIDTextStyle.FontSize >= 1.0 Then
            Using br As New SolidBrush(DisplayStyle.HoleIDTextStyle.TextColor)
                Call gr.DrawString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont, br, txtLoc)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' rect here is the upper half of the bounding square, the opposite half from the one
    ''' DrawHoleDelaysTextInside uses, and is chosen only when delays are also inside; otherwise the
    ''' ID is centred in the whole square. An ID whose wrapped height does not fit strictly inside
    ''' its box is omitted.
    ''' </summary>
    Private Sub RingsetHoleTimingLabels_DrawHoleIDTextInside(ByVal gr As Graphics, ByVal h_ As Hole, ByVal sh As ScreenHole, ByVal viewport As Viewport)
        Dim rect As RectangleF
        Dim textRect As RectangleF
        Dim sf As StringFormat
        Dim sz As SizeF

        If DisplayStyle.HoleIDTextStyle.FontSize >= 1.0 Then
            rect = New RectangleF(New PointF(sh.CenterPoint.X - sh.Radius, sh.CenterPoint.Y - sh.Radius), New SizeF(2 * sh.Radius, sh.Radius))
            textRect = New RectangleF(New PointF(sh.CenterPoint.X - sh.Radius, sh.CenterPoint.Y - sh.Radius), New SizeF(2 * sh.Radius, 2 * sh.Radius))

            If Not (Single.IsNaN(rect.X) OrElse Single.IsNaN(rect.Y) OrElse Single.IsNaN(textRect.X) OrElse Single.IsNaN(textRect.Y)) Then
                sf = New StringFormat()
                sf.LineAlignment = StringAlignment.Center
                sf.Alignment = StringAlignment.Center

                If DisplayStyle.DelayLabelPosition = RingsetHoleTimingLabelDisplayStyle.LabelPosition.Inside Then
                    sz = gr.MeasureString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont, CInt(rect.Width))
                    If sz.Height < rect.Height Then
                        Using br As New SolidBrush(DisplayStyle.HoleIDTextStyle.TextColor)
                            Call gr.DrawString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont, br, rect, sf)
                        End Using
                    End If
                Else
                    sz = gr.MeasureString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont, CInt(textRect.Width))
                    If sz.Height < textRect.Height Then
                        Using br As New SolidBrush(DisplayStyle.HoleIDTextStyle.TextColor)
                            Call gr.DrawString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont, br, textRect, sf)
                        End Using
                    End If
                End If
                Call sf.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Measures the delay text only so the ID and delay pair can be centred together: the ID's top
    ''' is centre Y minus half the combined height, so DrawHoleDelaysTextRight's block starts right
    ''' below it. With the earlier numbers: 200 - 22 = 178.
    ''' </summary>
    Private Sub RingsetHoleTimingLabels_DrawHoleIDLabelRight(ByVal gr As Graphics, ByVal h_ As Hole, ByVal sh As ScreenHole, ByVal viewport As Viewport)
        Dim txt As String
        Dim sz1 As SizeF
        Dim sz2 As SizeF
        Dim sumz As Single
        Dim txtLocX As Single
        Dim txtLocY As Single
        Dim txtLoc As PointF

        If DisplayStyle.ShowHoleIDLabel Then
            If DisplayStyle.HoleIDTextStyle.FontSize >= 1.0F Then
                txt = RingsetHoleTimingLabels_GetHoleDelaysText(h_)
                sz1 = gr.MeasureString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont)
                Call RingsetHoleTimingLabels_GetNorthOutsideHoleIDLabelTextLocation(sh, sz1)

                sz2 = gr.MeasureString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont)
                sumz = sz1.Height + sz2.Height
                txtLocX = sh.CenterPoint.X + sh.Radius
                txtLocY = sh.CenterPoint.Y - (sumz / 2 - sz2.Height) - sz2.Height

                ' If delays are hidden or placed elsewhere, the ID alone is centred: 200 - 14 / 2
                ' = 193.
                If Not (DisplayStyle.ShowTimingLabel AndAlso DisplayStyle.DelayLabelPosition = RingsetHoleTimingLabelDisplayStyle.LabelPosition.Right) Then
                    txtLocY = sh.CenterPoint.Y - sz2.Height / 2
                End If

                txtLoc = New PointF(txtLocX, txtLocY)

                Using br As New SolidBrush(DisplayStyle.HoleIDTextStyle.TextColor)
                    Call gr.DrawString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont, br, txtLoc)
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same stacking as the right side, keyed on delays also being Left. X puts the ID's right edge
    ''' on the circle's left edge, so a 20 px wide ID with centre X 100 and radius 10 starts at 70.
    ''' </summary>
    Private Sub RingsetHoleTimingLabels_DrawHoleIDLabelLeft(ByVal gr As Graphics, ByVal h_ As Hole, ByVal sh As ScreenHole, ByVal viewport As Viewport)
        Dim txt As String
        Dim sz1 As SizeF
        Dim sz2 As SizeF
        Dim sumz As Single
        Dim txtLocX As Single
        Dim txtLocY As Single
        Dim txtLoc As PointF

        If DisplayStyle.ShowHoleIDLabel Then
            If DisplayStyle.HoleIDTextStyle.FontSize >= 1.0F Then
                txt = RingsetHoleTimingLabels_GetHoleDelaysText(h_)
                sz1 = gr.MeasureString(txt, DisplayStyle.HoleDelaysTextStyle.TextFont)
                Call RingsetHoleTimingLabels_GetNorthOutsideHoleIDLabelTextLocation(sh, sz1)

                sz2 = gr.MeasureString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont)
                sumz = sz1.Height + sz2.Height
                txtLocX = sh.CenterPoint.X - sh.Radius - sz2.Width
                txtLocY = sh.CenterPoint.Y - (sumz / 2 - sz2.Height) - sz2.Height

                If Not (DisplayStyle.ShowTimingLabel AndAlso DisplayStyle.DelayLabelPosition = RingsetHoleTimingLabelDisplayStyle.LabelPosition.Left) Then
                    txtLocY = sh.CenterPoint.Y - sz2.Height / 2
                End If

                txtLoc = New PointF(txtLocX, txtLocY)

                Using br As New SolidBrush(DisplayStyle.HoleIDTextStyle.TextColor)
                    Call gr.DrawString(h_.Id, DisplayStyle.HoleIDTextStyle.TextFont, br, txtLoc)
                End Using
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the newline-separated, de-duplicated millisecond list used by the Left and Right
    ''' placements. The Above, Below and Inside routines build the same text inline, so a format
    ''' change here does not reach them. An empty result means no primer has a numeric time.
    ''' </summary>
    Private Function RingsetHoleTimingLabels_GetHoleDelaysText(ByVal h_ As Hole) As String
        Dim txt As String : txt = String.Empty
        Dim txts As IEnumerable(Of String)

        ' GetChargesWithPrimingPoints is called before Charges is read, the same order that every
        ' text builder in this class keeps.
        h_.GetChargesWithPrimingPoints()

        txts = h_.Charges.SelectMany(Function(c) c.primingPoints) _
                         .Where(Function(pp) Not Double.IsNaN(pp.PrimeTime)) _
                         .Select(Function(pp) String.Format(My.Resources.UI_Strings.str_ms, Time.Convert(pp.PrimeTime, Time.unit.second, Time.unit.millisecond).ToString)) _
                         .Distinct
        txt = txts.ConvertToCsvList

        Return String.Join(Environment.NewLine, txts)
    End Function

    ''' <summary>
    ''' Returns the top-left point for a block centred over the hole with its bottom touching the
    ''' top of the circle, with no gap: centre (100, 200), radius 10 and size 40 x 30 give (80,
    ''' 160).
    ''' </summary>
    Private Function RingsetHoleTimingLabels_GetNorthOutsideHoleIDLabelTextLocation(ByVal sh As ScreenHole, ByVal sz As SizeF) As PointF
        Return New PointF(sh.CenterPoint.X - sz.Width / 2, sh.CenterPoint.Y - sh.Radius - sz.Height)
    End Function

    ''' <summary>
    ''' Relays every style property change, whatever its name, as a scene invalidation; the handler
    ''' is attached and detached only by the DisplayStyle setter.
    ''' </summary>
    Private Sub OnStylePropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        Call Me.OnSceneItemInvalidated()
    End Sub
End Class
