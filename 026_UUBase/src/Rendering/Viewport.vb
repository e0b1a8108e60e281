Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Namespace Rendering

    ''' <summary>The names under which a <see cref="Viewport"/> reports its changes.</summary>
    Public NotInheritable Class ViewportProperties
        Public Const ScaleProperty As String = "Scale"
        Public Const CenterProperty As String = "Center"
        Public Const DisplayRectangleProperty As String = "DisplayRectangle"

        Private Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' The window of a 2-D view: the screen rectangle of the view, the margins kept free inside it
    ''' (what is left is the display rectangle the model is fitted and centred in), the model point
    ''' shown at the middle of the display rectangle (in the coordinates of the viewing plane, u to
    ''' the right and v up) and the scale in pixels per model unit. Screen y grows downwards, so the
    ''' model's v axis is turned over on its way to the screen.
    ''' </summary>
    Public Class Viewport
        Implements INotifyPropertyChanged

        Private _scale As Single = 1
        Private _center As PointF
        Private _screenRectangle As RectangleF
        Private _margin As New Margins(0, 0, 0, 0)

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Sub New()
        End Sub

        Public Sub New(screen_bounds As RectangleF)
            _screenRectangle = screen_bounds
        End Sub

        Public Sub New(screen_bounds As Rectangle)
            Me.New(CType(screen_bounds, RectangleF))
        End Sub

        ''' <summary>Pixels per model unit.</summary>
        Public Property Scale As Single
            Get
                Return _scale
            End Get
            Set(value As Single)
                If value = _scale Then Return
                _scale = value
                OnPropertyChanged(ViewportProperties.ScaleProperty)
            End Set
        End Property

        ''' <summary>The model point (viewing-plane coordinates) drawn at the middle of the display rectangle.</summary>
        Public Property Center As PointF
            Get
                Return _center
            End Get
            Set(value As PointF)
                If value = _center Then Return
                _center = value
                OnPropertyChanged(ViewportProperties.CenterProperty)
            End Set
        End Property

        ''' <summary>The screen rectangle of the view.</summary>
        Public Property ScreenRectangle As RectangleF
            Get
                Return _screenRectangle
            End Get
            Set(value As RectangleF)
                If value = _screenRectangle Then Return
                _screenRectangle = value
                OnPropertyChanged(ViewportProperties.DisplayRectangleProperty)
            End Set
        End Property

        ''' <summary>The screen rectangle the viewport was made with or was given since.</summary>
        Public ReadOnly Property ScreenBounds As RectangleF
            Get
                Return _screenRectangle
            End Get
        End Property

        ''' <summary>The margins (pixels) kept free inside the screen rectangle.</summary>
        Public Property Margin As Margins
            Get
                Return _margin
            End Get
            Set(value As Margins)
                If value Is Nothing Then value = New Margins(0, 0, 0, 0)
                If value.Equals(_margin) Then Return
                _margin = value
                OnPropertyChanged(ViewportProperties.DisplayRectangleProperty)
            End Set
        End Property

        ''' <summary>The screen rectangle less the margins: where the model is fitted and centred.</summary>
        Public ReadOnly Property DisplayRectangle As RectangleF
            Get
                Return New RectangleF(_screenRectangle.X + _margin.Left, _screenRectangle.Y + _margin.Top,
                                      System.Math.Max(0, _screenRectangle.Width - _margin.Left - _margin.Right),
                                      System.Math.Max(0, _screenRectangle.Height - _margin.Top - _margin.Bottom))
            End Get
        End Property

        ''' <summary>
        ''' The transform from model (viewing-plane) coordinates to the screen: a new matrix on
        ''' each call, so a caller may change or dispose it.
        ''' </summary>
        Public ReadOnly Property Matrix As Matrix
            Get
                Dim mid = ScreenMiddle()
                Return New Matrix(_scale, 0, 0, -_scale, mid.X - _scale * _center.X, mid.Y + _scale * _center.Y)
            End Get
        End Property

        Private Function ScreenMiddle() As PointF
            Dim display = DisplayRectangle
            Return New PointF(display.X + display.Width / 2.0F, display.Y + display.Height / 2.0F)
        End Function

        ''' <summary>The screen point where a model point is drawn.</summary>
        Public Function Model2DToScreen(model_point As PointF) As PointF
            Dim mid = ScreenMiddle()
            Return New PointF(mid.X + (model_point.X - _center.X) * _scale, mid.Y - (model_point.Y - _center.Y) * _scale)
        End Function

        ''' <summary>The model point drawn at a screen point; the inverse of <see cref="Model2DToScreen"/>.</summary>
        Public Function ScreenTo2DModel(screen_point As PointF) As PointF
            Dim mid = ScreenMiddle()
            Return New PointF(_center.X + (screen_point.X - mid.X) / _scale, _center.Y - (screen_point.Y - mid.Y) / _scale)
        End Function

        Public Function Clone() As Viewport
            Return New Viewport(_screenRectangle) With {._scale = _scale, ._center = _center,
                ._margin = New Margins(_margin.Left, _margin.Right, _margin.Top, _margin.Bottom)}
        End Function

        ''' <summary>Two viewports are equal when they draw the same model the same way: same scale, centre, rectangle and margins.</summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, Viewport)
            Return other IsNot Nothing AndAlso other._scale = _scale AndAlso other._center = _center AndAlso other._screenRectangle = _screenRectangle AndAlso other._margin.Equals(_margin)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return _scale.GetHashCode() Xor _center.GetHashCode() Xor _screenRectangle.GetHashCode()
        End Function

        Protected Sub OnPropertyChanged(property_name As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_name))
        End Sub

    End Class

End Namespace
