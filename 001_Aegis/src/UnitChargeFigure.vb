' Draws a charge-geometry diagram on a control. The horizontal leg scales with the wave velocity
' (TruePwave) and the vertical leg with the detonation velocity (TrueVOD), with a cylinder gauge
' for the unit charge and labels for burden, charge length and the sonic state. The setters for
' the velocities, the tolerance, the burden and the charge length all call
' UpdateClearanceAndCharge, which turns the true values into the pixel fields _pwave, _vod and
' _clearance and repaints. PlayOrPause steps AnimationTime from 0 to 100 on a timer: the axes grow
' with it, the sonic band fades in near the end, and PlaybackEnded is raised when it finishes.
' When either velocity is missing, non-positive or NaN, the paint path shows a fixed placeholder
' figure instead.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports UUBase.Common.Math.Units
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports CalteNor

Public Class UnitChargeFigure
    Implements INotifyPropertyChanged, IDisplayDecimals

    ''' <summary>
    ''' Pixel length of the wave-velocity leg, set only by UpdateClearanceAndCharge; a value below 1
    ''' makes the paint handler show the placeholder figure.
    ''' </summary>
    Private _pwave As Integer
    ''' <summary>
    ''' Pixel length of the detonation-velocity leg, scaled by the same ratio as _pwave so the two
    ''' keep the true velocity proportion.
    ''' </summary>
    Private _vod As Integer
    ''' <summary>
    ''' Half-width in pixels of the sonic band drawn around the diagonal: AcceptableSonicDifference
    ''' times the longer of the two legs.
    ''' </summary>
    Private _clearance As Integer
    ''' <summary>
    ''' Created lazily by PlayOrPause; while it is Nothing, Playing is False.
    ''' </summary>
    Private Timer1 As Timer
    ''' <summary>
    ''' Raised by the first timer tick that finds AnimationTime at 100 or more, after the timer has
    ''' been stopped.
    ''' </summary>
    Public Event PlaybackEnded(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Layout offsets in pixels: FigureTop moves the figure down, FigureBottom and SideMargin
    ''' shrink the space in MaxGraphicalContentDiameter, and FigurePwaveLeft is added to SideMargin
    ''' for the figure's left edge.
    ''' </summary>
    Private Property FigureTop As Integer
    Private Property FigureBottom As Integer
    Private Property SideMargin As Integer
    Private Property FigurePwaveLeft As Integer

#Region " Instance Properties "
    ''' <summary>
    ''' False once paused through PlayOrPause, even though AnimationTime keeps its value for
    ''' resuming.
    ''' </summary>
    Public ReadOnly Property Playing As Boolean
        Get
            Return Timer1 IsNot Nothing AndAlso Timer1.Enabled
        End Get
    End Property
#End Region

