' Holds the compass overlay's display settings: visibility, screen position, scale and color. Each
' setter stores a value and raises PropertyChanged only when the value actually differs, so bound
' views refresh just on real changes. Clone builds a fresh copy, and Load copies another
' instance's values into this one through the same setters.
Imports UUBase.Common.Core.Interfaces
Imports System.ComponentModel

Public Class CompassOverlaySettings
    Implements INotifyPropertyChanged, IBindableObject

    Public Enum CompassLocation
        BottomLeft
        BottomCenter
        BottomRight
        TopLeft
        TopCenter
        TopRight

        LeftCenter
        RightCenter
    End Enum

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub
    ''' <summary>
    ''' Each PI_ constant holds the same text that NameOf produces for its property, so listeners
    ''' can compare PropertyName against these constants.
    ''' </summary>
    Public Const PI_SHOW As String = "Show"
    Private _show As Boolean
    Public Property Show As Boolean
        Get
            Return _show
        End Get
        Set(value As Boolean)
            If _show <> value Then
                _show = value
                OnPropertyChanged(NameOf(Show))
            End If
        End Set
    End Property

    Public Const PI_LOCATION As String = "Location"
    Private _location As CompassLocation
    Public Property Location As CompassLocation
        Get
            Return _location
        End Get
        Set(value As CompassLocation)
            If value <> _location Then
                _location = value
                OnPropertyChanged(NameOf(Location))
            End If
        End Set
    End Property

    Public Const PI_SCALE As String = "Scale"
    Private _scale As Single
    Public Property Scale As Single
        Get
            Return _scale
        End Get
        Set(value As Single)
            ' Changes smaller than 0.001 count as equal and are dropped without an event; from
            ' 1.0, setting 1.0005 is ignored while 1.002 is stored.
            If Not (Math.Abs(_scale - value) < 0.001) Then
                _scale = value
                OnPropertyChanged(NameOf(Scale))
            End If
        End Set
    End Property


    Public Const PI_COLOR As String = "Color"
    Private _color As Color
    Public Property Color As Color
        Get
            Return _color
        End Get
        Set(value As Color)
            If _color <> value Then
                _color = value
                OnPropertyChanged(NameOf(Color))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The copy is filled through the setters, but it has no subscribers yet, so no handlers run.
    ''' </summary>
    Public Function Clone() As CompassOverlaySettings
        Return New CompassOverlaySettings With {
            .Color = Color,
            .Location = Location,
            .Scale = Scale,
            .Show = Show
       }
    End Function
    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function
    ''' <summary>
    ''' An item that is Nothing or of another type leaves this instance unchanged; otherwise only
    ''' the properties that differ raise PropertyChanged.
    ''' </summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim ov As CompassOverlaySettings = TryCast(item, CompassOverlaySettings)
        If ov IsNot Nothing Then
            Me.Show = ov.Show
            Me.Location = ov.Location
            Me.Color = ov.Color
            Me.Scale = ov.Scale
        End If
    End Sub
End Class
