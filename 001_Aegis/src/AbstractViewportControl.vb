Imports System.ComponentModel
Imports UUBase.Common.ObjectStyles
Imports UUBase.Rendering
Imports Aegis.Rendering

''' <summary>
''' The base of the scene views (the blast plan and ring views, the timing view): it keeps a
''' viewport on its client area, paints the background in the viewport style's colours and the
''' scene over it, passes the mouse to the scene's items, moves the view with the middle button
''' and zooms it about the pointer with the wheel.
''' </summary>
Public Class AbstractViewportControl
    Inherits UserControl

    Protected _globalSettings As GlobalSettings
    Private _sceneRenderer As SceneRenderer
    Private ReadOnly _viewport As New Viewport()
    Private _panStart As Nullable(Of PointF)
    Private _panCenter As PointF

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
        ViewportDisplayStyle = New ViewportStyle() With {.TopColor = Color.White, .BottomColor = Color.LightSteelBlue, .TextOutlineColor = Color.Black}
        _viewport.ScreenRectangle = ClientRectangle
        SceneRenderer = New SceneRenderer()
    End Sub

    <Browsable(False)>
    Public Property GlobalSettings As GlobalSettings
        Get
            Return _globalSettings
        End Get
        Set(value As GlobalSettings)
            _globalSettings = value
            Invalidate()
        End Set
    End Property

    ''' <summary>The colours of the background and of the texts over it.</summary>
    <Browsable(False)>
    Public Property ViewportDisplayStyle As ViewportStyle

    ''' <summary>The form that shows the view's child forms (settings windows and the like).</summary>
    <Browsable(False)>
    Public Property ControlParentForm As IParentForm

    ''' <summary>Whether the view sits inside a form of its own rather than in a dock window of the main window.</summary>
    Public Property Embedded As Boolean

    ''' <summary>The window of the view on the scene's viewing plane.</summary>
    <Browsable(False)>
    Public ReadOnly Property Viewport As Viewport
        Get
            Return _viewport
        End Get
    End Property

    ''' <summary>The scene drawn: a changed scene or viewport repaints the control.</summary>
    <Browsable(False)>
    Public Property SceneRenderer As SceneRenderer
        Get
            Return _sceneRenderer
        End Get
        Set(value As SceneRenderer)
            If value Is _sceneRenderer Then Return
            If _sceneRenderer IsNot Nothing Then
                RemoveHandler _sceneRenderer.SceneUpdated, AddressOf OnSceneUpdated
                RemoveHandler _sceneRenderer.CursorUpdated, AddressOf OnSceneCursorUpdated
            End If
            _sceneRenderer = value
            If _sceneRenderer IsNot Nothing Then
                _sceneRenderer.Viewport = _viewport
                AddHandler _sceneRenderer.SceneUpdated, AddressOf OnSceneUpdated
                AddHandler _sceneRenderer.CursorUpdated, AddressOf OnSceneCursorUpdated
            End If
            Invalidate()
        End Set
    End Property

    ''' <summary>Values are written in the base units (else in the project's units).</summary>
    <Browsable(False)>
    Public Property DisplayBaseUnits As Boolean
        Get
            Return _sceneRenderer IsNot Nothing AndAlso _sceneRenderer.DisplayBaseUnits
        End Get
        Set(value As Boolean)
            If _sceneRenderer IsNot Nothing Then _sceneRenderer.DisplayBaseUnits = value
        End Set
    End Property

    Private Sub OnSceneUpdated(sender As Object)
        Invalidate()
    End Sub

    Private Sub OnSceneCursorUpdated(sender As Object, e As CursorChangedEventArgs)
        If e IsNot Nothing AndAlso e.RequestedCursor IsNot Nothing Then Cursor = e.RequestedCursor
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        _viewport.ScreenRectangle = ClientRectangle
    End Sub

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        If ClientRectangle.Width <= 0 OrElse ClientRectangle.Height <= 0 Then Return
        Dim style = If(ViewportDisplayStyle, New ViewportStyle() With {.TopColor = Color.White, .BottomColor = Color.White})
        Using background As New Drawing2D.LinearGradientBrush(ClientRectangle, style.TopColor, style.BottomColor, Drawing2D.LinearGradientMode.Vertical)
            e.Graphics.FillRectangle(background, ClientRectangle)
        End Using
        If _sceneRenderer IsNot Nothing Then _sceneRenderer.Draw(e.Graphics)
    End Sub

    Private Function Items() As IEnumerable(Of SceneItem)
        If _sceneRenderer Is Nothing Then Return Enumerable.Empty(Of SceneItem)()
        Return _sceneRenderer.RenderingObjects.Where(Function(item) item IsNot Nothing).ToList()
    End Function

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        Focus()
        If e.Button = MouseButtons.Middle Then
            _panStart = _viewport.ScreenTo2DModel(e.Location)
            _panCenter = _viewport.Center
        End If
        For Each item In Items()
            item.OnMouseDown(e, _viewport)
        Next
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If _panStart.HasValue AndAlso e.Button = MouseButtons.Middle Then
            ' The point pressed stays under the pointer.
            Dim before As New Viewport(_viewport.ScreenRectangle) With {.Scale = _viewport.Scale, .Center = _panCenter, .Margin = _viewport.Margin}
            Dim now = before.ScreenTo2DModel(e.Location)
            _viewport.Center = New PointF(_panCenter.X - (now.X - _panStart.Value.X), _panCenter.Y - (now.Y - _panStart.Value.Y))
            Return
        End If
        For Each item In Items()
            item.OnMouseMove(e, _viewport)
        Next
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If e.Button = MouseButtons.Middle Then _panStart = Nothing
        For Each item In Items()
            item.OnMouseUp(e, _viewport)
        Next
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        ' Each notch zooms by a fifth, keeping the point under the pointer where it is.
        Dim factor As Single = CSng(System.Math.Pow(1.2, e.Delta / 120.0))
        Dim anchor = _viewport.ScreenTo2DModel(e.Location)
        _viewport.Scale *= factor
        Dim moved = _viewport.ScreenTo2DModel(e.Location)
        _viewport.Center = New PointF(_viewport.Center.X + anchor.X - moved.X, _viewport.Center.Y + anchor.Y - moved.Y)
    End Sub

End Class
