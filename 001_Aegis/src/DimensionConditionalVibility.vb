' Holds two minimum-length thresholds that decide when a dimension's line and its text are shown.
' Both are stored in translate units and exposed either unchanged in metric mode or as inches
' rounded to three decimals. setUnit chooses the mode; until it is called _isMetric is False, so
' both properties read and write inches. The setters take the absolute value, convert it to
' translate units, and raise PropertyChanged only when the stored value moves by more than
' 0.00001.
Imports System.ComponentModel
Imports UUBase.Common.Math
Imports UUBase.Extensions

<TypeConverter(GetType(UUBase.Common.TypeConversion.GenericTypeConverter2(Of DimensionConditionalVibility)))>
Public Class DimensionConditionalVibility
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Only display line dimension when its length is greater than this value
    ''' </summary>
    Public Property DisplayLineMinimumLength As Double
        Get
            ' Select Case True runs the first Case whose expression is True, so metric mode
            ' returns the stored translate value unchanged.
            Select Case True
                Case (_isMetric)
                    Return _DisplayLineMinimumLength
                Case Else
                    ' English
                    Return Math.Round(Units.Length.Convert(_DisplayLineMinimumLength, Units.Length.Unit.translate, Units.Length.Unit.inch), 3)
            End Select

        End Get
        Set(value As Double)
            ' A negative entry is mirrored, so -0.5 is treated as 0.5 in the current display unit.
            value = Math.Abs(value)
            Select Case True
                ' The empty metric branch leaves the input already in translate units.
                Case (_isMetric)
                Case Else
                    ' inch to translate
                    value = Units.Length.Convert(value, Units.Length.Unit.inch, Units.Length.Unit.translate)
            End Select
            ' The tolerance check runs after conversion, on translate units, so an effectively
            ' equal value returns early and raises no event.
            If value.EffectivelyEquals(_DisplayLineMinimumLength, 0.00001) Then Return
            _DisplayLineMinimumLength = value
            OnPropertyChanged(NameOf(DisplayLineMinimumLength))
        End Set
    End Property
    Private _DisplayLineMinimumLength As Double
    ''' <summary>
    ''' Gives listeners a constant to match against PropertyChangedEventArgs.PropertyName.
    ''' </summary>
    Public Const PI_DISPLAY_LINE_MINIMUM_LENGTH As String = NameOf(DisplayLineMinimumLength)

    ''' <summary>
    ''' Only display text greater than this value
    ''' </summary>
    Public Property DisplayTextMinimumLength As Double
        Get
            Select Case True
                Case (_isMetric)
                    Return _DisplayTextMinimumLength
                Case Else
                    ' English
                    Return Math.Round(Units.Length.Convert(_DisplayTextMinimumLength, Units.Length.Unit.translate, Units.Length.Unit.inch), 3)
            End Select
        End Get
        Set(value As Double)
            value = Math.Abs(value)
            Select Case True
                Case (_isMetric)
                Case Else
                    ' inch to translate
                    value = Units.Length.Convert(value, Units.Length.Unit.inch, Units.Length.Unit.translate)
            End Select
            If value.EffectivelyEquals(_DisplayTextMinimumLength, 0.00001) Then Return
            _DisplayTextMinimumLength = value
            OnPropertyChanged(NameOf(DisplayTextMinimumLength))
        End Set
    End Property
    Private _DisplayTextMinimumLength As Double
    Public Const PI_DISPLAY_TEXT_MINIMUM_LENGTH As String = NameOf(DisplayTextMinimumLength)

    ''' <summary>
    ''' Hidden from property grids because it only reports whether setUnit has run.
    ''' </summary>
    <Browsable(False)>
    ReadOnly Property HasSetUnit As Boolean
        Get
            Return _HasSetUnit
        End Get
    End Property
    Private _HasSetUnit As Boolean

    <Browsable(False)>
    ReadOnly Property DisplayUnitName As String
        Get
            Select Case True
                Case (_isMetric)
                    Return Units.Length.getName(Units.Length.Unit.translate)
                Case Else
                    Return Units.Length.getName(Units.Length.Unit.inch)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only changes how values are read and written; stored values stay as they are and no
    ''' PropertyChanged is raised, so bound views keep old numbers until they refresh.
    ''' </summary>
    Public Sub setUnit(metric As Boolean)
        _isMetric = metric
        _HasSetUnit = True
    End Sub

    Private Const DEFAULT_MINIMUM_LENGTH As Double = 0.01
    Private _isMetric As Boolean


    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Protected Sub OnPropertyChanged(ByVal propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Public Overrides Function ToString() As String
        ' Goes through the getters, so both numbers appear in the current display unit.
        Return $"DimensionConditionalVibility (unit: {DisplayUnitName}, MinimumLine: {DisplayLineMinimumLength}, MinimumText: {DisplayTextMinimumLength})"
    End Function

End Class
