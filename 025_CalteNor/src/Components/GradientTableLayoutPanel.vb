Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Namespace Components
    ''' <summary>
    ''' A table layout panel whose background is a linear gradient from StartColor to EndColor, at
    ''' GradientAngle degrees (90 runs from top to bottom).
    ''' </summary>
    Public Class GradientTableLayoutPanel
        Inherits TableLayoutPanel

        ''' <summary>
        ''' StartColor and EndColor both start white, so the background stays plain white until one
        ''' of them changes.
        ''' </summary>
        Private _startColor As Color = Color.White
        Private _endColor As Color = Color.White
        Private _gradientAngle As Single = 90.0F

        Public Sub New()
            ' The whole table is repainted on resize because the gradient is laid across the full
            ' client area, and double buffering keeps that repaint from flickering.
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            ' The container adds the table to its components, so disposing the container disposes
            ' the table too.
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property StartColor As Color
            Get
                Return _startColor
            End Get
            Set(ByVal value As Color)
                _startColor = value
                ' Changing any gradient setting invalidates the table so the next paint uses it;
                ' the value is not checked first.
                Invalidate()
            End Set
        End Property

        Public Property EndColor As Color
            Get
                Return _endColor
            End Get
            Set(ByVal value As Color)
                _endColor = value
                Invalidate()
            End Set
        End Property

        Public Property GradientAngle As Single
            Get
                Return _gradientAngle
            End Get
            Set(ByVal value As Single)
                _gradientAngle = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            ' An empty client rectangle is handed to the base painter, because LinearGradientBrush
            ' cannot be built from a zero width or height.
            If ClientRectangle.Width <= 0 OrElse ClientRectangle.Height <= 0 Then
                MyBase.OnPaintBackground(e)
                Return
            End If
            ' The Using block disposes the brush after each fill; the brush is always sized to the
            ' current client rectangle.
            Using brush As New LinearGradientBrush(ClientRectangle, _startColor, _endColor, _gradientAngle)
                e.Graphics.FillRectangle(brush, ClientRectangle)
            End Using
        End Sub

    End Class
End Namespace
