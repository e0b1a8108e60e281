Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces

''' <summary>
''' Report-wide settings: the remote drilling boundaries drawn on the ring reports and the icons
''' that stand for each explosive. RemoteDrillingChanged tells the reports that the remote drilling
''' settings changed in any part.
''' </summary>
Public Class ReportSettings
    Implements INotifyPropertyChanged, IBindableObject

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Event RemoteDrillingChanged(sender As Object, e As EventArgs)
    ''' <summary>The explosive icons changed: their settings replaced, edited, loaded or their icons updated.</summary>
    Public Event ExplosiveIconsChanged(sender As Object, e As EventArgs)

    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Private _remoteDrillingSettings As RemoteDrillingSettings
    Public Property RemoteDrillingSettings As RemoteDrillingSettings
        Get
            ' The missing part is created through the setter, not the field, so its
            ' PropertyChanged handler is attached. As a result, the first read raises
            ' PropertyChanged and RemoteDrillingChanged.
            If _remoteDrillingSettings Is Nothing Then Me.RemoteDrillingSettings = New RemoteDrillingSettings
            Return _remoteDrillingSettings
        End Get
        Set(value As RemoteDrillingSettings)
            ' Assigning the current instance returns before any handler work, so no handler is
            ' attached twice and no event is raised for a no-op assignment.
            If value Is _remoteDrillingSettings Then Return
            ' The old part is unhooked before the swap, so its later changes no longer reach this
            ' object's listeners.
            If _remoteDrillingSettings IsNot Nothing Then RemoveHandler _remoteDrillingSettings.PropertyChanged, AddressOf OnRemoteDrillingPropertyChanged
            _remoteDrillingSettings = value
            If _remoteDrillingSettings IsNot Nothing Then AddHandler _remoteDrillingSettings.PropertyChanged, AddressOf OnRemoteDrillingPropertyChanged
            OnPropertyChanged(NameOf(RemoteDrillingSettings))
            ' A replacement raises PropertyChanged first and then RemoteDrillingChanged. Edits
            ' inside the current part raise only RemoteDrillingChanged, through
            ' OnRemoteDrillingPropertyChanged.
            RaiseEvent RemoteDrillingChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Private Sub OnRemoteDrillingPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent RemoteDrillingChanged(Me, EventArgs.Empty)
    End Sub

    Private _explosiveIconSettings As IconMappingSettings
    Public Property ExplosiveIconSettings As IconMappingSettings
        Get
            ' As with the remote drilling part, the missing part is created through the setter so
            ' all three handlers are attached. The first read therefore raises PropertyChanged and
            ' ExplosiveIconsChanged.
            If _explosiveIconSettings Is Nothing Then Me.ExplosiveIconSettings = New IconMappingSettings
            Return _explosiveIconSettings
        End Get
        Set(value As IconMappingSettings)
            If value Is _explosiveIconSettings Then Return
            ' The three subscriptions removed here must match the three added below, or a replaced
            ' part would keep raising this object's event.
            If _explosiveIconSettings IsNot Nothing Then
                RemoveHandler _explosiveIconSettings.PropertyChanged, AddressOf OnExplosiveIconsPropertyChanged
                RemoveHandler _explosiveIconSettings.ValuesLoaded, AddressOf OnExplosiveIconsUpdated
                RemoveHandler _explosiveIconSettings.IconsUpdated, AddressOf OnExplosiveIconsUpdated
            End If
            _explosiveIconSettings = value
            If _explosiveIconSettings IsNot Nothing Then
                AddHandler _explosiveIconSettings.PropertyChanged, AddressOf OnExplosiveIconsPropertyChanged
                AddHandler _explosiveIconSettings.ValuesLoaded, AddressOf OnExplosiveIconsUpdated
                AddHandler _explosiveIconSettings.IconsUpdated, AddressOf OnExplosiveIconsUpdated
            End If
            OnPropertyChanged(NameOf(ExplosiveIconSettings))
            RaiseEvent ExplosiveIconsChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Private Sub OnExplosiveIconsPropertyChanged(sender As Object, e As PropertyChangedEventArgs)
        RaiseEvent ExplosiveIconsChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' ValuesLoaded and IconsUpdated share this handler, since both only forward
    ''' ExplosiveIconsChanged.
    ''' </summary>
    Private Sub OnExplosiveIconsUpdated(sender As Object, e As EventArgs)
        RaiseEvent ExplosiveIconsChanged(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The copy's parts come from its own getters, so they are new instances that are then loaded
    ''' from this object's parts. A part this object never created is left uncreated on the copy as
    ''' well.
    ''' </summary>
    Public Function Clone() As ReportSettings
        Dim copy As New ReportSettings
        copy.Load(Me)
        Return copy
    End Function

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone
    End Function

    ''' <summary>Loads the other settings into this object's own parts; other types are ignored.</summary>
    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim other = TryCast(item, ReportSettings)
        If other Is Nothing Then Return
        ' The other object's fields are read rather than its properties, so loading from it never
        ' creates its missing parts. A part on this side is created through its getter before it
        ' is loaded.
        If other._remoteDrillingSettings IsNot Nothing Then RemoteDrillingSettings.Load(other._remoteDrillingSettings)
        If other._explosiveIconSettings IsNot Nothing Then ExplosiveIconSettings.Load(other._explosiveIconSettings)
    End Sub

    ''' <summary>
    ''' Nothing is set up here. Both parts appear on first access through their getters.
    ''' </summary>
    Public Shared Function DefaultValue() As ReportSettings
        Return New ReportSettings
    End Function

End Class
