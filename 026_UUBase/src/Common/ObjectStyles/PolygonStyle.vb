Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Serialization
Imports UUBase.Common.String

Namespace Common.ObjectStyles

    ''' <summary>
    ''' How a polygon (a mesh section, a blast outline) is drawn: its fill, its outline and the
    ''' label written in its middle. The Background, Hatch and Outline properties reach into the
    ''' fill and the outline; a change to either is told as a change of the polygon style.
    ''' </summary>
    Public Class PolygonStyle
        Implements IBindableObject

        ''' <summary>
        ''' As WithEvents fields, assigning them through Fill or Outline moves FillChanged and
        ''' OutlineChanged from the old object to the new one.
        ''' </summary>
        Private WithEvents _fill As FillStyle
        Private WithEvents _outline As LineStyle2
        ''' <summary>
        ''' The label is not WithEvents, so changes to its text or text style raise no event from
        ''' this style.
        ''' </summary>
        Private _label As TextLabel

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        ''' <summary>No fill, a black solid outline one pixel thick and no label.</summary>
        Public Sub New()
            Me.New(New FillStyle(), New LineStyle2(), New TextLabel(String.Empty, New TextStyle()))
        End Sub

        ''' <summary>
        ''' The given objects are stored, not copied, so a caller that keeps them changes this style
        ''' through them. All three must be non-Nothing: the pass-through properties, Load, Clone
        ''' and Equals all dereference them.
        ''' </summary>
        Public Sub New(fill As FillStyle, outline As LineStyle2, label As TextLabel)
            _fill = fill
            _outline = outline
            _label = label
        End Sub

        ''' <summary>Reads a style written by Write.</summary>
        Public Sub New(inputStream As Stream)
            ' Me.New must run first, so that Load has a fill, an outline and a label to copy the
            ' values into.
            Me.New()
            Load(New BinaryReader(inputStream).ReadPolygonStyle())
        End Sub

        ''' <summary>A style that draws nothing.</summary>
        Public Shared ReadOnly Property Invisible As PolygonStyle
            Get
                ' Each call builds a new instance. The label keeps its default text style, but its
                ' text is empty.
                Return New PolygonStyle(New FillStyle(Color.Transparent), LineStyle2.Invisible, New TextLabel(String.Empty, New TextStyle()))
            End Get
        End Property

        Public Property Fill As FillStyle
            Get
                Return _fill
            End Get
            Set(value As FillStyle)
                ' This is a reference check, so a different fill with equal values still counts as
                ' a change and raises Fill.
                If _fill Is value Then Return
                _fill = value
                OnPropertyChanged(NameOf(Fill))
            End Set
        End Property

        Public Property Outline As LineStyle2
            Get
                Return _outline
            End Get
            Set(value As LineStyle2)
                If _outline Is value Then Return
                _outline = value
                OnPropertyChanged(NameOf(Outline))
            End Set
        End Property

        Public Property Label As TextLabel
            Get
                Return _label
            End Get
            Set(value As TextLabel)
                If _label Is value Then Return
                _label = value
                OnPropertyChanged(NameOf(Label))
            End Set
        End Property

        ''' <summary>
        ''' Setting this goes through FillStyle's setter. Its event comes back through FillChanged
        ''' under this same name.
        ''' </summary>
        Public Property BackgroundColor As Color
            Get
                Return _fill.BackgroundColor
            End Get
            Set(value As Color)
                _fill.BackgroundColor = value
            End Set
        End Property

        Public Property HatchColor As Color
            Get
                Return _fill.HatchColor
            End Get
            Set(value As Color)
                _fill.HatchColor = value
            End Set
        End Property

        ''' <summary>
        ''' FillStyle reports this value as HatchPattern, and FillChanged renames that event to
        ''' Hatch.
        ''' </summary>
        Public Property Hatch As Bitmap
            Get
                Return _fill.HatchPattern
            End Get
            Set(value As Bitmap)
                _fill.HatchPattern = value
            End Set
        End Property

        ''' <summary>
        ''' Each outline setter raises its event in LineStyle2, and OutlineChanged relays it here as
        ''' OutlineColor, OutlineThickness or OutlineStyle.
        ''' </summary>
        Public Property OutlineColor As Color
            Get
                Return _outline.Color
            End Get
            Set(value As Color)
                _outline.Color = value
            End Set
        End Property

        Public Property OutlineThickness As Single
            Get
                Return _outline.Thickness
            End Get
            Set(value As Single)
                _outline.Thickness = value
            End Set
        End Property

        Public Property OutlineStyle As DashStyle
            Get
                Return _outline.DashStyle
            End Get
            Set(value As DashStyle)
                _outline.DashStyle = value
            End Set
        End Property

        ''' <summary>A change in the fill is told under the name of this style's property that shows it.</summary>
        Private Sub FillChanged(sender As Object, e As PropertyChangedEventArgs) Handles _fill.PropertyChanged
            ' For example, setting Hatch makes FillStyle raise "HatchPattern", which goes out here
            ' as "Hatch". BackgroundColor and HatchColor already share their names with this
            ' style's properties, so they pass through unchanged.
            OnPropertyChanged(If(e.PropertyName = NameOf(FillStyle.HatchPattern), NameOf(Hatch), e.PropertyName))
        End Sub

        Private Sub OutlineChanged(sender As Object, e As PropertyChangedEventArgs) Handles _outline.PropertyChanged
            Select Case e.PropertyName
                Case NameOf(LineStyle2.Color) : OnPropertyChanged(NameOf(OutlineColor))
                Case NameOf(LineStyle2.Thickness) : OnPropertyChanged(NameOf(OutlineThickness))
                ' Anything that is neither Color nor Thickness, such as DashStyle, is reported as
                ' OutlineStyle.
                Case Else : OnPropertyChanged(NameOf(OutlineStyle))
            End Select
        End Sub

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        ''' <summary>Back to the values of a new style, all but the outline colour.</summary>
        Public Sub ResetToDefault()
            ' The colour must be saved before Load, which would otherwise copy the default black.
            ' For example, a red outline ends up red, one pixel and solid, with no fill and an
            ' empty label text.
            Dim outlineColor = Me.OutlineColor
            Load(New PolygonStyle())
            Me.OutlineColor = outlineColor
        End Sub

        ''' <summary>Takes over the values of another polygon style (into the fill, outline and label held).</summary>
        Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
            Dim other = TryCast(item, PolygonStyle)
            If other Is Nothing Then Return
            ' The values are copied into the objects already held instead of replacing them.
            ' Bindings to Fill, Outline and Label stay valid, and the fill and outline events keep
            ' being relayed.
            _fill.Load(other.Fill)
            _outline.Load(other.Outline)
            _label.Text = other.Label.Text
            _label.TextStyle.Load(other.Label.TextStyle)
        End Sub

        Public Function Clone() As PolygonStyle
            ' The fill, outline and label text style are new objects. FillStyle's copy still
            ' shares the same hatch bitmap instance.
            Return New PolygonStyle(_fill.Clone(), _outline.Clone(), New TextLabel(_label.Text, _label.TextStyle.Clone()))
        End Function

        Private Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
            Return Clone()
        End Function

        Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            ' The writer is not disposed, so the stream stays open. Flush hands its buffered bytes
            ' to the stream.
            Dim writer As New BinaryWriter(outputStream)
            writer.Write(Me)
            writer.Flush()
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, PolygonStyle)
            If other Is Nothing Then Return False
            ' The label is compared by its text and text style, not by reference.
            Return _fill.Equals(other._fill) AndAlso _outline.Equals(other._outline) _
                AndAlso _label.Text = other._label.Text AndAlso _label.TextStyle.Equals(other._label.TextStyle)
        End Function

        Public Overrides Function GetHashCode() As Integer
            ' The label is left out of the hash. Equal styles still hash the same, because Equals
            ' demands equal fills and outlines.
            Return _fill.GetHashCode() Xor _outline.GetHashCode()
        End Function

    End Class

End Namespace
