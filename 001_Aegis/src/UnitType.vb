''' <summary>
''' Flag for unit types. The app default returns project if open, else US, Can units.
''' </summary>
Public Enum UnitType
    ''' <summary>
    ''' No explicit values: Metric is 0, Imperial 1 and Project 2, so inserting a member renumbers
    ''' the rest.
    ''' </summary>
    Metric
    Imperial
    Project
End Enum
