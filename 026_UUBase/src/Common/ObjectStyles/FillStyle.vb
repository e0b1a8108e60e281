Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Namespace Common.ObjectStyles

    ''' <summary>
    ''' How the inside of a shape is filled: a background colour and, over it, a hatch pattern (a
    ''' bitmap whose dark pixels are the pattern) drawn in the hatch colour.
    ''' </summary>
    Public Class FillStyle
        Implements INotifyPropertyChanged

        Private _backgroundColor As Color = Color.Transparent
        Private _hatchColor As Color = Color.Black
        Private _hatchPattern As Bitmap
        Private _drawingPattern As Bitmap

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Sub New()
        End Sub

        Public Sub New(backgroundColor As Color)
            _backgroundColor = backgroundColor
        End Sub

        Public Property BackgroundColor As Color
            Get
                Return _backgroundColor
            End Get
            Set(value As Color)
                If _backgroundColor = value Then Return
                _backgroundColor = value
                OnPropertyChanged(NameOf(BackgroundColor))
            End Set
        End Property

        Public Property HatchColor As Color
            Get
                Return _hatchColor
            End Get
            Set(value As Color)
                If _hatchColor = value Then Return
                _hatchColor = value
                _drawingPattern = Nothing
                OnPropertyChanged(NameOf(HatchColor))
            End Set
        End Property

        ''' <summary>The hatch pattern, Nothing for none.</summary>
        Public Property HatchPattern As Bitmap
            Get
                Return _hatchPattern
            End Get
            Set(value As Bitmap)
                If Object.Equals(_hatchPattern, value) Then Return
                _hatchPattern = value
                _drawingPattern = Nothing
                OnPropertyChanged(NameOf(HatchPattern))
            End Set
        End Property

        ''' <summary>The hatch pattern in the hatch colour, the rest transparent: what a texture brush tiles.</summary>
        Public ReadOnly Property DrawingPattern As Bitmap
            Get
                If _hatchPattern Is Nothing Then Return Nothing
                If _drawingPattern Is Nothing Then _drawingPattern = ProcessHatchPattern(_hatchColor, _hatchPattern)
                Return _drawingPattern
            End Get
        End Property

        ''' <summary>Whether anything shows inside: a background that is not transparent, or a hatch.</summary>
        Public ReadOnly Property isFilled As Boolean
            Get
                Return _backgroundColor.A > 0 OrElse (_hatchPattern IsNot Nothing AndAlso _hatchColor.A > 0)
            End Get
        End Property

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Public Sub Load(other As FillStyle)
            If other Is Nothing Then Return
            BackgroundColor = other.BackgroundColor
            HatchColor = other.HatchColor
            HatchPattern = other.HatchPattern
        End Sub

        Public Function Clone() As FillStyle
            Dim copy As New FillStyle()
            copy.Load(Me)
            Return copy
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, FillStyle)
            If other Is Nothing Then Return False
            Return _backgroundColor.ToArgb() = other._backgroundColor.ToArgb() AndAlso _hatchColor.ToArgb() = other._hatchColor.ToArgb() _
                AndAlso calmeZo.Utilities.EqualityComparers.BitmapEqualityComparer.Equals(_hatchPattern, other._hatchPattern)
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return _backgroundColor.ToArgb() Xor _hatchColor.ToArgb()
        End Function

        ''' <summary>
        ''' The pattern of a bitmap in one colour: each dark, opaque pixel (the pattern) takes the
        ''' colour, every other pixel becomes transparent.
        ''' </summary>
        Public Shared Function ProcessHatchPattern(color As Color, pattern As Bitmap) As Bitmap
            If pattern Is Nothing Then Return Nothing
            Dim result As New Bitmap(pattern.Width, pattern.Height, PixelFormat.Format32bppArgb)
            For y = 0 To pattern.Height - 1
                For x = 0 To pattern.Width - 1
                    Dim pixel = pattern.GetPixel(x, y)
                    Dim isPattern = pixel.A >= 128 AndAlso pixel.GetBrightness() < 0.5F
                    result.SetPixel(x, y, If(isPattern, color, Color.Transparent))
                Next
            Next
            Return result
        End Function

        ''' <summary>A 16 by 16 bitmap of a system hatch, the pattern black on transparent.</summary>
        Public Shared Function BitmapFromHatchStyle(style As HatchStyle) As Bitmap
            Dim result As New Bitmap(16, 16, PixelFormat.Format32bppArgb)
            Using g = Graphics.FromImage(result), brush As New HatchBrush(style, Color.Black, Color.Transparent)
                g.FillRectangle(brush, 0, 0, result.Width, result.Height)
            End Using
            Return result
        End Function

    End Class

End Namespace
