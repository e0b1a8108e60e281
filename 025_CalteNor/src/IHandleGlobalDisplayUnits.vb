Imports UUBase.Common.Enumerations.UnitEnumerations

''' <summary>
''' A view that shows its values in the project's units: metric or not, and the kind of units
''' shown.
''' </summary>
Public Interface IHandleGlobalDisplayUnits
    Property IsProjectMetric As Boolean
    Property Units As DisplayUnitType
End Interface
