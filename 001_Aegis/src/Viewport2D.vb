Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

''' <summary>
''' The window of a 2-D section or report view: a <see cref="Viewport"/> that also knows the extent
''' of the model it shows, so that it can fit the model (<see cref="ComputeScale"/>,
''' <see cref="ComputeCenter"/>) and give its scale as a map ratio 1:<see cref="Ratio"/> (model units
''' taken as metres, the screen at 96 pixels an inch).
''' </summary>
Public Class Viewport2D
    Inherits Viewport

    ''' <summary>Screen pixels in one metre at 96 pixels an inch.</summary>
    Public Const PixelsPerMetre As Single = 96.0F / 0.0254F

    Public Sub New(screen_bounds As RectangleF, model_bounds As RectangleF)
        MyBase.New(screen_bounds)
        Me.ModelBounds = model_bounds
    End Sub

    ''' <summary>The extent of the model, in the coordinates of the viewing plane.</summary>
    Public Property ModelBounds As RectangleF

    ''' <summary>The map ratio: one unit on the screen stands for Ratio units of the model.</summary>
    Public Property Ratio As Single
        Get
            If Scale = 0 Then Return 0
            Return PixelsPerMetre / Scale
        End Get
        Set(value As Single)
            If value > 0 Then Scale = PixelsPerMetre / value
        End Set
    End Property

    ''' <summary>The largest scale at which the whole model fits in the screen rectangle.</summary>
    Public Sub ComputeScale()
        Dim display = DisplayRectangle
        If ModelBounds.Width <= 0 AndAlso ModelBounds.Height <= 0 Then Return
        If display.Width <= 0 OrElse display.Height <= 0 Then Return
        Dim sx As Single = If(ModelBounds.Width > 0, display.Width / ModelBounds.Width, Single.MaxValue)
        Dim sy As Single = If(ModelBounds.Height > 0, display.Height / ModelBounds.Height, Single.MaxValue)
        Scale = System.Math.Min(sx, sy)
    End Sub

    ''' <summary>Centres the model in the screen rectangle.</summary>
    Public Sub ComputeCenter()
        Center = New PointF(ModelBounds.X + ModelBounds.Width / 2.0F, ModelBounds.Y + ModelBounds.Height / 2.0F)
    End Sub

    ''' <summary>The screen points where model points are drawn.</summary>
    Public Overloads Function Model2DToScreen(model_points As IEnumerable(Of PointF)) As PointF()
        Return model_points.Select(Function(p) Model2DToScreen(p)).ToArray()
    End Function

    ''' <summary>The screen direction of a direction of the model (screen y grows downwards).</summary>
    Public Overloads Function Model2DToScreen(model_vector As VectorF) As VectorF
        Return New VectorF(model_vector.X * Scale, -model_vector.Y * Scale)
    End Function

    Public Function TransformSegmentToScreen(segment As LineSegmentF) As LineSegmentF
        Return New LineSegmentF(Model2DToScreen(segment.StartPoint), Model2DToScreen(segment.EndPoint))
    End Function

    ''' <summary>A plain viewport that draws the model the same way.</summary>
    Public Function GetRenderingViewport() As Viewport
        Dim result As New Viewport(ScreenRectangle) With {.Scale = Scale, .Center = Center, .Margin = Margin}
        Return result
    End Function

    Public Shadows Function Clone() As Viewport2D
        Return New Viewport2D(ScreenRectangle, ModelBounds) With {.Scale = Scale, .Center = Center, .Margin = Margin}
    End Function

End Class
