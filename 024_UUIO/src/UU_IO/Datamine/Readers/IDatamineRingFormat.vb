Imports System.Data

Namespace UU_IO.Datamine.Readers
    ''' <summary>
    ''' A layout of ring CSV files: tells whether a file's headers are its own, and turns the table
    ''' read from such a file into rings, noting the rows it could not use.
    ''' </summary>
    Public Interface IDatamineRingFormat
        ''' <summary>
        ''' User-recognised name of the format.
        ''' </summary>
        ReadOnly Property FormatName As String
        ''' <summary>
        ''' Line number and explanation of each row that could not be used.
        ''' </summary>
        ReadOnly Property Errors As List(Of Tuple(Of Integer, String))
        Function IsExpectedFormat(headers As IEnumerable(Of String)) As Boolean
        Function Parse(dt As DataTable) As List(Of DatamineRing)
    End Interface
End Namespace
