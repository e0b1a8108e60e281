''' <summary>
''' The scenario spot report item of the report editor: a text item whose text is a document
''' parameter (a symbol the item's SymbolResolver fills in from the report's context).
''' </summary>
Public Class ItemWithDocumentParameter
    Inherits TextItem

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As System.IO.Stream)
        MyBase.New(inputStream)
    End Sub

End Class
