Imports System
Imports System.IO
Imports System.ComponentModel
Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports System.Data
Imports Serilog

Namespace UU_IO.Datamine.Readers
    ''' <summary>
    ''' Reads .CSV Ring files, with or without comments. The first un-commented line
    ''' is always taken as the header.
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public Class CSVRingReader

#Region "Exceptions"
        ''' <summary>
        ''' Throws when a CSV ring file doesn't match any of the expected ring input formats.
        ''' </summary>
        ''' <remarks></remarks>
        Partial Public Class InvalidRingFileFormatException
            Inherits Exception

#Region "User Interface"
            Public Sub New()
                MyBase.New()
            End Sub

            Public Sub New(ByVal message As String)
                MyBase.New(message)
            End Sub

            Public Sub New(ByVal message As String, ByVal filePath As String)
                MyBase.New(message)
                Me.FilePath = filePath
            End Sub
#End Region

            Public Property FilePath As String
        End Class

#End Region

#Region "Properties"
        Public Property FileName As String

        Public ReadOnly Property Rings As IReadOnlyList(Of DatamineRing)

        ''' <summary>
        ''' User-Recognized name/type of the format that this CSV Ring could be read in as.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property FormatName As String
            Get
                If _csvFormat IsNot Nothing Then
                    Return _csvFormat.FormatName
                Else
                    Return "None detected"
                End If
            End Get
        End Property


        Private _errors As List(Of Tuple(Of Integer, String))

        ''' <summary>
        ''' List of Unexpected Exceptions (ie. data maybe missing) that occurred 
        ''' during read and process of ring file (suitable for picking up data 
        ''' missing warning dialogs). Tuple's Item1 is line number, Item2 explanation.
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public ReadOnly Property Errors As IReadOnlyList(Of Tuple(Of Integer, String))
            Get
                Return _errors
            End Get
        End Property

#End Region

        ''' <summary>
        ''' The order of this list matters, because SniffDelimiter returns the first separator that
        ''' appears in the heading line.
        ''' </summary>
        Private ReadOnly _separatorCharacters As String() = CSVReannotator.SeparatorCharacters

        Private Const COMMENT_CHAR As Char = "#"c

        Public Class CultureVariantIgnoreCase
            Implements IEqualityComparer(Of String)

            Public Overloads Function Equals(ByVal x As String, ByVal y As String) As Boolean Implements IEqualityComparer(Of String).Equals
                Return x.Equals(y, StringComparison.InvariantCultureIgnoreCase)
            End Function

            Public Overloads Function GetHashCode(ByVal obj As String) As Integer Implements IEqualityComparer(Of String).GetHashCode
                ' Lower-casing before hashing keeps the hash consistent with Equals, so "XP" and
                ' "xp" land in the same bucket.
                Return calmeZo.Utilities.HashCodes.CreateHashCode(obj.ToLower().ToCharArray())
            End Function
        End Class

        Private _equalityComparer As CultureVariantIgnoreCase

        Private _expectedFormats As List(Of IDatamineRingFormat)

        Private _csvFormat As IDatamineRingFormat

        ''' <summary>
        ''' The per-row line number is stored under CSVReannotator.CSV_ROW_IDENTIFIER, which Read
        ''' adds as the last column.
        ''' </summary>
        Private Const LINE_NUMBER_COLUMN As String = "_CsvInternalLineNumber"

        ''' <summary>
        ''' Reads the rings. Call this when FileName is set to start reading and processing it.
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub Read()
            ' A missing file is rejected before anything is opened or any state is changed.
            If Not File.Exists(FileName) Then Throw New FileNotFoundException(String.Format(My.Resources.RingReader_InvalidFile, FileName))

            Dim dt = New DataTable
            Dim delimiter As String

            Using sr As StreamReader = New StreamReader(Me.FileName)
                ' An empty result covers an empty file, a file of only comments, a blank line
                ' before the heading, and a heading with none of the known separators.
                delimiter = SniffDelimiter(sr)
                If String.IsNullOrEmpty(delimiter) Then Throw New CSVRingReader.InvalidRingFileFormatException(My.Resources.CSVReannotator_ErrorInvalidDataFormat)

                ' Open the file once more with the TextFieldParser class. Use TFP to read file into datatable
                ' that will be passed on for a rough-and-ready structured format validation.

                Using tfp As New TextFieldParser(Me.FileName)
                    Dim first As Boolean    ' This will flag when we're on the first un-commented line in the file.
                    Dim currentRow As Integer
                    Dim fields As String()
                    Dim nextRow As DataRow

                    first = True
                    With tfp
                        ' Lines starting with the comment character are skipped by the parser, so
                        ' the first record returned is the heading line.
                        .Delimiters = {delimiter}
                        .CommentTokens = {COMMENT_CHAR}
                        .TrimWhiteSpace = True
                        currentRow = 0
                        While Not .EndOfData

                            ' This counts records returned by ReadFields, heading included. Lines
                            ' the parser skips as comments or blanks are not counted.
                            currentRow += 1
                            Try
                                fields = .ReadFields
                                If fields.Count() <> 0 Then
                                    If first Then
                                        Dim i As Integer
                                        Dim length As Integer
                                        Dim fieldName As String
                                        Dim newColumn As DataColumn

                                        length = fields.Count() - 1
                                        i = 0
                                        While i <= length
                                            ' Headings are lower-cased and trimmed. Two headings
                                            ' that differ only in case make Columns.Add throw
                                            ' DuplicateNameException.
                                            fieldName = fields(i).Trim().ToLower()
                                            If String.IsNullOrEmpty(fieldName) Then
                                                ' A blank heading is named from the prefix plus its
                                                ' zero-based position, so a blank third heading gets
                                                ' the prefix followed by "2".
                                                fieldName = CSVReannotator.MISSING_COLUMN_NAME_PREFIX + i.ToString()
                                            End If
                                            newColumn = New DataColumn()
                                            newColumn.ColumnName = fieldName
                                            newColumn.Caption = fieldName
                                            newColumn.DataType = GetType(System.String)
                                            dt.Columns.Add(newColumn)
                                            i = i + 1
                                        End While
                                        ' This extra integer column is always last, which the Take
                                        ' on data rows relies on.
                                        newColumn = New DataColumn()
                                        newColumn.ColumnName = CSVReannotator.CSV_ROW_IDENTIFIER
                                        newColumn.Caption = CSVReannotator.CSV_ROW_IDENTIFIER
                                        newColumn.DataType = GetType(Integer)
                                        dt.Columns.Add(newColumn)
                                        first = False
                                    Else
                                        nextRow = dt.NewRow()
                                        ' The row-identifier column is excluded from the Take, and
                                        ' fields beyond the number of headings are dropped. With 5
                                        ' headings there are 6 columns, so at most 5 fields are
                                        ' copied.
                                        nextRow.ItemArray() = fields.Take(dt.Columns.Count() - 1).ToArray()
                                        nextRow(CSVReannotator.CSV_ROW_IDENTIFIER) = currentRow
                                        dt.Rows.Add(nextRow)
                                    End If
                                End If
                            Catch mlfe As MalformedLineException
                                ' A malformed line aborts the whole read, leaving Rings, Errors
                                ' and the detected format as they were.
                                Throw mlfe
                            End Try
                        End While
                    End With
                End Using
            End Using

            ' Testing for datatable column names matching expected csv formats
            Dim hdr As IEnumerable(Of String) = From dc As DataColumn In dt.Columns Select dc.Caption
            ' Formats are tried in registration order, and the first that accepts the headers
            ' wins.
            Dim matchingFormat As IDatamineRingFormat = GetMatchingFormat(hdr)
            If matchingFormat Is Nothing Then Throw New CSVRingReader.InvalidRingFileFormatException(My.Resources.CSVRingReader_Error_UnrecognizedFormat, Me.FileName)
            _csvFormat = matchingFormat

            _csvFormat.Errors.Clear()
            _Rings = _csvFormat.Parse(dt)
            ' Errors from an earlier call to Read are discarded before the format's errors are
            ' copied.
            _errors.Clear()
            _errors.AddRange(_csvFormat.Errors)
        End Sub

        Private Function GetMatchingFormat(ByVal fieldHeaders As IEnumerable(Of String)) As IDatamineRingFormat
            For Each format As IDatamineRingFormat In _expectedFormats
                If format.IsExpectedFormat(fieldHeaders) Then Return format
            Next
            Return Nothing
        End Function

        Private Function SniffDelimiter(ByVal sr As StreamReader) As String
            Dim nextLine As String

            'read lines, ignoring comments marked by "#" leading in the line 
            Do
                nextLine = sr.ReadLine()
                If nextLine Is Nothing Then Return String.Empty
                nextLine = nextLine.Trim()
            Loop While nextLine.Length > 0 AndAlso nextLine(0) = COMMENT_CHAR

            If String.IsNullOrWhiteSpace(nextLine) Then Return String.Empty

            ' DiscardBufferedData is needed after seeking, or later reads would return characters
            ' already buffered from the old position.
            sr.BaseStream.Position = 0
            sr.DiscardBufferedData()

            For Each currChar As String In _separatorCharacters
                If nextLine.Contains(currChar) Then
                    Return currChar
                End If
            Next
            ' A heading line with no known separator, for example a single column, is treated as
            ' an unrecognised format.
            Return String.Empty
        End Function

        Public Sub New()
            Me.New(Nothing, Nothing)
        End Sub

        ''' <summary>
        ''' A reader of the file; with a converter, the file's lengths are in its target unit and are
        ''' read in its base unit (Nothing: coordinates are kept as read).
        ''' </summary>
        Public Sub New(ByVal filePath As String, ByVal converter As UUBase.Common.Math.Units.UnitConverter)
            FileName = filePath
            _errors = New List(Of Tuple(Of Integer, String))
            _equalityComparer = New CultureVariantIgnoreCase

            _expectedFormats = New List(Of IDatamineRingFormat)
            ' Only the Aegis format is registered.
            _expectedFormats.Add(New CSVRingReaderAegis(_equalityComparer, converter))
        End Sub
    End Class
End Namespace
