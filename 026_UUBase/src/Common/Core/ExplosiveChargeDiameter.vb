Imports System.ComponentModel
Imports UUBase.Common.DataStructures

Namespace Common.Core

    ''' <summary>A charge diameter of an explosive with the VODs measured at it.</summary>
    <Serializable>
    Public Class ExplosiveChargeDiameter
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' The IsSelected setter raises PropertyChanged with this name, so listeners can compare
        ''' against this constant rather than a string literal.
        ''' </summary>
        Public Const IsSelectedPropertyName As String = "IsSelected"

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private _chargeDiameter As Double
        Private _isSelected As Boolean
        ''' <summary>
        ''' Created here so the data set is never Nothing; the DetonationVelocityDataSet setter
        ''' keeps that rule by replacing Nothing with an empty set.
        ''' </summary>
        Private _detonationVelocityDataSet As New AnnotatedDataSet()

        Public Sub New()
        End Sub

        Public Sub New(chargeDiameter As Double, detonationVelocity As Double)
            _chargeDiameter = chargeDiameter
            ' The result of TrySetValue is ignored here, and the constructor raises no
            ' PropertyChanged.
            _detonationVelocityDataSet.TrySetValue(detonationVelocity)
        End Sub

        Public Property ChargeDiameter As Double
            Get
                Return _chargeDiameter
            End Get
            Set(value As Double)
                ' Returning on an equal value keeps PropertyChanged from firing when nothing
                ' changed.
                If value = _chargeDiameter Then Return
                _chargeDiameter = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(ChargeDiameter)))
            End Set
        End Property

        ''' <summary>The VOD at this diameter: the mean of the measurements, 0 with none.</summary>
        Public Property DetonationVelocity As Double
            Get
                Dim v = _detonationVelocityDataSet.RepresentativeValue
                ' A NaN representative value is reported as 0.0, so IsValid and callers never see
                ' NaN.
                Return If(Double.IsNaN(v), 0.0, v)
            End Get
            Set(value As Double)
                ' PropertyChanged fires only when the data set accepts the value; a rejected value
                ' leaves the VOD and listeners untouched.
                If _detonationVelocityDataSet.TrySetValue(value) Then
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(DetonationVelocity)))
                End If
            End Set
        End Property

        Public Property DetonationVelocityDataSet As AnnotatedDataSet
            Get
                Return _detonationVelocityDataSet
            End Get
            Set(value As AnnotatedDataSet)
                _detonationVelocityDataSet = If(value, New AnnotatedDataSet())
                ' The event names DetonationVelocity because that value is read from the new set;
                ' it fires even when the same set is assigned again.
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(NameOf(DetonationVelocity)))
            End Set
        End Property

        Public Property IsSelected As Boolean
            Get
                Return _isSelected
            End Get
            Set(value As Boolean)
                If value = _isSelected Then Return
                _isSelected = value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(IsSelectedPropertyName))
            End Set
        End Property

        ''' <summary>A diameter and VOD that a curve can use: both above 0.001.</summary>
        Public ReadOnly Property IsValid As Boolean
            Get
                ' For example, a diameter of 0.1 whose set gives NaN reads a VOD of 0 and is
                ' invalid, as is a diameter of 0.0005.
                Return _chargeDiameter > 0.001 AndAlso DetonationVelocity > 0.001
            End Get
        End Property

    End Class

End Namespace
