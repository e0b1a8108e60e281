Imports UUBase.Common.Math.Units

Namespace StromaSuperGrid.Columns

    ''' <summary>
    ''' Column settings for showing base units, putting units in the header, and the converter used
    ''' for units.
    ''' </summary>
    Public Interface ISupergridColumnDisplayUnits
        Property DisplayBaseUnits As Boolean
        Property DisplayUnitsInHeader As Boolean
        Property UnitConverter As UnitConverter
    End Interface

End Namespace
