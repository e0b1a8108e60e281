Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.ObjectStyles

''' <summary>
''' Whether the ring view writes the hole names, and in which text style.
''' </summary>
Public Class RingHoleNameDisplaySettings
    Implements INotifyPropertyChanged, IBindableObject

    ''' <summary>
    ''' Raised by the setters only when a value really changes, carrying the property's name.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Private _show As Boolean = True
    Public Property Show As Boolean
        Get
            Return _show
        End Get
        Set(value As Boolean)
            If value = _show Then Return
            _show = value
            OnPropertyChanged(NameOf(Show))
        End Set
    End Property

    ''' <summary>
    ''' Starts as a TextStyle of its own. The setter compares by reference, so assigning another
    ''' instance with equal values still raises the event.
    ''' </summary>
    Private _textStyle As New TextStyle()
    Public Property TextStyle As TextStyle
        Get
            Return _textStyle
        End Get
        Set(value As TextStyle)
            If value Is _textStyle Then Return
            _textStyle = value
            OnPropertyChanged(NameOf(TextStyle))
        End Set
    End Property

    ''' <summary>
    ''' A new instance filled by Load, so the copy keeps its own TextStyle object and takes only the
    ''' values from this one.
    ''' </summary>
    Public Function Clone() As RingHoleNameDisplaySettings
        Dim copy As New RingHoleNameDisplaySettings
        copy.Load(Me)
        Return copy
    End Function

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone
    End Function

    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim other = TryCast(item, RingHoleNameDisplaySettings)
        If other Is Nothing Then Return
        Show = other.Show
        ' Loads the values into the existing TextStyle instead of replacing it. No TextStyle
        ' change is raised from here, and anyone holding the old reference sees the new values.
        TextStyle.Load(other.TextStyle)
    End Sub

End Class
