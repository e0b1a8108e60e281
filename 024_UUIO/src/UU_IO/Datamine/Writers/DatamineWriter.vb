Imports System.IO
Imports calmeZo.Utilities.Strings.StringExtensions

Namespace UU_IO.Datamine.Writers
''' <summary>
''' Base for writers that produce a binary file in fixed 8-byte words: a header, a block of field
''' descriptors, then records grouped into pages of 512 words. Subclasses supply the fields, the
''' record count and each record's bytes.
''' </summary>
<System.ComponentModel.LicenseProvider(GetType(WriterLicenseProvider))> Public MustInherit Class DatamineWriter

    Protected MustOverride ReadOnly Property Fields() As DMField()
    Protected MustOverride ReadOnly Property RecordCount() As Integer
    ''' <summary>
    ''' WriteToFile calls this once per record, RecordCount times in total. Its page padding assumes
    ''' each call writes one 8-byte word per field whose FieldPosition is positive.
    ''' </summary>
    Protected MustOverride Sub writeNextRecord(ByVal writer As BinaryWriter)

    ''' <summary>
    ''' Datamine field names of block model and point files.
    ''' </summary>
    Protected Const NAME_SUBCODE As String = "IJK"
    Protected Const NX_SUBCODE As String = "XC"
    Protected Const NY_SUBCODE As String = "YC"
    Protected Const NZ_SUBCODE As String = "ZC"
    Protected Const SIZE_X_SUBCODE As String = "XINC"
    Protected Const SIZE_Y_SUBCODE As String = "YINC"
    Protected Const SIZE_Z_SUBCODE As String = "ZINC"
    Protected Const ANGLE1_SUBCODE As String = "ANGLE1"
    Protected Const ANGLE2_SUBCODE As String = "ANGLE2"
    Protected Const ANGLE3_SUBCODE As String = "ANGLE3"
    Protected Const AXIS1_SUBCODE As String = "ROTAXIS1"
    Protected Const AXIS2_SUBCODE As String = "ROTAXIS2"
    Protected Const AXIS3_SUBCODE As String = "ROTAXIS3"
    Protected Const X_SUBCODE As String = "XPT"
    Protected Const Y_SUBCODE As String = "YPT"
    Protected Const Z_SUBCODE As String = "ZPT"
    Protected Const INSIDE_SUBCODE As String = "INSIDE"

    ''' <summary>
    ''' These are set by writeHeader, so WriteToFile must call writeHeader before the record loop
    ''' reads them.
    ''' </summary>
    Private WordsPerRecord As Integer
    Private RecordsPerRecord As Integer
    Private strFileName As String
    Private outStream As Stream

    ''' <summary>
    ''' LicenseManager.Validate throws when no valid license is granted, so the type cannot be
    ''' initialised without one.
    ''' </summary>
    Shared Sub New()
        System.ComponentModel.LicenseManager.Validate(GetType(DatamineWriter))
    End Sub

    Protected Sub New(ByVal fileName As String)
        Me.strFileName = fileName
    End Sub

    ''' <summary>
    ''' Writes to the stream instead of a file; the stream is closed when writing ends.
    ''' </summary>
    Protected Sub New(ByVal stream As Stream)
        Me.outStream = stream
    End Sub

    ''' <summary>
    ''' Both paths close the stream, because the BinaryWriter's Using block disposes the stream it
    ''' wraps. FileMode.Create truncates an existing file of that name.
    ''' </summary>
    Public Sub write()
        If Me.outStream IsNot Nothing Then
            WriteToFile(Me.outStream)
        Else
            Dim file As New FileStream(strFileName, FileMode.Create)
            Using file
                WriteToFile(file)
            End Using
        End If

    End Sub
    Private Sub WriteToFile(ByVal file As Stream)

        Using bw As New BinaryWriter(file)
            writeHeader(bw)
            writeFields(bw)
            ' With a RecordCount of zero, the loop body never runs and only the header and field
            ' block are written.
            Dim numRecords As Integer = RecordCount - 1
            Dim thisRecord As Integer = 0
            While thisRecord <= numRecords
                writeNextRecord(bw)
                ' After every full page of records, zero words fill the page to 512. For example,
                ' 10 positive-position fields give 10 words per record and 508 \ 10 = 50 records,
                ' which is 500 words, so 12 pad words are added.
                If (thisRecord + 1) Mod RecordsPerRecord = 0 Then
                    Dim padWords As Integer = 512 - (RecordsPerRecord * WordsPerRecord)
                    For Y As Integer = 1 To padWords
                        bw.Write(New Byte(7) {})
                    Next
                End If
                thisRecord += 1
            End While
            bw.Flush()
        End Using
    End Sub
    Protected Sub writeHeader(ByVal writer As BinaryWriter)

        Dim strComment As String = New String(" "c, 8)
        Dim strEmpty As String = New [String](" "c, 4)

        ' BinaryWriter writes chars as UTF-8 by default, so eight ASCII spaces fill exactly one
        ' 8-byte word.
        writer.Write(strComment.ToCharArray())
        writer.Write(strComment.ToCharArray())
        writer.Write(strComment.ToCharArray())
        writer.Write(strComment.ToCharArray())

        ' The two-argument If replaces a Nothing result with an empty list. AdjustListToLength
        ' then sets the count of 4-character tokens to 16.
        Dim strl As List(Of [String]) = If(Tokenize("", 4), New List(Of [String]))
        strl = strl.AdjustListToLength(16, " "c, 4)

        For Each s As [String] In strl
            ' Padding to 8 characters makes each token occupy one word.
            writer.Write(s.PadRight(8, " "c).ToCharArray())
        Next
        '2 words are empty after the comment piece
        writer.Write(strComment.ToCharArray())
        writer.Write(strComment.ToCharArray())

        ' These four doubles are written as fixed values. The last one is the number of fields.
        writer.Write(CDbl(0.0))
        writer.Write(CDbl(0.0))
        writer.Write(CDbl(456789.0))
        writer.Write(CDbl(Fields.Count))

        'RecordsPerRecord is the number of records written per block
        WordsPerRecord = 0
        For Each fld As DMField In Me.Fields
            If fld.FieldPosition > 0 Then
                WordsPerRecord += 1
            End If
        Next
        ' If no field has a positive FieldPosition, WordsPerRecord stays 0 and this integer
        ' division throws.
        RecordsPerRecord = 508 \ WordsPerRecord
        ' The count adds 2 to the number of full pages. For example, 120 records at 50 per page
        ' give 120 \ 50 + 2 = 4, and 120 - 2 * 50 = 20 records are counted in the last page.
        Dim numBlocks As Integer = RecordCount \ RecordsPerRecord + 2
        Dim recsInLastRecord As Integer = RecordCount - (numBlocks - 2) * RecordsPerRecord
        writer.Write(CDbl(numBlocks))
        writer.Write(CDbl(recsInLastRecord))
    End Sub
    Protected Sub writeFields(ByVal writer As BinaryWriter)

        ' Each descriptor takes 7 words inside a 484-word field block, and 7 * 68 = 476 still
        ' fits. This check runs after the header has already been written.
        If Me.Fields.Count > 68 Then
            Throw New NotImplementedException("this writer is not implemented for more than 68 fields yet")
        End If
        For Each fld As DMField In Me.Fields
            fld.write(writer)
        Next
        ' The pad fills the remainder of the block. For example, 10 fields use 70 words, leaving
        ' 414 zero words.
        Dim Pad As Integer = 484 - (7 * Me.Fields.Count)
        For i = 1 To Pad
            writer.Write(New Byte(7) {})
        Next
    End Sub


    ''' <summary>
    ''' Holds one field's descriptor values and writes them as seven 8-byte words.
    ''' </summary>
    <System.ComponentModel.LicenseProvider(GetType(WriterLicenseProvider))> Protected Class DMField
        Public Property IsNumeric() As Boolean
        Public Property Name() As String
        Public Property FieldPosition() As Integer
        Public Property WordNumber() As Integer
        'DefaultNumericValue is what you want the miss value to be set to in numeric types
        Public Property DefaultNumericValue() As Double

        Shared Sub New()
            System.ComponentModel.LicenseManager.Validate(GetType(DMField))
        End Sub

        Public Sub New(ByVal isNumeric As Boolean, ByVal name As String, ByVal fieldPosition As Integer, ByVal wordNumber As Integer, ByVal defaultNumericValue As Double)
            Me.IsNumeric = isNumeric
            Me.Name = name
            Me.FieldPosition = fieldPosition
            Me.WordNumber = wordNumber
            Me.DefaultNumericValue = defaultNumericValue
        End Sub

        Public Sub write(ByVal writer As BinaryWriter)
            '7 words
            '2 words - name, format, position, word number, spare, miss value

            Dim strEmpty As String = New [String](" "c, 8)
            Dim strEmpt As String = New [String](" "c, 4)

            ' Only the first 8 characters of the name are written. Each 4-character half is
            ' followed by 4 spaces, which makes two words. A Nothing name throws here.
            Dim nameChars As Char() = Name.PadRight(8, " "c).ToCharArray()
            writer.Write(nameChars, 0, 4)
            writer.Write(strEmpt.ToCharArray())
            writer.Write(nameChars, 4, 4)
            writer.Write(strEmpt.ToCharArray())
            If IsNumeric Then
                writer.Write(("N").PadRight(8, " "c).ToCharArray())
            Else
                writer.Write(("A").PadRight(8, " "c).ToCharArray())
            End If

            writer.Write(CDbl(FieldPosition))

            ' Numeric fields always record 1 here and ignore WordNumber.
            If IsNumeric Then
                writer.Write(CDbl(1))
            Else
                writer.Write(CDbl(WordNumber))
            End If
            'spare words
            writer.Write(New Byte(7) {})

            ' The last word holds the missing value. Numeric fields write DefaultNumericValue and
            ' alphanumeric fields write eight spaces.
            If IsNumeric Then
                writer.Write(CDbl(DefaultNumericValue))
            Else
                writer.Write(strEmpty.ToCharArray())
            End If
        End Sub
    End Class
End Class
End Namespace
