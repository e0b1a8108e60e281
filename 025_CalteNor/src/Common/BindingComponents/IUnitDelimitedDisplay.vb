Imports UUBase.Common.Math.Units

Namespace Common.BindingComponents
    ''' <summary>A control that shows a delimited list of values through a unit converter.</summary>
    Public Interface IUnitDelimitedDisplay
        Property DisplayBaseUnits As Boolean
        Property Units As UnitConverter
        Property Values As List(Of Double)
        Sub UpdateUnits(ByVal isBaseUnit As Boolean)
    End Interface
End Namespace
