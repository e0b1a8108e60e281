''' <summary>
''' The dispersant schedule table of the scenario items menu. The project holds no dispersant
''' data, so the schedule is a table the user fills in (an editable table, edited by double click).
''' </summary>
Public Class DispersantScheduleTableViewItem
    Inherits EditableTableItem

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>The table read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        MyBase.New(inputStream)
    End Sub

End Class
