' A preview control that paints a point style's SVG stamp on a white background, centred and
' tinted with the style's colour. The Color, TextStyle, ScaleValue and SvgImage properties read
' and write fields of the single PointStyle held in _style. The Color, TextStyle and ScaleValue
' setters repaint only when the value actually changes. Assigning Style moves the PropertyChanged
' subscription to the new object, so edits made directly on that style also repaint through
' DisplayPropertyChanged.
Imports System.ComponentModel
Imports UUBase
Imports UUBase.Common.ObjectStyles
Imports UUBase.Extensions
Imports System.Drawing.Imaging
Imports UUBase.SVG

Namespace Controls.AnnotatedPointStyle
Public Class AnnotatedPointStylePreview

#Region "Consts"
    Public Const PiSvgImage As String = "SvgImage"
    Public Const PiStyle As String = "Style"

#End Region

#Region "Properties"

    Public Property Color As Color
        Get
            Return _style.Color
        End Get
        Set(value As Color)
            If _style.Color = value Then
            Else
                _style.Color = value
                Invalidate()
            End If
        End Set
    End Property

    Public Property TextStyle() As TextStyle
        Get
            Return _style.TextStyle
        End Get
        Set(value As TextStyle)
            If Object.Equals(_style.TextStyle, value) Then
            Else
                _style.TextStyle = value
                Invalidate()
            End If
        End Set
    End Property

    Public Property ScaleValue() As Double
        Get
            Return _style.Scale
        End Get
        Set(value As Double)
            ' A tolerance of 0.00001 keeps tiny floating-point differences from causing needless
            ' repaints.
            If DoubleExtensions.EffectivelyEquals(_style.Scale, value, 0.00001) Then
            Else
                _style.Scale = value
                Invalidate()
            End If
        End Set
    End Property

    Public Property SvgImage() As String
        Get
            Return _style.XmlData
        End Get
        Set(value As String)
            If Object.Equals(_style.XmlData, value) Then
            Else
                _style.XmlData = value
            End If
        End Set
    End Property

    Public Property Style() As PointStyle
        Get
            ' Creates a default PointStyle on first read, so this getter never returns Nothing.
            If _style Is Nothing Then
                _style = New PointStyle
            End If

            Return _style
        End Get
        Set(value As PointStyle)
            ' Unhooking the old style stops it from repainting this control after it has been
            ' replaced.
            If _style IsNot Nothing Then RemoveHandler _style.PropertyChanged, AddressOf DisplayPropertyChanged

            _style = value
            If _style IsNot Nothing Then AddHandler _style.PropertyChanged, AddressOf DisplayPropertyChanged
            Invalidate()
        End Set
    End Property

#End Region

#Region "Render"

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)

        If _style Is Nothing Then
        Else
            e.Graphics.Clear(Color.White)

            ' A transparent colour skips the stamp and leaves the preview plain white.
            If _style.Color = Color.Transparent Then
            Else
                Dim stamp = SVGFactory.FromXmlString(_style.XmlData)

                Dim pointSize = 10
                ' Maps Scale linearly so that 0 gives 10 and 9.9 gives 60. For example, a Scale of
                ' 4.95 gives 50 * 0.5 + 10 = 35.
                Dim scaleFactor = (60 - pointSize) * (_style.Scale / 9.9) + pointSize

                stamp.Draw(e.Graphics, New PointF(CSng(Width / 2), CSng(Height / 2)), _style.Color, CSng(scaleFactor))
            End If

            If Enabled = False Then
                ' An alpha of 200 out of 255 greys out the preview while leaving it faintly
                ' visible.
                Using washBrush As New SolidBrush(Color.FromArgb(200, Color.LightGray))
                    e.Graphics.FillRectangle(washBrush, New Rectangle(0, 0, Width, Height))
                End Using
            End If
        End If
    End Sub

    Public Sub DisplayPropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        Invalidate()
    End Sub

#End Region

#Region "Fields"
    ''' <summary>
    ''' The style being previewed, which all the properties share.
    ''' </summary>
    Private _style As PointStyle
#End Region
End Class
End Namespace
