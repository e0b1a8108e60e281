' Holds five Double values and turns them into the base class's display strings and report
' strings. LoadData and Clear both end in UpdateDisplayedValues, which formats every value into a
' backing field and then raises a change notification per column. The Get...String overrides build
' their text from the raw Double fields on each call, not from the cached display strings.
Imports CalteNor

Public Class StrengthVariationDoubleValueWrapper

    Inherits StrengthVariationAbstractWrapper

    Public Sub New(name As String, group As String)
        MyBase.New(name, group)
    End Sub

    Private _minus30Value As Double
    Private _minus15Value As Double
    Private _meanValue As Double
    Private _plus15Value As Double
    Private _plus30Value As Double

    ''' <summary>
    ''' All five values are replaced together, so a caller cannot update a single column without
    ''' passing the other four again.
    ''' </summary>
    Public Sub LoadData(ByVal minus_30 As Double, ByVal minus_15 As Double, ByVal mean As Double, ByVal plus_15 As Double, ByVal plus_30 As Double)

        _minus30Value = minus_30
        _minus15Value = minus_15
        _meanValue = mean
        _plus15Value = plus_15
        _plus30Value = plus_30
        Me.UpdateDisplayedValues()

    End Sub

    Public Overrides Sub Clear()

        ' NaN marks every column as empty; Comments is also reset so no stale note stays with the
        ' cleared values.
        Me.LoadData(Double.NaN, Double.NaN, Double.NaN, Double.NaN, Double.NaN)
        Comments = Nothing

    End Sub

    Public Overrides Sub UpdateDisplayedValues()

        ' Display strings come from the FormatDecimal overload that takes this wrapper, while the
        ' Get...String functions call the overload with UnitConverter and DisplayUnit explicitly.
        _minus30 = _minus30Value.FormatDecimal(Me)
        _minus15 = _minus15Value.FormatDecimal(Me)
        _mean = _meanValue.FormatDecimal(Me)
        _plus15 = _plus15Value.FormatDecimal(Me)
        _plus30 = _plus30Value.FormatDecimal(Me)

        ' Notifications are raised only after all five fields are rewritten, so a binding
        ' refreshed by any one event already sees the full new set.
        OnPropertyChanged("Minus30")
        OnPropertyChanged("Minus15")
        OnPropertyChanged("Mean")
        OnPropertyChanged("Plus15")
        OnPropertyChanged("Plus30")

    End Sub

#Region "   Functions"

    ''' <summary>
    ''' This formats from _minus30Value each time it is called, so the text follows the current
    ''' UnitConverter and DisplayUnit even if UpdateDisplayedValues has not run since they changed.
    ''' </summary>
    Protected Overrides Function GetMinus30String(delimiter As Char) As String

        Return UUBase.Extensions.DoubleExtensions.FormatDecimal(_minus30Value, UnitConverter, DisplayUnit)

    End Function

    Protected Overrides Function GetMinus15String(delimiter As Char) As String

        Return UUBase.Extensions.DoubleExtensions.FormatDecimal(_minus15Value, UnitConverter, DisplayUnit)

    End Function

    Protected Overrides Function GetMeanString(delimiter As Char) As String

        Return UUBase.Extensions.DoubleExtensions.FormatDecimal(_meanValue, UnitConverter, DisplayUnit)

    End Function

    Protected Overrides Function GetPlus15String(delimiter As Char) As String

        Return UUBase.Extensions.DoubleExtensions.FormatDecimal(_plus15Value, UnitConverter, DisplayUnit)

    End Function

    Protected Overrides Function GetPlus30String(delimiter As Char) As String

        Return UUBase.Extensions.DoubleExtensions.FormatDecimal(_plus30Value, UnitConverter, DisplayUnit)

    End Function

#End Region


End Class
