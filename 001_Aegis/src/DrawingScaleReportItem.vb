Imports System.ComponentModel
Imports Aegis.My.Resources
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Serialization.Binary
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports System.IO
Imports UUBase.Common.Math.Units

''' <summary>
''' A report item that draws a scale bar: an outlined bar split into black and white pieces, labels
''' above the bar giving the real length at piece edges, and a caption naming the scale below it.
''' Paper offsets become real lengths as offset × Scale / 100 read as inches, then shown in
''' millimetres or feet depending on Units.
''' </summary>
Public Class DrawingScaleReportItem
    Inherits ReportItemWithContext

    '**********************************************************************************************************************
    ' Public Declarations 
    '**********************************************************************************************************************
#Region "Public Declarations "

    Public Const SCALE_PROPERTY_IDENTIFIER As String = "Scale"
    ''' <summary>
    ''' Multiplier in every paper-to-real conversion (paper × Scale / 100 inches) and divisor in
    ''' every real-to-paper one, so at Scale 48 a length of 100 paper units stands for 48 inches.
    ''' </summary>
    Private _scale As Single
    Public Const SCALE_DISPLAY_TEXT_PROPERTY_IDENTIFIER As String = "ScaleDisplayText"
    Private _scaleDisplayText As String
    Public Const SCALE_DISPLAY_ALIGNMENT_PROPERTY_IDENTIFIER As String = "ScaleDisplayAlignment"
    Private _scaleDisplayAlignment As HorizontalAlignment
    Public Const FONT_PROPERTY_IDENTIFIER As String = "Font"
    Private _font As Font
    Public Const UNITS_PROPERTY_IDENTIFIER As String = "Units"
    ''' <summary>
    ''' Chooses millimetres or feet for every length shown or measured. Project follows
    ''' _project.Metric, and falls back to feet when _project is Nothing.
    ''' </summary>
    Private _units As UnitType

    ''' <summary>
    ''' Pen width used for the outline of the bar.
    ''' </summary>
    Private Const LINE_THICKNESS As Integer = 1

    <TypeConverter(GetType(UUBase.Converter.ScaleTypeConverter))>
    Public Property Scale() As Single
        Get
            Return _scale
        End Get
        Set(value As Single)
            ' Each setter stores the value and raises OnPropertyChanged with the matching
            ' identifier only when the value really differs, so assigning the current value again
            ' raises nothing.
            If _scale <> value Then
                _scale = value
                OnPropertyChanged(SCALE_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property ScaleDisplayText() As String
        Get
            Return _scaleDisplayText
        End Get
        Set(value As String)
            ' String.Compare treats two Nothing values as equal and Nothing as different from any
            ' string. The comparison is case-sensitive, so a change of case alone counts as a
            ' change.
            If String.Compare(_scaleDisplayText, value) <> 0 Then
                _scaleDisplayText = value
                OnPropertyChanged(SCALE_DISPLAY_TEXT_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property ScaleDisplayAlignment() As HorizontalAlignment
        Get
            Return _scaleDisplayAlignment
        End Get
        Set(value As HorizontalAlignment)
            If _scaleDisplayAlignment <> value Then
                _scaleDisplayAlignment = value
                OnPropertyChanged(SCALE_DISPLAY_ALIGNMENT_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property Font() As Font
        Get
            Return _font
        End Get
        Set(value As Font)
            ' Fonts are compared by reference, so assigning a new Font with the same family, size
            ' and style still raises a change.
            If _font IsNot value Then
                _font = value
                OnPropertyChanged(FONT_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property Units() As UnitType
        Get
            Return _units
        End Get
        Set(value As UnitType)
            If _units <> value Then
                _units = value
                OnPropertyChanged(UNITS_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

#End Region   ' Public Declarations 

    '******************************************************************************************************************
    ' Public Interface 
    '******************************************************************************************************************
#Region "Public Interface "
    ' Provide settings to be displayed in property grid
    '
    Protected Overrides Sub buildPropertySettingsList()
        ' The base settings are added first, then five entries in the order the grid lists them.
        ' Each PropertySettings is keyed by the exact property name, and the literals used here
        ' equal the *_PROPERTY_IDENTIFIER constants, so renaming a property means changing both.
        ' Scale, display text and alignment share one category, while Font and Units each go under
        ' their own.
        Dim textPropertySettings As PropertySettings
        Dim scalePropertySettings As PropertySettings

        ' Add viewports property
        '
        MyBase.buildPropertySettingsList()

        '
        ' Add property setting for Scale 
        '
        scalePropertySettings = New PropertySettings("Scale")
        scalePropertySettings.DisplayName = UI_Strings.str_Scale1
        scalePropertySettings.Description = UI_Strings.str_The_scale_must_match_the_scale_of_the
        scalePropertySettings.Category = UI_Strings.str_Viewport_Properties
        _propertySettingsList.Add(scalePropertySettings)

        '
        ' Add property setting for Scale Display Text 
        '
        textPropertySettings = New PropertySettings("ScaleDisplayText")
        textPropertySettings.DisplayName = UI_Strings.str_Scale_Display_Text
        textPropertySettings.Description = UI_Strings.str_The_text_that_will_be_displayed_in
        textPropertySettings.Category = UI_Strings.str_Viewport_Properties
        _propertySettingsList.Add(textPropertySettings)

        '
        ' Add property setting for Scale Display Alignment
        '
        Dim displayAlignmentPropertySettings As PropertySettings = New PropertySettings("ScaleDisplayAlignment")
        displayAlignmentPropertySettings.DisplayName = UI_Strings.str_Scale_Display_Alignment
        displayAlignmentPropertySettings.Description = UI_Strings.str_The_alignment_of_the_scale_ratio
        displayAlignmentPropertySettings.Category = UI_Strings.str_Viewport_Properties
        _propertySettingsList.Add(displayAlignmentPropertySettings)

        '
        ' Add property setting for Font 
        '
        Dim fontPropertySettings As PropertySettings = New PropertySettings("Font")
        fontPropertySettings.DisplayName = UI_Strings.str_Font
        fontPropertySettings.Description = UI_Strings.str_The_font_used_in_the_scale_bar_display
        fontPropertySettings.Category = UI_Strings.str_Text1
        _propertySettingsList.Add(fontPropertySettings)

        '
        ' Add property setting for Units 
        '
        Dim unitsPropertySettings As PropertySettings = New PropertySettings(UNITS_PROPERTY_IDENTIFIER)
        unitsPropertySettings.DisplayName = UI_Strings.str_Units1
        unitsPropertySettings.Description = UI_Strings.str_The_units_used_to_display_the
        unitsPropertySettings.Category = UI_Strings.str_Dimension
        _propertySettingsList.Add(unitsPropertySettings)

    End Sub

    ''' <summary>
    ''' Drawing runs in a fixed order. paintBackground outlines the bar and returns its rectangle,
    ''' drawGridInternal splits and fills that rectangle and returns the pieces sorted left to
    ''' right, and drawScaleText labels their edges. The caller's smoothing mode is saved first and
    ''' put back at the end.
    ''' </summary>
    Public Overrides Sub Draw(g As Graphics)
        'Hold smoothing mode
        Dim savedSmoothingMode As System.Drawing.Drawing2D.SmoothingMode
        savedSmoothingMode = g.SmoothingMode
        '
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        Dim barRectangle As RectangleF = paintBackground(g)
        Dim rectangleList As List(Of RectangleF) = drawGridInternal(g, barRectangle)
        drawScaleText(g, barRectangle, rectangleList)

        'SET smoothing mode back
        g.SmoothingMode = savedSmoothingMode

    End Sub

    ''' <summary>
    ''' Labels go above the bar at piece edges, each offset measured from the bar's left end so that
    ''' the leftmost label reads zero. Example: a 16 ft bar with pieces 0-1, 1-2, 2-4, 4-8 and 8-16
    ''' gets labels 0, 1, 4, 8 and 16 ft. First and Last need a non-empty list, which splitRectangle
    ''' guarantees.
    ''' </summary>
    Private Sub drawScaleText(g As Graphics, rect As RectangleF, rectangleList As List(Of RectangleF))
        If True Then
            ' Generate lower zero display
            '
            Dim firstWhiteRectangle As RectangleF = rectangleList.First
            Dim tickText As String = computeScaleDisplays(firstWhiteRectangle.Location.X - rect.Location.X)
            drawScaleText(g, Color.Black, tickText, firstWhiteRectangle.Location, DrawAlignment.BottomCenter)

            ' Generate an extra 0 on the left
            '
            If firstWhiteRectangle.Location.X - rect.Location.X <> 0 Then
                tickText = computeScaleDisplays(0)
                drawScaleText(g, Color.Black, tickText, rect.Location, DrawAlignment.BottomCenter)
            End If

            'Tags for the black rectangles
            '
            For i = 1 To rectangleList.Count - 2 Step 2
                Dim black = rectangleList(i)
                ' Skip first
                '
                tickText = computeScaleDisplays(black.Location.X - rect.Location.X)
                drawScaleText(g, Color.Black, tickText, black.Location, DrawAlignment.BottomCenter)
            Next i

            'First tick of last black rectangle
            '
            Dim lastBlack = rectangleList.Last
            tickText = computeScaleDisplays(lastBlack.Location.X - rect.Location.X)
            drawScaleText(g, Color.Black, tickText, New PointF(lastBlack.Location.X, lastBlack.Location.Y), DrawAlignment.BottomCenter)

            'Last tick of last black rectangle
            tickText = computeScaleDisplays(lastBlack.Location.X + lastBlack.Width - rect.Location.X)
            drawScaleText(g, Color.Black,
                          tickText,
                          New PointF(lastBlack.Location.X + lastBlack.Size.Width, lastBlack.Location.Y),
                          DrawAlignment.BottomCenter)

            ' Draw the scale text that identifies the scale used
            '
            Dim scaleText As String = String.Format(UI_Strings.str_Scale_Of_1_to_2, ScaleDisplayText, Scale)

            ' The caption hangs below the bar. Its anchor sits on the bar's bottom edge, at the
            ' centre, left end or right end, and a Top alignment puts the text underneath that
            ' point.
            Dim titleLocation As PointF
            Dim alignment As DrawAlignment
            If ScaleDisplayAlignment = HorizontalAlignment.Center Then
                titleLocation = New PointF(rect.X + rect.Width / 2, rect.Y + rect.Height)
                alignment = DrawAlignment.TopCenter
            ElseIf ScaleDisplayAlignment = HorizontalAlignment.Left Then
                titleLocation = New PointF(rect.X, rect.Y + rect.Height)
                alignment = DrawAlignment.TopLeft
            ElseIf ScaleDisplayAlignment = HorizontalAlignment.Right Then
                titleLocation = New PointF(rect.X + rect.Width, rect.Y + rect.Height)
                alignment = DrawAlignment.TopRight
            End If
            drawScaleText(g, Color.Black, scaleText, titleLocation, alignment)
        End If
    End Sub

    ''' <summary>
    ''' Turns a paper offset from the bar's left end into a label. The offset times Scale / 100 is
    ''' read as inches, so offset 100 at Scale 48 is 48 in = 4 ft. Millimetres are used for Metric, or
    ''' for Project when a project exists and is metric. Every other case, including Project
    ''' with no project, gets feet.
    ''' </summary>
    Private Function computeScaleDisplays(scalePosition As Single) As String
        Dim displayText As String
        Dim convertedLength As Double
        ' The millimetre label is computed first and then replaced by the feet label unless the
        ' metric test passes. Both format strings come from resources.
        convertedLength = Length.Convert(scalePosition * Scale / 100, Length.Unit.Inches, Length.Unit.Millimeter)
        displayText = convertedLength.ToString(UI_Strings.String3794)
        If Not (Units = UnitType.Metric OrElse
            (_project IsNot Nothing AndAlso Units = UnitType.Project AndAlso _project.Metric)) Then
            convertedLength = Length.Convert(scalePosition * Scale / 100, Length.Unit.Inches, Length.Unit.Feet)
            displayText = convertedLength.ToString(UI_Strings.str_ft3)
        End If
        Return displayText
    End Function

    ''' <summary>
    ''' Renders text as a filled outline path, placed by its own measured bounds. The path is built
    ''' at textLocation, its bounds are padded by 4 on every side, and the chosen anchor on those
    ''' bounds is moved onto textLocation. Example: BottomCenter with padded bounds X 96, Y 96, W
    ''' 28, H 20 gives anchor (110, 116); for textLocation (100, 100) the path shifts by (-10, -16)
    ''' and ends up centred just above the point.
    ''' </summary>
    Private Sub drawScaleText(g As Graphics, ByVal textColor As Color, ByVal text As String, ByVal textLocation As PointF,
                              ByVal alignment As DrawAlignment)


        Using gp As System.Drawing.Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath

            Using sf As StringFormat = New StringFormat
                ' Font must be set before drawing. Font.Size is passed as the em size in the
                ' path's own coordinates, so Font.Unit plays no part in the result.
                gp.AddString(text, Font.FontFamily, Font.Style, Font.Size, textLocation, sf)
            End Using

            Dim bounds As RectangleF = gp.GetBounds()
            bounds.Inflate(4, 4)

            Dim anchorPoint As PointF
            Select Case alignment
                Case DrawAlignment.MiddleCenter
                    anchorPoint = New PointF(bounds.X + bounds.Width / 2, bounds.Y + bounds.Height / 2)
                Case DrawAlignment.TopLeft
                    ' TopLeft uses textLocation itself as the anchor, so the path is not moved at
                    ' all and ignores the padding.
                    anchorPoint = textLocation
                Case DrawAlignment.TopCenter
                    anchorPoint = New PointF(bounds.X + bounds.Width / 2, bounds.Y)
                Case DrawAlignment.TopRight
                    anchorPoint = New PointF(bounds.X + bounds.Width, bounds.Y)
                Case DrawAlignment.BottomLeft
                    anchorPoint = New PointF(bounds.X, bounds.Y + bounds.Height)
                Case DrawAlignment.BottomCenter
                    anchorPoint = New PointF(bounds.X + bounds.Width / 2, bounds.Y + bounds.Height)
                Case DrawAlignment.BottomRight
                    anchorPoint = New PointF(bounds.X + bounds.Width, bounds.Y + bounds.Height)
                Case DrawAlignment.MiddleLeft
                    anchorPoint = New PointF(bounds.X, bounds.Y + bounds.Height / 2)
                Case DrawAlignment.MiddleRight
                    anchorPoint = New PointF(bounds.X + bounds.Width, bounds.Y + bounds.Height / 2)
                Case Else
                    'No Alignment required
            End Select

            Dim moveVector As PointF = subtract(textLocation, anchorPoint)

            ' Translate so that the anchor point of the bounds is at the text location
            Using moveMatrix As Drawing2D.Matrix = New Drawing2D.Matrix
                moveMatrix.Translate(moveVector.X, moveVector.Y, Drawing2D.MatrixOrder.Append)
                gp.Transform(moveMatrix)
            End Using
            Using sb As SolidBrush = New SolidBrush(textColor)
                g.FillPath(sb, gp)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Names which point of the padded text bounds is pinned to the requested location.
    ''' </summary>
    Private Enum DrawAlignment
        MiddleCenter
        TopLeft
        TopCenter
        TopRight
        BottomLeft
        BottomCenter
        BottomRight
        MiddleLeft
        MiddleRight
    End Enum

    ''' <summary>
    ''' Fills an alternating pattern of one-unit blocks (one mm or one foot each) across the left
    ''' half, then the whole right half as one block. Blocks at r = 1, 3, 5 … (or 2, 4 … when the
    ''' half length is odd) start (r - 1) unit widths from the left edge. For example, a half length
    ''' of 6 ft fills the blocks starting at 0, 2 and 4 ft. Returns the filled rectangles with the
    ''' right half last.
    ''' </summary>
    Private Function drawGrid(g As Graphics, rect As RectangleF) As List(Of RectangleF)
        Dim halfWidth As Single = rect.Width / 2
        Dim rList As List(Of RectangleF) = New List(Of RectangleF)
        Using sbHolder As SolidBrush = New SolidBrush(Color.Black)
            'Draw scale display
            Dim halfLength As Double
            If Units = UnitType.Metric OrElse _project IsNot Nothing AndAlso Units = UnitType.Project AndAlso _project.Metric Then
                halfLength = Math.Round(Length.Convert(halfWidth * Scale / 100 _
                         , Length.Unit.Inches, Length.Unit.Millimeter))
            Else
                halfLength = Math.Round(Length.Convert(halfWidth * Scale / 100 _
                                                   , Length.Unit.Inches, Length.Unit.Feet))
            End If
            Dim unitLength As Double = rectLengthForPaper(1)
            Dim rectLength5 As Double = rectLengthForPaper(5)
            Dim rectLength10 As Double = rectLengthForPaper(10)
            Dim isOdd As Boolean = halfLength Mod 2 <> 0
            Dim start As Single = rect.Location.X
            Dim len As Single = CSng(unitLength)
            'One extra on left
            For r As Double = If(isOdd, 2, 1) To halfLength Step 2
                Dim rectangleSize As SizeF = New SizeF(unitLength, rect.Height)
                Dim rectPt As PointF = New PointF(start + (r - 1) * len, rect.Location.Y)
                Dim r2 As RectangleF = New RectangleF(rectPt, rectangleSize)
                rList.Add(r2)
                g.FillRectangle(sbHolder, r2)
            Next
            'Draw right 0
            Dim rectangleSizeR As SizeF = New SizeF(rect.Width / 2, rect.Height)
            Dim rectPtR As PointF = New PointF(rect.Location.X + rect.Width / 2, rect.Location.Y)
            Dim r23 As RectangleF = New RectangleF(rectPtR, rectangleSizeR)
            rList.Add(r23)
            g.FillRectangle(sbHolder, r23)
        End Using
        Return rList
    End Function

    ''' <summary>
    ''' Cuts the bar in half until a piece's rounded length in whole mm or feet is odd. Each even
    ''' piece keeps its right half and recurses on its left half. Example: a 16 ft bar gives 0-1,
    ''' 1-2, 2-4, 4-8 and 8-16 ft. Recursion stops at an odd or zero rounded length, and the list
    ''' always ends up with at least one piece.
    ''' </summary>
    Private Sub splitRectangle(rect As RectangleF, rectangleList As List(Of RectangleF))

        If True Then
            Dim divisions As Double
            ' Gives the real length of this piece in whole mm or feet. Math.Round defaults to
            ' banker's rounding, so 2.5 becomes 2 and 3.5 becomes 4, which decides whether a piece
            ' counts as odd.
            If Units = UnitType.Metric OrElse _project IsNot Nothing AndAlso Units = UnitType.Project AndAlso _project.Metric Then
                divisions = Math.Round(Length.Convert(rect.Width * Scale / 100 _
                         , Length.Unit.Inches, Length.Unit.Millimeter))
            Else
                divisions = Math.Round(Length.Convert(rect.Width * Scale / 100 _
                                                   , Length.Unit.Inches, Length.Unit.Feet))
            End If
            'If odd keep it at this level don't subdivide it
            '
            If divisions <> 0 AndAlso divisions Mod 2 = 0 Then
                ' Split
                '
                Dim rectTuple As Tuple(Of RectangleF, RectangleF) = halveRectangle(rect)

                ' Keep black
                '
                rectangleList.Add(rectTuple.Item2)

                ' Check right
                '
                splitRectangle(rectTuple.Item1, rectangleList)
            Else
                ' The sort runs at the last call of the recursion, after every piece has been
                ' added, so callers receive the pieces in left-to-right order.
                rectangleList.Add(rect)
                rectangleList.Sort(Function(left, right) left.Location.X.CompareTo(right.Location.X))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Item1 is the left half and Item2 the right half, each with the full height. splitRectangle
    ''' keeps Item2 and recurses on Item1.
    ''' </summary>
    Private Function halveRectangle(rectF As RectangleF) As Tuple(Of RectangleF, RectangleF)
        Dim rect1 As RectangleF = New RectangleF(New PointF(rectF.Location.X, rectF.Location.Y),
                                                 New SizeF(rectF.Width / 2, rectF.Height))
        Dim rect2 As RectangleF = New RectangleF(New PointF(rectF.Location.X + rectF.Size.Width / 2, rectF.Location.Y),
                                                 New SizeF(rectF.Width / 2, rectF.Height))

        Return New Tuple(Of RectangleF, RectangleF)(rect1, rect2)

    End Function

    ''' <summary>
    ''' Colours run from the right. The rightmost piece is filled black and the colours alternate
    ''' leftwards, so whether the leftmost piece is black depends on the count. Example: five pieces
    ''' fill indexes 4, 2 and 0, while two pieces fill only index 1. Unfilled pieces are left
    ''' unpainted inside the outline.
    ''' </summary>
    Private Function drawGridInternal(g As Graphics, rect As RectangleF) As List(Of RectangleF)
        Dim rectList As List(Of RectangleF) = New List(Of RectangleF)
        splitRectangle(rect, rectList)

        Using sbHolder As SolidBrush = New SolidBrush(Color.Black)
            'Assume black first error in book
            Dim fillBlack As Boolean = True
            For i As Integer = rectList.Count - 1 To 0 Step -1
                Dim nextRect As RectangleF = rectList(i)
                If fillBlack Then
                    g.FillRectangle(sbHolder, nextRect)
                End If
                fillBlack = Not fillBlack
            Next i
        End Using
        Return rectList
    End Function

    ''' <summary>
    ''' Reverse of the paper-to-real conversion. A real length in mm or feet becomes inches and then
    ''' paper units via × 100 / Scale. Example: 1 ft at Scale 48 is 12 × 100 / 48 = 25 paper units.
    ''' </summary>
    Private Function rectLengthForPaper(paperLength As Double) As Double
        Dim value As Double = 0
        ' AndAlso binds tighter than OrElse in Visual Basic, so this test without parentheses
        ' reads as "Metric, or Project with a project that is metric", the same as the
        ' parenthesised test in computeScaleDisplays.
        If Units = UnitType.Metric OrElse _project IsNot Nothing AndAlso Units = UnitType.Project AndAlso _project.Metric Then
            value = Length.Convert(paperLength, Length.Unit.Millimeter, Length.Unit.Inches)
        Else
            value = Length.Convert(paperLength, Length.Unit.Feet, Length.Unit.Inches)
        End If
        Return value * 100 / Scale
    End Function
    ''' <summary>
    ''' Forward conversion from paper units to real length. At Scale 48, 25 paper units give 25 × 48
    ''' / 100 = 12 in, which is 1 ft.
    ''' </summary>
    Private Function rectLength(itemLength As Double) As Double

        'Used to determine rect length
        If Units = UnitType.Metric OrElse _project IsNot Nothing AndAlso Units = UnitType.Project AndAlso _project.Metric Then
            Return Length.Convert(itemLength * Scale / 100, Length.Unit.Inches, Length.Unit.Millimeter)
        Else
            Return Length.Convert(itemLength * Scale / 100, Length.Unit.Inches, Length.Unit.Feet)
        End If

    End Function
    ''' <summary>
    ''' The bar is 15 high and as long as PopLength returns, centred both ways in the item's bounds.
    ''' It is outlined with a LINE_THICKNESS pen before any fill is drawn over it.
    ''' </summary>
    Private Function paintBackground(g As Graphics) As RectangleF
        Dim rect As RectangleF = New RectangleF(Location, Size)
        Dim barLength As Double = PopLength(Size.Width)
        Dim rectangleHolder As SizeF = New SizeF(CSng(barLength), 15)
        Dim rectanglePointHolder As PointF =
                New PointF(rect.X + rect.Width / 2 - rectangleHolder.Width / 2,
                           rect.Y + rect.Height / 2 - rectangleHolder.Height / 2)
        Dim barRectangle As RectangleF = New RectangleF(rectanglePointHolder, rectangleHolder)

        Using outlinePen As Pen = New Pen(Brushes.Black, LINE_THICKNESS) With {.DashStyle = Drawing2D.DashStyle.Solid}
            g.DrawSafeRectangle(outlinePen, barRectangle.X, barRectangle.Y, barRectangle.Width, barRectangle.Height)
        End Using
        Return barRectangle
    End Function


    ''' <summary>
    ''' Picks a bar length worth an even whole number of mm or feet, close to three quarters of
    ''' Size.Width. That length is turned into real units and rounded, an odd result is raised by
    ''' one, and the total is converted back to paper units. Example: width 300 at Scale 48 in feet
    ''' gives 225, which is 108 in = 9 ft; that is raised to 10 ft, so 120 × 100 / 48 = 250. A
    ''' non-zero even total lets splitRectangle halve the bar at least once.
    ''' </summary>
    Private Function PopLength(width As Double) As Double
        Dim rectLength As Double
        Dim divisionLength As Double

        Dim majorDivision As Double = 0.75 * Size.Width
        If Units = UnitType.Metric OrElse _project IsNot Nothing AndAlso Units = UnitType.Project AndAlso _project.Metric Then
            divisionLength = Math.Round(Length.Convert(majorDivision * Scale / 100, Length.Unit.Inches, Length.Unit.Millimeter))
            If (divisionLength Mod 2) = 1 Then
                divisionLength += 1
            End If
            rectLength = Length.Convert(divisionLength, Length.Unit.Millimeter, Length.Unit.Inches) * 100 / Scale
        Else
            divisionLength = Math.Round(Length.Convert(majorDivision * Scale / 100, Length.Unit.Inches, Length.Unit.Feet))
            If (divisionLength Mod 2) = 1 Then
                divisionLength += 1
            End If
            rectLength = Length.Convert(divisionLength, Length.Unit.Feet, Length.Unit.Inches) * 100 / Scale
        End If
        Return rectLength
    End Function

    Private Function rectangleCenter(rect As RectangleF) As PointF
        Return New PointF(rect.X + rect.Width / 2, rect.Y + rect.Height / 2)
    End Function

    ''' <summary>
    ''' Component-wise p0 minus p1. drawScaleText uses it to get the translation that carries the
    ''' anchor onto the text location.
    ''' </summary>
    Private Function subtract(p0 As PointF, p1 As PointF) As PointF
        Return New PointF(p0.X - p1.X, p0.Y - p1.Y)
    End Function

    ''' <summary>
    ''' The base fields are written first, then the format number 1 and this item's fields in a
    ''' fixed order: Scale, Font, Units as Integer, ScaleDisplayText, then the alignment as Integer.
    ''' Any reader of this data must follow the same order.
    ''' </summary>
    Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)

        Const currentVersion As Integer = 1

        ' The writer is not disposed, because disposing a BinaryWriter also closes outputStream.
        Dim bw As BinaryWriter = New BinaryWriter(outputStream)
        bw.Write(currentVersion)

        bw.Write(Scale)
        bw.Write(Font)
        bw.Write(CInt(Units))
        ' BinaryWriter.Write(String) throws ArgumentNullException on Nothing, so ScaleDisplayText
        ' must be set before saving.
        bw.Write(ScaleDisplayText)
        bw.Write(CInt(ScaleDisplayAlignment))
    End Sub

    ''' <summary>
    ''' Display name of this item type, read from resources.
    ''' </summary>
    Public Overrides ReadOnly Property ItemName() As String
        Get
            Return UI_Strings.str_Drawing_Scale1
        End Get
    End Property

#End Region   ' Public Interface

End Class
