Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Serialization

Namespace Common.ObjectStyles

    ''' <summary>
    ''' How a line is drawn: its colour, its thickness in pixels and its dash pattern. Pickers and
    ''' settings bind to it and hear each change; two styles with the same values are Equal.
    ''' </summary>
    Public Class LineStyle2
        Implements IBindableObject

        ''' <summary>
        ''' The defaults are black, one pixel and solid. The parameterless constructor keeps them,
        ''' and a new PolygonStyle gets its outline this way.
        ''' </summary>
        Private _color As Color = Color.Black
        Private _thickness As Single = 1.0F
        Private _dashStyle As DashStyle = DashStyle.Solid

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The values are stored as given, without checks. A thickness of zero or below is kept
        ''' unchanged.
        ''' </summary>
        Public Sub New(color As Color, thickness As Single, dashStyle As DashStyle)
            _color = color
            _thickness = thickness
            _dashStyle = dashStyle
        End Sub

        ''' <summary>Reads a style written by Write.</summary>
        Public Sub New(inputStream As Stream)
            ' The values read are copied through Load, so each one goes through its property
            ' setter. No handler can be attached yet, so those setters raise events to no one.
            Load(New BinaryReader(inputStream).ReadLineStyle())
        End Sub

        ''' <summary>A style that draws nothing: transparent and of no thickness.</summary>
        Public Shared ReadOnly Property Invisible As LineStyle2
            Get
                ' Each call builds a new instance, so a caller that changes the returned style
                ' changes no other user's copy.
                Return New LineStyle2(Color.Transparent, 0.0F, DashStyle.Solid)
            End Get
        End Property

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                ' This compares the Color structures, which also compare how the colour was made.
                ' Setting Color.Black over an unnamed opaque black therefore still raises
                ' PropertyChanged, though Equals below counts the two as the same.
                If _color = value Then Return
                _color = value
                OnPropertyChanged(NameOf(Color))
            End Set
        End Property

        Public Property Thickness As Single
            Get
                Return _thickness
            End Get
            Set(value As Single)
                ' This is an exact comparison with no tolerance, so any change in the last digit
                ' is reported.
                If _thickness = value Then Return
                _thickness = value
                OnPropertyChanged(NameOf(Thickness))
            End Set
        End Property

        Public Property DashStyle As DashStyle
            Get
                Return _dashStyle
            End Get
            Set(value As DashStyle)
                If _dashStyle = value Then Return
                _dashStyle = value
                OnPropertyChanged(NameOf(DashStyle))
            End Set
        End Property

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>Takes over the values of another line style; anything else is ignored.</summary>
        Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
            ' TryCast gives Nothing both for Nothing and for any other type, so either one leaves
            ' this style untouched.
            Dim other = TryCast(item, LineStyle2)
            If other Is Nothing Then Return
            ' Assigning through the properties raises one event for each value that actually
            ' differs. PolygonStyle relies on these events to relay outline changes.
            Color = other.Color
            Thickness = other.Thickness
            DashStyle = other.DashStyle
        End Sub

        Public Function Clone() As LineStyle2
            ' The new style has no subscribers, even when this one has some.
            Return New LineStyle2(_color, _thickness, _dashStyle)
        End Function

        Private Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
            Return Clone()
        End Function

        Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            ' The writer is never disposed, so outputStream stays open for the caller. Flush
            ' pushes the buffered bytes into the stream.
            Dim writer As New BinaryWriter(outputStream)
            writer.Write(Me)
            writer.Flush()
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, LineStyle2)
            If other Is Nothing Then Return False
            ' Colours are compared by ARGB value, so a named colour and an unnamed one with the
            ' same channels are equal. Thickness must match exactly.
            Return _color.ToArgb() = other._color.ToArgb() AndAlso _thickness = other._thickness AndAlso _dashStyle = other._dashStyle
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' In VB the shift binds tighter than Xor, so the dash style is moved into the top
            ' byte. For example, Dash (1) adds 1 << 24 = 16777216. All three inputs are compared
            ' by Equals, so equal styles give equal hashes.
            Return _color.ToArgb() Xor _thickness.GetHashCode() Xor CInt(_dashStyle) << 24
        End Function

        Public Overrides Function ToString() As String
            ' Color.Name gives the colour's name for a named colour, or its ARGB value in hex
            ' otherwise.
            Return String.Format("{0}, {1}, {2}", _color.Name, _thickness, _dashStyle)
        End Function

    End Class

End Namespace
