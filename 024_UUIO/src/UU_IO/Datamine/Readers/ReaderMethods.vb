Namespace UU_IO.Datamine.Readers
    ''' <summary>
    ''' Helpers the Datamine readers share.
    ''' </summary>
    Public NotInheritable Class ReaderMethods

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Rounds a file value to an integer, clamping values outside the Integer range to its
        ''' ends.
        ''' </summary>
        Public Shared Function CorrectOutOfRangeInteger(ByVal value As Double) As Integer
            If value <= Integer.MinValue Then Return Integer.MinValue
            If value >= Integer.MaxValue Then Return Integer.MaxValue
            Return Convert.ToInt32(value)
        End Function

    End Class

    ''' <summary>
    ''' Keys of the header values that DatamineFileReader keeps in DataDefinitions.
    ''' </summary>
    Public NotInheritable Class DataModel

        Private Sub New()
        End Sub

        Public Const FieldNFields As String = "NFields"
        Public Const FieldNX As String = "NX"
        Public Const FieldNBlocksFile As String = "NBlocksFile"
        Public Const FieldBlocksPerBatch As String = "BlocksPerBatch"
        Public Const FieldDataBatchBlockCount As String = "DataBatchBlockCount"

    End Class

    ''' <summary>
    ''' Names the ring CSV readers give the columns they add or make up.
    ''' </summary>
    Public NotInheritable Class CSVReannotator

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Separators tried on a heading line, in this order.
        ''' </summary>
        Public Shared ReadOnly SeparatorCharacters As String() = {",", ";", vbTab, "|"}

        ''' <summary>
        ''' Name of the column that holds each row's line number.
        ''' </summary>
        Public Const CSV_ROW_IDENTIFIER As String = "_CsvInternalLineNumber"

        ''' <summary>
        ''' Prefix of the name given to a column whose heading is blank.
        ''' </summary>
        Public Const MISSING_COLUMN_NAME_PREFIX As String = "column"

    End Class
End Namespace
