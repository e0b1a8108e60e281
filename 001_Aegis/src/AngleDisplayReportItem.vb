' Draws a compass-style angle display as a report item: a circle sized to the item's bounds, a
' centre dot, eight arrows to the compass points and a label near each point. Draw drives the
' work. drawOuterCircle supplies the circle bounds, getCompassPoints derives eight points
' clockwise from north, drawCompassText places the labels and excludes their areas from the clip,
' and drawArrows then draws under that clip. Label text comes from updateDisplayText, which on
' each draw takes either the eight override properties or an angular converter from the ring set's
' drill, chosen by AngleStyle. Property setters raise change notifications, and writeToStream
' persists the settings after the base data.
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports calmeZo.Utilities
Imports calmeZo.Aegis.UI
Imports UUBase.Common.Classes
Imports UUBase.Common.ObjectStyles
Imports calmeZo.Utilities.Serialization.Binary

''' <summary>
''' Report item whose context is always a ring set. Every drawing step takes its pen colour, width
''' and dash from the outer circle line style, and the labels use Font.
''' </summary>
Public Class AngleDisplayReportItem
    Inherits ReportItemWithContext

#Region "Properties"

#Region "Font Property"
    ''' <summary>
    ''' Text actually drawn at each compass point. updateDisplayText rebuilds it on every draw, from
    ''' the override properties in Custom mode or from the angular converter otherwise.
    ''' </summary>
    Private _northDisplayText As String
    Private _northEastDisplayText As String
    Private _eastDisplayText As String
    Private _southEastDisplayText As String
    Private _southDisplayText As String
    Private _southWestDisplayText As String
    Private _westDisplayText As String
    Private _northWestDisplayText As String
    ''' <summary>
    ''' Converter taken from the ring set's drill for the non-Custom angle styles. It is cleared in
    ''' ContextChanged and in Custom mode.
    ''' </summary>
    Private _angularConverter As AngularConverter
    Public Const FONT_PROPERTY_IDENTIFIER As String = "Font"
    Private _font As System.Drawing.Font
    Public Property Font() As System.Drawing.Font
        Get
            Return _font
        End Get
        Set(ByVal value As System.Drawing.Font)
            ' The comparison is by reference, so assigning a different Font instance with
            ' identical settings still raises a change.
            If _font Is value Then Return
            _font = value

            OnPropertyChanged("Font")
        End Set
    End Property
#End Region

