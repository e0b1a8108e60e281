Imports System.ComponentModel
Imports System.IO
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Serialization

Namespace Common.ObjectStyles

    ''' <summary>
    ''' How a text is drawn: its font (family, size and style, which make up TextFont), its colour
    ''' and the colour behind it (Empty for none). Setting TextFont sets the three font values, and
    ''' setting one of them makes TextFont anew. Two styles with the same values are Equal.
    ''' </summary>
    Public Class TextStyle
        Implements IBindableObject

        Private _fontFamily As FontFamily
        Private _fontSize As Single
        Private _fontStyle As FontStyle
        Private _textColor As Color = Color.Black
        Private _backgroundColor As Color = Color.Empty
        ''' <summary>
        ''' _fontFamily, _fontSize and _fontStyle describe the font, and _textFont caches a Font
        ''' made from them. SetFont stores a given font here, FontChanged clears it, and the
        ''' TextFont getter rebuilds it when it is Nothing.
        ''' </summary>
        Private _textFont As Font

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>Black Tahoma (or the font the system puts in its place), 12 points.</summary>
        Public Sub New()
            ' SetFont fills the three font fields and the cache without raising PropertyChanged,
            ' which is fine here because no handler can be attached yet.
            SetFont(New Font("Tahoma", 12.0F))
        End Sub

        Public Sub New(textColor As Color, textFont As Font, backgroundColor As Color)
            ' Me.New() first sets the default font, so a Nothing textFont keeps Tahoma 12 while
            ' the two colours are still taken. The fields are set directly, so no events are
            ' raised.
            Me.New()
            _textColor = textColor
            _backgroundColor = backgroundColor
            If textFont IsNot Nothing Then SetFont(textFont)
        End Sub

        ''' <summary>Reads a style written by Write.</summary>
        Public Sub New(inputStream As Stream)
            Me.New()
            ' ReadTextStyle builds a complete style from the stream. Load then copies its values
            ' through the setters, so only values that differ from the defaults set by Me.New()
            ' change this instance.
            Load(New BinaryReader(inputStream).ReadTextStyle())
        End Sub

        Public Property FontFamily As FontFamily
            Get
                Return _fontFamily
            End Get
            Set(value As FontFamily)
                ' Nothing is ignored and keeps the previous family. An equal family raises no
                ' events.
                If value Is Nothing OrElse value.Equals(_fontFamily) Then Return
                _fontFamily = value
                FontChanged(NameOf(FontFamily))
            End Set
        End Property

        Public Property FontSize As Single
            Get
                Return _fontSize
            End Get
            Set(value As Single)
                ' A size of zero or below is ignored, as is the current size, so the getter can
                ' always build a Font. For example, setting -1 on a 12-point style leaves 12 and
                ' raises nothing.
                If _fontSize = value OrElse value <= 0 Then Return
                _fontSize = value
                FontChanged(NameOf(FontSize))
            End Set
        End Property

        Public Property FontStyle As FontStyle
            Get
                Return _fontStyle
            End Get
            Set(value As FontStyle)
                If _fontStyle = value Then Return
                _fontStyle = value
                FontChanged(NameOf(FontStyle))
            End Set
        End Property

        ''' <summary>The font of the family, size and style; a new font sets all three.</summary>
        Public Property TextFont As Font
            Get
                ' After FontChanged cleared the cache, the next read builds a new font. For
                ' example, after FontSize = 14 on Tahoma 12, this makes Tahoma 14 with the current
                ' style.
                If _textFont Is Nothing Then _textFont = New Font(_fontFamily, _fontSize, _fontStyle)
                Return _textFont
            End Get
            Set(value As Font)
                ' The comparison reads the getter, which may build the cached font first. SetFont
                ' takes family, size and style from the new font and keeps that instance as the
                ' cache. Only one event, for TextFont, is raised, not one for each font value.
                If value Is Nothing OrElse value.Equals(TextFont) Then Return
                SetFont(value)
                OnPropertyChanged(NameOf(TextFont))
            End Set
        End Property

        Public Property TextColor As Color
            Get
                Return _textColor
            End Get
            Set(value As Color)
                If _textColor = value Then Return
                _textColor = value
                OnPropertyChanged(NameOf(TextColor))
            End Set
        End Property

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

        Private Sub SetFont(font As Font)
            ' No event is raised here: the TextFont setter raises its own event, and the
            ' constructors run before any handler exists.
            _fontFamily = font.FontFamily
            _fontSize = font.Size
            _fontStyle = font.Style
            _textFont = font
        End Sub

        Private Sub FontChanged(propertyName As String)
            ' Clearing the cache makes the next TextFont read rebuild the font from the three
            ' fields. Both the changed value and TextFont are reported, so bindings to either
            ' refresh.
            _textFont = Nothing
            OnPropertyChanged(propertyName)
            OnPropertyChanged(NameOf(TextFont))
        End Sub

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>Takes over the values of another text style; anything else is ignored.</summary>
        Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
            ' Anything that is not a TextStyle, Nothing included, leaves this style unchanged.
            Dim other = TryCast(item, TextStyle)
            If other Is Nothing Then Return
            ' Values go through the setters, so each value that differs raises its own event, and
            ' each font value also raises TextFont.
            FontFamily = other.FontFamily
            FontSize = other.FontSize
            FontStyle = other.FontStyle
            TextColor = other.TextColor
            BackgroundColor = other.BackgroundColor
        End Sub

        Public Function Clone() As TextStyle
            ' The copy starts from the defaults, then Load moves the values over, so the copy
            ' never holds the other style's Font instance.
            Dim copy As New TextStyle()
            copy.Load(Me)
            Return copy
        End Function

        Private Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
            Return Clone()
        End Function

        Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            ' The writer is flushed rather than disposed, which leaves outputStream open for the
            ' caller's next writes.
            Dim writer As New BinaryWriter(outputStream)
            writer.Write(Me)
            writer.Flush()
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, TextStyle)
            If other Is Nothing Then Return False
            ' Fonts are compared by family name rather than by FontFamily instance, and colours by
            ' ARGB. A named colour therefore equals the same value built from numbers.
            Return _fontFamily.Name = other._fontFamily.Name AndAlso _fontSize = other._fontSize AndAlso _fontStyle = other._fontStyle _
                AndAlso _textColor.ToArgb() = other._textColor.ToArgb() AndAlso _backgroundColor.ToArgb() = other._backgroundColor.ToArgb()
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' Only family name, size and text colour are hashed. These are a subset of what Equals
            ' compares, so equal styles always hash alike.
            Return _fontFamily.Name.GetHashCode() Xor _fontSize.GetHashCode() Xor _textColor.ToArgb()
        End Function

        Public Overrides Function ToString() As String
            ' For example, Tahoma at 12 points in black gives "Tahoma, 12pt, Black".
            Return String.Format("{0}, {1}pt, {2}", _fontFamily.Name, _fontSize, _textColor.Name)
        End Function

    End Class

End Namespace
