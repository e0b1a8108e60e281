Imports System.ComponentModel
Imports UUBase.Common.Core.Interfaces

''' <summary>
''' What the program redoes by itself after a ring or hole is edited: re-drill the rings, reload
''' the holes with explosive, re-prime the charges.
''' </summary>
Public Class AutomaticBehaviorSettings
    Implements INotifyPropertyChanged, IBindableObject

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Private _autoReDrillRings As Boolean
    Public Property AutoReDrillRings As Boolean
        Get
            Return _autoReDrillRings
        End Get
        Set(value As Boolean)
            If value = _autoReDrillRings Then Return
            _autoReDrillRings = value
            OnPropertyChanged(NameOf(AutoReDrillRings))
        End Set
    End Property

    Private _autoReloadHoles As Boolean
    Public Property AutoReloadHoles As Boolean
        Get
            Return _autoReloadHoles
        End Get
        Set(value As Boolean)
            If value = _autoReloadHoles Then Return
            _autoReloadHoles = value
            OnPropertyChanged(NameOf(AutoReloadHoles))
        End Set
    End Property

    Private _autoRePrimeCharges As Boolean
    Public Property AutoRePrimeCharges As Boolean
        Get
            Return _autoRePrimeCharges
        End Get
        Set(value As Boolean)
            If value = _autoRePrimeCharges Then Return
            _autoRePrimeCharges = value
            OnPropertyChanged(NameOf(AutoRePrimeCharges))
        End Set
    End Property

    Public Function Clone() As AutomaticBehaviorSettings
        Dim copy As New AutomaticBehaviorSettings
        copy.Load(Me)
        Return copy
    End Function

    Public Function CloneBindableObject() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone
    End Function

    Public Sub Load(item As IBindableObject) Implements IBindableObject.Load
        Dim other = TryCast(item, AutomaticBehaviorSettings)
        If other Is Nothing Then Return
        AutoReDrillRings = other.AutoReDrillRings
        AutoReloadHoles = other.AutoReloadHoles
        AutoRePrimeCharges = other.AutoRePrimeCharges
    End Sub

    ''' <summary>
    ''' Charges are re-primed by default (a saved package without the setting loads so too); rings
    ''' are not re-drilled and holes not reloaded until the user asks.
    ''' </summary>
    Public Shared Function DefaultValue() As AutomaticBehaviorSettings
        Return New AutomaticBehaviorSettings With {.AutoRePrimeCharges = True}
    End Function

End Class
