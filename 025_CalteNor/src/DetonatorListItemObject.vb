Imports System.ComponentModel
Imports UUBase.Common.Core

''' <summary>
''' Wraps one Detonator for list display in the DetonatorComboBox, as the explosive and primer list
''' items wrap theirs. With no detonator, Name falls back to EmptyDetonatorName and every other
''' column is empty.
''' </summary>
Public Class DetonatorListItemObject
    Implements INotifyPropertyChanged

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Public Const PI_DISPLAY_BASE_UNITS As String = "DisplayBaseUnits"
    Public Const PI_NAME As String = "Name"
    Public Const PI_TYPE As String = "Type"
    Public Const PI_MANUFACTURER As String = "Manufacturer"
    Public Const PI_ID As String = "ID"

    Private ReadOnly _detonator As Detonator
    Private _emptyDetonatorName As String
    Private _displayBaseUnits As Boolean

    Public Sub New(ByVal detonator As Detonator)
        _detonator = detonator
    End Sub

    Public ReadOnly Property Detonator As Detonator
        Get
            Return _detonator
        End Get
    End Property

    Public Property EmptyDetonatorName As String
        Get
            Return _emptyDetonatorName
        End Get
        Set(ByVal value As String)
            If String.Equals(_emptyDetonatorName, value) Then Return
            _emptyDetonatorName = value
            If _detonator Is Nothing Then OnPropertyChanged(PI_NAME)
        End Set
    End Property

    Public Property DisplayBaseUnits As Boolean
        Get
            Return _displayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            If _displayBaseUnits = value Then Return
            _displayBaseUnits = value
            OnPropertyChanged(PI_DISPLAY_BASE_UNITS)
        End Set
    End Property

    Public ReadOnly Property Name As String
        Get
            Return If(_detonator IsNot Nothing, _detonator.Name, _emptyDetonatorName)
        End Get
    End Property

    ''' <summary>Whether the detonator is pyrotechnic, in the localized yes and no text.</summary>
    Public ReadOnly Property Type As String
        Get
            If _detonator Is Nothing Then Return String.Empty
            Return If(_detonator.IsPyrotechnic, My.Resources.Global_Yes, My.Resources.Global_No)
        End Get
    End Property

    Public ReadOnly Property Manufacturer As String
        Get
            Return If(_detonator IsNot Nothing, _detonator.ManufacturerName, String.Empty)
        End Get
    End Property

    Public ReadOnly Property ID As String
        Get
            Return If(_detonator IsNot Nothing, _detonator.ID, String.Empty)
        End Get
    End Property

    ''' <summary>Lets a control with no DisplayMember show the detonator name.</summary>
    Public Overrides Function ToString() As String
        Return Name
    End Function

End Class
