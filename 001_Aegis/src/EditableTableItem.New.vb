Partial Public Class EditableTableItem

    ''' <summary>A one-cell empty table; its cells resolve symbols against the item's context.</summary>
    Public Sub New()
        MyBase.New()
        _symbolResolver = New SymbolResolver(True)
        _tableData = {New String() {String.Empty}}
    End Sub

    ''' <summary>The table read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

End Class
