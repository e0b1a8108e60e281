''' <summary>
''' A control or row that can show a unit selector beside its value (the selector lets the user pick
''' the unit the value is shown in).
''' </summary>
Public Interface IProdiveUnitSelection
    Property DisplayUnitSelector As Boolean
End Interface
