Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces

''' <summary>
''' What the plan view of a ring set draws: its ring marker lines, its grid and its burden circles.
''' </summary>
Public Class PlanViewDisplaySettings
    Implements INotifyPropertyChanged, IBindableObject

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Public so callers can raise the notification for any name they pass; the setters below pass
    ''' their own property name.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Private _ringMarkerLineSettings As RingMarkerLineDisplaySettings
    Public Property RingMarkerLineSettings As RingMarkerLineDisplaySettings
        Get
            ' Created on first read, so the getter never returns Nothing; after Nothing is
            ' assigned, the next read makes a fresh default part without raising PropertyChanged.
            If _ringMarkerLineSettings Is Nothing Then _ringMarkerLineSettings = New RingMarkerLineDisplaySettings
            Return _ringMarkerLineSettings
        End Get
        Set(value As RingMarkerLineDisplaySettings)
            ' Compared by reference: assigning the same instance is silent, while a distinct
            ' instance raises the notification even if its contents match.
            If value Is _ringMarkerLineSettings Then Return
            _ringMarkerLineSettings = value
            OnPropertyChanged(NameOf(RingMarkerLineSettings))
        End Set
    End Property

    Private _gridDisplaySettings As GridDisplaySettings
    Public Property GridDisplaySettings As GridDisplaySettings
        Get
            If _gridDisplaySettings Is Nothing Then _gridDisplaySettings = New GridDisplaySettings
            Return _gridDisplaySettings
        End Get
        Set(value As GridDisplaySettings)
            If value Is _gridDisplaySettings Then Return
            _gridDisplaySettings = value
            OnPropertyChanged(NameOf(GridDisplaySettings))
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

    Public Function Clone() As PlanViewDisplaySettings
        Dim copy As New PlanViewDisplaySettings
        ' The copy's own parts are made on first read inside Load and filled from this object's
        ' parts, so the copy does not share part instances with this one.
        copy.Load(Me)
        Return copy
    End Function

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone
    End Function

    ''' <summary>Loads the other settings into this object's own parts; other types are ignored.</summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim other = TryCast(item, PlanViewDisplaySettings)
        If other Is Nothing Then Return
        ' Loads into the existing parts instead of replacing them, so no PropertyChanged is raised
        ' here and anything holding a part keeps the same instance; each getter used here first
        ' creates a missing part.
        RingMarkerLineSettings.Load(other.RingMarkerLineSettings)
        GridDisplaySettings.Load(other.GridDisplaySettings)
        BurdenCircleOverlayDisplaySettings.Load(other.BurdenCircleOverlayDisplaySettings)
    End Sub

    ''' <summary>
    ''' A new instance whose parts are created when first read.
    ''' </summary>
    Public Shared Function DefaultValue() As PlanViewDisplaySettings
        Return New PlanViewDisplaySettings
    End Function

End Class
