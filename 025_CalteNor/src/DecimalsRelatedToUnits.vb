''' <summary>
''' Small contracts for objects that expose the names of their read-only properties, copy a row's
''' data as delimited text, report a highlight state (normal, errors, warnings or information), and
''' hold integer unit codes. A unit code is either one user-specified unit, one default, or separate
''' metric and imperial defaults.
''' </summary>
Public Interface IContainReadonlyProperties
    ReadOnly Property ReadOnlyProperties As List(Of String)
End Interface

Public Interface ICopyRowData
    Function CopyRowData(ByVal delimiter As Char) As System.Text.StringBuilder
End Interface

Public Interface IDisplayErrorHighlight
    Enum State
        Normal
        Errors
        Warnings
        Information
    End Enum

    Property DisplayState As State
End Interface

Public Interface IDefineUserSpecifiedUnit
    Property UserSpecifiedUnit As Integer
End Interface

Public Interface IDefineSeparateDefaultUnits
    Property DefaultMetricUnit As Integer
    Property DefaultImperialUnit As Integer
End Interface

Public Interface IDefineDefaultUnitsForMetricAndImperial
    Property DefaultMetricUnit As Integer
    Property DefaultImperialUnit As Integer
End Interface

Public Interface IDefineOneDefaultUnit
    Property DefaultUnit As Integer
End Interface
