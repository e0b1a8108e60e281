' Holds a single enum choice, offset or no offset, for the toe glyph position, and raises
' PropertyChanged when that choice changes so bound views can refresh. Load copies the value from
' another instance of this class. Both clone methods build a fresh instance and run Load on it, so
' every copy passes through the change-checking setter.
Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Rmx.Display.Holes

Namespace Settings.NewProjectSettings.RingSetLevelDisplaySettings.RingView.ToeGlyphPositions
    Public Class RingGlyphDisplaySettings
        Implements INotifyPropertyChanged, IBindableObject

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property ToeGlyphPosition As ToeGlyphPositions
            Get
                Return _ToeGlyphPosition
            End Get
            Set(ByVal value As ToeGlyphPositions)
                ' Assigning the current value again returns early, so a no-op set raises no
                ' PropertyChanged.
                If value = _ToeGlyphPosition Then Return
                _ToeGlyphPosition = value
                OnPropertyChanged(PI_TOE_GLYPH_POSITIONS)
            End Set
        End Property
        Private _ToeGlyphPosition As ToeGlyphPositions
        Public Const PI_TOE_GLYPH_POSITIONS As String = NameOf(ToeGlyphPosition)

        ''' <summary>
        ''' Items of any other type are ignored without error. The value is copied through the
        ''' property, so a differing value raises the change event.
        ''' </summary>
        Public Sub Load(ByVal item As IBindableObject) Implements IBindableObject.Load
            Dim p As RingGlyphDisplaySettings = TryCast(item, RingGlyphDisplaySettings)
            If p Is Nothing Then Exit Sub
            ToeGlyphPosition = p.ToeGlyphPosition
        End Sub

        Public Function Clone() As RingGlyphDisplaySettings
            ' A new instance starts at Offset (0), so loading an Offset source raises no event on
            ' the copy.
            Dim newObject As New RingGlyphDisplaySettings
            newObject.Load(Me)
            Return newObject
        End Function

        Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
            Dim newObject As New RingGlyphDisplaySettings
            newObject.Load(Me)
            Return newObject
        End Function

        Public Enum ToeGlyphPositions
            <LocalizableDescription("str_Offset")> Offset = 0
            <LocalizableDescription("str_NoOffset")> NoOffset = 1
        End Enum
    End Class
End Namespace
