Imports System.ComponentModel
Imports System.Drawing.Drawing2D

''' <summary>
''' Base of the 2-D renderers (sections, ring, plan and long-section views, slot patterns): the
''' screen bounds it draws in, the margins kept free inside them, and the viewport that fits the
''' model extent (_xMin.._xMax, _yMin.._yMax in the coordinates of the viewing plane) into what the
''' margins leave, at the desired map ratio or, with none, at the largest scale that shows it all.
''' </summary>
Public MustInherit Class CadRenderer2d

    Protected _bounds As RectangleF
    Protected _viewport As Viewport2D
    Protected _xMin As Single = Single.PositiveInfinity
    Protected _xMax As Single = Single.NegativeInfinity
    Protected _yMin As Single = Single.PositiveInfinity
    Protected _yMax As Single = Single.NegativeInfinity

    Private _leftMargin As Integer
    Private _rightMargin As Integer
    Private _topMargin As Integer
    Private _bottomMargin As Integer
    Private _desiredScale As Single

    ''' <summary>The transform from the viewing plane to the screen (Nothing while there is no viewport).</summary>
    Protected ReadOnly Property _matrix As Matrix
        Get
            If _viewport Is Nothing Then Return Nothing
            Return _viewport.Matrix
        End Get
    End Property

    ''' <summary>The screen rectangle the renderer draws in.</summary>
    Public Property Bounds As RectangleF
        Get
            Return _bounds
        End Get
        Set(value As RectangleF)
            _bounds = value
            UpdateViewportRectangle()
        End Set
    End Property

    Public Property LeftMargin As Integer
        Get
            Return _leftMargin
        End Get
        Set(value As Integer)
            _leftMargin = value
            UpdateViewportRectangle()
        End Set
    End Property

    Public Property RightMargin As Integer
        Get
            Return _rightMargin
        End Get
        Set(value As Integer)
            _rightMargin = value
            UpdateViewportRectangle()
        End Set
    End Property

    Public Property TopMargin As Integer
        Get
            Return _topMargin
        End Get
        Set(value As Integer)
            _topMargin = value
            UpdateViewportRectangle()
        End Set
    End Property

    Public Property BottomMargin As Integer
        Get
            Return _bottomMargin
        End Get
        Set(value As Integer)
            _bottomMargin = value
            UpdateViewportRectangle()
        End Set
    End Property

    ''' <summary>The map ratio (1:DesiredScale) to draw at; 0 fits the model to the bounds.</summary>
    Public Property DesiredScale As Single
        Get
            Return _desiredScale
        End Get
        Set(value As Single)
            _desiredScale = value
            If _viewport IsNot Nothing AndAlso value > 0 Then _viewport.Ratio = value
        End Set
    End Property

    ''' <summary>Writes the map ratio in the bottom right corner of the bounds.</summary>
    Public Property ShowScaleRatio As Boolean

    ''' <summary>Model values are multiplied by this for the labels (1 in the base units).</summary>
    Public Property ScaleMultipler As Double = 1.0

    Public Property Font As Font = SystemFonts.DefaultFont

    ''' <summary>The viewport; made to fit the model on first use.</summary>
    <Browsable(False)>
    Public Property Viewport As Viewport2D
        Get
            If _viewport Is Nothing Then GenerateMatrix()
            Return _viewport
        End Get
        Set(value As Viewport2D)
            _viewport = value
            If value IsNot Nothing Then GenerateMatrix()
        End Set
    End Property

    ''' <summary>The rectangle the model is fitted in: the bounds less the margins.</summary>
    Protected Function DisplayBounds() As RectangleF
        Return New RectangleF(_bounds.X + _leftMargin, _bounds.Y + _topMargin,
                              System.Math.Max(0, _bounds.Width - _leftMargin - _rightMargin),
                              System.Math.Max(0, _bounds.Height - _topMargin - _bottomMargin))
    End Function

    Private Sub UpdateViewportRectangle()
        If _viewport IsNot Nothing Then _viewport.ScreenRectangle = DisplayBounds()
    End Sub

    ''' <summary>
    ''' Makes the viewport that shows the model extent in the bounds; a viewport the renderer
    ''' already has keeps its scale and centre and takes the bounds.
    ''' </summary>
    Protected Overridable Sub GenerateMatrix()
        If _viewport IsNot Nothing Then
            _viewport.ScreenRectangle = DisplayBounds()
            Return
        End If
        Dim xMin = _xMin, xMax = _xMax, yMin = _yMin, yMax = _yMax
        ' With nothing to show, a square of 20 units about the origin is shown.
        If Single.IsInfinity(xMin) OrElse Single.IsInfinity(xMax) OrElse xMin > xMax Then
            xMin = -10 : xMax = 10
        End If
        If Single.IsInfinity(yMin) OrElse Single.IsInfinity(yMax) OrElse yMin > yMax Then
            yMin = -10 : yMax = 10
        End If
        Dim viewport As New Viewport2D(DisplayBounds(), New RectangleF(xMin, yMin, xMax - xMin, yMax - yMin))
        If _desiredScale > 0 Then
            viewport.Ratio = _desiredScale
        Else
            viewport.ComputeScale()
        End If
        viewport.ComputeCenter()
        _viewport = viewport
    End Sub

    ''' <summary>Grows the model extent to hold a point of the viewing plane.</summary>
    Protected Sub IncludeInExtent(p As PointF)
        If Single.IsNaN(p.X) OrElse Single.IsNaN(p.Y) OrElse Single.IsInfinity(p.X) OrElse Single.IsInfinity(p.Y) Then Return
        _xMin = System.Math.Min(_xMin, p.X)
        _xMax = System.Math.Max(_xMax, p.X)
        _yMin = System.Math.Min(_yMin, p.Y)
        _yMax = System.Math.Max(_yMax, p.Y)
    End Sub

    ''' <summary>Draws what the base holds: the map ratio when it is asked for.</summary>
    Public Overridable Sub Draw(g As Graphics, focused As Boolean)
        If ShowScaleRatio AndAlso _viewport IsNot Nothing AndAlso _viewport.Ratio > 0 Then
            Dim text As String = String.Format("1:{0}", System.Math.Round(_viewport.Ratio))
            Dim size As SizeF = g.MeasureString(text, Font)
            g.DrawString(text, Font, Brushes.Black, _bounds.Right - size.Width - 4, _bounds.Bottom - size.Height - 4)
        End If
    End Sub

End Class
