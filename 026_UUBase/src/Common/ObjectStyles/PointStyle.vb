Imports System.ComponentModel
Imports Svg
Imports UUBase.Common.Core.Interfaces

Namespace Common.ObjectStyles

    ''' <summary>
    ''' How a point is drawn: an SVG symbol (its XML, see SVG.SVGStamp; an empty drawing is drawn as
    ''' a solid dot) in a colour and at a scale, with the point's name in a text style below it.
    ''' </summary>
    Public Class PointStyle
        Implements IBindableObject

        Private _xmlData As String
        Private _scale As Double = 1.0
        Private _color As Color = Color.Black
        Private WithEvents _textStyle As TextStyle = New TextStyle()

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>A black solid dot at scale 1.</summary>
        Public Sub New()
            Me.New(New Global.Svg.SvgDocument(), 1.0, Color.Black, New TextStyle())
        End Sub

        Public Sub New(symbol As Global.Svg.SvgDocument, scale As Double, color As Color, textStyle As TextStyle)
            _xmlData = symbol.GetXML()
            _scale = scale
            _color = color
            _textStyle = If(textStyle, New TextStyle())
        End Sub

        ''' <summary>A style that draws nothing: a transparent dot with transparent text.</summary>
        Public Shared ReadOnly Property Invisible As PointStyle
            Get
                Return New PointStyle(New Global.Svg.SvgDocument(), 0.0, Color.Transparent, New TextStyle() With {.TextColor = Color.Transparent})
            End Get
        End Property

        ''' <summary>The SVG document of the symbol, as XML text.</summary>
        Public Property XmlData As String
            Get
                Return _xmlData
            End Get
            Set(value As String)
                If _xmlData = value Then Return
                _xmlData = value
                OnPropertyChanged(NameOf(XmlData))
            End Set
        End Property

        Public Property Scale As Double
            Get
                Return _scale
            End Get
            Set(value As Double)
                If _scale = value Then Return
                _scale = value
                OnPropertyChanged(NameOf(Scale))
            End Set
        End Property

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                If _color = value Then Return
                _color = value
                OnPropertyChanged(NameOf(Color))
            End Set
        End Property

        Public Property TextStyle As TextStyle
            Get
                Return _textStyle
            End Get
            Set(value As TextStyle)
                If _textStyle Is value Then Return
                _textStyle = value
                OnPropertyChanged(NameOf(TextStyle))
            End Set
        End Property

        Private Sub TextStyleChanged(sender As Object, e As PropertyChangedEventArgs) Handles _textStyle.PropertyChanged
            OnPropertyChanged(NameOf(TextStyle))
        End Sub

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>Takes over the values of another point style; its text style is loaded into the one held.</summary>
        Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
            Dim other = TryCast(item, PointStyle)
            If other Is Nothing Then Return
            XmlData = other.XmlData
            Scale = other.Scale
            Color = other.Color
            _textStyle.Load(other.TextStyle)
        End Sub

        Public Function Clone() As PointStyle
            Dim copy As New PointStyle()
            copy.Load(Me)
            Return copy
        End Function

        Private Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
            Return Clone()
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, PointStyle)
            If other Is Nothing Then Return False
            Return _xmlData = other._xmlData AndAlso _scale = other._scale AndAlso _color.ToArgb() = other._color.ToArgb() _
                AndAlso _textStyle.Equals(other._textStyle)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return If(_xmlData, String.Empty).GetHashCode() Xor _scale.GetHashCode() Xor _color.ToArgb()
        End Function

    End Class

End Namespace
