Imports System.ComponentModel
Imports UUBase.Common.Math.Units

''' <summary>
''' One statistic of the break statistics calculator: its name and its value, kept in base units and
''' shown in the unit of the converter (a squared quantity such as the variance in the unit
''' squared). A statistic without a converter carries no unit.
''' </summary>
Public Class StatisticalItem
    Implements INotifyPropertyChanged

    Private ReadOnly _converter As UnitConverter
    Private ReadOnly _isSquared As Boolean
    Private _baseValue As Double

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Sub New(name As String, unitConverter As UnitConverter, isSquared As Boolean, baseValue As Double)
        Me.Name = name
        _converter = unitConverter
        _isSquared = isSquared
        _baseValue = baseValue
    End Sub

    Public ReadOnly Property Name As String

    <Browsable(False)>
    Public Property BaseValue As Double
        Get
            Return _baseValue
        End Get
        Set(value As Double)
            If _baseValue = value Then Return
            _baseValue = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(Value)))
        End Set
    End Property

    Public ReadOnly Property Value As Double
        Get
            If _converter Is Nothing Then Return _baseValue
            Dim factor = _converter.ConvertFromBase(1.0) - _converter.ConvertFromBase(0.0)
            If _isSquared Then Return _baseValue * factor * factor
            Return _converter.ConvertFromBase(_baseValue)
        End Get
    End Property

    Public ReadOnly Property Unit As String
        Get
            If _converter Is Nothing Then Return String.Empty
            Return If(_isSquared, _converter.TargetUnit & "²", _converter.TargetUnit)
        End Get
    End Property

End Class
