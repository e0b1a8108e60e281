Imports UUBase.Rendering
Imports UUBase.Common.Math.Geometry

''' <summary>
''' The ruler of the 2-D scenes: pressing the left button starts a measure, dragging stretches it
''' and releasing ends it; the line stays drawn with its length (metres, or feet when the project
''' does not use base units) until the next measure. It draws only while shown.
''' </summary>
Public Class InteractiveMeasuringTool
    Inherits Rendering.SceneItem

    Private _start As PointF?
    Private _end As PointF?
    Private _measuring As Boolean

    ''' <summary>The length measured, in model units; NaN before a measure.</summary>
    Public ReadOnly Property Distance As Double
        Get
            If Not _start.HasValue OrElse Not _end.HasValue Then Return Double.NaN
            Dim dx = _end.Value.X - _start.Value.X, dy = _end.Value.Y - _start.Value.Y
            Return System.Math.Sqrt(dx * dx + dy * dy)
        End Get
    End Property

    Public Overrides Sub OnMouseDown(e As MouseEventArgs, viewport As Viewport)
        MyBase.OnMouseDown(e, viewport)
        If Not Show OrElse e.Button <> MouseButtons.Left Then Return
        _start = viewport.ScreenTo2DModel(e.Location)
        _end = _start
        _measuring = True
        OnSceneItemInvalidated()
    End Sub

    Public Overrides Sub OnMouseMove(e As MouseEventArgs, viewport As Viewport)
        MyBase.OnMouseMove(e, viewport)
        If Not Show OrElse Not _measuring Then Return
        _end = viewport.ScreenTo2DModel(e.Location)
        OnSceneItemInvalidated()
    End Sub

    Public Overrides Sub OnMouseUp(e As MouseEventArgs, viewport As Viewport)
        MyBase.OnMouseUp(e, viewport)
        If Not _measuring Then Return
        _measuring = False
        _end = viewport.ScreenTo2DModel(e.Location)
        OnPropertyChanged(NameOf(Distance))
        OnSceneItemInvalidated()
    End Sub

    Public Overrides Sub Draw(g As Graphics, viewport As Viewport, viewing_plane As CoordinatePlane3, project_uses_base_units As Boolean)
        MyBase.Draw(g, viewport, viewing_plane, project_uses_base_units)
        If Not Show OrElse Not _start.HasValue OrElse Not _end.HasValue Then Return
        Dim a = viewport.Model2DToScreen(_start.Value)
        Dim b = viewport.Model2DToScreen(_end.Value)
        Using pen As New Pen(Color.Black, 1.5F) With {.DashStyle = Drawing2D.DashStyle.Dash}
            g.DrawLine(pen, a, b)
        End Using
        Dim length = If(project_uses_base_units, Distance, Distance / 0.3048)
        Dim text = length.ToString("F2") & If(project_uses_base_units, " m", " ft")
        Using font As New Font("Arial", 9.0F)
            g.DrawString(text, font, Brushes.Black, New PointF((a.X + b.X) / 2 + 4, (a.Y + b.Y) / 2 + 4))
        End Using
    End Sub

End Class
