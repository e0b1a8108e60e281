' Draws a vertical heat-map color scale with value labels down its right side, and lets the user
' pick a value by pressing and dragging on it. The slider area is the control minus its padding.
' Painting the labels, painting the current-value marker and hit-testing the mouse all use one
' linear mapping, with min_value at the bottom and max_value at the top. Mouse picks are only
' reported through ValueSelected; the control's own Value changes only through its setter, so a
' handler must assign it for the marker to move.
Imports System.Drawing.Drawing2D
Imports calmeZo.Utilities.Extensions.SystemGraphics.GraphicsExtensions

<System.ComponentModel.LicenseProviderAttribute(GetType(UUBase.License.MyLicenseProvider))> _
Public Class HeatMapScale
    Inherits System.Windows.Forms.Control

    Private min_value, max_value As Double '< The values for the beginning and end of the scale.
    Private number_of_labels As Integer '< The maximum amount of labels to show on the scale.
    Private current_value As Double = 50 '< The current value, indicated on the scale.
    Private scale_down As Boolean = False '< True if scale dragging is in progress, otherwise false.

    ''' <summary>The scale is drawn on its parent's background (the designers set a transparent BackColor).</summary>
    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub

    ''' <summary>
    ''' Raised after a scale value is selected (by dragging it).
    ''' </summary>
    ''' <remarks></remarks>
    Public Event ValueSelected(ByVal sender As System.Object, ByVal e As CalteNor.HeatMapScale.ValueSelectedEventArgs)

    ''' <summary>
    ''' Allows the clicked value to be raised in the ValueSelected event.
    ''' </summary>
    ''' <remarks></remarks>
    <System.ComponentModel.LicenseProviderAttribute(GetType(UUBase.License.MyLicenseProvider))> _
    Partial Public Class ValueSelectedEventArgs
        Inherits System.EventArgs

        Private selected_value As Double

        Public Sub New(ByVal value As Double)
            selected_value = value
        End Sub

        Public ReadOnly Property Value() As Double
            Get
                Return selected_value
            End Get
        End Property

    End Class

    ''' <summary>
    ''' The maximum value used by the scale.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property MaxValue() As Double
        Get
            Return max_value
        End Get
        Set(ByVal value As Double)
            ' Both bounds start at 0, so on a fresh control MaxValue must be set before MinValue
            ' can be raised. For example, MinValue = 10 is ignored while max_value is still 0.
            If value = max_value Or value <= min_value Then Return
            max_value = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The minimum value used by the scale.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property MinValue() As Double
        Get
            Return min_value
        End Get
        Set(ByVal value As Double)
            ' Rejects any minimum at or above the current maximum, which keeps min_value below
            ' max_value once both are set.
            If value = min_value Or value >= max_value Then Return
            min_value = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The maximum amount of labels to be shown on the scale.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property NumberOfLabels() As Integer
        Get
            Return number_of_labels
        End Get
        Set(ByVal value As Integer)
            If number_of_labels = value Then Return
            number_of_labels = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Should be false if we can not select values on the scale.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub OnEnabledChanged(ByVal e As EventArgs)
        MyBase.OnEnabledChanged(e)
    End Sub


    Protected Overrides ReadOnly Property DefaultPadding() As Padding
        Get
            ' The 40-pixel right padding is the room left for tick marks and labels beside the
            ' slider.
            Return New Padding(0, 5, 40, 5)
        End Get
    End Property

    ''' <summary>
    ''' The currently selected value (or Double.NaN if none is selected).
    ''' </summary>
    ''' <remarks></remarks>
    Public Property Value() As Double
        Get
            Return current_value
        End Get
        Set(ByVal value As Double)
            ' Refresh repaints at once, unlike the bounds setters. The value is not clamped, and a
            ' value outside the range simply draws no marker.
            If current_value = value Then Return
            current_value = value
            Refresh()
        End Set
    End Property

    Private ReadOnly Property Slider() As Rectangle
        Get
            ' One pixel is taken off each size so that the border drawn on this rectangle stays
            ' inside the padded area.
            Return New Rectangle(Padding.Left, Padding.Top, Width - Padding.Horizontal - 1, Height - Padding.Vertical - 1)
        End Get
    End Property
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If DesignMode Then Return

        Call MyBase.OnPaint(e)

        ' There is too little room for a gradient and its border, so nothing is drawn.
        If Width - Padding.Horizontal < 4 Then Return
        If Height - Padding.Vertical < 4 Then Return

        Try

            Dim g As Graphics = e.Graphics
            Dim slider_rect As Rectangle = Me.Slider

            Dim slider_label_gap As Integer = Me.Width - slider_rect.Width - 2
            Dim cb As New ColorBlend
            ' Seven evenly spaced stops. With the 90-degree brush they run from white at the top
            ' of the slider to black at the bottom.
            cb.Positions = New Single() {0, 1.0 / 6.0, 1.0 / 3.0, 0.5, 2.0 / 3.0, 5.0 / 6.0, 1}
            Dim colors As Color() = {Color.White, Color.Red, Color.Yellow, Color.FromArgb(255, 0, 255, 0), Color.Cyan, Color.Blue, Color.Black}

            If Not Enabled Then
                'Gray scale
                For i As Integer = 0 To colors.Length - 1
                    ' Averages the three channels, then halves the result into the range 64 to
                    ' 191. White becomes 191, black becomes 64, and pure red (average 85) becomes
                    ' 106, which keeps the disabled scale mid-gray.
                    Dim c As Integer = Math.Min(255, Math.Max(0, colors(i).R / 3 + colors(i).G / 3 + colors(i).B / 3))
                    c = ((c \ 2) + 64)
                    colors(i) = Color.FromArgb(255, c, c, c)

                Next
            End If

            cb.Colors = colors
            Using brush As New LinearGradientBrush(slider_rect, Color.White, Color.Black, 90.0F)
                brush.InterpolationColors = cb
                g.FillRectangle(brush, slider_rect)
                g.DrawSafeRectangle(If(Enabled, Pens.Black, Pens.Gray), slider_rect)

                Dim max_j As Integer = Me.number_of_labels - 1

                For j As Integer = 0 To max_j
                    ' Labels are spread evenly from min_value at the bottom (fraction 0) to
                    ' max_value at the top. With one label only min_value is shown, and with zero
                    ' or fewer labels the loop is skipped.
                    Dim fraction As Double = If(number_of_labels > 1, j / (number_of_labels - 1), 0.0)
                    Dim value_at_height As Double = min_value + fraction * (max_value - MinValue)

                    Dim label_y As Integer = slider_rect.Bottom - fraction * slider_rect.Height
                    g.DrawSafeLine(If(Enabled, Pens.Black, Pens.Gray), slider_rect.Right, label_y, slider_rect.Right + 2, label_y)

                    Dim label_text As String = value_at_height.ToString("")
                    Dim label_size As SizeF = g.MeasureString(label_text, Font)
                    If slider_label_gap < label_size.Width Then
                        label_text = value_at_height.ToString("")
                        label_size = g.MeasureString(label_text, Font)
                    End If

                    ' Centres the label on its tick but clamps it so it stays within the control's
                    ' height.
                    Dim label_top As Single = Math.Min(Height - label_size.Height, Math.Max(0, label_y - CInt(label_size.Height / 2)))
                    g.DrawString(label_text, Font, If(Enabled, Brushes.Black, Brushes.Gray), slider_rect.Right + 3, label_top)
                Next

            End Using

            If Not Double.IsNaN(Me.current_value) Then
                ' Uses the same mapping as the labels. With range 0 to 100, a 200-pixel slider
                ' whose bottom is at 205 and a value of 50, vp is 105.
                Dim vp As Double = slider_rect.Bottom - ((Me.current_value - min_value) / (max_value - min_value)) * slider_rect.Height
                ' The marker is drawn strictly inside the slider only, so values at or beyond the
                ' bounds, or a non-finite position, draw nothing.
                If vp > slider_rect.Top And vp < slider_rect.Bottom Then
                    ' A white line under a dotted black one gives a marker that shows on both
                    ' light and dark parts of the gradient.
                    g.DrawSafeLine(Pens.White, slider_rect.X + 1, CInt(vp), slider_rect.Right - 1, CInt(vp))
                    Using dot_pen As New Pen(Color.Black)
                        dot_pen.DashStyle = DashStyle.Dot
                        g.DrawSafeLine(dot_pen, slider_rect.X + 1, CInt(vp), slider_rect.Right - 1, CInt(vp))
                    End Using
                End If
            End If

        Catch ex As OutOfMemoryException

        End Try
    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)

        If DesignMode Then Return

        Call MyBase.OnMouseDown(e)

        Dim slider_rect As Rectangle = Me.Slider
        If e.Button = Windows.Forms.MouseButtons.Left And slider_rect.Contains(e.Location) Then
            ' Starts a drag that OnMouseMove follows until the left button is released.
            scale_down = True

            ' Inverse of the paint mapping. With range 0 to 100 and a 200-pixel slider whose
            ' bottom is at 205, a press at Y 105 gives 50.
            Dim v As Double = min_value + ((slider_rect.Bottom - e.Y) / slider_rect.Height) * (max_value - min_value)
            If v >= min_value And v <= max_value Then
                RaiseEvent ValueSelected(Me, New ValueSelectedEventArgs(v))
            End If

        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
        Call MyBase.OnMouseUp(e)
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' Only a left-button release ends the drag.
            scale_down = False
        End If
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)

        If DesignMode Then Return

        Call MyBase.OnMouseMove(e)

        If scale_down Then
            Dim slider_rect As Rectangle = Me.Slider
            Dim v As Double = min_value + ((slider_rect.Bottom - e.Y) / slider_rect.Height) * (max_value - min_value)
            ' Dragging past the ends of the slider gives values outside the range, and these are
            ' dropped rather than clamped.
            If v >= min_value And v <= max_value Then
                RaiseEvent ValueSelected(Me, New ValueSelectedEventArgs(v))
            End If
        End If
    End Sub

End Class
