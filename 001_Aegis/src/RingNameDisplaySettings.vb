''' <summary>
''' Holds the on/off switch and placement mode for ring name labels, and raises PropertyChanged with
''' the matching PI_ name only when a setter receives a different value. The position starts at 0,
''' which matches no named enum member because the members begin at 1. Clone builds a new instance
''' through the setters. Load copies Show and RingNamePosition from another RingNameDisplaySettings,
''' again through the setters, so only values that differ raise events. Load silently ignores any
''' other kind of object.
''' </summary>
Public Class RingNameDisplaySettings
    Implements System.ComponentModel.INotifyPropertyChanged, UUBase.Common.Core.Interfaces.IBindableObject

    Public Enum RingNamePositionType
        LeftSide = 1
        RightSide = 2
        Center = 3
        Alternating = 4

    End Enum

    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(str))
    End Sub

    Private _Show As Boolean
    Public Const PI_SHOW As String = "Show"
    Public Property Show As Boolean
        Get
            Return _Show
        End Get
        Set(ByVal value As Boolean)
            If Object.Equals(value, _Show) Then Return
            _Show = value
            OnPropertyChanged(PI_SHOW)
        End Set
    End Property

    Private _RingNamePosition As RingNamePositionType
    Public Const PI_RING_NAME_POSITION As String = "RingNamePosition"
    Public Property RingNamePosition() As RingNamePositionType
        Get
            Return _RingNamePosition
        End Get
        Set(ByVal value As RingNamePositionType)
            If value = _RingNamePosition Then Return
            _RingNamePosition = value
            OnPropertyChanged(PI_RING_NAME_POSITION)
        End Set
    End Property

    Public Function Clone() As RingNameDisplaySettings
        Return New RingNameDisplaySettings With {
            .RingNamePosition = Me.RingNamePosition,
            .Show = Me.Show
        }
    End Function

    Public Function CloneBindableObject() As UUBase.Common.Core.Interfaces.IBindableObject Implements UUBase.Common.Core.Interfaces.IBindableObject.Clone
        Return Me.Clone
    End Function

    Public Sub Load(item As UUBase.Common.Core.Interfaces.IBindableObject) Implements UUBase.Common.Core.Interfaces.IBindableObject.Load
        Dim other_obj As RingNameDisplaySettings = TryCast(item, RingNameDisplaySettings)
        If other_obj IsNot Nothing Then
            Me.Show = other_obj.Show
            Me.RingNamePosition = other_obj.RingNamePosition
        End If
    End Sub
End Class
