' Numeric input control that keeps a length in base units while showing it in either the base unit
' or a target unit, with the unit text appended to its display format. BaseValue is the stored
' value: setting it converts the value and pushes it into the inherited Value, and a change of
' Value reaching OnValueChanged converts back and sets BaseValue. The tolerance checks on both
' sides stop this round trip from repeating. Changing the unit choice, converter, digit count or
' trailing-zero flag rebuilds the display format, and each change is announced through
' PropertyChanged with its PI_ name.
Imports UUBase.Common.Math.Units
Imports System.ComponentModel
Imports DevComponents.Editors

<LicenseProvider(GetType(Licenser))> _
Public Class LengthControlWithUnit
    Inherits DoubleInput
    Implements INotifyPropertyChanged, IDisplayDecimals

    ''' <summary>
    ''' Runs before the first instance is created, so no control can be built unless validation
    ''' passes.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(LengthControlWithUnit))
    End Sub

#Region "Events"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
#End Region

#Region "Interface INotifyPropertyChanged"
    ''' <summary>
    ''' Public, so outside code can raise PropertyChanged too; the PI_ constants hold the names this
    ''' class passes.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal property_str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(property_str))
    End Sub
#End Region

#Region "Properties"

    Public Const PI_DISPLAY_BASE_UNITS As String = "DisplayBaseUnits"
    Private _displayBaseUnits As Boolean
    Public Property DisplayBaseUnits As Boolean
        Get
            Return _displayBaseUnits
        End Get
        Set(ByVal value As Boolean)
            If value = _displayBaseUnits Then Return
            _displayBaseUnits = value
            PrepareDecimalFormat()
            OnPropertyChanged(PI_DISPLAY_BASE_UNITS)
        End Set
    End Property

    Public Const PI_UNIT_CONVERTER As String = "UnitConverter"
    Private _unitFormatter As UnitConverter
    Public Property UnitConverter As UnitConverter
        Get
            ' Created on first read, so later code never sees Nothing here; assigning Nothing
            ' makes the next read create a fresh default.
            If _unitFormatter Is Nothing Then
                _unitFormatter = New LengthConverter(Length.Unit.Millimeter, Length.Unit.Meter)
            End If
            Return _unitFormatter
        End Get
        Set(ByVal value As UnitConverter)
            If Object.Equals(_unitFormatter, value) Then Return
            _unitFormatter = value
            PrepareDecimalFormat()
            ' The format is rebuilt first so the new unit text is in place, then the shown value
            ' is derived again from the kept base value; setting Value may come back through
            ' OnValueChanged, where BaseValue's tolerance check normally leaves _baseValue
            ' unchanged.
            Me.Value = If(DisplayBaseUnits, _baseValue, UnitConverter.ConvertFromBase(_baseValue))
            OnPropertyChanged(PI_UNIT_CONVERTER)
        End Set
    End Property

    Public ReadOnly Property Unit As String
        Get
            Return If(DisplayBaseUnits, UnitConverter.BaseUnit, UnitConverter.TargetUnit)
        End Get
    End Property

    Public Const PI_BASE_VALUE As String = "BaseValue"
    Private _baseValue As Double
    Public Property BaseValue As Double
        Get
            Return _baseValue
        End Get
        Set(ByVal value As Double)
            ' Differences below 0.00001 are ignored, e.g. 1.000004 against 1.0, which ends the
            ' Value to BaseValue round trip and suppresses events for rounding noise.
            If (Math.Abs(value - _baseValue) < 0.00001) Then Return
            _baseValue = value
            Dim displayValue = If(DisplayBaseUnits, _baseValue, UnitConverter.ConvertFromBase(_baseValue))
            ' Value is written only if it differs by more than 0.0001, so a value that came from
            ' the control's own edit, such as 1.5 against a converted 1.50000001, is not written
            ' back.
            If Math.Abs(Me.Value - displayValue) > 0.0001 Then
                Me.Value = displayValue
            End If
            OnPropertyChanged(PI_BASE_VALUE)
            RaiseEvent BaseValueChanged(Me, EventArgs.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Raised with PropertyChanged: a binding that listens for a property's own change event
    ''' (Mono's) writes the value back through it.
    ''' </summary>
    Public Event BaseValueChanged As EventHandler

    Public Const PI_DISPLAYED_DIGITS As String = "DisplayedDigits"
    Private _displayedDigits As Integer
    Public Property DisplayedDigits As Integer Implements IDisplayDecimals.DisplayedDigits
        Get
            Return _displayedDigits
        End Get
        Set(ByVal value As Integer)
            If value = _displayedDigits Then Return
            _displayedDigits = value
            PrepareDecimalFormat()
            OnPropertyChanged(PI_DISPLAYED_DIGITS)
        End Set
    End Property

    Public Const PI_DISPLAY_TRAILING_ZEROS As String = "DisplayTrailingZeros"
    Private _displayTrailingZeros As Boolean
    Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimals.DisplayTrailingZeros
        Get
            Return _displayTrailingZeros
        End Get
        Set(ByVal value As Boolean)
            If _displayTrailingZeros = value Then Return
            _displayTrailingZeros = value
            PrepareDecimalFormat()
            OnPropertyChanged(PI_DISPLAY_TRAILING_ZEROS)
        End Set
    End Property

#End Region

#Region "Methods"
    Protected Overrides Sub OnValueChanged(ByVal e As EventArgs)
        ' Converts the edited display value into base units unless base units are shown; the base
        ' handling runs afterwards, so anything it notifies already sees the updated BaseValue.
        BaseValue = If(DisplayBaseUnits, Me.Value, UnitConverter.ConvertToBase(Me.Value))
        MyBase.OnValueChanged(e)
    End Sub

    Private Sub PrepareDecimalFormat()
        ' Builds digits plus unit, e.g. 2 digits with the target unit "m" gives "0.## m", or "0.00 m"
        ' with trailing zeros.
        DisplayFormat = String.Format("0{0} {1}", If(_displayedDigits > 0, "." & New String(If(_displayTrailingZeros, "0"c, "#"c), _displayedDigits), ""), Unit)
    End Sub

#End Region

End Class
