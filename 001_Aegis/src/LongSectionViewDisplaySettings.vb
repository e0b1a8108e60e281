Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces

''' <summary>
''' What the long-section view of a ring set draws: its ring marker lines, its burden circles and which grid.
''' </summary>
Public Class LongSectionViewDisplaySettings
    Implements INotifyPropertyChanged, IBindableObject

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Private _ringMarkerLineSettings As RingMarkerLineDisplaySettings
    Public Property RingMarkerLineSettings As RingMarkerLineDisplaySettings
        Get
            ' The getter creates default settings on first read, so the property is never Nothing
            ' and Load can call into it without a check. Setting Nothing just makes the next read
            ' create a fresh default, and no event is raised for it.
            If _ringMarkerLineSettings Is Nothing Then _ringMarkerLineSettings = New RingMarkerLineDisplaySettings
            Return _ringMarkerLineSettings
        End Get
        Set(value As RingMarkerLineDisplaySettings)
            ' This is a reference check, so assigning the same instance raises no event. A
            ' different instance with equal settings still does.
            If value Is _ringMarkerLineSettings Then Return
            _ringMarkerLineSettings = value
            OnPropertyChanged(NameOf(RingMarkerLineSettings))
        End Set
    End Property

    ''' <summary>The grid drawn over the section, a SettingsEnumerations.GridType value.</summary>
    Private _gridOverlayToDisplay As Integer
    Public Property GridOverlayToDisplay As Integer
        Get
            Return _gridOverlayToDisplay
        End Get
        Set(value As Integer)
            ' Unchanged values raise no event, so Load raises PropertyChanged for the grid only
            ' when the copied value differs.
            If value = _gridOverlayToDisplay Then Return
            _gridOverlayToDisplay = value
            OnPropertyChanged(NameOf(GridOverlayToDisplay))
        End Set
    End Property

    Private _burdenCircleOverlayDisplaySettings As CircleOverlayDisplaySettings
    Public Property BurdenCircleOverlayDisplaySettings As CircleOverlayDisplaySettings
        Get
            If _burdenCircleOverlayDisplaySettings Is Nothing Then _burdenCircleOverlayDisplaySettings = New CircleOverlayDisplaySettings
            Return _burdenCircleOverlayDisplaySettings
        End Get
        Set(value As CircleOverlayDisplaySettings)
            If value Is _burdenCircleOverlayDisplaySettings Then Return
            _burdenCircleOverlayDisplaySettings = value
            OnPropertyChanged(NameOf(BurdenCircleOverlayDisplaySettings))
        End Set
    End Property

    ''' <summary>
    ''' The copy makes its own nested settings through its getters and Load fills them from this
    ''' object. The copy does not hold references to this object's parts.
    ''' </summary>
    Public Function Clone() As LongSectionViewDisplaySettings
        Dim copy As New LongSectionViewDisplaySettings
        copy.Load(Me)
        Return copy
    End Function

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone
    End Function

    ''' <summary>Loads the other settings into this object's own parts; other types are ignored.</summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim other = TryCast(item, LongSectionViewDisplaySettings)
        If other Is Nothing Then Return
        ' The nested parts are loaded in place rather than replaced, so their setters here never
        ' fire and this object raises no PropertyChanged for them.
        RingMarkerLineSettings.Load(other.RingMarkerLineSettings)
        GridOverlayToDisplay = other.GridOverlayToDisplay
        BurdenCircleOverlayDisplaySettings.Load(other.BurdenCircleOverlayDisplaySettings)
    End Sub

    Public Shared Function DefaultValue() As LongSectionViewDisplaySettings
        ' A new object has grid value 0, and its nested parts are created on first read.
        Return New LongSectionViewDisplaySettings
    End Function

End Class
