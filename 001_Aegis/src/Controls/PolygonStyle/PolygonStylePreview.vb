' A preview control that paints a polygon style over its whole client area: a hatched fill, an
' optional inset outline, and a grey veil when disabled. Each style property forwards to one
' shared PolygonStyle object and repaints only on a real change. Replacing that object moves the
' PropertyChanged subscription, so edits made to the style itself elsewhere also repaint.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports UUBase.Common.ObjectStyles
Imports UUBase.Common.ObjectStyles.PolylineStyles
Imports UUBase.Common.Math.Geometry

Namespace Controls.PolygonStyle
Public Class PolygonStylePreview

    ''' <summary>
    ''' Backing field for PolygonStyle; OnPaint draws nothing while it is Nothing, and the getter
    ''' creates one on first read without subscribing to its events.
    ''' </summary>
    Private textureStyle_ As UUBase.Common.ObjectStyles.PolygonStyle

    ''' <summary>
    ''' String names of this control's properties; PI_HATCHING_COLOR holds "HatchColor", the actual
    ''' property name.
    ''' </summary>
    Public Const PI_BACKGROUND_COLOR = "BackgroundColor"
    Public Const PI_HATCHING_COLOR = "HatchColor"
    Public Const PI_HATCH = "Hatch"
    Public Const PI_OUTLINE_COLOR = "OutlineColor"
    Public Const PI_OUTLINE_THICKNESS = "OutlineThickness"
    Public Const PI_OUTLINE_DASH_STYLE = "OutlineDashStyle"
    Public Const PI_POLYGON_STYLE = "PolygonStyle"


    Public Property BackgroundColor As Color
        Get
            Return PolygonStyle.BackgroundColor
        End Get
        Set(ByVal value As Color)
            If PolygonStyle.BackgroundColor <> value Then
                Me.PolygonStyle.BackgroundColor = value
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Property HatchColor As Color
        Get
            Return PolygonStyle.HatchColor
        End Get
        Set(ByVal value As Color)
            If PolygonStyle.HatchColor <> value Then
                Me.PolygonStyle.HatchColor = value
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Property Hatch As Bitmap
        Get
            Return PolygonStyle.Hatch
        End Get
        Set(ByVal value As Bitmap)
            ' Object.Equals treats two Nothing values as equal, so assigning the same instance or
            ' Nothing again skips the repaint.
            If Object.Equals(PolygonStyle.Hatch, value) Then
                Exit Property
            End If
            Me.PolygonStyle.Hatch = value
            Me.Invalidate()
        End Set
    End Property

    Public Property OutlineColor As Color
        Get
            Return PolygonStyle.OutlineColor
        End Get
        Set(ByVal value As Color)
            If PolygonStyle.OutlineColor <> value Then
                Me.PolygonStyle.OutlineColor = value
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Property OutlineThickness As Single
        Get
            Return PolygonStyle.OutlineThickness
        End Get
        Set(ByVal value As Single)
            ' Singles are compared with a tolerance, so changing 1.0 to 1.00005 neither stores nor
            ' repaints.
            If Math.Abs(PolygonStyle.OutlineThickness - value) >= 0.0001 Then
                Me.PolygonStyle.OutlineThickness = value
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Property OutlineDashStyle As DashStyle
        Get
            Return PolygonStyle.OutlineStyle
        End Get
        Set(ByVal value As DashStyle)
            If PolygonStyle.OutlineStyle <> value Then
                Me.PolygonStyle.OutlineStyle = value
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Property PolygonStyle As UUBase.Common.ObjectStyles.PolygonStyle
        Get
            If textureStyle_ Is Nothing Then textureStyle_ = New UUBase.Common.ObjectStyles.PolygonStyle
            Return textureStyle_
        End Get
        Set(ByVal value As UUBase.Common.ObjectStyles.PolygonStyle)
            ' The old style is unhooked so it can no longer invalidate this control; the new one
            ' is hooked so its own changes trigger a repaint.
            If textureStyle_ IsNot Nothing Then
                RemoveHandler textureStyle_.PropertyChanged, AddressOf DisplayPropertyChanged
            End If
            textureStyle_ = value
            If textureStyle_ IsNot Nothing Then
                AddHandler textureStyle_.PropertyChanged, AddressOf DisplayPropertyChanged
            End If
            Me.Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        'Surface with hatching
        MyBase.OnPaint(e) 'To draw background
        If textureStyle_ IsNot Nothing Then
            ' The white base keeps the hatch independent of the BackColor drawn by MyBase.OnPaint.
            e.Graphics.Clear(Color.White) 'White for picture
            Using m As New Matrix()
                ' The fill polygon spans (0,0) to (Width,Height) with no holes, and the identity
                ' matrix keeps style coordinates equal to pixels.
                BasicObjectDrawer.FillComplexPolygon(New ComplexPolygonF(New PolygonF((New PointF() {New PointF(0, 0), New PointF(0, Height), New PointF(Width, Height), New PointF(Width, 0)}).ToList()), Nothing), e.Graphics, m, Me.PolygonStyle)
            End Using
            ' A thickness such as 0.5 passes this test but matches neither branch below, so no
            ' border is drawn.
            If Not textureStyle_.Outline Is Nothing AndAlso textureStyle_.OutlineThickness > 0.01 AndAlso textureStyle_.OutlineColor <> Color.Transparent Then
                Using p = New Pen(textureStyle_.OutlineColor, textureStyle_.OutlineThickness) With {.Alignment = PenAlignment.Inset, .DashStyle = textureStyle_.OutlineStyle}
                    ' A 1-pixel pen on the full rectangle would put the right and bottom edges
                    ' just outside the client area, hence the minus one.
                    If textureStyle_.OutlineThickness = 1 Then
                        e.Graphics.DrawRectangle(p, New Rectangle(0, 0, Width - 1, Height - 1))
                    End If
                    If textureStyle_.OutlineThickness > 1 Then
                        e.Graphics.DrawRectangle(p, New Rectangle(0, 0, Width, Height))
                    End If
                End Using
            End If
            ' Disabled state is shown by a light grey overlay at alpha 200 over everything already
            ' painted.
            If Not Me.Enabled Then
                Using b As New SolidBrush(Color.FromArgb(200, Color.LightGray))
                    e.Graphics.FillRectangle(b, New Rectangle(0, 0, Width, Height))
                End Using
            End If
        End If
    End Sub

    Public Sub DisplayPropertyChanged(ByVal sender As Object, ByVal e As PropertyChangedEventArgs)
        Me.Invalidate()
    End Sub
End Class
End Namespace
