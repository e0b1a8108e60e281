''' <summary>The enumerations of the program's grids.</summary>
Public NotInheritable Class AwesomeGridEnumerations

    ''' <summary>The unit system a grid shows its values in.</summary>
    Public Enum GridUnits
        ''' <summary>The project's unit system.</summary>
        Project
        Metric
        Imperial
        ''' <summary>Each column keeps the unit the user picked for it.</summary>
        ColumnSpecific
    End Enum

    Public Enum PassFailWarnEnum
        Pass
        Warn
        Fail
    End Enum

End Class