#Region " Property Accessors "

    ''' <summary>
    ''' Progress of the drawing animation, in percent
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(100)>
    Public Property AnimationTime() As Double
        Get
            Return _animationTime
        End Get
        Set(ByVal value As Double)
            ' Only a repaint is needed, because DrawFigure derives the animated leg lengths from
            ' this value at paint time.
            If _animationTime = value Then Exit Property
            _animationTime = value
            Me.Refresh()
            OnPropertyChanged(PI_ANIMATION_TIME)
        End Set
    End Property
    ''' <summary>
    ''' Property name reported through PropertyChanged by the setter above; the other PI_ constants
    ''' follow the same pattern.
    ''' </summary>
    Public Const PI_ANIMATION_TIME As String = "AnimationTime"
    Private _animationTime As Double


    ''' <summary>
    ''' The true PWAVE that will be used to determine if this PWAVE/VOD will produce
    ''' sonic or subsonic conditions. This allows the unit Charge Figure to display
    ''' with a proper ratio regardless of content scale factor DPI issues etc.
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(0)>
    Public Property TruePwave() As Double
        Get
            Return _truePwave
        End Get
        Set(ByVal value As Double)
            If _truePwave = value Then Exit Property
            _truePwave = value
            ' Any change rescales both legs, because the larger of TruePwave and TrueVOD decides
            ' which leg fills the available space.
            UpdateClearanceAndCharge()

            OnPropertyChanged(PI_TRUE_PWAVE)
        End Set
    End Property
    Public Const PI_TRUE_PWAVE As String = "TruePwave"
    Private _truePwave As Double

    ''' <summary>
    ''' The true VOD that will be used for all calculations about the unit charge figure
    ''' This allows the unit Charge Figure to display with a proper ratio regardless of 
    ''' content scale factor DPI issues etc.
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(0)>
    Public Property TrueVOD() As Double
        Get
            Return _trueVOD
        End Get
        Set(ByVal value As Double)
            If _trueVOD = value Then Exit Property
            _trueVOD = value
            UpdateClearanceAndCharge()
            OnPropertyChanged(PI_TRUE_VOD)
        End Set
    End Property
    Public Const PI_TRUE_VOD As String = "TrueVOD"
    Private _trueVOD As Double


    ''' <summary>
    ''' Specification of how close to C the vod and pwave need to be in order for the
    ''' unit charge figure to consider this to be a sonic explosive. The value is
    ''' the % difference
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(0.05)>
    Public Property AcceptableSonicDifference() As Double
        Get
            Return _acceptableSonicDifference
        End Get
        Set(ByVal value As Double)
            If _acceptableSonicDifference = value Then Exit Property
            _acceptableSonicDifference = value
            ' The tolerance sets both the band width and the supersonic/subsonic decision in
            ' DrawFigure, so the pixel fields are recomputed.
            UpdateClearanceAndCharge()
            OnPropertyChanged(PI_ACCEPTABLE_SONIC_DIFFERENCE)
        End Set
    End Property
        Public Const PI_ACCEPTABLE_SONIC_DIFFERENCE As String = "AcceptableSonicDifference"
    Private _acceptableSonicDifference As Double

    ''' <summary>
    ''' Specification for the number of decimals to display in the labels that show
    ''' the lengths. This value is represented as the number of Number signs
    ''' placed in the decimals part of the format displayed for this value
    ''' </summary>
    Public Property DisplayedDigits() As Integer Implements IDisplayDecimals.DisplayedDigits
        Get
            Return _displayedDigits
        End Get
        Set(ByVal value As Integer)
            If _displayedDigits = value Then Exit Property
            _displayedDigits = value
            ' Affects only the label format built in DrawFigure, so a repaint is enough.
            Me.Refresh()
            OnPropertyChanged(PI_DISPLAYED_DIGITS)
        End Set
    End Property
        Public Const PI_DISPLAYED_DIGITS As String = "DisplayedDigits"
    Private _displayedDigits As Integer

    ''' <summary>
    ''' Flag that indicates if the decimal places are always displayed, including
    ''' trailing zeros.
    ''' </summary>
    Public Property DisplayTrailingZeros() As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
        Get
            Return _displayTrailingZeros
        End Get
        Set(ByVal value As Boolean)
            If value = _displayTrailingZeros Then Exit Property
            _displayTrailingZeros = value
            Me.Refresh()
            OnPropertyChanged(PI_DISPLAY_TRAILING_ZEROS)
        End Set
    End Property
        Public Const PI_DISPLAY_TRAILING_ZEROS As String = "DisplayTrailingZeros"
    Private _displayTrailingZeros As Boolean


    ''' <summary>
    ''' Length of the burden
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(0)>
    Public Property Burden() As Double
        Get
            Return _burden
        End Get
        Set(ByVal value As Double)
            If _Burden = value Then Exit Property
            _burden = value
            ' Burden only feeds a label, but this path also repaints through
            ' UpdateClearanceAndCharge.
            UpdateClearanceAndCharge()
            OnPropertyChanged(PI_BURDEN)
        End Set
    End Property
        Public Const PI_BURDEN As String = "Burden"
    Private _burden As Double

    ''' <summary>
    ''' Length of the unit charge
    ''' </summary>
    ''' <remarks></remarks>
    <DefaultValue(0)>
    Public Property UnitChargeLength() As Double
        Get
            Return _unitChargeLength
        End Get
        Set(ByVal value As Double)
            If _unitChargeLength = value Then Exit Property
            _unitChargeLength = value
            UpdateClearanceAndCharge()
            OnPropertyChanged(PI_UNIT_CHARGE_LENGTH)
        End Set
    End Property
    Public Const PI_UNIT_CHARGE_LENGTH As String = "UnitChargeLength"
    Private _unitChargeLength As Double


    ''' <summary>
    ''' Specification of units for length values
    ''' </summary>
    <DefaultValue(1)>
    Public Property LengthTargetUnit() As Integer
        Get
            Return _lengthTargetUnit
        End Get
        Set(ByVal value As Integer)
            If _lengthTargetUnit = value Then Exit Property
            _lengthTargetUnit = value
            ' The unit is applied only when labels are formatted at paint time; the stored lengths
            ' are always converted from meters.
            Me.Refresh()
            OnPropertyChanged(PI_LENGTH_TARGET_UNIT)
        End Set
    End Property
    Public Const PI_LENGTH_TARGET_UNIT As String = "LengthTargetUnit"
    ''' <summary>
    ''' Display unit only; Burden and UnitChargeLength are read as meters when converted for the
    ''' labels.
    ''' </summary>
    Private _lengthTargetUnit As Length.Unit = Length.Unit.Meter


    ''' <summary>
    ''' Specification of units for percent values
    ''' </summary>
    <DefaultValue(0)>
    Public Property PercentTargetUnit() As Integer
        Get
            Return _percentTargetUnit
        End Get
        Set(ByVal value As Integer)
            If (_percentTargetUnit = value) Then Exit Property
            _percentTargetUnit = value
            Me.Refresh()
            OnPropertyChanged(PI_PERCENT_TARGET_UNIT)
        End Set
    End Property
        Public Const PI_PERCENT_TARGET_UNIT As String = "PercentTargetUnit"
    Private _percentTargetUnit As Percent.Unit = Percent.Unit.Percent

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' Side of the largest square the figure may occupy. Example: Height 300, FigureTop 20,
    ''' FigureBottom 30 gives 240; Width 400, SideMargin 60 gives 330; the result is 240. It can be
    ''' zero or negative on a small control.
    ''' </summary>
    Private Function MaxGraphicalContentDiameter() As Integer
        Dim margin As Integer = 10
        Dim maxHeight As Integer = Me.Height - FigureTop - FigureBottom - margin
        Dim maxWidth As Integer = Me.Width - SideMargin - margin
        Return Math.Min(maxHeight, maxWidth)
    End Function
    ''' <summary>
    ''' Fits the longer true velocity to the available diameter and scales the shorter one by the
    ''' same ratio. Example: TruePwave 3000, TrueVOD 4500, diameter 200 gives _vod 200, ratio
    ''' 200/4500, and _pwave 133 (133.33 rounded by Convert.ToInt32). The size comes from the
    ''' current control dimensions, so it is fixed until this runs again.
    ''' </summary>
    Private Sub UpdateClearanceAndCharge()
        Dim maxDiameter As Integer = MaxGraphicalContentDiameter()
        Dim ratio As Double = 0
        ' NaN fails every comparison, so it is tested explicitly; zeroing all three fields sends
        ' painting to the placeholder.
        If TruePwave <= 0 OrElse TrueVOD <= 0 OrElse Double.IsNaN(TruePwave) OrElse Double.IsNaN(TrueVOD) Then
            _pwave = 0
            _vod = 0
            _clearance = 0
        Else
            ' Equal velocities take this branch, so the band width is then based on _pwave.
            If TruePwave >= TrueVOD Then
                _pwave = maxDiameter
                ratio = _pwave / TruePwave
                _vod = Convert.ToInt32(TrueVOD * ratio)
                ' With a tolerance of 0.05 and a 200 pixel leg, the band is 10 pixels on each side
                ' of the diagonal.
                _clearance = Convert.ToInt32(AcceptableSonicDifference * _pwave)
            ElseIf TruePwave < TrueVOD Then
                _vod = maxDiameter
                ratio = _vod / TrueVOD
                _pwave = Convert.ToInt32(TruePwave * ratio)
                _clearance = Convert.ToInt32(AcceptableSonicDifference * _vod)
            End If

        End If

        ' Runs on every path, including the zeroed one, so the placeholder replaces a stale
        ' figure.
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Matches the Paint handler signature. A _pwave below 1, from invalid input or a diameter that
    ''' is not positive, goes straight to the placeholder.
    ''' </summary>
    Private Sub PaintHandler(sender As Object, e As PaintEventArgs)
        If _pwave < 1 Then
            DrawFigureDepletedExplosive(e.Graphics)
        Else
            RenderFigure(e.Graphics)
        End If
    End Sub

    ''' <summary>
    ''' Also checks _vod, since a tiny VOD can scale to zero pixels while _pwave is positive.
    ''' </summary>
    Private Sub RenderFigure(ByVal g As Graphics)
        If _pwave > 0 AndAlso _vod > 0 Then
            DrawFigure(g)
        Else
            DrawFigureDepletedExplosive(g)
        End If
    End Sub

    ''' <summary>
    ''' Draws the full figure with the origin at the right angle: the wave leg runs along x to
    ''' _pwave and the detonation leg along y to _vod. The burden line sits at the larger of the
    ''' two, and the free face is the vertical at x = _pwave.
    ''' </summary>
    Private Sub DrawFigure(ByVal g As Graphics)
        Dim drawingBrush As SolidBrush = New SolidBrush(Color.White)
        Dim fadeBrush As SolidBrush = New SolidBrush(Color.FromArgb(70, Color.SpringGreen))
        Dim pwavePen As Pen = New Pen(Color.FromArgb(90, Color.Black), 3)
        Dim vodPen As Pen = New Pen(Color.Black, 3)
        Dim vodFacePen As Pen = New Pen(Color.FromArgb(90, Color.Black), 3)
        Dim chargePen As Pen = New Pen(Color.FromArgb(90, Color.Black), 1)
        Dim burdenPen As Pen = New Pen(Color.Red, 30)
        Dim burdenCapPen As Pen = New Pen(Color.Pink, 30)
        Dim hundredPercentArrowPen As Pen = New Pen(Color.Black, 1)

        ' Legs grow linearly with progress; _vod 200 at AnimationTime 50 draws a 100 pixel arrow.
        Dim animatedVOD As Integer = Convert.ToInt32(_vod * _animationTime / 100)
        Dim animatedPwave As Integer = Convert.ToInt32(_pwave * _animationTime / 100)

        ' Two digits give "0.00" with trailing zeros shown, or "0.##" where they are dropped.
        Dim templateString As String = String.Format("0.{0}", New String(If(_displayTrailingZeros, "0"c, "#"c), _displayedDigits))

        Dim strUnitChargeLength As String = _
                    String.Format(My.Resources.UI_Strings.str_Unit_Charge_Length1, _
                                  Length.Convert(_unitChargeLength, Length.Unit.Meter, _lengthTargetUnit).ToString(templateString), _
                                  Length.getName(_lengthTargetUnit))

        Dim sburden As String = String.Format(My.Resources.UI_Strings.str_Burden_Distance, _
                                              Length.Convert(_burden, Length.Unit.Meter, _lengthTargetUnit).ToString(templateString), _
                                              Length.getName(_lengthTargetUnit))

        Dim strSonicSpecificState As String
        ' Only reached with positive true velocities, because the pixel legs are positive only
        ' then. Example: 4500/3000 = 1.5 exceeds 1.05, so supersonic; a ratio from 0.95 to 1.05
        ' counts as sonic.
        If TrueVOD / TruePwave > 1 + AcceptableSonicDifference Then
            strSonicSpecificState = My.Resources.UI_Strings.str_Supersonic_Conditions
        ElseIf TrueVOD / TruePwave < 1 - AcceptableSonicDifference Then
            strSonicSpecificState = My.Resources.UI_Strings.str_Subsonic_Conditions
        Else
            strSonicSpecificState = My.Resources.UI_Strings.str_Sonic_Conditions
        End If

        ' Flat start and arrow tip, so each velocity leg reads as a vector from the origin.
        vodPen.SetLineCap(LineCap.Square, LineCap.ArrowAnchor, DashCap.Flat)
        hundredPercentArrowPen.SetLineCap(LineCap.ArrowAnchor, LineCap.ArrowAnchor, DashCap.Flat)
        vodFacePen.DashStyle = DashStyle.Dash
        chargePen.DashStyle = DashStyle.Dash
        g.TextRenderingHint = TextRenderingHint.AntiAlias
        g.SmoothingMode = SmoothingMode.HighQuality

        Dim locationPoint As Point = New Point(0, 0)
        Dim pwaveEndPoint As Point = New Point(_pwave, 0)
        Dim animatedPwavePoint As Point = New Point(animatedPwave, 0)
        Dim vodEndPoint As Point = New Point(0, _vod)
        Dim animatedVodPoint As Point = New Point(0, animatedVOD)
        Dim pwaveOnVodAxisPoint As Point = New Point(0, _pwave)
        Dim figureBottomEndPoint As Point = New Point(_pwave, Math.Max(_vod, _pwave))
        Dim figureBottomStartPoint As Point = New Point(0, Math.Max(_vod, _pwave))
        Dim pwaveClearanceTop As Point = New Point(pwaveEndPoint.X, pwaveEndPoint.Y - _clearance)
        Dim pwaveClearanceBottom As Point = New Point(pwaveEndPoint.X, pwaveEndPoint.Y + _clearance)
        Dim vodClearanceTop As Point = New Point(pwaveOnVodAxisPoint.X, pwaveOnVodAxisPoint.Y - _clearance)
        Dim vodClearanceBottom As Point = New Point(pwaveOnVodAxisPoint.X, pwaveOnVodAxisPoint.Y + _clearance)

        ' Drawn before the transform, in control coordinates left of the figure; the charge
        ' cylinder grows with the same animatedVOD as the vertical arrow, and its label appears
        ' only at 100.
        DrawClearanceIndicator(g, New Point(SideMargin \ 4, FigureTop), animatedVOD, SideMargin \ 2, Me.Height - 2 * FigureTop, strUnitChargeLength, AnimationTime = 100)

        ' Every later drawing call in this paint uses the figure origin at (SideMargin +
        ' FigurePwaveLeft, FigureTop).
        g.TranslateTransform(SideMargin + FigurePwaveLeft, FigureTop)

        ' The band appears only from AnimationTime 96, because progress moves in steps of 1 and
        ' the test is strictly greater.
        Dim fadeStartTime As Integer = 95
        If AnimationTime > fadeStartTime Then
            ' Clipping keeps the band polygons inside the rectangle bounded by the free face and
            ' the burden line.
            g.SetClip(New Rectangle(locationPoint, (New Size(pwaveEndPoint.X, figureBottomStartPoint.Y))))
            g.FillPolygon(fadeBrush, {locationPoint, pwaveEndPoint, figureBottomEndPoint, figureBottomStartPoint})
            ' The white triangle above the diagonal shifted up by _clearance, and the polygon
            ' below it shifted down, leave only a green strip 2 * _clearance wide along the
            ' diagonal.
            g.FillPolygon(drawingBrush, {locationPoint, pwaveClearanceTop, vodClearanceTop})
            g.FillPolygon(drawingBrush, {figureBottomStartPoint, vodClearanceBottom, pwaveClearanceBottom, figureBottomEndPoint})
            g.DrawSafeLine(chargePen, pwaveClearanceTop, vodClearanceTop)
            g.DrawSafeLine(chargePen, vodClearanceBottom, pwaveClearanceBottom)

            g.ResetClip()
            ' The state label is added only on the final frame, once the band is fully visible.
            If AnimationTime = 100 Then
                GDIHelper.DrawTextAlongLine(g, New PointF() {figureBottomStartPoint, figureBottomEndPoint}, strSonicSpecificState, Me.Font, -Me.FontHeight, GDIHelper.TextAlignmentOptions.Aligned, Nothing, 0)
            End If

            ' The white overlay fades out as progress rises: 96 gives alpha 204, 98 gives 102, 100
            ' gives 0. It covers only what was drawn before it in this branch.
            Dim tmp As Integer = Convert.ToInt32((100 - AnimationTime) / (100 - fadeStartTime) * 255)
            Using overlayBrush As SolidBrush = New SolidBrush(Color.FromArgb(tmp, Color.White))
                g.FillRectangle(overlayBrush, New Rectangle(locationPoint, (New Size(Me.Width, Me.Height))))
            End Using
        End If

        ' Axis and burden labels are drawn after the overlay, so they are never faded.
        GDIHelper.DrawTextAlongLine(g, New PointF() {locationPoint, pwaveEndPoint}, My.Resources.UI_Strings.str_Wave_Velocity_Vector, Me.Font, 10, GDIHelper.TextAlignmentOptions.Aligned, Nothing, 0)
        GDIHelper.DrawTextAlongLine(g, New PointF() {vodEndPoint, locationPoint}, My.Resources.UI_Strings.str_Detonation_Velocity_Vector, Me.Font, 10, GDIHelper.TextAlignmentOptions.Aligned, Nothing, 0)
        GDIHelper.DrawTextAlongLine(g, New PointF() {figureBottomStartPoint, figureBottomEndPoint}, sburden, Me.Font, 0, GDIHelper.TextAlignmentOptions.Aligned, Nothing, 0)
        g.DrawSafeLine(hundredPercentArrowPen, figureBottomStartPoint, figureBottomEndPoint)

        GDIHelper.DrawTextAlongLine(g, New PointF() {figureBottomEndPoint, pwaveEndPoint}, My.Resources.UI_Strings.str_Free_Face, Me.Font, 0, GDIHelper.TextAlignmentOptions.Aligned, Nothing, 0)
        ' The free face is dashed and always uses the full leg lengths, not the animated ones.
        g.DrawSafeLine(vodFacePen, figureBottomEndPoint, pwaveEndPoint)
        g.ResetClip()
        ' Both arrows stop at the animated points, so they grow from the origin during playback.
        g.DrawSafeLine(vodPen, locationPoint, animatedPwavePoint)
        GDIHelper.AddArrowCap(g, vodPen.Color, locationPoint, animatedPwavePoint, 6, 1, False)
        g.DrawSafeLine(vodPen, locationPoint, animatedVodPoint)
        GDIHelper.AddArrowCap(g, vodPen.Color, locationPoint, animatedVodPoint, 6, 1, False)
        ' The line joining the two arrow tips marks the wave front between the growing legs.
        g.DrawSafeLine(pwavePen, animatedPwavePoint, animatedVodPoint)
        drawingBrush.Dispose()
        fadeBrush.Dispose()
        pwavePen.Dispose()
        vodPen.Dispose()
        vodFacePen.Dispose()
        chargePen.Dispose()
        burdenPen.Dispose()
        burdenCapPen.Dispose()
        hundredPercentArrowPen.Dispose()
    End Sub

    ''' <summary>
    ''' Draws the burden as a tall faded cylinder, then the charge as a shorter solid cylinder from
    ''' the same top, so the charge appears to fill the burden column.
    ''' </summary>
    Private Sub DrawClearanceIndicator(ByVal g As Graphics, ByVal location As Point, ByVal chargeHeight As Integer, ByVal indicatorWidth As Integer, ByVal burdenHeight As Integer, ByVal label As String, ByVal drawLabel As Boolean)
        Dim chargeEndPoint As Point = New Point(location.X, location.Y + chargeHeight)
        DrawCylinder(g, Color.LightPink, Color.PeachPuff, location, indicatorWidth, burdenHeight, True)
        DrawCylinder(g, Color.Tomato, Color.Orange, location, indicatorWidth, chargeHeight, False)
        If drawLabel Then
            ' The label runs from the charge bottom up to its top and is offset by half the
            ' indicator width.
            GDIHelper.DrawTextAlongLine(g, New PointF() {chargeEndPoint, location}, label, Me.Font, -indicatorWidth \ 2, GDIHelper.TextAlignmentOptions.Aligned, Brushes.Black, 0)
        End If
    End Sub

    ''' <summary>
    ''' Builds a 3-D cylinder from filled shapes: a top ellipse in topColor over a rectangular body,
    ''' with a 10 pixel high ellipse at each end.
    ''' </summary>
    Private Sub DrawCylinder(ByVal g As Graphics, ByVal bodyColor As Color, ByVal topColor As Color, ByVal location As Point, ByVal cylinderWidth As Integer, ByVal cylinderHeight As Integer, Optional ByVal fadeBottom As Boolean = False)
        Dim ellipseHeight As Integer = 10
        ' A zero or negative size from the animation or layout draws nothing.
        If cylinderHeight <= 0 Then Exit Sub
        If cylinderWidth <= 0 Then Exit Sub
        Dim bodyBrush As SolidBrush = New SolidBrush(bodyColor)
        Dim topBrush As SolidBrush = New SolidBrush(topColor)
        If Not fadeBottom Then
            ' The bottom ellipse is painted first so the body rectangle covers its upper half,
            ' leaving a rounded base.
            g.FillEllipse(bodyBrush, New Rectangle(location.X, location.Y + cylinderHeight - ellipseHeight \ 2, cylinderWidth, ellipseHeight))
            g.FillRectangle(bodyBrush, New Rectangle(location.X, location.Y, cylinderWidth, cylinderHeight))
            g.FillEllipse(topBrush, New Rectangle(location.X, location.Y - ellipseHeight \ 2, cylinderWidth, ellipseHeight))
            bodyBrush.Dispose()
            topBrush.Dispose()
            Exit Sub
        End If
        ' The top three quarters are solid and the last quarter is a gradient to white. Example:
        ' height 200 gives a solid body of 150 and a gradient strip of 45 (50 minus half the
        ' ellipse); 201 also gives 150, since (201*3)\4 is 150.
        Dim fadeStartPoint As Point = New Point(location.X + cylinderWidth \ 2, location.Y + cylinderHeight * 3 \ 4)
        Dim fadeEndPoint As Point = New Point(location.X + cylinderWidth \ 2, location.Y + cylinderHeight)
        Dim fadeBrush As LinearGradientBrush = New LinearGradientBrush(fadeStartPoint, fadeEndPoint, bodyColor, Color.White)
        g.FillRectangle(bodyBrush, New Rectangle(location.X, location.Y, cylinderWidth, cylinderHeight * 3 \ 4))
        g.FillEllipse(topBrush, New Rectangle(location.X, location.Y - ellipseHeight \ 2, cylinderWidth, ellipseHeight))
        g.FillRectangle(fadeBrush, New Rectangle(location.X, fadeStartPoint.Y, cylinderWidth, fadeEndPoint.Y - fadeStartPoint.Y - ellipseHeight \ 2))
        g.FillEllipse(bodyBrush, New Rectangle(location.X, location.Y + cylinderHeight * 3 \ 4 - ellipseHeight \ 2, cylinderWidth, ellipseHeight))
        g.FillEllipse(fadeBrush, New Rectangle(location.X, fadeEndPoint.Y - ellipseHeight - 1, cylinderWidth, ellipseHeight))
        bodyBrush.Dispose()
        topBrush.Dispose()
        fadeBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Placeholder for invalid or zero velocities: a full-size right triangle at the maximum
    ''' diameter, with a thick red bar on the vertical leg.
    ''' </summary>
    Private Sub DrawFigureDepletedExplosive(ByVal g As Graphics)
        g.TextRenderingHint = TextRenderingHint.AntiAlias
        g.SmoothingMode = SmoothingMode.HighQuality
        Dim maxDiameter As Integer = MaxGraphicalContentDiameter()
        Dim pwavePen As Pen = New Pen(Color.FromArgb(90, Color.Black), 3)
        Dim vodPen As Pen = New Pen(Color.Black, 3)
        vodPen.SetLineCap(LineCap.Square, LineCap.ArrowAnchor, DashCap.Flat)
        Dim locationPoint As Point = New Point(0, 0)
        Dim pwaveEndPoint As Point = New Point(maxDiameter, 0)
        Dim vodEndPoint As Point = New Point(0, maxDiameter)
        ' The transforms add up: the red bar sits at SideMargin\2 and the triangle another
        ' SideMargin\2 to its right.
        g.TranslateTransform(SideMargin \ 2, FigureTop)
        Dim depletedPen As Pen = New Pen(Color.Red, 10)
        g.DrawSafeLine(depletedPen, locationPoint, vodEndPoint)
        g.TranslateTransform(SideMargin \ 2, 0)
        g.DrawSafeLine(vodPen, locationPoint, pwaveEndPoint)
        g.DrawSafeLine(vodPen, locationPoint, vodEndPoint)
        g.DrawSafeLine(pwavePen, pwaveEndPoint, vodEndPoint)
        pwavePen.Dispose()
        vodPen.Dispose()
        depletedPen.Dispose()
    End Sub

    ''' <summary>
    ''' Toggles playback. The first call creates a timer ticking every 25 ms, so a full run of 100
    ''' ticks takes about 2.5 s.
    ''' </summary>
    Public Sub PlayOrPause()
        If Timer1 Is Nothing Then
            Timer1 = New Timer
            Timer1.Interval = 25
            AddHandler Timer1.Tick, AddressOf OnTimer1Tick
        End If
        If Timer1.Enabled Then
            Timer1.Stop()
            Exit Sub
        End If
        ' A finished animation restarts from 0; a paused one resumes where it stopped.
        If AnimationTime >= 100 Then
            AnimationTime = 0
        End If
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Writes the backing fields directly, so no PropertyChanged events are raised and the figure
    ''' is rescaled and repainted only once for all five values.
    ''' </summary>
    Public Sub UpdateValues(ByVal pWave As Double, ByVal VOD As Double, ByVal burden As Double, ByVal unitChargeLength As Double, ByVal acceptableRange As Double)
        _truePwave = pWave
        _trueVOD = VOD
        _burden = burden
        _unitChargeLength = unitChargeLength
        _acceptableSonicDifference = acceptableRange
        UpdateClearanceAndCharge()
    End Sub

    ''' <summary>
    ''' Only the velocities are zeroed, which is enough for the placeholder; burden, charge length
    ''' and tolerance keep their values.
    ''' </summary>
    Public Sub Clear()
        _truePwave = 0
        _trueVOD = 0
        UpdateClearanceAndCharge()
    End Sub


#End Region

#Region " Protected Methods "

    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub


#End Region

#Region " Event Handlers "
    ''' <summary>
    ''' Event-handler signature wrapper around the parameterless recalculation.
    ''' </summary>
    Private Sub UpdateClearanceAndCharge(sender As Object, e As EventArgs)
        UpdateClearanceAndCharge()
    End Sub

    ''' <summary>
    ''' Stopping on the tick after progress reaches 100 gives the final frame a tick before
    ''' PlaybackEnded is raised.
    ''' </summary>
    Private Sub OnTimer1Tick(ByVal sender As Object, ByVal e As EventArgs)
        If AnimationTime >= 100 Then
            Timer1.Stop()
            RaiseEvent PlaybackEnded(Me, New EventArgs())
            Exit Sub
        End If
        ' Each step goes through the setter, so every tick repaints and raises PropertyChanged.
        AnimationTime += 1
    End Sub
#End Region

#Region " INotifyPropertyChanged Interface "
    ' Declare the PropertyChanged event.
    Public Event PropertyChanged(ByVal sender As Object, _
       ByVal e As PropertyChangedEventArgs) _
       Implements INotifyPropertyChanged.PropertyChanged
#End Region
End Class