#Region "Outer Circle Line Style Property"
    Public Const OUTER_CIRCLE_LINESTYLE_PROPERTY_IDENTIFIER As String = "OuterCircleLineStyle"
    Private _outerCircleLineStyle As LineStyle2
    Public Property OuterCircleLineStyle() As LineStyle2
        Get
            Return _outerCircleLineStyle
        End Get
        Set(value As LineStyle2)
            If (_outerCircleLineStyle Is value) Then Return
            ' Unhooks the old style before replacing it, so its later edits no longer notify this
            ' item.
            If (Not _outerCircleLineStyle Is Nothing) Then RemoveHandler _outerCircleLineStyle.PropertyChanged, AddressOf styleProperty_PropertyChanged
            _outerCircleLineStyle = value
            ' Hooking the style's own PropertyChanged makes edits inside the style object (colour,
            ' thickness, dash) surface as a change of OuterCircleLineStyle through
            ' styleProperty_PropertyChanged.
            AddHandler _outerCircleLineStyle.PropertyChanged, AddressOf styleProperty_PropertyChanged
            OnPropertyChanged(OUTER_CIRCLE_LINESTYLE_PROPERTY_IDENTIFIER)
        End Set
    End Property
#End Region

#Region "Angle Style Property"
    ''' <summary>
    ''' writeToStream persists these values as integers, so the existing numbers must stay stable.
    ''' </summary>
    Public Enum AngleStyleChoices
        RotationAngle = 0
        DumpAngle = 1
        Custom = 2
    End Enum
    Private _angleStyle As AngleStyleChoices
    Public Const ANGLE_STYLE_PROPERTY_IDENTIFIER As String = "AngleStyle"
    Public Property AngleStyle() As AngleStyleChoices
        Get
            Return _angleStyle
        End Get
        Set(ByVal value As AngleStyleChoices)
            If _angleStyle = value Then Return
            _angleStyle = value
            OnPropertyChanged(ANGLE_STYLE_PROPERTY_IDENTIFIER)
        End Set
    End Property
#End Region

#Region "North Text Property"
    ''' <summary>
    ''' Override for the north label. It is drawn only when AngleStyle is Custom, but writeToStream
    ''' always persists it.
    ''' </summary>
    Private _northText As String
    Public Const NORTH_TEXT_PROPERTY_IDENTIFIER As String = "NorthText"
    Public Property NorthText() As String
        Get
            Return _northText
        End Get
        Set(ByVal value As String)
            ' String.Compare treats two Nothing values as equal but orders Nothing before the
            ' empty string. Changing Nothing to "" therefore still counts as a change and raises
            ' the notification.
            If String.Compare(_northText, value) = 0 Then Return
            _northText = value
            OnPropertyChanged(NORTH_TEXT_PROPERTY_IDENTIFIER)
        End Set
    End Property
#End Region

#Region "North East Text Property"
    Private _northEastText As String
    Public Const NORTH_EAST_TEXT_PROPERTY_IDENTIFIER As String = "NorthEastText"
    Public Property NorthEastText() As String
        Get
            Return _northEastText
        End Get
        Set(ByVal value As String)
            If String.Compare(_northEastText, value) = 0 Then Return
            _northEastText = value
            OnPropertyChanged(NORTH_EAST_TEXT_PROPERTY_IDENTIFIER)
        End Set
    End Property
#End Region

#Region "East Text Property"
    Private _eastText As String
    Public Const EAST_TEXT_PROPERTY_IDENTIFIER As String = "EastText"
    Public Property EastText() As String
        Get
            Return _eastText
        End Get
        Set(ByVal value As String)
            If String.Compare(_eastText, value) = 0 Then Return
            _eastText = value
            OnPropertyChanged(EAST_TEXT_PROPERTY_IDENTIFIER)
        End Set
    End Property
#End Region

#Region "South East Text Property"
    Private _southEastText As String
    Public Const SOUTH_EAST_TEXT_PROPERTY_IDENTIFIER As String = "SouthEastText"
    Public Property SouthEastText() As String
        Get
            Return _southEastText
        End Get
        Set(ByVal value As String)
            If String.Compare(_southEastText, value) = 0 Then Return
            _southEastText = value
            OnPropertyChanged(SOUTH_EAST_TEXT_PROPERTY_IDENTIFIER)
        End Set
    End Property
#End Region

#Region "South Text Property"
    Private _southText As String
    Public Const SOUTH_TEXT_PROPERTY_IDENTIFIER As String = "SouthText"
    Public Property SouthText() As String
        Get
            Return _southText
        End Get
        Set(ByVal value As String)
            If String.Compare(_southText, value) = 0 Then Return
            _southText = value
            OnPropertyChanged(SOUTH_TEXT_PROPERTY_IDENTIFIER)
        End Set
    End Property
#End Region

#Region "South West Text Property"
    Private _southWestText As String
    Public Const SOUTH_WEST_TEXT_PROPERTY_IDENTIFIER As String = "SouthWestText"
    Public Property SouthWestText() As String
        Get
            Return _southWestText
        End Get
        Set(ByVal value As String)
            If String.Compare(_southWestText, value) = 0 Then Return
            _southWestText = value
            OnPropertyChanged(SOUTH_WEST_TEXT_PROPERTY_IDENTIFIER)
        End Set
    End Property
#End Region

#Region "West Text Property"
    Private _westText As String
    Public Const WEST_TEXT_PROPERTY_IDENTIFIER As String = "WestText"
    Public Property WestText() As String
        Get
            Return _westText
        End Get
        Set(ByVal value As String)
            If String.Compare(_westText, value) = 0 Then Return
            _westText = value
            OnPropertyChanged(WEST_TEXT_PROPERTY_IDENTIFIER)
        End Set
    End Property
#End Region

#Region "North West Text Property"
    Private _northWestText As String
    Public Const NORTH_WEST_TEXT_PROPERTY_IDENTIFIER As String = "NorthWestText"
    Public Property NorthWestText() As String
        Get
            Return _northWestText
        End Get
        Set(ByVal value As String)
            If String.Compare(_northWestText, value) = 0 Then Return
            _northWestText = value
            OnPropertyChanged(NORTH_WEST_TEXT_PROPERTY_IDENTIFIER)
        End Set
    End Property
#End Region

#End Region

    ''' <summary>
    ''' A Const without As takes the type of its literal, so this is written as a 4-byte Integer
    ''' ahead of this class's fields.
    ''' </summary>
    Private Const STREAM_VERSION = 1
    ''' <summary>
    ''' Layout after the base data: version, then the eight override strings in N, NE, E, SE, S, SW,
    ''' W, NW order, then the angle style as Integer, the font and a Boolean presence flag. The line
    ''' style's colour, thickness and dash style follow only when the flag is True. Any reader must
    ''' consume the fields in exactly this order.
    ''' </summary>
    Public Overrides Sub writeToStream(ByVal outputStream As System.IO.Stream, _
                              ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)

        ' Disposing a BinaryWriter closes the underlying stream by default, so the writer is left
        ' undisposed and outputStream stays open.
        Dim s As New IO.BinaryWriter(outputStream)
        s.Write(STREAM_VERSION)

        With s
            .Write(_northText)
            .Write(_northEastText)
            .Write(_eastText)
            .Write(_southEastText)
            .Write(_southText)
            .Write(_southWestText)
            .Write(_westText)
            .Write(_northWestText)

            .Write(CType(_angleStyle, Integer))

            ' The font here, and the colour below, go through Write overloads that BinaryWriter
            ' itself does not define, so those overloads set their byte layout.
            .Write(_font)

            ' The flag tells a reader whether the three style fields follow.
            .Write(Not (_outerCircleLineStyle Is Nothing))

            If (Not _outerCircleLineStyle Is Nothing) Then
                .Write(_outerCircleLineStyle.Color)
                .Write(_outerCircleLineStyle.Thickness)
                .Write(CInt(_outerCircleLineStyle.DashStyle))
            End If
        End With
    End Sub

    ''' <summary>
    ''' Scans the KnownColor names in enum order and returns the first whose ARGB matches value, so
    ''' when several names share one ARGB the earliest wins. If none matches, value is returned as
    ''' is.
    ''' </summary>
    Private Function findKnownColor(ByVal value As System.Drawing.Color) As System.Drawing.Color
        Dim result As System.Drawing.Color

        Dim colorNames = [Enum].GetNames(GetType(KnownColor))

        For index As Integer = 0 To colorNames.Length - 1
            Dim candidate = Drawing.Color.FromName(colorNames(index))
            If candidate.ToArgb() = value.ToArgb() Then
                result = candidate
                Return result
            End If
        Next

        result = value
        Return result
    End Function

    Public Overrides ReadOnly Property Context() As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.RingSet
        End Get
    End Property
    ''' <summary>
    ''' Drops the cached converter so one from the previous ring set is not reused.
    ''' updateDisplayText fetches a fresh one on the next draw.
    ''' </summary>
    Protected Overrides Sub ContextChanged()
        MyBase.ContextChanged()

        _angularConverter = Nothing

        If (Not _ringSet Is Nothing) Then
            Dim drill = _ringSet.Drill
        End If
    End Sub

    ''' <summary>
    ''' The order matters. Labels are drawn before arrows because drawCompassText excludes each
    ''' label's area from the clip, which keeps the arrows from crossing the text.
    ''' </summary>
    Public Overrides Sub Draw(g As Graphics)
        MyBase.Draw(g)

        ' Restored at the end so the caller's Graphics comes back with its original smoothing
        ' mode.
        Dim smoothingMode = g.SmoothingMode

        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality

        Dim clipBounds = drawOuterCircle(g)
        ' An empty result means the item is too small for a circle (width or height of 2 or less).
        ' A red cross over the item bounds marks it instead.
        If Not clipBounds.IsEmpty Then
            ' Example: Location (10,10) and Size 100x60 give circle bounds (11,11,58,58), radius
            ' 29 and centre (40,40).
            Dim outerCircleRadius As Single = clipBounds.Width / 2

            Dim centerPoint = getCenter(clipBounds)

            drawCenterPoint(g, centerPoint)

            Dim coordinates = getCompassPoints(outerCircleRadius, centerPoint)

            drawCompassText(g, centerPoint, coordinates)

            drawArrows(g, centerPoint, coordinates)
        Else
            Using p As New Pen(Brushes.Red)
                g.DrawSafeLine(p, Location.X, Location.Y, _
                               Location.X + Size.Width, Location.Y + Size.Height)

                g.DrawSafeLine(p, Location.X, Location.Y + Size.Height, _
                               Location.X + Size.Width, Location.Y)
            End Using
        End If

        ' Clears the label exclusions that drawCompassText added to the clip.
        g.ResetClip()
        g.SmoothingMode = smoothingMode
    End Sub

    ''' <summary>
    ''' Shrinks the item bounds by 1 on every side, takes the smaller side as the diameter and
    ''' anchors the circle at the top-left of that area, so on a non-square item the circle sits
    ''' against the left or top edge. Returns the circle bounds, which Draw uses for radius and
    ''' centre, or Empty when there is no room.
    ''' </summary>
    Private Function drawOuterCircle(ByVal g As Graphics) As RectangleF
        Dim result As RectangleF

        Dim clipBounds As RectangleF
        clipBounds = New RectangleF(Location, Size)
        ' Inflate(-1,-1) reduces each dimension by 2; for an item at (10,10), 100x60 becomes 98x58
        ' at (11,11).
        clipBounds.Inflate(-1, -1)
        Dim outerCircleDiameter = Math.Min(clipBounds.Width, clipBounds.Height)

        If (outerCircleDiameter <= 0) Then
            result = RectangleF.Empty
            Return result
        End If

        Dim outerCircleBounds As New RectangleF( _
            clipBounds.X, clipBounds.Y, _
            outerCircleDiameter, outerCircleDiameter)

        Using p As New System.Drawing.Pen(_outerCircleLineStyle.Color, _
_outerCircleLineStyle.Thickness)
            p.DashStyle = _outerCircleLineStyle.DashStyle

            g.DrawSafeEllipse(p, outerCircleBounds)
        End Using


        result = outerCircleBounds

        Return result
    End Function

    ''' <summary>
    ''' Marks the centre with a 2x2 dot, outlined and filled in the circle colour.
    ''' </summary>
    Private Sub drawCenterPoint(ByVal g As Graphics, ByVal center As System.Drawing.PointF)
        Dim bounds As RectangleF

        bounds = New RectangleF(center.X - 1, center.Y - 1, 2, 2)

        Using outlinePen = New Pen(_outerCircleLineStyle.Color, _
_outerCircleLineStyle.Thickness)
            outlinePen.DashStyle = _outerCircleLineStyle.DashStyle

            Using b = New SolidBrush(_outerCircleLineStyle.Color)
                g.DrawSafeEllipse(outlinePen, _
                                    bounds)
                g.FillEllipse(b, bounds)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Each line runs from the centre to a compass point and ends in a filled arrowhead. The
    ''' AdjustableArrowCap sizes scale with the pen width.
    ''' </summary>
    Private Sub drawArrows(ByVal g As Graphics, ByVal center As System.Drawing.PointF, ByVal points As List(Of System.Drawing.PointF))
        Dim p As New Pen(_outerCircleLineStyle.Color, _
_outerCircleLineStyle.Thickness)
        p.DashStyle = _outerCircleLineStyle.DashStyle

        Using p
            Using cap As New System.Drawing.Drawing2D.AdjustableArrowCap(3, 3, True)
                p.CustomEndCap = cap
            End Using

            ' The points come from getCompassPoints, giving eight arrows in compass order.
            For Each point In points
                g.DrawSafeLine(p, center, point)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Returns eight points on the circle, clockwise from north. Screen Y grows downward, so north
    ''' uses -radius. The diagonals use 1/√2 (about 0.7071) on both axes so they lie on the circle
    ''' too. Example: radius 29 at centre (40,40) gives N (40,11), NE about (60.5,19.5) and E
    ''' (69,40). The order must match the texts array in drawCompassText.
    ''' </summary>
    Private Function getCompassPoints(ByVal radius As Single, ByVal center As System.Drawing.PointF) As List(Of System.Drawing.PointF)
        Dim points As New List(Of System.Drawing.PointF)

        Dim xFactor, yFactor As Single
        xFactor = 1 / Math.Sqrt(2)
        yFactor = 1 / Math.Sqrt(2)

        Dim x, y As Single
        x = center.X + (radius * 0)
        y = center.Y + (radius * -1)
        points.Add(New System.Drawing.PointF(x, y))

        x = center.X + (radius * xFactor * 1)
        y = center.Y + (radius * yFactor * -1)
        points.Add(New System.Drawing.PointF(x, y))

        x = center.X + (radius * 1)
        y = center.Y + (radius * 0)
        points.Add(New System.Drawing.PointF(x, y))

        x = center.X + (radius * xFactor)
        y = center.Y + (radius * yFactor)
        points.Add(New System.Drawing.PointF(x, y))

        x = center.X + (radius * 0)
        y = center.Y + (radius * 1)
        points.Add(New System.Drawing.PointF(x, y))

        x = center.X + (radius * xFactor * -1)
        y = center.Y + (radius * yFactor * 1)
        points.Add(New System.Drawing.PointF(x, y))

        x = center.X + (radius * -1)
        y = center.Y + (radius * 0)
        points.Add(New System.Drawing.PointF(x, y))

        x = center.X + (radius * xFactor * -1)
        y = center.Y + (radius * yFactor * -1)
        points.Add(New System.Drawing.PointF(x, y))

        Return points
    End Function

    ''' <summary>
    ''' Without a ring set, the display texts keep whatever the last draw left, which is initially
    ''' Nothing.
    ''' </summary>
    Private Sub updateDisplayText()
        If _ringSet Is Nothing Then Return

        ' RotationAngle and DumpAngle pick a converter from the ring set's drill. Custom copies
        ' the eight override properties straight into the display texts.
        Select Case AngleStyle
            Case AngleDisplayReportItem.AngleStyleChoices.RotationAngle
                _angularConverter = _ringSet.Drill.RotationAngularConvention

            Case AngleDisplayReportItem.AngleStyleChoices.DumpAngle
                _angularConverter = _ringSet.Drill.DumpAngularConvention

            Case AngleDisplayReportItem.AngleStyleChoices.Custom
                _angularConverter = Nothing

                _northDisplayText = _northText
                _northEastDisplayText = _northEastText
                _eastDisplayText = _eastText
                _southEastDisplayText = _southEastText
                _southDisplayText = _southText
                _southWestDisplayText = _southWestText
                _westDisplayText = _westText
                _northWestDisplayText = _northWestText
        End Select

        ' Each label is prefix, value and postfix concatenated. The diagonals map NE to Quadrant1,
        ' NW to Quadrant2, SW to Quadrant3 and SE to Quadrant4.
        If Not _angularConverter Is Nothing Then
            _northDisplayText = String.Format("{0}{1}{2}", _
                                _angularConverter.NorthAxisPrefix, _angularConverter.NorthAxisValue, _angularConverter.NorthAxisPostfix)

            _northEastDisplayText = String.Format("{0}{1}{2}", _
                                _angularConverter.Quadrant1Prefix, _angularConverter.Quadrant1Value, _angularConverter.Quadrant1Postfix)

            _eastDisplayText = String.Format("{0}{1}{2}", _
                                _angularConverter.EastAxisPrefix, _angularConverter.EastAxisValue, _angularConverter.EastAxisPostfix)

            _southEastDisplayText = String.Format("{0}{1}{2}", _
                                _angularConverter.Quadrant4Prefix, _angularConverter.Quadrant4Value, _angularConverter.Quadrant4Postfix)

            _southDisplayText = String.Format("{0}{1}{2}", _
                                _angularConverter.SouthAxisPrefix, _angularConverter.SouthAxisValue, _angularConverter.SouthAxisPostfix)

            _southWestDisplayText = String.Format("{0}{1}{2}", _
                                _angularConverter.Quadrant3Prefix, _angularConverter.Quadrant3Value, _angularConverter.Quadrant3Postfix)

            _westDisplayText = String.Format("{0}{1}{2}", _
                                _angularConverter.WestAxisPrefix, _angularConverter.WestAxisValue, _angularConverter.WestAxisPostfix)

            _northWestDisplayText = String.Format("{0}{1}{2}", _
                                _angularConverter.Quadrant2Prefix, _angularConverter.Quadrant2Value, _angularConverter.Quadrant2Postfix)
        End If
    End Sub

    ''' <summary>
    ''' For each compass point, the label is built as a path, pulled one third of the way toward the
    ''' centre and centred there, then filled black, and its padded bounds are excluded from the
    ''' clip. Example: the north point (40,11) with centre (40,40) has distance 29 and offset (0,
    ''' 9.67), so the label's centre lands at (40, 20.67).
    ''' </summary>
    Private Sub drawCompassText(ByVal g As Graphics, ByVal center As System.Drawing.PointF, ByVal points As List(Of System.Drawing.PointF))
        Dim texts() As String

        ' The display texts are recomputed on every draw, so changes to AngleStyle, an override or
        ' the drill convention show on the next paint.
        updateDisplayText()
        ' Same N, NE, E, SE, S, SW, W, NW order as getCompassPoints; textIndex walks both lists in
        ' step.
        texts = New String() {_northDisplayText, _northEastDisplayText, _eastDisplayText, _southEastDisplayText, _
                           _southDisplayText, _southWestDisplayText, _
                           _westDisplayText, _northWestDisplayText}

        Dim textIndex As Integer = 0
        For Each point In points
            Using gp As New Drawing2D.GraphicsPath, sf As New StringFormat()
                ' The path starts with the text's top-left corner at the point; the two
                ' translations below move it into place.
                gp.AddString(texts(textIndex), Font.FontFamily, Font.Style, Font.Size, _
                             point, sf)

                textIndex = textIndex + 1

                Dim textRect = gp.GetBounds()
                textRect = gp.GetBounds()
                ' The 4-unit margin leaves a gap between the label and any arrow drawn later.
                textRect.Inflate(4, 4)

                Dim textRegion As New Region(textRect)

                Dim textXOffset, textYOffset As Single
                Dim changeInX = center.X - point.X
                Dim changeInY = center.Y - point.Y

                ' distance equals the radius. It is never zero here, because Draw only reaches
                ' this with a positive diameter.
                Dim distance As Single = CSng(Math.Sqrt((changeInX * changeInX) + (changeInY * changeInY)))
                Dim normalizedX = (changeInX / distance)
                Dim normalizedY = (changeInY / distance)

                textXOffset = (1.0 / 3) * distance * normalizedX
                textYOffset = (1.0 / 3) * distance * normalizedY

                Dim translation As New Drawing2D.Matrix
                translation.Translate(textXOffset, textYOffset, Drawing2D.MatrixOrder.Append)

                gp.Transform(translation)
                ' The region gets the same transforms as the path, so the clipped area stays
                ' aligned with the text.
                textRegion.Transform(translation)

                ' Second step: shifts the path so its bounding-box centre equals the point plus
                ' the offset, whatever the text size.
                Dim startPoint = getCenter(gp.GetBounds())
                Dim endPoint = subtractPoints(New PointF(point.X + textXOffset, point.Y + textYOffset), startPoint)

                translation.Reset()
                translation.Translate(endPoint.X, endPoint.Y, Drawing2D.MatrixOrder.Append)


                gp.Transform(translation)
                textRegion.Transform(translation)

                g.FillPath(Brushes.Black, gp)
                ' Exclusions accumulate on the clip until Draw calls ResetClip.
                g.ExcludeClip(textRegion)
                textRegion.Dispose()
                translation.Dispose()
            End Using
        Next
    End Sub

    ''' <summary>
    ''' Midpoint of a rectangle, used for the circle centre and for centring the labels.
    ''' </summary>
    Private Function getCenter(ByVal bounds As RectangleF) As PointF
        Return New PointF(bounds.X + (bounds.Width / 2), bounds.Y + (bounds.Height / 2))
    End Function

    ''' <summary>
    ''' Component-wise first minus second, giving the translation that moves second onto first.
    ''' </summary>
    Private Function subtractPoints(ByVal first As PointF, ByVal second As PointF) As PointF
        Return New PointF(first.X - second.X, first.Y - second.Y)
    End Function

    ''' <summary>
    ''' Relays any change inside the line style object as a change of the whole OuterCircleLineStyle
    ''' property.
    ''' </summary>
    Private Sub styleProperty_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        MyBase.OnPropertyChanged(OUTER_CIRCLE_LINESTYLE_PROPERTY_IDENTIFIER)
    End Sub

    ''' <summary>
    ''' Localized item name from the UI string resources.
    ''' </summary>
    Public Overrides ReadOnly Property ItemName() As String
        Get
            Return My.Resources.UI_Strings.str_Angle_Display

        End Get
    End Property

    ''' <summary>
    ''' Registers property-grid metadata after the base entries. Each setting is keyed by an
    ''' identifier constant whose value equals the property name, so renaming a property means
    ''' changing its constant too. Font is grouped under text, the circle style and angle style
    ''' under the angle display category, and the eight labels under text override.
    ''' </summary>
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        Dim ps As DevComponents.DotNetBar.PropertySettings
        ps = New DevComponents.DotNetBar.PropertySettings(FONT_PROPERTY_IDENTIFIER)
        ps.DisplayName = My.Resources.UI_Strings.str_Font
        ps.Description = My.Resources.UI_Strings.str_The_font_used_in_the_dimension_text
        ps.Category = My.Resources.UI_Strings.str_Text1
        Me._propertySettingsList.Add(ps)

        Dim ps2 = New DevComponents.DotNetBar.PropertySettings(OUTER_CIRCLE_LINESTYLE_PROPERTY_IDENTIFIER)
        ps2.DisplayName = My.Resources.UI_Strings.str_Outer_Circle_Line_Style
        ps2.Description = My.Resources.UI_Strings.str_The_style_of_the_outer_circle_line
        ps2.Category = My.Resources.UI_Strings.str_Angle_Display
        Me._propertySettingsList.Add(ps2)

        Dim ps3 = New DevComponents.DotNetBar.PropertySettings(ANGLE_STYLE_PROPERTY_IDENTIFIER)
        ps3.DisplayName = My.Resources.UI_Strings.str_Angle_Style
        ps3.Description = My.Resources.UI_Strings.str_The_style_of_angle_to_display
        ps3.Category = My.Resources.UI_Strings.str_Angle_Display
        Me._propertySettingsList.Add(ps3)

        Dim ps4 = New DevComponents.DotNetBar.PropertySettings(NORTH_TEXT_PROPERTY_IDENTIFIER)
        ps4.DisplayName = My.Resources.UI_Strings.str_North_Text
        ps4.Description = My.Resources.UI_Strings.str_The_text_to_display_at_the_north
        ps4.Category = My.Resources.UI_Strings.str_Text_Override
        Me._propertySettingsList.Add(ps4)

        Dim ps5 = New DevComponents.DotNetBar.PropertySettings(NORTH_EAST_TEXT_PROPERTY_IDENTIFIER)
        ps5.DisplayName = My.Resources.UI_Strings.str_Northeast_Text
        ps5.Description = My.Resources.UI_Strings.str_The_text_to_display_at_the_northeast
        ps5.Category = My.Resources.UI_Strings.str_Text_Override
        Me._propertySettingsList.Add(ps5)

        Dim ps6 = New DevComponents.DotNetBar.PropertySettings(EAST_TEXT_PROPERTY_IDENTIFIER)
        ps6.DisplayName = My.Resources.UI_Strings.str_East_Text
        ps6.Description = My.Resources.UI_Strings.str_The_text_to_display_at_the_east
        ps6.Category = My.Resources.UI_Strings.str_Text_Override
        Me._propertySettingsList.Add(ps6)

        Dim ps7 = New DevComponents.DotNetBar.PropertySettings(SOUTH_EAST_TEXT_PROPERTY_IDENTIFIER)
        ps7.DisplayName = My.Resources.UI_Strings.str_Southeast_Text
        ps7.Description = My.Resources.UI_Strings.str_The_text_to_display_at_the_southeast
        ps7.Category = My.Resources.UI_Strings.str_Text_Override
        Me._propertySettingsList.Add(ps7)

        Dim ps8 = New DevComponents.DotNetBar.PropertySettings(SOUTH_TEXT_PROPERTY_IDENTIFIER)
        ps8.DisplayName = My.Resources.UI_Strings.str_South_Text
        ps8.Description = My.Resources.UI_Strings.str_The_text_to_display_at_the_south
        ps8.Category = My.Resources.UI_Strings.str_Text_Override
        Me._propertySettingsList.Add(ps8)

        Dim ps9 = New DevComponents.DotNetBar.PropertySettings(SOUTH_WEST_TEXT_PROPERTY_IDENTIFIER)
        ps9.DisplayName = My.Resources.UI_Strings.str_Southwest_Text
        ps9.Description = My.Resources.UI_Strings.str_The_text_to_display_at_the_southwest
        ps9.Category = My.Resources.UI_Strings.str_Text_Override
        Me._propertySettingsList.Add(ps9)

        Dim ps10 = New DevComponents.DotNetBar.PropertySettings(WEST_TEXT_PROPERTY_IDENTIFIER)
        ps10.DisplayName = My.Resources.UI_Strings.str_West_Text
        ps10.Description = My.Resources.UI_Strings.str_The_text_to_display_at_the_west
        ps10.Category = My.Resources.UI_Strings.str_Text_Override
        Me._propertySettingsList.Add(ps10)

        Dim ps11 = New DevComponents.DotNetBar.PropertySettings(NORTH_WEST_TEXT_PROPERTY_IDENTIFIER)
        ps11.DisplayName = My.Resources.UI_Strings.str_Northwest_Text
        ps11.Description = My.Resources.UI_Strings.str_The_text_to_display_at_the_northwest
        ps11.Category = My.Resources.UI_Strings.str_Text_Override
        Me._propertySettingsList.Add(ps11)
    End Sub

End Class
