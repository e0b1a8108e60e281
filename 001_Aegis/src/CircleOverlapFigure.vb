' Draws a scaled diagram of a blasthole and its neighbouring holes, showing how their circles
' overlap along the spacing and burden directions, with dimension lines, distances and overlap
' values as labels. Callers set the true radius, spacing, burden and overlap values through
' UpdateValues or the properties. Any change that affects geometry runs setActualDimensions, which
' converts the values into pixel sizes and repaints, while label-only changes just repaint. The
' Paint handler then draws either the scaled figure or, when no usable diameter was derived, a
' placeholder of touching circles. Both paths share drawBlasthole, which places the circles with
' the nested circleOverlap type and draws labelled dimension lines through drawLine.
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports CalteNor
Imports System.ComponentModel
Imports calmeZo.Utilities.Extensions.SystemGraphics

Partial Public Class CircleOverlapFigure
    Implements IDisplayDecimals

#Region "Constants"

    Public Const PI_STAGGERED As String = "Staggered"

#End Region

#Region "Fields"

    ''' <summary>
    ''' Pixel sizes derived by setActualDimensions from the true values; a _actualHoleDiameter below
    ''' 1 makes Paint draw the placeholder instead of the scaled figure.
    ''' </summary>
    Private _actualHoleDiameter As Integer
    Private _actualSpacing As Integer
    Private _actualBurden As Integer
    Private _actualWidth As Integer
    Private _actualHeight As Integer

    Private _staggered As Boolean
    Private _singleAxisMode As Boolean

    ''' <summary>
    ''' Values as supplied by the caller, before scaling; radius, spacing and burden drive the
    ''' geometry, while the two overlaps only feed labels.
    ''' </summary>
    Private _trueRadius As Double

    Public Const PI_TRUE_RADIUS As String = "TrueRadius"
    Private _trueSpacing As Double

    Public Const PI_TRUE_SPACING As String = "TrueSpacing"
    Private _trueBurden As Double

    Public Const PI_TRUE_BURDEN As String = "TrueBurden"
    Private _spacingOverlap As Double

    Public Const PI_SPACING_OVERLAP As String = "SpacingOverlap"
    Private _burdenOverlap As Double

    Public Const PI_BURDEN_OVERLAP As String = "BurdenOverlap"

    ''' <summary>
    ''' Decimal display settings from IDisplayDecimals; changing them only repaints.
    ''' </summary>
    Private _displayedDigits As Integer

    Public Const PI_DISPLAYED_DIGITS As String = "DisplayedDigits"
    Private _displayTrailingZeros As Boolean

    Public Const PI_DISPLAY_TRAILING_ZEROS As String = "DecimalDigits"
    Private _lengthTargetUnit As Length.Unit

    Public Const PI_LENGTH_TARGET_UNIT As String = "LengthTargetUnit"
    Private _percentTargetUnit As Percent.Unit

    Public Const PI_PERCENT_TARGET_UNIT As String = "PercentTargetUnit"

#End Region

#Region "Public methods"

    ''' <summary>
    ''' Update the figure with the provided values.
    ''' </summary>
    Public Sub UpdateValues(ByVal radius As Double, ByVal spacing As Double, ByVal burden As Double, ByVal spacingOverlap As Double, ByVal burdenOverlap As Double)
        ' All five fields are written directly, bypassing the property setters, so the layout is
        ' recalculated and repainted once instead of once per changed value.
        _trueRadius = radius
        _trueSpacing = spacing
        _trueBurden = burden
        _spacingOverlap = spacingOverlap
        _burdenOverlap = burdenOverlap
        setActualDimensions()
    End Sub

    ''' <summary>
    ''' Clears the drawing by resetting the properties and redrawing.
    ''' </summary>
    Public Sub Clear()
        ' A zero radius makes setActualDimensions set the diameter to 0, so the next paint draws
        ' the placeholder figure.
        _trueRadius = 0
        _trueSpacing = 0
        _trueBurden = 0
        _spacingOverlap = 0
        _burdenOverlap = 0
        setActualDimensions()
    End Sub

#End Region

#Region "Properties"

    <DefaultValue(False)>
    Public Property Staggered As Boolean
        Set(value As Boolean)
            ' Only a real change triggers a relayout; Staggered moves the burden neighbour in
            ' drawBlasthole.
            If value <> _staggered Then
                _staggered = value
                setActualDimensions()
            End If
        End Set
        Get
            Return _staggered
        End Get
    End Property

    <DefaultValue(False)>
    Public Property SingleAxisMode As Boolean
        Set(value As Boolean)
            If value <> _singleAxisMode Then
                _singleAxisMode = value
                setActualDimensions()
            End If
        End Set
        Get
            Return _singleAxisMode
        End Get
    End Property

    Private Property Margin As Integer

    Private Property TextHeight As Integer

    <DefaultValue(0)>
    Public Property TrueRadius As Double
        Set(value As Double)
            ' NaN never equals itself, so assigning NaN always passes this check and reaches
            ' setActualDimensions, which treats a NaN radius as no figure.
            If _trueRadius <> value Then
                _trueRadius = value
                setActualDimensions()
            End If
        End Set
        Get
            Return _trueRadius
        End Get
    End Property

    <DefaultValue(0)>
    Public Property TrueSpacing As Double
        Set(value As Double)
            If _trueSpacing <> value Then
                _trueSpacing = value
                setActualDimensions()
            End If
        End Set
        Get
            Return _trueSpacing
        End Get
    End Property

    <DefaultValue(0)>
    Public Property TrueBurden As Double
        Set(value As Double)
            If _trueBurden <> value Then
                _trueBurden = value
                setActualDimensions()
            End If
        End Set
        Get
            Return _trueBurden
        End Get
    End Property

    <DefaultValue(0)>
    Public Property SpacingOverlap As Double
        Set(value As Double)
            ' Overlaps only appear in labels, so a repaint is enough and the dimensions are not
            ' recomputed.
            If _spacingOverlap <> value Then
                _spacingOverlap = value
                Refresh()
            End If
        End Set
        Get
            Return _spacingOverlap
        End Get
    End Property

    <DefaultValue(0)>
    Public Property BurdenOverlap As Double
        Set(value As Double)
            If _burdenOverlap <> value Then
                _burdenOverlap = value
                Refresh()
            End If
        End Set
        Get
            Return _burdenOverlap
        End Get
    End Property

#End Region

#Region "Implementation of IDisplayDecimals"

    Public Property DisplayedDigits As Integer Implements IDisplayDecimals.DisplayedDigits
        Set(ByVal value As Integer)
            If _displayedDigits <> value Then
                _displayedDigits = value
                Refresh()
            End If
        End Set
        Get
            Return _displayedDigits
        End Get
    End Property

    Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
        Set(ByVal value As Boolean)
            If value <> _displayTrailingZeros Then
                _displayTrailingZeros = value
                Refresh()
            End If
        End Set
        Get
            Return _displayTrailingZeros
        End Get
    End Property

#End Region

#Region "Display units"

    <DefaultValue(1)>
    Public Property LengthTargetUnit As Integer
        Set(value As Integer)
            ' Exposed as an Integer and cast to Length.Unit; the stored enum is compared as an
            ' integer, so setting the same unit again does nothing.
            If CInt(_lengthTargetUnit) <> value Then
                _lengthTargetUnit = CType(value, Length.Unit)
                Refresh()
            End If
        End Set
        Get
            Return CInt(_lengthTargetUnit)
        End Get
    End Property

    <DefaultValue(0)>
    Public Property PercentTargetUnit As Integer
        Set(value As Integer)
            If CInt(_percentTargetUnit) <> value Then
                _percentTargetUnit = CType(value, Percent.Unit)
                Refresh()
            End If
        End Set
        Get
            Return CInt(_percentTargetUnit)
        End Get
    End Property

#End Region

#Region "Private methods"

    ''' <summary>
    ''' Gets the maximum diameter the blasthole may have.
    ''' </summary>
    ''' <returns></returns>
    Private Function getMaxCircleDiameter() As Integer
        ' Takes a quarter of the smaller drawable side after the margin, using integer division.
        ' Example: 400 by 300 pixels with a margin of 42 gives min(358 \ 4, 258 \ 4) = min(89, 64)
        ' = 64.
        Return Math.Min((Width - Margin) \ 4, (Height - Margin) \ 4)
    End Function

    Private Sub setActualDimensions()
        ' Margin is recomputed from the current font on every call, so a font change takes effect
        ' at the next recalculation; a FontHeight of 12 gives 42.
        Margin = Convert.ToInt32(FontHeight * 3.5)
        ' NaN is tested explicitly because NaN <= 0 is False; the early return also guarantees a
        ' positive TrueRadius for the divisions below.
        If TrueRadius <= 0 OrElse Double.IsNaN(TrueRadius) Then
            _actualHoleDiameter = 0
            Refresh()
            Return
        End If

        ' An infinite radius, or a NaN or infinite spacing or burden, leaves the diameter at 0 so
        ' the placeholder is drawn; the pixel offsets keep their previous values, which the
        ' placeholder path does not read.
        If Not Double.IsInfinity(TrueRadius) AndAlso Not Double.IsNaN(TrueSpacing) AndAlso Not Double.IsInfinity(TrueSpacing) AndAlso Not Double.IsNaN(TrueBurden) AndAlso Not Double.IsInfinity(TrueBurden) Then
            Dim maxCircleDiameter As Integer = getMaxCircleDiameter()
            ' When both distances are at most the diameter, the circles overlap in both directions
            ' and the hole uses nearly the whole cell; otherwise the larger distance sets the
            ' scale so the neighbour still fits. Example: max 64, radius 0.05, spacing 0.2 and
            ' burden 0.15 take the last branch: 256 / (2 + 4) = 42.67, rounded to 43.
            If TrueSpacing <= 2 * TrueRadius AndAlso TrueBurden <= 2 * TrueRadius Then
                _actualHoleDiameter = maxCircleDiameter - TextHeight * 2
            ElseIf TrueBurden > TrueSpacing Then
                _actualHoleDiameter = Convert.ToInt32((maxCircleDiameter * 4) / (2 + TrueBurden / TrueRadius))
            Else
                _actualHoleDiameter = Convert.ToInt32((maxCircleDiameter * 4) / (2 + TrueSpacing / TrueRadius))
            End If
            ' Each offset is the pixel diameter times a distance over the radius. Continuing the
            ' example: _actualSpacing = 43 × 0.15 / 0.05 = 129 from the burden, and _actualBurden
            ' = 43 × 0.2 / 0.05 = 172 from the spacing; drawBlasthole_overlapped passes
            ' _actualBurden as the vertical offset and _actualSpacing as the horizontal one.
            _actualSpacing = Convert.ToInt32((_actualHoleDiameter * TrueBurden) / TrueRadius)
            _actualBurden = Convert.ToInt32((_actualHoleDiameter * TrueSpacing) / TrueRadius)
        Else
            _actualHoleDiameter = 0
        End If

        Refresh()
    End Sub

    ''' <summary>
    ''' Draws the reference hole at (x, y), a neighbour spacingOffset pixels above it and, unless
    ''' SingleAxisMode is set, a neighbour burdenOffset pixels to the right. Each neighbour is
    ''' joined to the reference by a labelled dimension line and an overlap label between the
    ''' centres. The brushes and pen remain owned by the caller.
    ''' </summary>
    Private Sub drawBlasthole(g As Graphics, brushB As Brush, brushS As Brush, pen As Pen, x As Integer, y As Integer,
                      diameter As Integer, markerSize As Integer, spacingOffset As Integer, burdenOffset As Integer,
                      strSpacing As String, strSpacingOverlap As String, strBurden As String, strBurdenOverlap As String)

        Dim origin As CircleOverlapFigure.circleOverlap
        Dim spacing, burden As CircleOverlapFigure.circleOverlap
        Dim burdenY As Integer

        ' These settings are applied to g itself, so they stay in effect for everything drawn on
        ' it afterwards during this paint.
        g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.AntiAlias
        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality

        origin = New circleOverlap(brushB, pen, x, y, diameter, markerSize)
        origin.drawAt(g)
        spacing = New circleOverlap(brushS, pen, x, y - spacingOffset, diameter, markerSize)
        spacing.drawAt(g)

        ' draw the spacing dimension line
        drawLine(g, pen, GDIHelper.TextAlignmentOptions.Vertical, Margin - Me.FontHeight, origin.center, spacing.center, strSpacing, My.Resources.UI_Strings.str_Spacing)
        ' The overlap value is placed along the line joining the two centres, not on the dimension
        ' line at x = Margin - FontHeight.
        GDIHelper.DrawTextAlongLine(g, New PointF() {origin.center, spacing.center}, strSpacingOverlap, Font, 0, GDIHelper.TextAlignmentOptions.Horizontal, Nothing, 0)

        ' Resets the clip to an infinite region so later drawing is not limited by any clip set on
        ' g.
        g.ResetClip()

        ' Single-axis mode stops after the spacing pair, so no burden neighbour or burden labels
        ' are drawn.
        If SingleAxisMode Then Return

        ' A staggered pattern raises the burden neighbour by half the spacing offset (integer
        ' division), placing it between rows; otherwise it sits level with the reference hole.
        If Staggered Then
            burdenY = y - spacingOffset \ 2
        Else
            burdenY = y
        End If
        burden = New circleOverlap(brushS, pen, x + burdenOffset, burdenY, diameter, markerSize)
        burden.drawAt(g)

        ' draw the burden dimension line
        drawLine(g, pen, GDIHelper.TextAlignmentOptions.Horizontal, Me.Height - Margin + Me.FontHeight, origin.center, burden.center, strBurden, My.Resources.UI_Strings.str_Burden)
        GDIHelper.DrawTextAlongLine(g, New PointF() {origin.center, burden.center}, strBurdenOverlap, Font, 0, GDIHelper.TextAlignmentOptions.Horizontal, Nothing, 0)

        g.ResetClip()
    End Sub

    ''' <summary>
    ''' Draws the figure with the current values and their labels.
    ''' </summary>
    ''' <param name="g"></param>
    Private Sub drawBlasthole_overlapped(g As Graphics)
        Dim numberFormat As String
        Dim strSpacing, strBurden, strBurdenOverlap, strSpacingOverlap As String
        Dim value As Double
        Dim x, y, diameter, markerSize As Integer

        ' The format arguments are a run of _displayedDigits characters, '0' when trailing zeros
        ' are shown and '#' otherwise; a negative digit count makes the String constructor throw.
        numberFormat = String.Format("", New String(If(_displayTrailingZeros, "0"c, "#"c), _displayedDigits))
        ' Stored lengths and percentages are treated as metres and fractions and converted to the
        ' chosen display unit.
        value = Length.Convert(_trueSpacing, Length.Unit.Meter, _lengthTargetUnit)
        strSpacing = String.Format("", value.ToString(numberFormat), Length.getName(_lengthTargetUnit))
        value = Length.Convert(_trueBurden, Length.Unit.Meter, _lengthTargetUnit)
        strBurden = String.Format("", value.ToString(numberFormat), Length.getName(_lengthTargetUnit))
        value = Percent.Convert(_burdenOverlap, Percent.Unit.Fraction, _percentTargetUnit)
        strBurdenOverlap = String.Format("", value.ToString(numberFormat), Percent.getName(_percentTargetUnit))
        value = Percent.Convert(_spacingOverlap, Percent.Unit.Fraction, _percentTargetUnit)
        strSpacingOverlap = String.Format("", value.ToString(numberFormat), Percent.getName(_percentTargetUnit))

        ' The reference hole sits one vertical offset below TextHeight, so the spacing neighbour
        ' drawn above it starts at TextHeight; x leaves room left of the holes for the vertical
        ' dimension line at Margin - FontHeight.
        y = TextHeight + _actualBurden
        x = TextHeight + Margin
        ' Doubling makes _actualHoleDiameter act as a pixel radius. With the example's 43 and a
        ' TextHeight of 0, this gives an 86-pixel circle against a 172-pixel offset, matching
        ' spacing = 4 × radius.
        diameter = (_actualHoleDiameter - TextHeight) * 2
        markerSize = 4

        ' Translucent fills keep overlapping areas visible; the green brush marks the reference
        ' hole and the grey one its neighbours.
        Using brushB As New SolidBrush(Color.FromArgb(20, Color.SpringGreen)),
              brushS As New SolidBrush(Color.FromArgb(15, Color.Black)),
              pen As New Pen(Color.FromArgb(80, Color.Black))
            drawBlasthole(g, brushB, brushS, pen, x, y, diameter, markerSize,
                          _actualBurden, _actualSpacing, strSpacing, strSpacingOverlap, strBurden, strBurdenOverlap)
        End Using
    End Sub

    ''' <summary>
    ''' Draws the figure without values, using the largest circles that fit.
    ''' </summary>
    ''' <param name="g"></param>
    Private Sub drawNoneCircle(g As Graphics)
        ' The placeholder uses the largest circle the control allows and passes that diameter as
        ' both offsets, so the neighbours' bounding squares touch the reference one. The value
        ' texts are empty, but the Spacing and Burden captions still appear.
        Dim brushS As New SolidBrush(Color.FromArgb(15, Color.Black))
        Dim brushB As New SolidBrush(Color.FromArgb(20, Color.SpringGreen))
        Dim pen As New Pen(Color.FromArgb(80, Color.Black))
        Dim markerSize As Integer = 4
        Dim diameter As Integer = (getMaxCircleDiameter() - TextHeight) * 2
        Dim y As Integer = TextHeight + diameter
        Dim x As Integer = TextHeight + Margin

        ' Try/Finally disposes the GDI objects even if drawing throws, the same guarantee the
        ' Using block gives in drawBlasthole_overlapped.
        Try
            drawBlasthole(g, brushB, brushS, pen, x, y, diameter, markerSize, diameter, diameter,
                          String.Empty, String.Empty, String.Empty, String.Empty)
        Finally
            brushS.Dispose()
            brushB.Dispose()
            pen.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Draws a dimension line parallel to one axis at the given position, spanning p1's to p2's
    ''' coordinate on the other axis. It puts the value text and caption along the line and joins
    ''' its ends back to p1 and p2 with extension lines.
    ''' </summary>
    Private Sub drawLine(g As Graphics, pen As Pen, alignment As GDIHelper.TextAlignmentOptions, position As Integer,
                         p1 As PointF, p2 As PointF, text As String, label As String)
        Dim lineStart, lineEnd, textEnd As PointF
        Dim offset As Integer

        If alignment = GDIHelper.TextAlignmentOptions.Vertical Then
            lineStart = New PointF(position, p1.Y)
            lineEnd = New PointF(position, p2.Y)
            ' The text end is moved one pixel further toward the neighbour (up for vertical, right
            ' for horizontal) so the text direction stays defined even when both centres coincide.
            textEnd = New PointF(lineEnd.X, lineEnd.Y - 1)
        Else
            lineStart = New PointF(p1.X, position)
            lineEnd = New PointF(p2.X, position)
            textEnd = New PointF(lineEnd.X + 1, lineEnd.Y)
        End If

        ' The caption is offset two font heights from the line, positive for the vertical line and
        ' negative for the horizontal one, so it does not overlap the value text drawn at offset
        ' 0.
        offset = If(alignment = GDIHelper.TextAlignmentOptions.Vertical, 2 * Me.FontHeight, -2 * Me.FontHeight)
        ' Empty value text, as passed by the placeholder, is skipped, but the caption is always
        ' drawn.
        If Not String.IsNullOrEmpty(text) Then
            GDIHelper.DrawTextAlongLine(g, New PointF() {lineStart, textEnd}, text, Font, 0, GDIHelper.TextAlignmentOptions.Horizontal, Nothing, 0)
        End If
        GDIHelper.DrawTextAlongLine(g, New PointF() {lineStart, textEnd}, label, Font, offset, alignment, Nothing, 0)

        ' The dimension line is drawn before the clip reset, and the two extension lines to the
        ' centres after it.
        g.DrawSafeLine(pen, lineStart, lineEnd)
        g.ResetClip()
        g.DrawSafeLine(pen, lineStart, p1)
        g.DrawSafeLine(pen, lineEnd, p2)
    End Sub

