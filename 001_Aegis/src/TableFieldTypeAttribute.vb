''' <summary>
''' The rest of TableFieldTypeAttribute (CustomTableWithTotalsItem.vb): the table headers' fields
''' name their value type by its name ("Text", "Numeric", "Bool", "None"); that name is also the
''' attribute's description.
''' </summary>
Partial Public Class TableFieldTypeAttribute

    Public Sub New(dataType As String)
        MyBase.New(dataType)
        If Not [Enum].TryParse(dataType, True, _valueType) Then
            _valueType = TableFieldType.None
        End If
    End Sub

End Class
