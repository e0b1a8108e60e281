Imports UUBase.Common.Math.Units

''' <summary>
''' Extends IDisplayDecimals with a UnitConverter and an integer unit code that selects the unit
''' shown, plus that unit's display text.
''' </summary>
Public Interface IDisplayDecimalsWithUnits
    Inherits IDisplayDecimals

    Property UnitConverter() As UnitConverter
    Property DisplayUnit() As Integer
    ReadOnly Property DisplayUnitString() As String
End Interface

Public Interface IDisplayDecimalsWithBasicUnits
    Inherits IDisplayDecimals

    Property DisplayBaseUnits As Boolean

End Interface
