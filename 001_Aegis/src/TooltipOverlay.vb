' Draws a tooltip box for the current hot object once the pointer has stayed still for half a
' second over the owning control. Mouse moves and releases restart a 500 ms Windows Forms timer.
' Its tick marks the tooltip pending and invalidates the scene, and the next Draw paints the box
' and sets ShowHotObjectTooltip, which stops further restarts until the hot object changes or the
' tooltip is hidden. Pressing a button stops the timer. Right or middle presses, leaving the
' control and losing focus hide the tooltip. When the control's handle is destroyed, the timer is
' detached and released together with the control reference.
Imports Aegis.Rendering
Imports UUBase.Rendering
Imports UUBase.Common.Math.Geometry
Imports calmeZo.Utilities.Extensions.SystemGraphics

Public Class TooltipOverlay

    Inherits SceneItem

    ''' <summary>
    ''' Set once a tooltip has been painted; while it is True, StartTimer does not rearm the timer.
    ''' </summary>
    Private ShowHotObjectTooltip As Boolean
    ''' <summary>
    ''' Raised by a timer tick when a hot object exists; Draw paints only while this is True and no
    ''' button is held.
    ''' </summary>
    Private TooltipPending As Boolean
    Private IsMouseDown As Boolean
    Private ScreenMovementTimer As Windows.Forms.Timer
    ''' <summary>
    ''' Pointer position shifted 5 pixels right, recorded when the timer starts; the box is placed
    ''' relative to it.
    ''' </summary>
    Private LastMouseLocation As Point
    Private _control As Windows.Forms.Control
    Private _hotObject As Object

    ''' <summary>An overlay that shows its tooltips over the control, after the pointer has rested half a second.</summary>
    Public Sub New(control As Windows.Forms.Control)
        ScreenMovementTimer = New Windows.Forms.Timer() With {.Interval = 500}
        AddHandler ScreenMovementTimer.Tick, AddressOf MoveTimer_Tick
        Me.Control = control
    End Sub

    Public Property Control As Windows.Forms.Control
        Get
            ' A disposed control is reported as Nothing, so callers treat it the same as having no
            ' control.
            If _control IsNot Nothing AndAlso _control.IsDisposed Then
                Return Nothing
            End If
            Return _control
        End Get
        Set(value As Windows.Forms.Control)
            ' Handlers leave the old control before the swap so it stops calling into this
            ' overlay; LostFocus shares the mouse-leave handler.
            If _control IsNot Nothing Then RemoveHandler _control.HandleDestroyed, AddressOf Control_HandleDestroyed
            If _control IsNot Nothing Then RemoveHandler _control.MouseLeave, AddressOf Control_MouseLeave
            If _control IsNot Nothing Then RemoveHandler _control.LostFocus, AddressOf Control_MouseLeave
            _control = value
            If _control IsNot Nothing Then AddHandler _control.HandleDestroyed, AddressOf Control_HandleDestroyed
            If _control IsNot Nothing Then AddHandler _control.MouseLeave, AddressOf Control_MouseLeave
            If _control IsNot Nothing Then AddHandler _control.LostFocus, AddressOf Control_MouseLeave
        End Set
    End Property

    Public WriteOnly Property HotObject As Object
        Set(value As Object)
            ' Only a different object resets the state, so setting the same object again keeps its
            ' tooltip; a new object waits for the full delay.
            If _hotObject IsNot value Then
                _hotObject = value
                TooltipPending = False
                ShowHotObjectTooltip = False
            End If
        End Set
    End Property

    Public Overrides Sub OnMouseMove(e As MouseEventArgs, viewport As Viewport)

        If Not Control Is Nothing Then
            StartTimer(e.Location)
        End If


    End Sub

    Public Overrides Sub OnMouseDown(e As MouseEventArgs, viewport As Viewport)

        MyBase.OnMouseDown(e, viewport)
        IsMouseDown = True
        ' While a button is held, Draw paints nothing even if a tooltip is pending; OnMouseUp
        ' restarts the delay.
        ScreenMovementTimer.Stop()
        If e.Button = Windows.Forms.MouseButtons.Right Then
            HideTooltip()
        ElseIf e.Button = Windows.Forms.MouseButtons.Middle Then
            HideTooltip()
        End If

    End Sub

    Public Overrides Sub OnMouseUp(e As MouseEventArgs, viewport As Viewport)

        MyBase.OnMouseUp(e, viewport)
        IsMouseDown = False
        StartTimer(e.Location)
    End Sub

    Public Overrides Sub Draw(g As Graphics, viewport As Viewport, viewing_plane As CoordinatePlane3, project_uses_base_units As Boolean)

        MyBase.Draw(g, viewport, viewing_plane, project_uses_base_units)
        If TooltipPending Then
            If Not IsMouseDown Then

                ' Layout example: a 80 px title and a 120 px description give a box 130 px wide
                ' (the wider text plus 5 px on each side), placed 3 px right of and below
                ' LastMouseLocation, with its shadow 3 px further.
                Dim margin As Integer = 5, gap As Integer = 3
                Dim regularFont As Font = SystemFonts.DefaultFont
                Dim boldFont As New Font(regularFont, FontStyle.Bold)

                Dim Title As String = GetTooltip.Item1
                ' The leading line break puts a blank line above the description inside its own
                ' measured and drawn block.
                Dim TooltipTxt As String = $"{Environment.NewLine}{GetTooltip.Item2}"

                Dim type_size = TextRenderer.MeasureText(Title, boldFont)
                Dim desc_size = TextRenderer.MeasureText(TooltipTxt, regularFont)
                Dim tooltipSize As New Size(Math.Max(type_size.Width, desc_size.Width) + margin * 2,
                                            type_size.Height + desc_size.Height + margin * 2)
                Dim rectF As New RectangleF(New Point(LastMouseLocation.X + gap, LastMouseLocation.Y + gap), tooltipSize)
                Dim mRectBrush As New Drawing2D.LinearGradientBrush(rectF, Color.White, Color.FromArgb(229, 229, 240), Drawing2D.LinearGradientMode.Vertical)


                Using shadowBrush As New SolidBrush(Color.FromArgb(50, Color.Black))
                    g.FillRectangle(shadowBrush, rectF.Location.X + gap, rectF.Location.Y + gap, rectF.Width, rectF.Height)
                End Using
                g.FillRectangle(mRectBrush, rectF)
                g.DrawSafeRectangle(Pens.Black, rectF)

                TextRenderer.DrawText(g, Title, boldFont, New Point(CInt(rectF.Location.X + margin), CInt(rectF.Location.Y + margin)), Color.Black, Color.Transparent)
                TextRenderer.DrawText(g, TooltipTxt, regularFont, New Point(CInt(rectF.Location.X + margin), CInt(rectF.Location.Y + margin) + type_size.Height), Color.Black, Color.Transparent)
                mRectBrush.Dispose()
                boldFont.Dispose()
                ' Marks the tooltip as shown so moves over the same object don't rearm the timer;
                ' TooltipPending stays True, so later redraws keep painting it.
                ShowHotObjectTooltip = True
            End If


        End If
    End Sub

    ''' <summary>
    ''' Supplies the title and description text; the default uses the hot object's text for both,
    ''' and subclasses can override it.
    ''' </summary>
    Protected Overridable Function GetTooltip() As Tuple(Of String, String)

        Return New Tuple(Of String, String)(_hotObject.ToString(), _hotObject.ToString())
    End Function

    Private Sub StartTimer(ByVal pos As Point)

        ScreenMovementTimer.Stop()
        ' The timer is armed only when there is a hot object and its tooltip is not already shown.
        If _hotObject IsNot Nothing And Not ShowHotObjectTooltip Then
            ScreenMovementTimer.Start()
            LastMouseLocation = New Point(pos.X + 5, pos.Y)
        End If

    End Sub

    Private Sub MoveTimer_Tick(sender As Object, e As EventArgs)

        ScreenMovementTimer.Stop()
        If Control IsNot Nothing Then
            ' The tick only raises the flag and invalidates the scene; the painting happens in the
            ' next Draw.
            TooltipPending = _hotObject IsNot Nothing
            OnSceneItemInvalidated()
        End If
    End Sub

    Private Sub Control_HandleDestroyed(sender As Object, e As EventArgs)

        ' The tick handler is removed before the timer is dropped, so no later tick reaches this
        ' overlay.
        RemoveHandler ScreenMovementTimer.Tick, AddressOf MoveTimer_Tick
        ScreenMovementTimer.Stop()
        ScreenMovementTimer = Nothing
        _control = Nothing
    End Sub
    Private Sub Control_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)

        HideTooltip()

    End Sub

    Private Sub HideTooltip()

        ' With no live control, nothing is reset or invalidated.
        If Control IsNot Nothing Then
            TooltipPending = False
            ShowHotObjectTooltip = False
            OnSceneItemInvalidated()
        End If

    End Sub

End Class
