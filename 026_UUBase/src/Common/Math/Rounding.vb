Imports System.ComponentModel

Namespace Common.Math

    ''' <summary>
    ''' Rounds values for display: to a multiple of RoundTo (0.01 keeps two decimals), up, down, not
    ''' at all, or to a step that follows the size of the value.
    ''' </summary>
    <Serializable>
    Public Class Rounding
        Implements INotifyPropertyChanged

        ''' <summary>How a value is rounded; the later names are other spellings of the same option.</summary>
        Public Enum RoundingOptions
            ''' <summary>To the nearest multiple of RoundTo, halves away from zero.</summary>
            Nearest = 0
            Normal = Nearest
            standard = Nearest
            RoundToNearest = Nearest
            NearestValueToFactor = Nearest
            Common = Nearest
            Round = Nearest
            Simple = Nearest
            RoundToValue = Nearest
            RoundToNearestNumber = Nearest
            NearestNumber = Nearest
            Any = Nearest
            AsDecimalPlaces = Nearest
            TwoPositions = Nearest
            WithDecimals = Nearest
            ToLevel = Nearest
            ToNearestHundredth = Nearest
            ''' <summary>The value as it is.</summary>
            None = 1
            NO_ROUNDING = None
            NoRounding = None
            AllDigits = None
            ''' <summary>Up to the next multiple of RoundTo.</summary>
            Up = 2
            Ceiling = Up
            RoundToNextDigit = Up
            ''' <summary>Down to the multiple of RoundTo below.</summary>
            Floor = 3
            Down = Floor
            ''' <summary>
            ''' To RoundTo for values of 1 and more; smaller values keep two significant digits, so
            ''' that they do not round to zero.
            ''' </summary>
            DynamicDecimalPoints = 4
            BestGuess = DynamicDecimalPoints
            Auto = DynamicDecimalPoints
            Significant = DynamicDecimalPoints
            NumberOfDigits = DynamicDecimalPoints
            NearestIntegerPower = DynamicDecimalPoints
            LeadingZeros = DynamicDecimalPoints
            ''' <summary>As Nearest, written without trailing zeros.</summary>
            DontKeepTrailingZeros = 5
        End Enum

        Private _roundingOption As RoundingOptions
        Private _roundTo As Double

        <NonSerialized>
        Private _propertyChanged As PropertyChangedEventHandler

        Public Custom Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
            AddHandler(value As PropertyChangedEventHandler)
                _propertyChanged = CType([Delegate].Combine(_propertyChanged, value), PropertyChangedEventHandler)
            End AddHandler
            RemoveHandler(value As PropertyChangedEventHandler)
                _propertyChanged = CType([Delegate].Remove(_propertyChanged, value), PropertyChangedEventHandler)
            End RemoveHandler
            RaiseEvent(sender As Object, e As PropertyChangedEventArgs)
                If _propertyChanged IsNot Nothing Then _propertyChanged.Invoke(sender, e)
            End RaiseEvent
        End Event

        Protected Sub OnPropertyChanged(name As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub

        Public Sub New()
            Me.New(RoundingOptions.Nearest, 0.01)
        End Sub

        Public Sub New(roundingOption As RoundingOptions, roundTo As Double)
            _roundingOption = roundingOption
            _roundTo = roundTo
        End Sub

        Public Property RoundingOption As RoundingOptions
            Get
                Return _roundingOption
            End Get
            Set(value As RoundingOptions)
                If value <> _roundingOption Then
                    _roundingOption = value
                    OnPropertyChanged(NameOf(RoundingOption))
                End If
            End Set
        End Property

        ''' <summary>The step values are rounded to, e.g. 0.01.</summary>
        Public Property RoundTo As Double
            Get
                Return _roundTo
            End Get
            Set(value As Double)
                If value <> _roundTo Then
                    _roundTo = value
                    OnPropertyChanged(NameOf(RoundTo))
                End If
            End Set
        End Property

        ''' <summary>The number of decimals that RoundTo keeps: 0.01 gives 2, 1 and above give 0.</summary>
        Public ReadOnly Property Digits As Integer
            Get
                If _roundTo <= 0 OrElse Double.IsNaN(_roundTo) OrElse _roundTo >= 1 Then Return 0
                Return CInt(System.Math.Ceiling(-System.Math.Log10(_roundTo) - 0.000000001))
            End Get
        End Property

        Public Function Round(value As Double) As Double
            If Double.IsNaN(value) OrElse Double.IsInfinity(value) OrElse _roundTo <= 0 Then Return value
            Select Case _roundingOption
                Case RoundingOptions.None
                    Return value
                Case RoundingOptions.Up
                    Return Snap(System.Math.Ceiling(value / _roundTo - 0.000000001) * _roundTo)
                Case RoundingOptions.Floor
                    Return Snap(System.Math.Floor(value / _roundTo + 0.000000001) * _roundTo)
                Case RoundingOptions.DynamicDecimalPoints
                    If System.Math.Abs(value) >= 1 OrElse value = 0 Then Return RoundToStep(value)
                    Dim decimals = System.Math.Min(15, 1 - CInt(System.Math.Floor(System.Math.Log10(System.Math.Abs(value)))))
                    Return System.Math.Round(value, System.Math.Max(decimals, Digits), MidpointRounding.AwayFromZero)
                Case Else
                    Return RoundToStep(value)
            End Select
        End Function

        Private Function RoundToStep(value As Double) As Double
            Return Snap(System.Math.Round(value / _roundTo, MidpointRounding.AwayFromZero) * _roundTo)
        End Function

        ' Removes the binary noise of the multiplication: 0.1 * 3 gives 0.3, not 0.30000000000000004.
        Private Function Snap(value As Double) As Double
            Return System.Math.Round(value, System.Math.Min(15, Digits + 2))
        End Function

        ''' <summary>The rounded value written in the culture given, with or without its trailing zeros.</summary>
        Public Function RoundToString(value As Double, showTrailingZeros As Boolean, culture As IFormatProvider) As String
            If Double.IsNaN(value) OrElse Double.IsInfinity(value) Then Return value.ToString(culture)
            Dim r = Round(value)
            If showTrailingZeros Then Return r.ToString("F" & Digits.ToString(), culture)
            Return r.ToString("0." & New String("#"c, System.Math.Max(1, Digits)), culture)
        End Function

        ''' <summary>The rounded value written with the decimals of RoundTo (trailing zeros kept unless the option drops them).</summary>
        Public Overridable Function RoundToString(value As Double) As String
            If Double.IsNaN(value) OrElse Double.IsInfinity(value) Then Return value.ToString()
            Dim r = Round(value)
            Select Case _roundingOption
                Case RoundingOptions.None
                    Return r.ToString()
                Case RoundingOptions.DontKeepTrailingZeros
                    Return r.ToString("0." & New String("#"c, System.Math.Max(1, Digits)))
                Case RoundingOptions.DynamicDecimalPoints
                    Return r.ToString("0." & New String("#"c, 15))
                Case Else
                    Return r.ToString("F" & Digits.ToString())
            End Select
        End Function

        Public Shared Function GetRoundingToNearestNthValue(n As Double) As Rounding
            Return New Rounding(RoundingOptions.Nearest, n)
        End Function

        Public Shared Function GetRoundingToNearestOne() As Rounding
            Return New Rounding(RoundingOptions.Nearest, 1)
        End Function

        Public Shared Function GetRoundingToNearestTenth() As Rounding
            Return New Rounding(RoundingOptions.Nearest, 0.1)
        End Function

        Public Shared Function GetRoundingToNearestHundreth() As Rounding
            Return New Rounding(RoundingOptions.Nearest, 0.01)
        End Function

        Public Shared Function GetRoundingToNearestThousandth() As Rounding
            Return New Rounding(RoundingOptions.Nearest, 0.001)
        End Function

        Public Overridable Function Clone() As Rounding
            Return New Rounding(_roundingOption, _roundTo)
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim r = TryCast(obj, Rounding)
            Return r IsNot Nothing AndAlso r.GetType() Is Me.GetType() AndAlso r._roundingOption = _roundingOption AndAlso r._roundTo = _roundTo
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return _roundingOption.GetHashCode() Xor _roundTo.GetHashCode()
        End Function

    End Class

    ''' <summary>A rounding that also says whether trailing zeros are shown ("1.50" or "1.5").</summary>
    <Serializable>
    Public Class RoundingWithTrailingZeros
        Inherits Rounding

        Private _showTrailingZeros As Boolean

        Public Sub New()
            Me.New(RoundingOptions.Nearest, 0.01, True)
        End Sub

        Public Sub New(roundingOption As RoundingOptions, roundTo As Double, showTrailingZeros As Boolean)
            MyBase.New(roundingOption, roundTo)
            _showTrailingZeros = showTrailingZeros
        End Sub

        Public Property ShowTrailingZeros As Boolean
            Get
                Return _showTrailingZeros
            End Get
            Set(value As Boolean)
                If value <> _showTrailingZeros Then
                    _showTrailingZeros = value
                    OnPropertyChanged(NameOf(ShowTrailingZeros))
                End If
            End Set
        End Property

        Public Overrides Function RoundToString(value As Double) As String
            If Double.IsNaN(value) OrElse Double.IsInfinity(value) Then Return value.ToString()
            If _showTrailingZeros Then Return MyBase.RoundToString(value)
            Return Round(value).ToString("0." & New String("#"c, System.Math.Max(1, Digits)))
        End Function

        Public Overrides Function Clone() As Rounding
            Return New RoundingWithTrailingZeros(RoundingOption, RoundTo, _showTrailingZeros)
        End Function

    End Class

    ''' <summary>A closed range of values, Min to Max.</summary>
    <Serializable>
    Public Class ValueRange

        Public Sub New(min As Double, max As Double)
            Me.Min = min
            Me.Max = max
        End Sub

        Public ReadOnly Property Min As Double
        Public ReadOnly Property Max As Double

        ''' <summary>The value at fraction t of the range counted down from Max: 0 gives Max, 1 gives Min.</summary>
        Public Function GetValueInInverseRange(t As Double) As Double
            Return Max - t * (Max - Min)
        End Function

        ''' <summary>The value at fraction t of the range counted up from Min: 0 gives Min, 1 gives Max.</summary>
        Public Function GetValueInRange(t As Double) As Double
            Return Min + t * (Max - Min)
        End Function

        Public Function Contains(value As Double) As Boolean
            Return value >= Min AndAlso value <= Max
        End Function

    End Class

End Namespace
