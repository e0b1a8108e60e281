Imports UUBase.Common.Math.Units

''' <summary>
''' A grid column of decimal values that carry a unit: the digits settings of GridColumnDecimals plus
''' the unit converter and the unit the values are shown in. Subclasses rebuild their editors from
''' these in RefreshEditors. The grid shows them in the default metric or imperial unit as its units
''' say.
''' </summary>
Public MustInherit Class GridColumnDecimalWithUnits
    Inherits GridColumnDecimals
    Implements IDisplayDecimalsWithUnits, IDefineSeparateDefaultUnits, IDefineUserSpecifiedUnit

    Private _unitConverter As UnitConverter

    Protected Sub New()
    End Sub

    Protected Sub New(ByVal name As String)
        MyBase.New(name)
    End Sub

    Public Property DefaultMetricUnit As Integer Implements IDefineSeparateDefaultUnits.DefaultMetricUnit
    Public Property DefaultImperialUnit As Integer Implements IDefineSeparateDefaultUnits.DefaultImperialUnit

    Public Property UnitConverter As UnitConverter Implements IDisplayDecimalsWithUnits.UnitConverter
        Get
            Return _unitConverter
        End Get
        Set(ByVal value As UnitConverter)
            If value Is _unitConverter Then Exit Property
            _unitConverter = value
            RefreshEditors()
            OnPropertyChanged("UnitConverter")
        End Set
    End Property

    ''' <summary>The index of the unit the values are shown in; 0 without a converter.</summary>
    Public Property DisplayUnit As Integer Implements IDisplayDecimalsWithUnits.DisplayUnit
        Get
            If _unitConverter Is Nothing Then Return 0
            Return _unitConverter.TargetIndex
        End Get
        Set(ByVal value As Integer)
            If _unitConverter Is Nothing OrElse value = _unitConverter.TargetIndex Then Exit Property
            _unitConverter.TargetIndex = value
            RefreshEditors()
            OnPropertyChanged("DisplayUnit")
        End Set
    End Property

    Private _columnSpecificUnit As Integer
    ''' <summary>
    ''' The unit the user picked for this column, shown while the grid's units are ColumnSpecific.
    ''' </summary>
    Public Property ColumnSpecificUnit As Integer Implements IDefineUserSpecifiedUnit.UserSpecifiedUnit
        Get
            Return _columnSpecificUnit
        End Get
        Set(ByVal value As Integer)
            If value = _columnSpecificUnit Then Exit Property
            _columnSpecificUnit = value
            Dim grid As AwesomeSupergrid = TryCast(SuperGrid, AwesomeSupergrid)
            If grid IsNot Nothing AndAlso grid.Units = AwesomeGridEnumerations.GridUnits.ColumnSpecific Then DisplayUnit = value
            OnPropertyChanged("ColumnSpecificUnit")
        End Set
    End Property

    Public ReadOnly Property DisplayUnitString As String Implements IDisplayDecimalsWithUnits.DisplayUnitString
        Get
            If _unitConverter Is Nothing Then Return String.Empty
            Return _unitConverter.getName(DisplayUnit)
        End Get
    End Property

End Class
