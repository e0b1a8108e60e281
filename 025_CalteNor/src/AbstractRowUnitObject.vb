Imports System.ComponentModel
Imports UUBase.Common.Math.Units

''' <summary>
''' Base class for all rows, that contain unit aware values
''' </summary>
Public MustInherit Class AbstractRowUnitObject
    Implements IDisplayDecimalsWithUnits, IProdiveUnitSelection, IDefineOneDefaultUnit, INotifyPropertyChanged

    Private _unitConverter As UnitConverter

    ''' <summary>
    ''' The unit configuration of this row
    ''' </summary>
    Public Property UnitConverter As UnitConverter Implements IDisplayDecimalsWithUnits.UnitConverter
        Get
            Return _unitConverter
        End Get
        Set(ByVal value As UnitConverter)
            ' Assigning a converter neither refreshes displayed values nor raises PropertyChanged;
            ' displayed values keep the old unit until UpdateDisplayedValues runs.
            If Not Object.Equals(value, _unitConverter) Then _unitConverter = value
        End Set
    End Property


    Private _displayedDigits As Integer

    Public Property DisplayedDigits As Integer Implements IDisplayDecimalsWithUnits.DisplayedDigits
        Get
            Return _displayedDigits
        End Get
        Set(ByVal value As Integer)
            ' An unchanged value returns early, so derived rows are not recomputed needlessly.
            If _displayedDigits = value Then Exit Property
            _displayedDigits = value
            UpdateDisplayedValues()
        End Set
    End Property

    Protected _displayTrailingZeros As Boolean

    Public Property DisplayTrailingZeros As Boolean Implements IDisplayDecimalsWithUnits.DisplayTrailingZeros
        Get
            Return _displayTrailingZeros
        End Get
        Set(ByVal value As Boolean)
            If _displayTrailingZeros = value Then Exit Property
            _displayTrailingZeros = value
            UpdateDisplayedValues()
        End Set
    End Property

    ''' <summary>
    ''' The unit to display this value in (index)
    ''' </summary>
    ''' <remarks>If this is set to the index of a unit, the display value will be updated and displayvalue will be in the given unit during the next read operation</remarks>
    Public Property DisplayUnit As Integer Implements IDisplayDecimalsWithUnits.DisplayUnit
        Get
            ' Without a converter every row reports unit index 0.
            If Not UnitConverter Is Nothing Then Return UnitConverter.TargetIndex Else Return 0
        End Get
        Set(ByVal value As Integer) 'Wenn einem neuen Value gleich dem alten... Nix passiert
            ' Without a converter the new index is dropped, and setting the current index does
            ' nothing and raises no event.
            If UnitConverter Is Nothing OrElse value = UnitConverter.TargetIndex Then Exit Property
            ' The target index is stored before recomputing so UpdateDisplayedValues converts into
            ' the new unit. Listeners are notified last, so they read values already in that unit.
            UnitConverter.TargetIndex = value
            UpdateDisplayedValues()
            OnPropertyChanged(PI_DISPLAY_UNIT)
        End Set
    End Property
    ''' <summary>
    ''' Derived rows rebuild their displayed values from the converter, digits and trailing-zero
    ''' setting. This runs after each of those changes except a converter swap.
    ''' </summary>
    Public MustOverride Sub UpdateDisplayedValues()

    Public Event PropertyChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged
    Public Const PI_DEFAULT_UNIT As String = "DefaultUnit"

    ''' <summary>
    '''  Raises a propertyChange
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    ''' <summary>
    ''' Holds the first unit, the unitgroup is suited for (see HumanReadableValueFilter for details)
    ''' </summary>
    Private _defaultUnit As Integer

    ''' <summary>
    '''The unit to display this value in if DisplayUnit is not specified(index)
    ''' </summary>
    ''' <remarks>Defines a fixed unit for all elements of this type</remarks>
    Public Property DefaultUnit As Integer Implements IDefineOneDefaultUnit.DefaultUnit
        Get
            Return _defaultUnit
        End Get
        Set(ByVal value As Integer)
            If value = _defaultUnit Then Exit Property
            Me._defaultUnit = value
            ' Only notifies listeners; displayed values are not recomputed here.
            OnPropertyChanged(PI_DEFAULT_UNIT)
        End Set
    End Property

    ''' <summary>
    ''' Returns the name of the currently configured DisplayUnit
    ''' </summary>
    Public ReadOnly Property DisplayUnitString As String Implements IDisplayDecimalsWithUnits.DisplayUnitString
        Get
            ' Empty text when no converter is set, matching the index 0 fallback.
            If Not UnitConverter Is Nothing Then Return UnitConverter.getName(Me.DisplayUnit) Else Return String.Empty
        End Get
    End Property

    Private _displayUnitSelector As Boolean

    Public Property DisplayUnitSelector As Boolean Implements IProdiveUnitSelection.DisplayUnitSelector
        Get
            Return _displayUnitSelector
        End Get
        Set(ByVal value As Boolean)
            If _displayUnitSelector = value Then Exit Property
            _displayUnitSelector = value
            ' Raises the same property name as a DisplayUnit change, so listeners on the unit also
            ' react when the selector is shown or hidden.
            OnPropertyChanged(PI_DISPLAY_UNIT)
        End Set
    End Property

    Public Const PI_DISPLAY_UNIT As String = "DisplayUnit"
End Class
