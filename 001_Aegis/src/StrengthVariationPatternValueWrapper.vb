' Fills the strength-variation row with five EquivalentBurdenAndSpacing values, each shown as a
' spacing and a burden placed into the STR_BurdenSpacing resource text. UpdateData stores the
' values, rebuilds the cached display strings and notifies every column. Clear does the same with
' all five values set to Nothing and also drops the comment. On-screen text hands the row itself
' to FormatDecimal, while the clipboard text from the Get methods passes the inherited
' UnitConverter and DisplayUnit explicitly.
Imports CalteNor
Imports UUBase.Extensions

Public Class StrengthVariationPatternValueWrapper
    Inherits StrengthVariationAbstractWrapper

    Public Sub New(name As String, group As String)
        MyBase.New(name, group)
    End Sub

    ''' <summary>
    ''' Any argument may be Nothing; that column then shows and copies as an empty string.
    ''' </summary>
    Public Sub UpdateData(minus_30 As UUBase.Common.Core.Break.EquivalentBurdenAndSpacing, minus_15 As UUBase.Common.Core.Break.EquivalentBurdenAndSpacing, mean As UUBase.Common.Core.Break.EquivalentBurdenAndSpacing, plus_15 As UUBase.Common.Core.Break.EquivalentBurdenAndSpacing, plus_30 As UUBase.Common.Core.Break.EquivalentBurdenAndSpacing)
        _minus30Value = minus_30
        _minus15Value = minus_15
        _meanValue = mean
        _plus15Value = plus_15
        _plus30Value = plus_30
        ' The base properties return cached strings, so without this call they would keep showing
        ' the previous values.
        UpdateDisplayedValues()
    End Sub

    Public Overrides Sub Clear()
        UpdateData(Nothing, Nothing, Nothing, Nothing, Nothing)
        ' Goes through the setter, so Comments is notified only if it held something other than
        ' Nothing or an empty string.
        Me.Comments = Nothing
    End Sub

    ''' <summary>
    ''' In every column, spacing is format argument 0 and burden is argument 1, so the resource text
    ''' decides their order. A Nothing value, such as a cleared mean, gives an empty string instead.
    ''' </summary>
    Public Overrides Sub UpdateDisplayedValues()
        _minus30 = If(_minus30Value Is Nothing, String.Empty, String.Format(My.Resources.UI_Strings.STR_BurdenSpacing, _minus30Value.EquivalentSpacing.FormatDecimal(Me), _minus30Value.EquivalentBurden.FormatDecimal(Me)))
        _minus15 = If(_minus15Value Is Nothing, String.Empty, String.Format(My.Resources.UI_Strings.STR_BurdenSpacing, _minus15Value.EquivalentSpacing.FormatDecimal(Me), _minus15Value.EquivalentBurden.FormatDecimal(Me)))
        _mean = If(_meanValue Is Nothing, String.Empty, String.Format(My.Resources.UI_Strings.STR_BurdenSpacing, _meanValue.EquivalentSpacing.FormatDecimal(Me), _meanValue.EquivalentBurden.FormatDecimal(Me)))
        _plus15 = If(_plus15Value Is Nothing, String.Empty, String.Format(My.Resources.UI_Strings.STR_BurdenSpacing, _plus15Value.EquivalentSpacing.FormatDecimal(Me), _plus15Value.EquivalentBurden.FormatDecimal(Me)))
        _plus30 = If(_plus30Value Is Nothing, String.Empty, String.Format(My.Resources.UI_Strings.STR_BurdenSpacing, _plus30Value.EquivalentSpacing.FormatDecimal(Me), _plus30Value.EquivalentBurden.FormatDecimal(Me)))
        ' All five notifications follow all five assignments, so a handler reading any column sees
        ' the whole row already updated; they are raised even when the text did not change.
        OnPropertyChanged(PI_MINUS_30)
        OnPropertyChanged(PI_MINUS_15)
        OnPropertyChanged(PI_MEAN)
        OnPropertyChanged(PI_PLUS_15)
        OnPropertyChanged(PI_PLUS_30)
    End Sub

    ''' <summary>
    ''' Same layout as the on-screen text, but formatted through UnitConverter and DisplayUnit; the
    ''' delimiter is not used.
    ''' </summary>
    Protected Overrides Function GetMinus30String(delimiter As Char) As String
        Return If(_minus30Value Is Nothing, String.Empty, String.Format(My.Resources.UI_Strings.STR_BurdenSpacing, _minus30Value.EquivalentSpacing.FormatDecimal(UnitConverter, DisplayUnit), _minus30Value.EquivalentBurden.FormatDecimal(UnitConverter, DisplayUnit)))
    End Function

    Protected Overrides Function GetMinus15String(delimiter As Char) As String
        Return If(_minus15Value Is Nothing, String.Empty, String.Format(My.Resources.UI_Strings.STR_BurdenSpacing, _minus15Value.EquivalentSpacing.FormatDecimal(UnitConverter, DisplayUnit), _minus15Value.EquivalentBurden.FormatDecimal(UnitConverter, DisplayUnit)))
    End Function

    Protected Overrides Function GetMeanString(delimiter As Char) As String
        Return If(_meanValue Is Nothing, String.Empty, String.Format(My.Resources.UI_Strings.STR_BurdenSpacing, _meanValue.EquivalentSpacing.FormatDecimal(UnitConverter, DisplayUnit), _meanValue.EquivalentBurden.FormatDecimal(UnitConverter, DisplayUnit)))
    End Function

    Protected Overrides Function GetPlus15String(delimiter As Char) As String
        Return If(_plus15Value Is Nothing, String.Empty, String.Format(My.Resources.UI_Strings.STR_BurdenSpacing, _plus15Value.EquivalentSpacing.FormatDecimal(UnitConverter, DisplayUnit), _plus15Value.EquivalentBurden.FormatDecimal(UnitConverter, DisplayUnit)))
    End Function

    Protected Overrides Function GetPlus30String(delimiter As Char) As String
        Return If(_plus30Value Is Nothing, String.Empty, String.Format(My.Resources.UI_Strings.STR_BurdenSpacing, _plus30Value.EquivalentSpacing.FormatDecimal(UnitConverter, DisplayUnit), _plus30Value.EquivalentBurden.FormatDecimal(UnitConverter, DisplayUnit)))
    End Function


    ''' <summary>
    ''' Kept so both the display text and the clipboard text are computed from the current values at
    ''' each call.
    ''' </summary>
    Private _minus30Value As UUBase.Common.Core.Break.EquivalentBurdenAndSpacing
    Private _minus15Value As UUBase.Common.Core.Break.EquivalentBurdenAndSpacing
    Private _meanValue As UUBase.Common.Core.Break.EquivalentBurdenAndSpacing
    Private _plus15Value As UUBase.Common.Core.Break.EquivalentBurdenAndSpacing
    Private _plus30Value As UUBase.Common.Core.Break.EquivalentBurdenAndSpacing
End Class
