' Writes 3D paths with per-path text attributes as binary records, one record per vertex. Fields
' builds the header columns: eight fixed numeric columns, then a run of four-character word
' columns for each attribute, sized from its length. writeNextRecord uses a two-level cursor, with
' an outer one over paths and an inner one over the current path's vertices. For each vertex it
' writes scaled coordinates, the 1-based vertex and path numbers, three constants, and then each
' attribute's text split into padded words.
Imports calmeZo.Utilities.Strings
Imports System.IO
Imports UU_IO.Datamine.Writers
Imports UUBase.Common.Math.Geometry

Namespace UU_IO.Datamine.Writers
    Public Class DatamineStringsWithAttributesWriter
        Inherits DatamineWriter

        Dim _scale As Double
        Dim _stringsWithAttributes As IEnumerator(Of Tuple(Of PiecewiseLinearPath3,
                                                              Dictionary(Of String, String)))
        ''' <summary>
        ''' Vertex cursor of the current path; Nothing means the next call must start a new path.
        ''' </summary>
        Dim _points As IEnumerator(Of Point3)
        Dim _recordCount As Integer
        Dim _nStrings As Integer
        ''' <summary>
        ''' 1-based vertex index within the current path, written as PTN and reset to 0 after the
        ''' path's last vertex.
        ''' </summary>
        Dim _nVertices As Integer
        ''' <summary>
        ''' Maximum character count per attribute key; Nothing or an empty dictionary means no
        ''' attribute columns are declared or written.
        ''' </summary>
        Dim _attributeLengths As Dictionary(Of String, Integer)

        ''' <summary>
        ''' Order in which attribute values are written; every listed key must exist in each path's
        ''' dictionary, or the lookup throws KeyNotFoundException.
        ''' </summary>
        Dim _attributeOrder As List(Of String)


        Protected Overrides ReadOnly Property Fields() As DatamineWriter.DMField()
            Get
                Dim lst As New List(Of DatamineWriter.DMField)(
                    New DatamineWriter.DMField() {New DatamineWriter.DMField(True, "XP", 1, 0, 0),
                        New DatamineWriter.DMField(True, "YP", 2, 0, 0),
                        New DatamineWriter.DMField(True, "ZP", 3, 0, 0),
                        New DatamineWriter.DMField(True, "PTN", 4, 0, 0),
                        New DatamineWriter.DMField(True, "PVALUE", 5, 0, 0),
                        New DatamineWriter.DMField(True, "IGRADE", 6, 0, 0),
                        New DatamineWriter.DMField(True, "ITIME", 7, 0, 0),
                        New DatamineWriter.DMField(True, "ICLASS", 8, 0, 0)})
                ' Attribute columns follow the dictionary's enumeration order, but values are
                ' written in _attributeOrder, so both must list the keys in the same order.
                Dim index As Integer = 9
                For Each kvp As KeyValuePair(Of String, Integer) In If(_attributeLengths, New Dictionary(Of String, Integer))
                    ' Each attribute gets ceil(length / 4) columns that share its name and are
                    ' numbered by j; a length of 10 gives three columns, j = 1, 2, 3.
                    For j As Double = 1 To Math.Ceiling(kvp.Value / 4)
                        lst.Add(New DatamineWriter.DMField(False, kvp.Key, index, CInt(j), 0))
                        index += 1
                    Next
                Next
                Return lst.ToArray
            End Get
        End Property

        Protected Overrides Sub writeNextRecord(ByVal writer As BinaryWriter)
            ' Starting a new path: advance the outer cursor, bump the path number and place the
            ' inner cursor on its first vertex.
            If _points Is Nothing Then
                _nStrings += 1
                _stringsWithAttributes.MoveNext()
                _points = _stringsWithAttributes.Current.Item1.points.GetEnumerator
                _points.MoveNext()
            End If
            _nVertices += 1
            writer.Write(_scale * _points.Current.x)
            writer.Write(_scale * _points.Current.y)
            writer.Write(_scale * _points.Current.z)
            writer.Write(CDbl(_nVertices))
            writer.Write(CDbl(_nStrings))
            writer.Write(1.0#)
            writer.Write(1001.0#)
            writer.Write(201.0#)

            ' Each word is written as four text characters followed by these four, so one word
            ' takes eight characters.
            Dim blanks() As Char = {Chr(0), " "c, " "c, " "c}
            If _attributeLengths IsNot Nothing Then
                If _attributeLengths.Count > 0 Then
                    For Each header_tag As String In _attributeOrder
                        Dim text As String = StringExtensions.UnicodeToASCII(
                            (_stringsWithAttributes.Current.Item2(header_tag)))
                        ' Text beyond words * 4 characters is dropped, because the loop exits once
                        ' every word slot is used.
                        Dim words As Double = Math.Ceiling(_attributeLengths(header_tag) / 4)
                        Dim used_words As Integer = 0
                        Dim buffer As New List(Of Char)
                        For Each ch As Char In text
                            If used_words >= words Then Exit For
                            buffer.Add(ch)
                            If buffer.Count = 4 Then
                                buffer.AddRange(blanks)
                                writer.Write(buffer.ToArray)
                                used_words += 1
                                buffer.Clear()
                            End If
                        Next
                        ' Pads a partial last word with spaces: "ABCDEFGHIJ" at length 10 writes
                        ' "ABCD" and "EFGH" in full, and "IJ" becomes "IJ  ".
                        If buffer.Count Then
                            For k As Integer = buffer.Count To 3
                                buffer.Add(" "c)
                            Next
                            buffer.AddRange(blanks)
                            writer.Write(buffer.ToArray)
                            used_words += 1
                        End If
                        ' Fills the remaining slots with blank words so every record has the same
                        ' width; empty text writes only blank words.
                        For k As Double = used_words + 1 To words
                            writer.Write(New Char() {" "c, " "c, " "c, " "c})
                            writer.Write(blanks)
                        Next
                    Next
                End If
            End If

            ' Advancing after the write lets the next call tell whether this path is finished.
            If Not _points.MoveNext() Then
                _points = Nothing
                _nVertices = 0
            End If
        End Sub

        ''' <summary>
        ''' Create a DatamineString File
        ''' </summary>
        ''' <param name="file_name">the file to write to</param>
        ''' <param name="strings_with_attributes">the collection of Strings to be written</param>
        ''' <param name="scale_factor">the scale factor to apply to the x,y,z vertices</param>
        Public Sub New(ByVal file_name As String,
                       ByVal strings_with_attributes As IEnumerable(Of Tuple(Of PiecewiseLinearPath3, Dictionary(Of String, String))),
                       ByVal attribute_lengths As Dictionary(Of String, Integer),
                       ByVal attribute_order As List(Of String),
                       ByVal scale_factor As Double)
            MyBase.New(file_name)
            _scale = scale_factor
            _stringsWithAttributes = strings_with_attributes.GetEnumerator
            ' One record per vertex of every path.
            _recordCount = strings_with_attributes.Sum(Function(s) s.Item1.PointCount)
            _attributeLengths = attribute_lengths
            _attributeOrder = attribute_order
        End Sub


        Protected Overrides ReadOnly Property RecordCount() As Integer
            Get
                Return _recordCount
            End Get
        End Property
    End Class
End Namespace
