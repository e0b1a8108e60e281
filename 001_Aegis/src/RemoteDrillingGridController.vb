' Holds the display settings of a remote drilling grid: the boundary collection, the decimal digit
' count, the trailing zeros flag and the units. Each writable property stores its value through
' SetProperty, which raises PropertyChanged only when the value actually changes. Each PI_
' constant holds its property's name as a string, so code can compare it with the name carried by
' PropertyChanged. The three unit flags have no storage of their own and are read from Units on
' every call.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.DataStructures
Imports CalteNor.AwesomeGridEnumerations

''' <summary>
''' Stores settings for overall Remote Drilling
''' </summary>
Public Class RemoteDrillingGridController
    Implements IBindableObject
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Object.Equals compares collections by reference, so assigning the same collection instance
    ''' again raises no notification.
    ''' </summary>
    Dim _RemoteDrillingBoundaries As ObservableCollectionWithElementPropertyChanged(Of RemoteDrillingBoundary)
    Public Const PI_REMOTE_DRILLING_BOUNDARIES As String = NameOf(RemoteDrillingBoundaries)
    ''' <summary>
    ''' A list of boundaries, one for each Mesh Type
    ''' </summary>
    Public Property RemoteDrillingBoundaries As ObservableCollectionWithElementPropertyChanged(Of RemoteDrillingBoundary)
        Get
            Return _RemoteDrillingBoundaries
        End Get
        Set(value As ObservableCollectionWithElementPropertyChanged(Of RemoteDrillingBoundary))
            SetProperty(_RemoteDrillingBoundaries, value)
        End Set
    End Property

    Protected _numDecimalDigits As Integer
    Public Const PI_DECIMAL_DIGITS As String = NameOf(NumDecimalDigits)
    Public Property NumDecimalDigits As Integer
        Get
            Return _numDecimalDigits
        End Get
        Set(value As Integer)
            SetProperty(_numDecimalDigits, value)
        End Set
    End Property
    Dim _showTrailingZeros As Boolean
    Public Const PI_TRAILING_ZEROS As String = NameOf(ShowTrailingZeros)
    Public Property ShowTrailingZeros As Boolean
        Get
            Return _showTrailingZeros
        End Get
        Set(value As Boolean)
            SetProperty(_showTrailingZeros, value)
        End Set
    End Property
    Dim _Units As GridUnits
    Public Const PI_UNITS As String = NameOf(Units)
    Public Property Units As GridUnits
        Get
            Return _Units
        End Get
        Set(value As GridUnits)
            SetProperty(_Units, value)
        End Set
    End Property
    Public Const PI_IS_UNITS_METRIC As String = NameOf(isUnitsMetric)
    ''' <summary>
    ''' At most one of the three unit flags can be True at a time, since each compares Units with a
    ''' different GridUnits value.
    ''' </summary>
    Public ReadOnly Property isUnitsMetric As Boolean
        Get
            Return Units = GridUnits.Metric
        End Get
    End Property
    Public Const PI_IS_UNITS_IMPERIAL As String = NameOf(isUnitsImperial)
    Public ReadOnly Property isUnitsImperial As Boolean
        Get
            Return Units = GridUnits.Imperial
        End Get
    End Property
    Public Const PI_IS_UNITS_PROJECT As String = NameOf(isUnitsProject)
    Public ReadOnly Property isUnitsProject As Boolean
        Get
            Return Units = GridUnits.Project
        End Get
    End Property
    Public Sub DecreaseDecimalDigits()
        ' The guard keeps the count at 0 or above: at 0 a call does nothing, and at 3 it gives 2.
        If (NumDecimalDigits > 0) Then
            NumDecimalDigits -= 1
        End If
    End Sub
    Public Sub IncreaseDecimalDigits()
        ' The count never goes above 15, so a call at 15 does nothing; each real step goes through
        ' the setter and raises PropertyChanged.
        If (NumDecimalDigits < 15) Then
            NumDecimalDigits += 1
        End If
    End Sub
#Region "Change notification"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' CallerMemberName fills in the calling setter's name, so the event reports the right
    ''' property. Object.Equals also treats two Nothing values as equal.
    ''' </summary>
    Protected Function SetProperty(Of T)(ByRef storage As T, value As T, <CallerMemberName> Optional propertyName As String = Nothing) As Boolean

        If Object.Equals(storage, value) Then Return False

        ' The value is stored before notifying, so handlers that read the property see the new
        ' value.
        storage = value
        OnPropertyChanged(propertyName)

        Return True

    End Function
    Protected Sub OnPropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub
#End Region ' Change notification
    ''' <summary>
    ''' Explicit interface implementation that hands the IBindableObject call on to the typed Clone.
    ''' </summary>
    Public Function BindableObjectClone() As IBindableObject Implements IBindableObject.Clone
        Return Me.Clone()
    End Function
    Public Function Clone() As RemoteDrillingGridController
        Return New RemoteDrillingGridController()
    End Function

    Public Sub Load(settings As IBindableObject) Implements IBindableObject.Load
    End Sub

End Class
