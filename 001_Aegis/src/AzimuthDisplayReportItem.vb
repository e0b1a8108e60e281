Imports System.Drawing.Drawing2D
Imports System.IO
Imports DevComponents.DotNetBar

Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports calmeZo.Utilities.Serialization.Binary

''' <summary>
''' Draws a compass dial for the current ring. It shows 180 degrees centered on the ring
''' azimuth, with that azimuth at the top.
''' </summary>
Public Class AzimuthDisplayReportItem
	Inherits ReportItemWithContext

	''' <summary>
	''' The point of a string's bounds that is placed on the target point.
	''' </summary>
	Private Enum StringAnchor
		Center
		Origin
		TopCenter
		TopRight
		BottomLeft
		BottomCenter
		BottomRight
		MiddleLeft
		MiddleRight
	End Enum

	Public Const AZIMUTH_PROPERTY_IDENTIFIER As String = "Azimuth"

	Private _azimuth As Integer

	''' <summary>
	''' Get the azimuth angle of the ring in degrees. 
	''' </summary>
	Public ReadOnly Property Azimuth As Integer
		Get
			Return _azimuth
		End Get
	End Property

	Public Const VIEW_FLIPPED_PROPERTY_IDENTIFIER As String = "ViewFlipped"
	Private _viewFlipped As Boolean

	Public Property ViewFlipped As Boolean
		Get
			Return _viewFlipped
		End Get
		Set(value As Boolean)
			If _viewFlipped = value Then
				Return
			End If
			_viewFlipped = value

			OnPropertyChanged(VIEW_FLIPPED_PROPERTY_IDENTIFIER)
		End Set
	End Property

	Public Const AZIMUTH_FONT_PROPERTY_IDENTIFIER As String = "AzimuthFont"
	Private _azimuthFont As Font

	''' <summary>
	''' Draw dereferences this font, so it must be set before drawing. The comparison is by
	''' reference, so an equal but distinct Font still raises the change.
	''' </summary>
	Public Property AzimuthFont As Font
		Get
			Return _azimuthFont
		End Get
		Set(value As Font)
			If _azimuthFont Is value Then
				Return
			End If

			_azimuthFont = value
			OnPropertyChanged(AZIMUTH_FONT_PROPERTY_IDENTIFIER)
		End Set
	End Property

	Public Const COMPASS_FONT_PROPERTY_IDENTIFIER As String = "CompassFont"

	Private _compassFont As Font

	Public Property CompassFont As Font
		Get
			Return _compassFont
		End Get
		Set(value As Font)
			If _compassFont Is value Then
				Return
			End If

			_compassFont = value
			OnPropertyChanged(COMPASS_FONT_PROPERTY_IDENTIFIER)
		End Set
	End Property

	Protected Overrides Sub buildPropertySettingsList()
		MyBase.buildPropertySettingsList()
		Dim ssPropSettings = New PropertySettings(AZIMUTH_PROPERTY_IDENTIFIER) With {
				.DisplayName = My.Resources.UI_Strings.str_Azimuth,
				.Description = My.Resources.UI_Strings.str_The_azimuth_that_will_be_displayed,
				.Category = My.Resources.UI_Strings.str_Azimuth}
		_propertySettingsList.Add(ssPropSettings)


		Dim ovPropSettings = New PropertySettings(VIEW_FLIPPED_PROPERTY_IDENTIFIER) With {
				.DisplayName = My.Resources.UI_Strings.str_View_Flipped,
				.Description = My.Resources.UI_Strings.str_If_the_ring_view_report_item_has_its,
				.Category = My.Resources.UI_Strings.str_Azimuth}
		_propertySettingsList.Add(ovPropSettings)


		Dim orPropSettings = New PropertySettings(AZIMUTH_FONT_PROPERTY_IDENTIFIER) With {
				.DisplayName = My.Resources.UI_Strings.str_Azimuth_Font,
				.Description = My.Resources.UI_Strings.str_The_font_used_to_display_the_azimuth,
				.Category = My.Resources.UI_Strings.str_Text1}
		_propertySettingsList.Add(orPropSettings)


		Dim opPropSettings = New PropertySettings(COMPASS_FONT_PROPERTY_IDENTIFIER) With {
				.DisplayName = My.Resources.UI_Strings.str_Compass_Font,
				.Description = My.Resources.UI_Strings.str_The_font_used_in_displaying_the_text,
				.Category = My.Resources.UI_Strings.str_Text1}
		_propertySettingsList.Add(opPropSettings)
	End Sub

	Private Const SERIALIZATION_VERSION As Integer = 2

	Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
		MyBase.writeToStream(outputStream, saveAsReleaseVersion)

		' The writer is not disposed, so the shared stream stays open for later writers.
		Dim writer = New BinaryWriter(outputStream)
		' The version goes first so a reader can branch on it. Fields must be read back in
		' this same order. Azimuth is not saved because Draw recomputes it from the ring.
		writer.Write(SERIALIZATION_VERSION)
		writer.Write(_azimuthFont)
		writer.Write(_compassFont)

		writer.Write(_viewFlipped)
	End Sub

	Public Overrides ReadOnly Property Context As IReportItem.ItemContext
		Get
			Return IReportItem.ItemContext.Ring
		End Get
	End Property

	Protected Overrides Sub ContextChanged()
		MyBase.ContextChanged()

		If _ringSet IsNot Nothing Then
			Dim drill = _ringSet.Drill
		End If
	End Sub

	Public Overrides Sub Draw(g As Graphics)
		MyBase.Draw(g)

		If _ring Is Nothing Then
			Return
		End If

		' Restored at the end so later items draw with the caller's smoothing mode.
		Dim origSmoothingMode As SmoothingMode = g.SmoothingMode
		g.SmoothingMode = SmoothingMode.HighQuality

		Dim bb As RectangleF = calculateDisplayBoundingBox(g)
		If bb.IsEmpty Then
			' There is no room for the display, so cross out the report item.
			Using crossPen As Pen = New Pen(Brushes.Red)
				Dim x1 As Integer = Location.X
				Dim y1 As Integer = Location.Y
				Dim x2 As Integer = Location.X + Size.Width
				Dim y2 As Integer = Location.Y + Size.Height
				g.DrawSafeLine(crossPen, x1, y1, x2, y2)

				x1 = Location.X
				y1 = Location.Y + Size.Height
				x2 = Location.X + Size.Width
				y2 = Location.Y
				g.DrawSafeLine(crossPen, x1, y1, x2, y2)
			End Using
		Else
			Dim radius As Single = bb.Width / 2.0!
			Dim center As PointF = getBoundingBoxCenter(bb)
			' The ring azimuth is in radians and is stored here in whole degrees, rounded to
			' nearest: 0.7854 rad gives 45. Azimuth therefore only reflects the last Draw,
			' including any flip.
			_azimuth = Convert.ToInt32(_ring.Azimuth / Math.PI * 180)

			If _viewFlipped Then
				' If we are using a flipped view then add 180 degrees to the azimuth
				' for purposes of calculating the marks and rotating the image.
				_azimuth = (_azimuth + 180) Mod 360
			End If

			drawAzimuthString(g, center, _azimuth)
			drawMarksAndAngle(g, center, radius, _azimuth)
		End If

		g.SmoothingMode = origSmoothingMode
	End Sub

	Private Sub drawMarksAndAngle(g As Graphics, center As PointF, radius As Single, azimuth As Integer)
		' Draw a mark every 10 degrees.
		Dim startAngle As Integer
		Dim start As Integer
		Dim [end] As Integer

		Dim useSize As StringAnchor

		Dim radAngle As Double
		Dim cos As Double, sin As Double, normCos As Double, normSin As Double
		Dim startPoint As PointF, endPoint As PointF

		' First draw the arrow that points at the azimuth at the top of the display.
		radAngle = Math.PI / 2
		cos = Math.Cos(radAngle)
		' Negated because screen Y grows downward. Math.Cos(PI/2) is a tiny nonzero value, not
		' exactly 0.
		sin = -1 * Math.Sin(radAngle)

		' The vector is already unit length, so this leaves it unchanged.
		normCos = If(cos <> 0, (cos / Math.Sqrt(cos * cos + sin * sin)), 0D)
		normSin = If(sin <> 0, (sin / Math.Sqrt(cos * cos + sin * sin)), 0D)

		' Calculate the starting points of the ray.

		startPoint = New PointF(CSng(center.X + (radius * normCos)), CSng(center.Y + (radius * normSin)))
		endPoint = New PointF(CSng(startPoint.X - (20 * normCos)), CSng(startPoint.Y - (20 * normSin)))
		Using arrowCap As AdjustableArrowCap = New AdjustableArrowCap(4, 4), arrowPen As Pen = New Pen(Brushes.Red, 2) With {
				.DashStyle = DashStyle.Solid,
				.CustomEndCap = arrowCap
			}
			' Drawn from the inner point to the rim so the arrow cap sits on the rim.
			g.DrawSafeLine(arrowPen, endPoint, startPoint)
		End Using

		' Now draw the marks from the azimuth round to the right of the display.
		start = azimuth
		If start Mod 10 <> 0 Then
			start -= start Mod 10
		End If
		[end] = azimuth + 90
		If [end] Mod 10 <> 0 Then
			' Azimuth 37 gives end 127, which becomes 124. The Step 10 loop then stops at 120,
			' the last mark inside the 90 degree span.
			[end] -= (10 - [end] Mod 10)
		End If

		For x As Integer = start To [end] Step 10
			' Angle in the usual math sense, counterclockwise from +X, so the azimuth itself
			' lands at 90, the top of the dial. Azimuth 37 puts mark 30 at 97 and mark 120 at
			' 7.
			startAngle = azimuth + 90 - x

			' Convert the angle to radians.
			radAngle = startAngle * Math.PI / 180

			' Calculate the cos and sin.
			cos = Math.Cos(radAngle)
			sin = -1 * Math.Sin(radAngle)

			normCos = If(cos <> 0, (cos / Math.Sqrt(cos * cos + sin * sin)), 0D)
			normSin = If(sin <> 0, (sin / Math.Sqrt(cos * cos + sin * sin)), 0D)

			' Calculate the starting points of the ray.

			startPoint = New PointF(CSng(center.X + (radius * normCos)), CSng(center.Y + (radius * normSin)))
			endPoint = New PointF(CSng(startPoint.X - (5 * normCos)), CSng(startPoint.Y - (5 * normSin)))
			' Marks in the upper quarter (45 to 135) get their label above the tick. Marks
			' lower on this side get it to the right, away from the dial.
			useSize = If(startAngle > 45 AndAlso startAngle < 135, StringAnchor.BottomCenter, StringAnchor.MiddleLeft)
			' The inner point is passed first, so drawMark's endPoint is the rim point that
			' the label anchors to.
			drawMark(g, x, endPoint, startPoint, useSize)
		Next

		' Then draw the marks from the azimuth round to the left of the display.
		start = azimuth
		If start Mod 10 <> 0 Then
			' Round the same way as the right loop: 37 becomes 30.
			start -= start Mod 10
		End If
		' The right loop already drew that mark, so begin one mark further on: 37 gives 20.
		start -= 10
		[end] = azimuth - 90
		If [end] Mod 10 <> 0 Then
			' VB Mod keeps the dividend's sign, so -53 Mod 10 is -3 and end becomes -50.
			[end] -= [end] Mod 10
		End If

		For x As Integer = start To [end] Step -10
			startAngle = 90 - (x - azimuth)

			' Convert the angle to radians.
			radAngle = startAngle * Math.PI / 180

			' Calculate the cos and sin.
			cos = Math.Cos(radAngle)
			sin = -1 * Math.Sin(radAngle)

			normCos = If(cos <> 0, (cos / Math.Sqrt(cos * cos + sin * sin)), 0D)
			normSin = If(sin <> 0, (sin / Math.Sqrt(cos * cos + sin * sin)), 0D)

			' Calculate the starting points of the ray.

			startPoint = New PointF(CSng(center.X + (radius * normCos)), CSng(center.Y + (radius * normSin)))
			endPoint = New PointF(CSng(startPoint.X - (5 * normCos)), CSng(startPoint.Y - (5 * normSin)))
			' Lower marks on this side put the label to their left, away from the dial.
			useSize = If(startAngle > 45 AndAlso startAngle < 135, StringAnchor.BottomCenter, StringAnchor.MiddleRight)
			drawMark(g, x, endPoint, startPoint, useSize)
		Next
	End Sub

	Private Sub drawMark(g As Graphics, angle As Integer, startPoint As PointF, endPoint As PointF, useSize As StringAnchor)
		' Marks run from azimuth - 90 to azimuth + 90, so a cardinal direction can arrive
		' outside 0..359. Mod 360 and the alternate values catch both forms.
		If angle Mod 360 = 0 Then
			drawCompassString(g, Color.Red, My.Resources.UI_Strings.String1117, endPoint, useSize, _compassFont)
			Using angleLinePen As Pen = New Pen(Brushes.Blue, 2) With {
					.DashStyle = DashStyle.Solid
				}
				g.DrawSafeLine(angleLinePen, startPoint, endPoint)
			End Using
		ElseIf angle = 90 OrElse angle = 450 Then
			drawCompassString(g, Color.Red, My.Resources.UI_Strings.String1119, endPoint, useSize, _compassFont)
			Using angleLinePen As Pen = New Pen(Brushes.Blue, 2) With {
					.DashStyle = DashStyle.Solid
				}
				g.DrawSafeLine(angleLinePen, startPoint, endPoint)
			End Using
		ElseIf angle = 180 Then
			drawCompassString(g, Color.Red, My.Resources.UI_Strings.String1121, endPoint, useSize, _compassFont)
			Using angleLinePen As Pen = New Pen(Brushes.Blue, 2) With {
					.DashStyle = DashStyle.Solid
				}
				g.DrawSafeLine(angleLinePen, startPoint, endPoint)
			End Using
		ElseIf angle = 270 OrElse angle = -90 Then
			drawCompassString(g, Color.Red, My.Resources.UI_Strings.String1123, endPoint, useSize, _compassFont)
			Using angleLinePen As Pen = New Pen(Brushes.Blue, 2) With {
					.DashStyle = DashStyle.Solid
				}
				g.DrawSafeLine(angleLinePen, startPoint, endPoint)
			End Using
		Else
			Using tickPen As Pen = New Pen(Brushes.Black, 1) With {
					.DashStyle = DashStyle.Solid
				}
				g.DrawSafeLine(tickPen, startPoint, endPoint)
			End Using
		End If
	End Sub

	Private Sub drawCompassString(g As Graphics, c As Color, str As String, p As PointF, justify As StringAnchor, f As Font)
		Dim offset As PointF
		Using path As GraphicsPath = New GraphicsPath()
			Using sf As StringFormat = New StringFormat()
				path.AddString(str, f.FontFamily, CType(f.Style, Integer), f.Size, p, sf)
			End Using
			Dim pathBB As RectangleF = path.GetBounds()
			' Adds a 4 pixel gap between the label and its anchor point.
			pathBB.Inflate(4, 4)

			' adjust the string origin according to the specified justification

			Select Case justify
				Case StringAnchor.Center ' Center the string at the specified point.
					offset = New PointF(pathBB.X + (pathBB.Width / 2.0!), pathBB.Y + (pathBB.Height / 2.0!))
				Case StringAnchor.Origin ' Leave the string where it was laid out.
					offset = p
				Case StringAnchor.TopCenter ' Translate the center top of the string to the specified point.
					offset = New PointF(pathBB.X + (pathBB.Width / 2.0!), pathBB.Y)
				Case StringAnchor.TopRight ' Translate the right top of the string to the specified point.
					offset = New PointF(pathBB.X + pathBB.Width, pathBB.Y)
				Case StringAnchor.BottomLeft ' Translate the left bottom of the string to the specified point.
					offset = New PointF(pathBB.X, pathBB.Y + pathBB.Height)
				Case StringAnchor.BottomCenter ' Translate the centre bottom of the string to the specified point.
					offset = New PointF(pathBB.X + (pathBB.Width / 2.0!), pathBB.Y + pathBB.Height)
				Case StringAnchor.BottomRight ' Translate the right bottom of the string to the specified point.
					offset = New PointF(pathBB.X + pathBB.Width, pathBB.Y + pathBB.Height)
				Case StringAnchor.MiddleLeft ' Translate the left center of the string to the specified point.
					offset = New PointF(pathBB.X, pathBB.Y + (pathBB.Height / 2.0!))
				Case StringAnchor.MiddleRight ' Translate the right center of the string to the specified point.
					offset = New PointF(pathBB.X + pathBB.Width, pathBB.Y + (pathBB.Height / 2.0!))
			End Select

			' Moves the chosen anchor of the text bounds onto p. Origin yields a zero shift.
			Dim translate As PointF = getTranslateOffsetsForOffsetPoint(p, offset)
			Using translateMatrix As Matrix = New Matrix
				translateMatrix.Translate(translate.X, translate.Y, MatrixOrder.Append)
				path.Transform(translateMatrix)
			End Using

			Using stringBrush As Brush = New SolidBrush(c)
				g.FillPath(stringBrush, path)
			End Using
		End Using
	End Sub

	''' <summary>
	''' Draws the dial arc as a side effect of computing the square the dial occupies.
	''' </summary>
	Private Function calculateDisplayBoundingBox(g As Graphics) As RectangleF
		Dim covr As RectangleF = New RectangleF(Location, Size)
		' Leaves a 25 pixel margin on each side for labels. An item 50 pixels or smaller in
		' either direction gets no diameter and is crossed out.
		covr.Inflate(-25, -25)
		' The smaller side is used as the diameter, so the square stays inside the shrunk
		' rectangle.
		Dim diameter As Single = Math.Min(covr.Width, covr.Height)
		If diameter > 0 Then
			' Create the coverage arc.
			Dim coveredArea As RectangleF = New RectangleF(covr.X, covr.Y, diameter, diameter)

			' Draw the arc.
			Using spk As Pen = New Pen(Brushes.Black, 1) With {
					.DashStyle = DashStyle.Solid
				}
				' GDI+ angles run clockwise from +X. This arc starts 10 degrees below the
				' right side and sweeps counterclockwise over the top to just below the left
				' side.
				g.DrawArc(spk, coveredArea, 10, -195)
			End Using

			' Return the coverage rectangle.
			Return coveredArea
		End If

		Return RectangleF.Empty
	End Function

	Private Sub drawAzimuthString(g As Graphics, center As PointF, azimuth As Integer)
		Using path As GraphicsPath = New GraphicsPath()
			Using sf As StringFormat = New StringFormat()
				path.AddString(String.Format(My.Resources.UI_Strings.String1113, azimuth), _azimuthFont.FontFamily, CType(_azimuthFont.Style, Integer), _azimuthFont.Size, center, sf)
			End Using

			Using translateMatrix As Matrix = New Matrix
				' Centers the azimuth text on the dial center, whatever the font size.
				Dim offset As PointF = getBoundingBoxCenter(path.GetBounds())
				Dim translate As PointF = getTranslateOffsetsForOffsetPoint(New PointF(center.X, center.Y), offset)
				translateMatrix.Reset()
				translateMatrix.Translate(translate.X, translate.Y, MatrixOrder.Append)
				path.Transform(translateMatrix)
			End Using
			g.FillPath(Brushes.Black, path)
		End Using
	End Sub

	Private Function getBoundingBoxCenter(bb As RectangleF) As PointF
		Return New PointF(bb.X + (bb.Width / 2.0!), bb.Y + (bb.Height / 2.0!))
	End Function

	Private Function getTranslateOffsetsForOffsetPoint(currentOffset As PointF, newOffset As PointF) As PointF
		Return New PointF(currentOffset.X - newOffset.X, currentOffset.Y - newOffset.Y)
	End Function

	Public Overrides ReadOnly Property ItemName As String
		Get
			Return My.Resources.UI_Strings.str_Azimuth_Display
		End Get
	End Property

End Class
