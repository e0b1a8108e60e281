Imports System.ComponentModel
Imports System.IO
Imports System.Text

Namespace UU_IO.Datamine.Readers
''' <summary>
''' Datamine file reader.
''' </summary>
<LicenseProvider(GetType(AegisLicenseProvider))>
Public Class DatamineFileReader
    ''' <summary>
    ''' Gets whether or not the file is for block model
    ''' </summary>
    Private fileIsIntepretedForBlockModel As Boolean

    ''' <summary>
    ''' Integer-dividing this by the number of non-implicit fields gives how many rows fit in one
    ''' block; for example, 508 \ 10 = 50 rows of 10 values each, using 500 of the 512 words.
    ''' </summary>
    Private Const DATAFILE_EXPECTED_BYTE_LENGTH As Integer = 508
    ''' <summary>
    ''' Block length is counted in words, not bytes: the North reader multiplies it by 4-byte
    ''' singles and the raw reader by 8-byte doubles.
    ''' </summary>
    Private Const DATAFILE_BLOCK_LENGTH As Integer = 512
    ''' <summary>
    ''' Each field-definition entry takes 7 words: name (2 words), type (1), implicit flag (1),
    ''' width (1), one skipped word and one default or padding word, as read by both field-name
    ''' readers.
    ''' </summary>
    Private Const FIELD_COLUMN_BLOCK_LENGTH_NORTH As Integer = 7
    ''' <summary>
    ''' Words taken by the fixed header record before the field entries: 88 characters (22 words)
    ''' plus six numbers.
    ''' </summary>
    Private Const FIELD_COLUMN_BLOCK_START_INDEX_NORTH As Integer = 28

    ''' <summary>
    ''' Datamine 32-bit floating point number byte size.
    ''' </summary>
    Private Const DATAMINE_NUMBER_BYTES_SIZE As Integer = 4

    ''' <summary>
    ''' Datamine field name byte size.
    ''' </summary>
    Private Const DATAMINE_FIELD_BYTES_SIZE As Integer = 8

    ''' <summary>
    ''' Extended field name separator index.
    ''' </summary>
    Private Const SEPARATOR_INDEX As Integer = 68

    ''' <summary>
    ''' Extended field name repeating count.
    ''' </summary>
    Private Const REPEATING_COUNT As Integer = 72

    ''' <summary>
    ''' File name. Use either this or Stream.
    ''' </summary>
    Public Property FileName As String

    ''' <summary>
    ''' Stream of data to be read. Use either FileName or this.
    ''' </summary>
    Public Property Stream As MemoryStream

    ''' <summary>
    ''' All the definitions of the file.
    ''' </summary>
    Public Property DataDefinitions As Dictionary(Of String, Object)

    ''' <summary>
    ''' Field columns.
    ''' </summary>
    Public Property Fields As List(Of DMFieldColumn)

    ''' <summary>
    ''' All the record for the data.
    ''' </summary>
    Public Property DataRecords As List(Of List(Of Object))

    ''' <summary>
    ''' Flags that early EOF encountered.
    ''' </summary>
    Public Property EarlyEOFEncountered As Boolean

    ''' <summary>
    ''' Raised from the body readers with the share of rows read so far, scaled to 0 to 100. It is
    ''' not raised for the final row.
    ''' </summary>
    Public Event ReportProgress(ByVal percent As Integer)

    ''' <summary>
    ''' The license is validated once, before the type is first used; if LicenseManager.Validate
    ''' throws, the runtime wraps the error in a TypeInitializationException.
    ''' </summary>
    Shared Sub New()
        LicenseManager.Validate(GetType(DatamineFileReader))
    End Sub

    Public Sub New()

    End Sub

    Public Sub New(ByVal fileName As String)
        Me.FileName = fileName
    End Sub

    ''' <summary>
    ''' Is the file a rotated block model?
    ''' </summary>
    Public Function IsBlockModelRotated() As Boolean
        ' The field list is filled only by a header read, so before Read or ReadHeader this
        ' returns False.
        If Fields Is Nothing OrElse Fields.Count = 0 Then
            Return False
        End If

        ' Each field whose trimmed name equals one of the six names, ignoring case, adds one.
        ' Repeats count as well, so two XC fields and no RB still make six, while all six plus a
        ' repeat make seven.
        Dim matches As Integer = 0
        For Each field As DMFieldColumn In Fields
            If String.Compare(field.Name.Trim, "XC", True) = 0 Then
                matches += 1
            ElseIf String.Compare(field.Name.Trim, "YC", True) = 0 Then
                matches += 1
            ElseIf String.Compare(field.Name.Trim, "ZC", True) = 0 Then
                matches += 1
            ElseIf String.Compare(field.Name.Trim, "BOX", True) = 0 Then
                matches += 1
            ElseIf String.Compare(field.Name.Trim, "MATCH", True) = 0 Then
                matches += 1
            ElseIf String.Compare(field.Name.Trim, "RB", True) = 0 Then
                matches += 1
            End If
        Next
        Return matches = 6
    End Function

    ''' <summary>
    ''' Run this to process the field columns so that the "table" data
    ''' will be read correctly.
    ''' </summary>
    Protected Overridable Sub OnFieldColumnsProcessed()

    End Sub

    ''' <summary>
    ''' Stream takes precedence over FileName when both are set. Disposing the BinaryReader also
    ''' closes the stream it wraps, so the MemoryStream in Stream cannot be read again afterwards.
    ''' </summary>
    Public Overridable Sub Read()
        ' The file check only matters when Stream is Nothing; with a Stream set, a missing or
        ' empty FileName is ignored.
        If Not File.Exists(FileName) AndAlso Stream Is Nothing Then
            Throw New FileNotFoundException(String.Format(My.Resources.String77, FileName))
        End If

        Dim reader As BinaryReader
        If Stream IsNot Nothing Then
            reader = New BinaryReader(Me.Stream)
        Else
            reader = New BinaryReader(File.Open(FileName, FileMode.Open, FileAccess.Read))
        End If

        ' No exception is caught here, so a format error or a stream too short for the format
        ' check reaches the caller, and the reader is still disposed.
        Try
            ReadDataFile(reader)
        Finally
            If reader IsNot Nothing Then
                CType(reader, IDisposable).Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the file in the format it was written in.
    ''' </summary>
    ''' <param name="reader">The reader.</param>
    Private Sub ReadDataFile(ByVal reader As BinaryReader)
        ' IsRaw leaves the stream at position 0, which both header readers rely on because they
        ' read from the first byte onward.
        If IsRaw(reader) Then
            Me.fileIsIntepretedForBlockModel = False
            ReadDataFileRaw(reader)
        Else
            Me.fileIsIntepretedForBlockModel = True
            ReadDataFileNorth(reader)
        End If
    End Sub

    ''' <summary>
    ''' Reads the header.
    ''' </summary>
    Public Overridable Sub ReadHeader()
        ' Unlike Read, this opens FileName only and does not look at Stream. It fills
        ' DataDefinitions and Fields, and leaves DataRecords as it was.
        Dim memoryReader As BinaryReader

        If Not File.Exists(FileName) Then
            Throw New FileNotFoundException(String.Format("Specified file was not found in ""{0}"".", FileName))
        End If

        memoryReader = New BinaryReader(File.Open(FileName, FileMode.Open, FileAccess.Read))

        Try
            If Not IsRaw(memoryReader) Then
                fileIsIntepretedForBlockModel = True
                ReadDataFileNorthHeader(memoryReader)
            Else
                fileIsIntepretedForBlockModel = False
                ReadDataFileRawHeader(memoryReader)
            End If
        Finally
            If memoryReader IsNot Nothing Then
                CType(memoryReader, IDisposable).Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Determines if raw file.
    ''' </summary>
    ''' <param name="reader">The reader.</param>
    ''' <returns>
    '''   <c>true</c> if [is raw] [the specified reader]; otherwise, <c>false</c>.
    ''' </returns>
    Private Function IsRawHeader(ByVal reader As BinaryReader) As Boolean
        ' Reads the single at byte 96 and compares it exactly with a fixed value; the position is
        ' restored afterwards.
        reader.BaseStream.Seek(96, SeekOrigin.Begin)
        Dim magicNumber As Single = reader.ReadSingle
        reader.BaseStream.Seek(0, SeekOrigin.Begin) 'Reset the stream position
        Return magicNumber = 987654
    End Function

    ''' <summary>
    ''' Reads the data file.
    ''' </summary>
    ''' <param name="reader">The reader.</param>
    Private Sub ReadDataFileNorth(ByVal reader As BinaryReader)
        ' The overridable hook runs after Fields is built and before any row is read, so an
        ' override that changes IsImplicit or the field list changes how many values each row
        ' consumes.
        ReadDataFileNorthHeader(reader)
        OnFieldColumnsProcessed()
        ReadDataFileNorthBody(reader)
    End Sub

    Private Sub ReadDataFileNorthHeader(ByVal reader As BinaryReader)
        ReadFieldsHeaderRecord(reader)
        ReadFieldsHeaderFieldNames(reader)
    End Sub

    ''' <summary>
    ''' Reads in the control id, label and the fields header record.
    ''' </summary>
    ''' <param name="reader">The memory reader.</param>
    Private Sub ReadFieldsHeaderRecord(ByVal reader As BinaryReader)
        ' A new dictionary replaces any earlier one, so a repeated read starts clean, and Add
        ' cannot hit a duplicate key.
        DataDefinitions = New Dictionary(Of String, Object)

        ' The four text items take 8 + 8 + 64 + 8 = 88 characters, one byte each for ASCII text,
        ' before the six 4-byte numbers; together that is the 28 words of
        ' FIELD_COLUMN_BLOCK_START_INDEX_NORTH.
        DataDefinitions.Add(My.Resources.String78, New String(reader.ReadChars(8)))
        DataDefinitions.Add(My.Resources.String79, New String(reader.ReadChars(8)))
        DataDefinitions.Add(My.Resources.String80, New String(reader.ReadChars(64)))
        DataDefinitions.Add(My.Resources.String81, New String(reader.ReadChars(8)))

        ' CInt rounds the single to the nearest integer, with ties going to the even number.
        DataDefinitions.Add(My.Resources.String82, CInt(reader.ReadSingle))
        DataDefinitions.Add(My.Resources.String83, CInt(reader.ReadSingle))

        'Computional use only
        DataDefinitions.Add(My.Resources.String84, reader.ReadSingle)

        'Number of field names or columns
        DataDefinitions.Add(DataModel.FieldNFields, CInt(reader.ReadSingle))
        DataDefinitions.Add(DataModel.FieldNX, CInt(reader.ReadSingle))
        DataDefinitions.Add(DataModel.FieldNBlocksFile, CInt(reader.ReadSingle))

        ' For example, 10 fields give 508 \ 10 = 50. The body reader later recomputes this from
        ' the non-implicit fields only, and a field count of zero throws DivideByZeroException.
        DataDefinitions.Add(DataModel.FieldBlocksPerBatch, DATAFILE_EXPECTED_BYTE_LENGTH \ CInt(DataDefinitions(DataModel.FieldNFields)))
        ' With 50 per batch, NX = 4 and NBlocksFile = 20, this gives 50 * (4 - 2) + 20 = 120 rows.
        DataDefinitions.Add(DataModel.FieldDataBatchBlockCount, CInt(DataDefinitions(DataModel.FieldBlocksPerBatch)) * (CInt(DataDefinitions(DataModel.FieldNX)) - 2) + CInt(DataDefinitions(DataModel.FieldNBlocksFile)))
    End Sub

    ''' <summary>
    ''' Reads in the field names.
    ''' </summary>
    ''' <param name="reader">The memory reader.</param>
    Private Sub ReadFieldsHeaderFieldNames(ByVal reader As BinaryReader)
        ' The loop count comes from the header, so a field count that is zero or negative produces
        ' an empty list.
        Fields = New List(Of DMFieldColumn)

        For count As Integer = 1 To CInt(DataDefinitions(DataModel.FieldNFields))
            ' Each entry reads 8 + 4 characters, two singles, 4 skipped bytes and 4 more bytes: 28
            ' bytes, or 7 words, per field.
            Dim fieldName As String = New String(reader.ReadChars(DATAMINE_FIELD_BYTES_SIZE))
            Dim fieldType As String = New String(reader.ReadChars(4))
            Dim [implicit] As Integer = CInt(reader.ReadSingle)
            Dim fieldWidth As Integer = CInt(reader.ReadSingle)
            ' The 4 bytes skipped here are not stored.
            reader.ReadBytes(4)
            Dim fieldDefaultNumeric As Single = 0

            Dim dataType As DMFieldColumn.DataType
            ' The type code is trimmed and upper-cased, so "n " and "a" are accepted. Any other
            ' code throws, which aborts the whole read.
            If String.Compare(fieldType.Trim().ToUpper, "N") = 0 Then
                dataType = DMFieldColumn.DataType.numeric
                ' Only numeric fields keep the 4-byte default; alphanumeric fields discard those
                ' bytes so that every entry keeps the same length.
                fieldDefaultNumeric = reader.ReadSingle
            ElseIf String.Compare(fieldType.Trim().ToUpper, "A") = 0 Then
                dataType = DMFieldColumn.DataType.alphanumeric
                reader.ReadBytes(4)
            Else
                Throw New Exception(String.Format("Unexpected data type found: {0}", fieldType))
            End If

            Dim field As New DMFieldColumn(fieldName, dataType)
            ' A stored flag of 0 marks the field implicit. Implicit fields have no value in the
            ' data rows.
            field.IsImplicit = ([implicit] = 0)
            field.DefaultNumeric = fieldDefaultNumeric

            Fields.Add(field)
        Next
    End Sub

    Private Sub ReadDataFileNorthBody(ByVal reader As BinaryReader)

        Dim nfields As Integer = CInt(DataDefinitions(DataModel.FieldNFields))

        'Starting at top of page 1 and include the size of the storage used to store the table
        Dim blockStart As Integer = FIELD_COLUMN_BLOCK_START_INDEX_NORTH + FIELD_COLUMN_BLOCK_LENGTH_NORTH * nfields

        Dim free As Integer = DATAFILE_BLOCK_LENGTH - blockStart
        reader.BaseStream.Seek(DATAMINE_NUMBER_BYTES_SIZE * free, SeekOrigin.Current)

        ' The body must start exactly at word 512. A different field count stored in the header
        ' lands elsewhere and throws here.
        If reader.BaseStream.Position / DATAMINE_NUMBER_BYTES_SIZE <> DATAFILE_BLOCK_LENGTH Then
            Throw New Exception(String.Format("Data file, table, not starting on a 512 bytes boundary: {0}", (reader.BaseStream.Position / DATAMINE_NUMBER_BYTES_SIZE).ToString))
        End If

        Dim blocksPerBatch As Integer = CInt(DataDefinitions(DataModel.FieldBlocksPerBatch))
        Dim newNTB As Integer = CInt(DataDefinitions(DataModel.FieldDataBatchBlockCount))
        Dim primaryDataNumCols As Integer = CInt(DataDefinitions(DataModel.FieldNX))
        Dim offsetFromStartOfRowToStartPrimaryData As Integer = CInt(DataDefinitions(DataModel.FieldNBlocksFile))

        DataRecords = New List(Of List(Of Object))

        'get number of NON-IMPLICIT fields
        Dim nimpl As Integer = Fields.Where(Function(column) Not column.IsImplicit).Count

        'Number of blocks written in each batch
        blocksPerBatch = DATAFILE_EXPECTED_BYTE_LENGTH \ nimpl
        ' This replaces the header's values with ones based on non-implicit fields, so after a
        ' full read DataDefinitions holds the row count actually used. For example, 8 non-implicit
        ' fields of 10 give 508 \ 8 = 63 per batch.
        newNTB = blocksPerBatch * (primaryDataNumCols - 2) + offsetFromStartOfRowToStartPrimaryData
        DataDefinitions(DataModel.FieldDataBatchBlockCount) = newNTB
        DataDefinitions(DataModel.FieldBlocksPerBatch) = blocksPerBatch

        ' For fewer than 100 rows this is 0, and progress is then reported on every row.
        Dim percentStep As Integer = newNTB \ 100   '100 steps...

        Try
            For rowIndex As Integer = 1 To newNTB
                Dim record As List(Of Object) = New List(Of Object)

                ' Values are appended in field order and implicit fields are skipped, so a record
                ' has one entry per non-implicit field, not one per field.
                For Each field As DMFieldColumn In Fields
                    If Not field.IsImplicit Then
                        If field.Type = DMFieldColumn.DataType.numeric Then
                            record.Add(reader.ReadSingle)
                        Else
                            Dim enc = New UTF8Encoding
                            ' An alphanumeric column holds 4 bytes of text; control characters,
                            ' including NUL padding, are removed after decoding, so the piece can
                            ' be shorter than 4 characters.
                            Dim data As Byte() = reader.ReadBytes(DATAMINE_NUMBER_BYTES_SIZE)
                            Dim decoded As String = enc.GetString(data.ToArray())
                            Dim str As String = New String(decoded.Where(Function(ch) Not Char.IsControl(ch)).ToArray())
                            record.Add(str)
                        End If
                    End If
                Next

                ' A record is added only after all its values are read, so a row cut short by end
                ' of stream is dropped.
                DataRecords.Add(record)

                If (rowIndex Mod blocksPerBatch) = 0 Then
                    ' For example, 50 rows of 10 values use 500 words, so 12 words (48 bytes) of
                    ' padding are skipped to reach the next 512-word block.
                    Dim seekToNextDataRecord As Integer = DATAFILE_BLOCK_LENGTH - (blocksPerBatch * nimpl)
                    reader.BaseStream.Seek(DATAMINE_NUMBER_BYTES_SIZE * seekToNextDataRecord, SeekOrigin.Current)

                    Dim position As Double = reader.BaseStream.Position / DATAMINE_NUMBER_BYTES_SIZE
                    ' After each skip the position must be a whole number of blocks; a field count
                    ' or row count that does not match the data throws here.
                    If position Mod DATAFILE_BLOCK_LENGTH <> 0 Then
                        Throw New Exception(String.Format("Data file, offset from next data record not landing on block boundary, stopped at: {0}", position.ToString))
                    End If
                End If

                ' With 1000 rows the step is 10, so events fire at rows 10, 20 … 990 with 1% to
                ' 99%. CInt rounds the percentage with ties going to the even number.
                If (percentStep = 0 OrElse (rowIndex Mod percentStep) = 0) Then
                    If rowIndex < newNTB Then
                        RaiseEvent ReportProgress(CInt(rowIndex / newNTB * 100))
                    End If
                End If
            Next
        Catch ex As EndOfStreamException
            ' Running out of data ends the read quietly: the rows read so far stay in DataRecords
            ' and only this flag marks the shortfall.
            EarlyEOFEncountered = True
        End Try
    End Sub

    ''' <summary>
    ''' Determines if stream is Binary Datamine raw format.
    ''' </summary>
    ''' <param name="reader">The reader.</param>
    Private Function IsRaw(ByVal reader As BinaryReader) As Boolean
        ' Reads the 8-byte double at byte 192, inside the header record, and compares it exactly
        ' with a fixed value. A stream shorter than 200 bytes makes ReadDouble throw
        ' EndOfStreamException, which reaches the caller.
        reader.BaseStream.Seek(192, SeekOrigin.Begin)
        Dim magicNumber As Double = reader.ReadDouble
        reader.BaseStream.Seek(0, SeekOrigin.Begin) 'Reset the stream position
        Return magicNumber = 456789
    End Function

    ''' <summary>
    ''' Reads in a raw datamine file.
    ''' </summary>
    ''' <param name="reader">The memory reader.</param>
    Private Sub ReadDataFileRaw(ByVal reader As BinaryReader)
        ' The raw format follows the same header, hook and body order as the North format, but
        ' every number is an 8-byte double.
        ReadDataFileRawHeader(reader)
        OnFieldColumnsProcessed()
        ReadDataFileRawBody(reader)
    End Sub

    ''' <summary>
    ''' Reads in the raw Datamine file header.
    ''' </summary>
    ''' <param name="reader">The memory reader.</param>
    Private Sub ReadDataFileRawHeader(ByVal reader As BinaryReader)
        ReadFieldsHeaderRecordRaw(reader)
        ReadFieldsHeaderFieldNamesRaw(reader)
    End Sub

    ''' <summary>
    ''' Reads a string stored in double precision words.
    ''' </summary>
    ''' <param name="reader">The reader.</param>
    ''' <param name="length">The number of characters.</param>
    Private Function ReadString(ByVal reader As BinaryReader, ByVal length As Integer) As String
        ' Each 8-byte word holds 4 text bytes followed by 4 bytes that are skipped. For length 8
        ' the loop runs for index 1 and 5, reading 8 bytes of text from 16 bytes of stream.
        Dim enc As New UTF8Encoding
        Dim bytes As New List(Of Byte)

        For index As Integer = 1 To length Step 4
            Dim data As Byte() = reader.ReadBytes(DATAMINE_NUMBER_BYTES_SIZE)
            bytes.AddRange(data)
            reader.BaseStream.Seek(4, SeekOrigin.Current)
        Next

        Dim decoded As String = enc.GetString(bytes.ToArray())
        ' Control characters, such as NUL padding, are dropped after decoding, so the result may
        ' be shorter than the length asked for.
        Return New String(decoded.Where(Function(c) Not Char.IsControl(c)).ToArray())
    End Function

    Private Function ReadInt(ByVal reader As BinaryReader) As Integer
        Dim r As Integer
        Dim value As Double = reader.ReadDouble
        ' Doubles outside the Int32 range are clamped to its limits rather than overflowing.
        ' Values inside the range are rounded by Convert.ToInt32, with ties going to the even
        ' number, so 2.5 gives 2.
        If value <= Integer.MinValue Then
            r = Integer.MinValue
        ElseIf value >= Integer.MaxValue Then
            r = Integer.MaxValue
        Else
            r = Convert.ToInt32(value)
        End If

        Return r
    End Function

    ''' <summary>
    ''' Reads in the control id, label and the fields header record.
    ''' </summary>
    ''' <param name="reader">The memory reader.</param>
    Private Sub ReadFieldsHeaderRecordRaw(ByVal reader As BinaryReader)
        DataDefinitions = New Dictionary(Of String, Object)

        ' In raw form the 88 characters take 22 eight-byte words (176 bytes), and with the six
        ' doubles the header record is again 28 words, this time 224 bytes.
        DataDefinitions.Add(My.Resources.String78, ReadString(reader, 8))
        DataDefinitions.Add(My.Resources.String79, ReadString(reader, 8))
        DataDefinitions.Add(My.Resources.String80, ReadString(reader, 64))
        DataDefinitions.Add(My.Resources.String81, ReadString(reader, 8))
        DataDefinitions.Add(My.Resources.String82, ReadInt(reader))
        DataDefinitions.Add(My.Resources.String83, ReadInt(reader))

        'Computional use only
        DataDefinitions.Add(My.Resources.String84, reader.ReadDouble)

        'Number of field names or columns
        DataDefinitions.Add(DataModel.FieldNFields, ReadInt(reader))
        DataDefinitions.Add(DataModel.FieldNX, ReadInt(reader))
        DataDefinitions.Add(DataModel.FieldNBlocksFile, ReadInt(reader))

        ' The same derivation as in the North header. ReadDataFileRawBody replaces both values
        ' using the non-implicit field count.
        DataDefinitions.Add(DataModel.FieldBlocksPerBatch, DATAFILE_EXPECTED_BYTE_LENGTH \ CInt(DataDefinitions(DataModel.FieldNFields)))
        DataDefinitions.Add(DataModel.FieldDataBatchBlockCount, CInt(DataDefinitions(DataModel.FieldBlocksPerBatch)) * (CInt(DataDefinitions(DataModel.FieldNX)) - 2) + CInt(DataDefinitions(DataModel.FieldNBlocksFile)))
    End Sub

    ''' <summary>
    ''' Reads in the field names.
    ''' </summary>
    ''' <param name="reader">The memory reader.</param>
    Private Sub ReadFieldsHeaderFieldNamesRaw(ByVal reader As BinaryReader)
        Fields = New List(Of DMFieldColumn)

        For count As Integer = 1 To CInt(DataDefinitions(DataModel.FieldNFields))
            ' A raw entry is 2 words of name, 1 of type, 3 number words and 1 default or padding
            ' word: 7 eight-byte words, or 56 bytes.
            Dim fieldName As String = ReadString(reader, DATAMINE_FIELD_BYTES_SIZE)
            Dim fieldType As String = ReadString(reader, 4)
            Dim [implicit] As Integer = ReadInt(reader)
            ' These two words are read only to advance the stream; their values are discarded.
            ReadInt(reader)
            ReadInt(reader)
            Dim fieldDefaultNumeric As Double = 0

            Dim dataType As DMFieldColumn.DataType
            If String.Compare(fieldType.Trim().ToUpper, "N") = 0 Then
                dataType = DMFieldColumn.DataType.numeric
                fieldDefaultNumeric = reader.ReadDouble
            ElseIf String.Compare(fieldType.Trim().ToUpper, "A") = 0 Then
                dataType = DMFieldColumn.DataType.alphanumeric
                ' Alphanumeric fields skip the 8-byte default word to keep the entry 7 words long.
                reader.ReadBytes(8)
            Else
                Throw New Exception(String.Format("Unexpected data type found: {0}", fieldType))
            End If

            Dim field As New DMFieldColumn(fieldName, dataType)
            field.IsImplicit = ([implicit] = 0)
            field.DefaultNumeric = fieldDefaultNumeric

            Fields.Add(field)

            ' After field 68 (28 + 68 * 7 = 504 words) and after every further 72 fields (72 * 7 =
            ' 504 words), 8 words (64 bytes) of padding are skipped, so field entries never cross
            ' a 512-word block.
            If count = SEPARATOR_INDEX Or (count - SEPARATOR_INDEX) Mod REPEATING_COUNT = 0 Then
                reader.BaseStream.Seek(64, SeekOrigin.Current)
            End If
        Next
    End Sub

    Private Sub ReadDataFileRawBody(ByVal reader As BinaryReader)
        'Starting at top skipping the index file pointer table
        Dim blockStart As Integer = 1

        Dim nfields As Integer = CInt(DataDefinitions(DataModel.FieldNFields))
        ' With 68 fields or fewer, the field entries end inside the first block; for example, 10
        ' fields end at word 98, and skipping 414 words (3312 bytes) reaches word 512.
        If nfields <= SEPARATOR_INDEX Then
            Dim blockEnd As Integer = FIELD_COLUMN_BLOCK_START_INDEX_NORTH + FIELD_COLUMN_BLOCK_LENGTH_NORTH * nfields
            Dim distanceToInitialDataStreamStart As Integer = DATAFILE_BLOCK_LENGTH - blockEnd
            reader.BaseStream.Seek(8 * distanceToInitialDataStreamStart, SeekOrigin.Current)
        Else
            Dim temp As Integer = nfields - SEPARATOR_INDEX
            Dim divmod As Integer = temp \ REPEATING_COUNT 'integer division
            Dim remainder As Integer = temp Mod REPEATING_COUNT
            ' For 100 fields, temp and remainder are 32; the 32 entries in the second block take
            ' 224 words, and skipping 512 - 224 = 288 words reaches word 1024.
            Dim blockEnd As Integer = DATAFILE_BLOCK_LENGTH - remainder * FIELD_COLUMN_BLOCK_LENGTH_NORTH
            reader.BaseStream.Seek(DATAMINE_NUMBER_BYTES_SIZE * 2 * blockEnd, SeekOrigin.Current)

            'Find out how many extra blocks there are by dividing
            blockStart += Math.Ceiling(temp / REPEATING_COUNT)
        End If

        Dim lastColumn As Integer = CInt(DataDefinitions(DataModel.FieldNBlocksFile))
        Dim rowCount As Integer = CInt(DataDefinitions(DataModel.FieldNX))

        'get number of NON-IMPLICIT fields
        Dim nimpl As Integer = Fields.Where(Function(column) Not column.IsImplicit).Count

        'Number of blocks written in each batch
        Dim newnpertb As Integer = DATAFILE_EXPECTED_BYTE_LENGTH \ nimpl
        ' With blockStart 1 this is the same formula as in the North reader. For example, 63 per
        ' batch, NX = 5, blockStart 2 and 20 gives 63 * (5 - 2 - 1) + 20 = 146 rows.
        Dim newNTB As Integer = newnpertb * (rowCount - blockStart - 1) + lastColumn
        ' For fewer than 100 rows this is 0, and progress is then reported on every row.
        Dim percentStep As Integer = newNTB \ 100   '100 steps...
        DataDefinitions(DataModel.FieldDataBatchBlockCount) = newNTB
        DataDefinitions(DataModel.FieldBlocksPerBatch) = newnpertb

        DataRecords = New List(Of List(Of Object))

        Try
            For r As Integer = 1 To newNTB
                Dim record As New List(Of Object)

                ' Numeric values take one double each and alphanumeric values one 8-byte word, of
                ' which only the first 4 bytes are used as text.
                For Each field In Fields
                    If Not field.IsImplicit Then
                        If field.Type = DMFieldColumn.DataType.numeric Then
                            record.Add(reader.ReadDouble)
                        Else
                            record.Add(ReadString(reader, DATAMINE_NUMBER_BYTES_SIZE))
                        End If
                    End If
                Next

                ' A record is added only after all its values are read, so a row cut short by end
                ' of stream is dropped.
                DataRecords.Add(record)

                If (r Mod newnpertb) = 0 Then
                    ' The padding after a batch is counted in 8-byte words; for example, 63 rows
                    ' of 8 values use 504 words and skip 8 words (64 bytes).
                    Dim rowWidth As Integer = DATAFILE_BLOCK_LENGTH - (newnpertb * nimpl)
                    reader.BaseStream.Seek(8 * rowWidth, SeekOrigin.Current)

                    ' The position is converted to 8-byte words before the check that it lies on a
                    ' block boundary.
                    Dim position As Double = reader.BaseStream.Position / (DATAMINE_NUMBER_BYTES_SIZE * 2)
                    If position Mod DATAFILE_BLOCK_LENGTH <> 0 Then
                        Throw New Exception(String.Format("Data file, end of following batch of records, stopped at: {0}", position.ToString))
                    End If
                End If

                If (percentStep = 0 OrElse (r Mod percentStep) = 0) Then
                    If r < newNTB Then
                        RaiseEvent ReportProgress(CInt(r / newNTB * 100))
                    End If
                End If
            Next
        Catch ex As EndOfStreamException
            ' Running out of data ends the read quietly: the rows read so far stay in DataRecords
            ' and only this flag marks the shortfall.
            EarlyEOFEncountered = True
        End Try
    End Sub

    ''' <summary>
    ''' Prints the header definitions.
    ''' </summary>
    ''' <param name="stringBuilder">The string builder.</param>
    Private Sub ReportTestString(ByVal stringBuilder As StringBuilder)
        ' This needs a header read first; if no header has been read, DataDefinitions is Nothing
        ' and a NullReferenceException is thrown.
        stringBuilder.AppendLine(String.Format("File name: {0}", DataDefinitions(My.Resources.String78).ToString))
        stringBuilder.AppendLine(String.Format("Database: {0}", DataDefinitions(My.Resources.String79).ToString))
        stringBuilder.AppendLine(String.Format("Description: {0}", DataDefinitions(My.Resources.String80).ToString))
        stringBuilder.AppendLine(String.Format("Date: {0}", DataDefinitions(My.Resources.String81).ToString))

        Dim desc() As String = {"VOLUME", "WTPERCENT", "SEGMENT"}

        ' The stored value indexes the three-entry table, so only 0, 1 or 2 work; any other value
        ' throws IndexOutOfRangeException.
        stringBuilder.AppendLine(String.Format("LOCCrid: {0}", desc(CInt(DataDefinitions(My.Resources.String82)))))
        stringBuilder.AppendLine(String.Format("Type: {0}", desc(CInt(DataDefinitions(My.Resources.String83)))))

        ' After a full read this prints the recalculated row count; after ReadHeader alone it
        ' prints the value computed from the header.
        stringBuilder.AppendLine(String.Format("nbx              north test: {0}", DataDefinitions(DataModel.FieldDataBatchBlockCount).ToString))
        stringBuilder.AppendLine()
    End Sub

    Private Sub ReportTestStringField4(ByVal stringBuilder As StringBuilder)
        stringBuilder.AppendLine("Fields:")

        Dim count As Integer = 0

        For Each field As DMFieldColumn In Fields
            count += 1
            ' Fields are numbered from 1, and implicit fields are listed too, with their default
            ' value.
            stringBuilder.AppendLine(String.Format("{0}  {1}  {2}  {3}_{4}", count.ToString, field.Name, field.Type.ToString, If(field.IsImplicit, "implicit", "Regulare"), field.DefaultNumeric.ToString))
        Next
    End Sub

    ''' <summary>
    ''' Prints contents of record.
    ''' </summary>
    ''' <param name="stringBuilder">The string builder.</param>
    Private Sub ReportTestString4(ByVal stringBuilder As StringBuilder)
        ' Only non-implicit fields get a column heading, which matches the number of values in
        ' each record.
        For Each field As DMFieldColumn In Fields
            If Not field.IsImplicit Then
                stringBuilder.Append(field.Name.PadLeft(20))
            End If
        Next
        stringBuilder.AppendLine()
        stringBuilder.AppendLine()

        ' DataRecords must have been filled by Read; after ReadHeader alone it is Nothing and the
        ' loop throws.
        For Each record As List(Of Object) In DataRecords
            For Each field As Object In record
                If field IsNot Nothing Then
                    stringBuilder.Append(field.ToString.PadLeft(20))
                End If
            Next
            stringBuilder.AppendLine()
        Next
    End Sub

    Public Function GetTestStringRecords() As List(Of List(Of Object))
        'key = name 
        'value = list of indexes on where the data set for this field begins
        Dim fieldNameToBeginningDataIndexList As New Dictionary(Of String, List(Of Integer))

        For Each field In Fields
            ' Non-implicit fields that share a name are grouped under one key. Each group lists
            ' the positions of those fields in Fields, found with IndexOf, and a record position
            ' is later matched against these positions.
            If Not field.IsImplicit AndAlso Not fieldNameToBeginningDataIndexList.ContainsKey(field.Name) Then
                fieldNameToBeginningDataIndexList.Add(field.Name, New List(Of Integer)(New Integer() {Fields.IndexOf(field)}))
            ElseIf Not field.IsImplicit Then
                fieldNameToBeginningDataIndexList(field.Name).Add(Fields.IndexOf(field))
            End If
        Next

        Dim testRecords As New List(Of List(Of Object))

        ' Runs of neighbouring text values that belong to the same field name are joined into one
        ' string, and numbers pass through unchanged. For example, "AB", "CD", 1.5 under NAME,
        ' NAME, X gives "ABCD", 1.5.
        For Each record As List(Of Object) In DataRecords
            Dim currentField As String = CalculateCurrentFieldName(fieldNameToBeginningDataIndexList, 0)
            Dim stringBuilder As New StringBuilder
            Dim testRecord As New List(Of Object)
            Dim stringTime = False

            For index As Integer = 0 To record.Count - 1
                ' Records filled by the readers hold only Single, Double or String values, so
                ' GetType never meets Nothing here.
                If record(index).GetType() Is GetType(String) Then
                    Dim data As String = CType(record(index), String)
                    Dim fieldName As String = CalculateCurrentFieldName(fieldNameToBeginningDataIndexList, index)

                    ' A text value whose position belongs to the current name is appended; a new
                    ' name first flushes the trimmed text collected so far.
                    If String.Equals(currentField, fieldName) Then    'Old one
                        stringBuilder.Append(data)
                    Else                                              'New one
                        currentField = fieldName

                        If stringTime = True Then testRecord.Add(Trim(stringBuilder.ToString))

                        stringBuilder.Clear()
                        stringBuilder.Append(data)
                    End If
                    stringTime = True
                Else
                    ' Text collected before a number is flushed here without Trim, unlike the
                    ' other two flush points.
                    If stringTime = True Then
                        testRecord.Add(stringBuilder.ToString)
                        stringBuilder.Clear()
                    End If
                    testRecord.Add(record(index))
                    stringTime = False
                End If
            Next

            ' Text still held at the end of the record is flushed and trimmed here.
            If stringBuilder.Length > 0 Then
                testRecord.Add(Trim(stringBuilder.ToString))
                stringBuilder.Clear()
            End If
            testRecords.Add(testRecord)
        Next

        Return testRecords
    End Function

    ''' <summary>
    ''' Gets the name of the current field.
    ''' </summary>
    ''' <param name="fieldNameToBeginningDataIndexList">The field names to beginning data index list.</param>
    ''' <param name="index">The index.</param>
    ''' <returns>System.String.</returns>
    Private Function CalculateCurrentFieldName(ByVal fieldNameToBeginningDataIndexList As Dictionary(Of String, List(Of Integer)), ByVal index As Integer) As String
        ' This is a linear search over all names. A position that no field group holds returns the
        ' empty string, so neighbouring text at such positions is joined under that same empty
        ' name.
        For Each fieldData As KeyValuePair(Of String, List(Of Integer)) In fieldNameToBeginningDataIndexList
            If fieldData.Value IsNot Nothing AndAlso fieldData.Value.Contains(index) Then
                Return fieldData.Key
            End If
        Next

        Return String.Empty
    End Function

    ''' <summary>
    ''' Reports this instance.
    ''' </summary>
    ''' <returns>System.String.</returns>
    Public Overrides Function ToString() As String
        Dim stringBuilder As StringBuilder

        stringBuilder = New StringBuilder

        ' The flag is set by Read and ReadHeader, True for the North layout and False for the raw
        ' layout, so the first line shows which layout was detected.
        If fileIsIntepretedForBlockModel Then
            stringBuilder.AppendLine(My.Resources.String100)
        Else
            stringBuilder.AppendLine(My.Resources.String101)
        End If
        ' All three helpers need DataDefinitions, Fields and DataRecords to be filled, so this
        ' needs a completed Read; before that it throws a NullReferenceException.
        ReportTestString(stringBuilder)
        ReportTestStringField4(stringBuilder)
        ReportTestString4(stringBuilder)

        If stringBuilder IsNot Nothing Then
            Return stringBuilder.ToString
        End If

        Return String.Empty
    End Function

End Class
End Namespace
