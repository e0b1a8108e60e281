''' <summary>
''' The columns of the primer drop-down, in the order PrimerMultiColumnComboBoxWrapper.GetColumns
''' lists them; the last names the primer's unit weight, the value member.
''' </summary>
Public Enum primerColumn
    ID
    DatabaseID
    Supplier
    UnitWeight
End Enum