#End Region

#Region "Event handlers"

    ''' <summary>
    ''' A location change reruns the full layout, which also recomputes Margin and repaints.
    ''' </summary>
    Private Sub BlastholeFigure_LocationChanged(sender As Object, e As EventArgs)
        setActualDimensions()
    End Sub

    Private Sub BlastholeFigure_Paint(sender As Object, e As PaintEventArgs)
        ' Diameters below 1 pixel, including the 0 set for missing or invalid values, fall back to
        ' the placeholder.
        If _actualHoleDiameter >= 1 Then
            drawBlasthole_overlapped(e.Graphics)
        Else
            drawNoneCircle(e.Graphics)
        End If
    End Sub

#End Region

#Region "Nested types"

    Partial Private Class circleOverlap
        ''' <summary>
        ''' Brush and pen are borrowed from the caller and are not disposed here.
        ''' </summary>
        Private _brush As Brush
        Private _pen As Pen
        Private _x As Integer
        Private _y As Integer
        Private _diameter As Integer
        Private _markerSize As Integer

        ''' <summary>A circle of the given diameter whose bounding square starts at (x, y), with a centre marker.</summary>
        Public Sub New(brush As Brush, pen As Pen, x As Integer, y As Integer, diameter As Integer, markerSize As Integer)
            _brush = brush
            _pen = pen
            _x = x
            _y = y
            _diameter = diameter
            _markerSize = markerSize
        End Sub

        Public ReadOnly Property center As PointF
            Get
                ' Integer division rounds the half-diameter down, so for an odd diameter the
                ' centre sits half a pixel up and left of the true centre.
                Return New PointF(_x + _diameter \ 2, _y + _diameter \ 2)
            End Get
        End Property

        Public Sub drawAt(g As Graphics)
            Dim halfMarker As Integer = _markerSize \ 2
            Dim halfDiameter As Integer = _diameter \ 2

            ' The outline is drawn before the translucent fill, so the fill tints over it; the
            ' marker square is centred on the same rounded point that center returns.
            g.DrawSafeEllipse(_pen, CSng(_x), CSng(_y), CSng(_diameter), CSng(_diameter))
            g.FillEllipse(_brush, _x, _y, _diameter, _diameter)
            g.FillRectangle(Brushes.Black, _x + halfDiameter - halfMarker, _y + halfDiameter - halfMarker, _markerSize, _markerSize)
        End Sub
    End Class

#End Region

End Class
