' Bundles the plan, long-section and ring view display settings into one bindable object. Each
' getter creates an empty sub-settings object on first read, so a read never returns Nothing. Each
' setter raises PropertyChanged only when a different instance is assigned. Clone copies each
' sub-object through its own Clone, while Load copies values into the existing sub-objects and
' keeps their identity.
Imports System.ComponentModel
Imports Aegis.Aegis.UI
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Core.ResourceTypes

Public Class RingSetDisplaySettings
    Implements INotifyPropertyChanged, IBindableObject

    Private m_PlanViewDisplaySettings As PlanViewDisplaySettings
    ''' <summary>
    ''' Each PI_ constant holds the same text as the property name that its setter passes to
    ''' OnPropertyChanged.
    ''' </summary>
    Public Const PI_PLAN_VIEW_DISPLAY_SETTINGS As String = "PlanViewDisplaySettings"

    Private m_LongSectionViewDisplaySettings As LongSectionViewDisplaySettings
    Public Const PI_LONG_SECTION_VIEW_DISPLAY_SETTINGS As String = "LongSectionViewDisplaySettings"

    Private m_RingViewDisplaySettings As RingViewDisplaySettings
    Public Const PI_RING_VIEW_DISPLAY_SETTINGS As String = "RingViewDisplaySettings"

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Protected Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Property PlanViewDisplaySettings As PlanViewDisplaySettings
        Get
            ' A setter may store Nothing, but the next Get then puts a new default-constructed
            ' instance in its place and raises no PropertyChanged for that swap.
            If m_PlanViewDisplaySettings Is Nothing Then
                m_PlanViewDisplaySettings = New PlanViewDisplaySettings
            End If
            Return m_PlanViewDisplaySettings
        End Get
        Set(value As PlanViewDisplaySettings)
            ' The check compares references, not values. Assigning the instance already held
            ' raises nothing, while a different instance with equal contents still raises
            ' PropertyChanged.
            If value IsNot m_PlanViewDisplaySettings Then
                m_PlanViewDisplaySettings = value
                Me.OnPropertyChanged("PlanViewDisplaySettings")
            End If
        End Set
    End Property

    Public Property LongSectionViewDisplaySettings As LongSectionViewDisplaySettings
        Get
            If m_LongSectionViewDisplaySettings Is Nothing Then
                m_LongSectionViewDisplaySettings = New LongSectionViewDisplaySettings
            End If
            Return m_LongSectionViewDisplaySettings
        End Get
        Set(value As LongSectionViewDisplaySettings)
            If value IsNot m_LongSectionViewDisplaySettings Then
                m_LongSectionViewDisplaySettings = value
                Me.OnPropertyChanged("LongSectionViewDisplaySettings")
            End If
        End Set
    End Property

    Public Property RingViewDisplaySettings As RingViewDisplaySettings
        Get
            If m_RingViewDisplaySettings Is Nothing Then
                m_RingViewDisplaySettings = New RingViewDisplaySettings
            End If
            Return m_RingViewDisplaySettings
        End Get
        Set(value As RingViewDisplaySettings)
            If Me.m_RingViewDisplaySettings IsNot value Then
                Me.m_RingViewDisplaySettings = value
                Me.OnPropertyChanged("RingViewDisplaySettings")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Reads go through the getters, so any sub-object still missing on this instance is created
    ''' before it is cloned. The setters on the new copy raise PropertyChanged before any caller
    ''' could have subscribed.
    ''' </summary>
    Public Function Clone() As RingSetDisplaySettings
        Dim c As New RingSetDisplaySettings
        c.LongSectionViewDisplaySettings = Me.LongSectionViewDisplaySettings.Clone()
        c.PlanViewDisplaySettings = Me.PlanViewDisplaySettings.Clone()
        c.RingViewDisplaySettings = Me.RingViewDisplaySettings.Clone()
        Return c
    End Function

    ''' <summary>
    ''' Fulfils IBindableObject.Clone by returning the strongly typed copy as the interface type.
    ''' </summary>
    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Clone()
    End Function

    ''' <summary>
    ''' Values are loaded into the sub-objects already held, so no setter runs, no PropertyChanged
    ''' is raised, and bindings to those sub-objects stay attached. If the item is Nothing or not a
    ''' RingSetDisplaySettings, nothing changes.
    ''' </summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim source As RingSetDisplaySettings
        source = TryCast(item, RingSetDisplaySettings)
        If source IsNot Nothing Then
            Me.PlanViewDisplaySettings.Load(source.PlanViewDisplaySettings)
            Me.LongSectionViewDisplaySettings.Load(source.LongSectionViewDisplaySettings)
            Me.RingViewDisplaySettings.Load(source.RingViewDisplaySettings)
        End If
    End Sub

    ''' <summary>
    ''' Only the plan view settings come from their own DefaultValue. The other two are plain
    ''' constructed instances.
    ''' </summary>
    Public Shared Function DefaultValue() As RingSetDisplaySettings
        Dim s As New RingSetDisplaySettings
        s.LongSectionViewDisplaySettings = New LongSectionViewDisplaySettings
        s.PlanViewDisplaySettings = PlanViewDisplaySettings.DefaultValue()
        s.RingViewDisplaySettings = New RingViewDisplaySettings
        Return s
    End Function
End Class
