' Reads a Datamine wireframe triangles file. The base reader loads the field list and data records
' first. The field list is then checked for the four required triangle columns, and each record
' becomes a WireframeTriangle keyed by its triangle ID. IsTriangleFile records column positions in
' a FieldIndices object, which GetDataRecords and GetFieldValue both depend on, so that check must
' run before records are extracted. Optional columns keep index -1 when absent, and the matching
' triangle properties are then left unset.
Imports UU_IO.Datamine.Readers
Imports UU_IO.Datamine.Structures

Namespace UU_IO.Datamine.Readers

    ''' <summary>
    ''' This class will read a wireframe triangles file.
    ''' </summary>
    Public Class WireframeTrianglesFileReader

        Inherits Readers.DatamineFileReader

#Region " Private Class "

        ''' <summary>
        ''' Holds zero-based column positions found by IsTriangleFile. The four required indices
        ''' default to 0. The optional ones default to -1, meaning the column was not found.
        ''' </summary>
        Private Class FieldIndices

#Region " Property Members "

            Public Property FIRSTINDEX As Integer

            Public Property SECONDINDEX As Integer

            Public Property THIRDINDEX As Integer

            Public Property FOURTHINDEX As Integer

            Public Property GROUPINDEX As Integer = -1

            Public Property SURFACEINDEX As Integer = -1

            Public Property SURFACEIDINDEX As Integer = -1

            Public Property IDINDEX As Integer = -1

            Public Property M4DNUMINDEX As Integer = -1

            Public Property COLORINDEX As Integer = -1

#End Region

        End Class

#End Region

#Region " Private Members "

        ''' <summary>
        ''' Replaced with a fresh instance on each IsTriangleFile call, so the indices always
        ''' describe the most recently checked field list.
        ''' </summary>
        Private _fieldIndices As FieldIndices

#End Region

#Region " Property Members "

        ''' <summary>
        ''' Keyed by triangle ID. It is only created when there is at least one data record, so it
        ''' stays Nothing for a file with no records.
        ''' </summary>
        Public Property Triangles As Dictionary(Of Integer, WireframeTriangle)

#End Region

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal file_name As String)
            MyBase.New(file_name)
        End Sub

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' This method will read the file, verify that it is a triangles file
        ''' and load its triangles.
        ''' </summary>
        Public Overrides Sub Read()
            MyBase.Read()
            ' The base Read has already loaded Fields, which the check needs. A file without the
            ' four required columns is rejected before any records are converted.
            If Not Me.IsTriangleFile() Then
                Throw New ArgumentException(String.Format("UU.PR.IO.WireframeTrianglesFileReader.Read: {0} is not a " &
                                                          "valid triangles file.", Me.FileName))
            End If
            Me.GetDataRecords()
        End Sub

        Public Function IsTriangleFile() As Boolean
            ' With no fields the check fails at once, and _fieldIndices is not reset.
            If Me.Fields Is Nothing OrElse Me.Fields.Count = 0 Then Return False
            Me._fieldIndices = New FieldIndices
            Dim recognized_fields As Integer = 0
            Dim field_count As Integer = 0
            Dim fld As DMFieldColumn
            ' field_count advances for every field, recognized or not, so each stored index
            ' matches the value's position within a data record.
            For Each fld In Me.Fields
                If String.Compare(fld.Name.Trim, "INODE1", True) = 0 Then
                    Me._fieldIndices.FIRSTINDEX = field_count
                    recognized_fields += 1
                ElseIf String.Compare(fld.Name.Trim, "INODE2", True) = 0 Then
                    Me._fieldIndices.SECONDINDEX = field_count
                    recognized_fields += 1
                ElseIf String.Compare(fld.Name.Trim, "INODE3", True) = 0 Then
                    Me._fieldIndices.THIRDINDEX = field_count
                    recognized_fields += 1
                ElseIf String.Compare(fld.Name.Trim, "ITRIANG", True) = 0 Then
                    Me._fieldIndices.FOURTHINDEX = field_count
                    recognized_fields += 1
                ElseIf String.Compare(fld.Name.Trim, "GROUPFIELD", True) = 0 Then
                    Me._fieldIndices.GROUPINDEX = field_count
                ElseIf String.Compare(fld.Name.Trim, "SURFACEFIELD", True) = 0 Then
                    Me._fieldIndices.SURFACEINDEX = field_count
                ElseIf String.Compare(fld.Name.Trim, "SURFACEIDFIELD", True) = 0 Then
                    Me._fieldIndices.SURFACEIDINDEX = field_count
                ElseIf String.Compare(fld.Name.Trim, "ID", True) = 0 Then
                    Me._fieldIndices.IDINDEX = field_count
                ElseIf String.Compare(fld.Name.Trim, "M4DNUMFIELD", True) = 0 Then
                    Me._fieldIndices.M4DNUMINDEX = field_count
                ElseIf String.Compare(fld.Name.Trim, "ICODE", True) = 0 OrElse
                       String.Compare(fld.Name.Trim, "COLORFIELD2", True) = 0 Then
                    Me._fieldIndices.COLORINDEX = field_count
                End If
                field_count += 1
            Next
            ' Only the four node and triangle columns count. A file with INODE1, INODE2, INODE3
            ' and ITRIANG passes, whatever optional columns are present or missing.
            Return (recognized_fields = 4)
        End Function

        Private Sub GetDataRecords()
            If Me.DataRecords Is Nothing OrElse Me.DataRecords.Count = 0 Then Exit Sub
            Me.Triangles = New Dictionary(Of Integer, WireframeTriangle)
            For Each data_record As List(Of Object) In Me.DataRecords
                Dim pointId1 As Integer =
                    ReaderMethods.CorrectOutOfRangeInteger(Convert.ToDouble(data_record(Me._fieldIndices.FIRSTINDEX)))
                Dim pointId2 As Integer =
                    ReaderMethods.CorrectOutOfRangeInteger(Convert.ToDouble(data_record(Me._fieldIndices.SECONDINDEX)))
                Dim pointId3 As Integer =
                    ReaderMethods.CorrectOutOfRangeInteger(Convert.ToDouble(data_record(Me._fieldIndices.THIRDINDEX)))
                Dim triangleId As Integer =
                    ReaderMethods.CorrectOutOfRangeInteger(Convert.ToDouble(data_record(Me._fieldIndices.FOURTHINDEX)))
                Dim triangle As New WireframeTriangle(pointId1, pointId2, pointId3, triangleId)
                ' Each optional property is assigned only when GetFieldValue yields a value, so
                ' absent or unparseable columns leave the triangle's own defaults in place.
                Dim value As Integer?
                value = Me.GetFieldValue(Me._fieldIndices.COLORINDEX, data_record)
                If value.HasValue Then
                    triangle.Color = value.Value
                End If
                value = Me.GetFieldValue(Me._fieldIndices.GROUPINDEX, data_record)
                If value.HasValue Then
                    triangle.Group = value.Value
                End If
                value = Me.GetFieldValue(Me._fieldIndices.SURFACEINDEX, data_record)
                If value.HasValue Then
                    triangle.Surface = value.Value
                End If
                value = Me.GetFieldValue(Me._fieldIndices.SURFACEIDINDEX, data_record)
                If value.HasValue Then
                    triangle.SurfaceID = value.Value
                End If
                value = Me.GetFieldValue(Me._fieldIndices.M4DNUMINDEX, data_record)
                If value.HasValue Then
                    triangle.M4DNUM = value.Value
                End If
                '* One file has an ID field defined, but no data present, so a dictionary
                '* is used here so that in cases of duplicates, there won't be a read error.
                If Not Me.Triangles.ContainsKey(triangle.ID) Then Me.Triangles.Add(triangle.ID, triangle)
            Next
        End Sub

        Private Function GetFieldValue(ByVal field_index As Integer,
                                       ByVal data_record As List(Of Object)) As Integer?
            ' Returns Nothing for a column that IsTriangleFile did not find (index -1).
            If field_index < 0 Then Return Nothing
            ' An implicit field takes its value from the field's DefaultNumeric, not from the
            ' record.
            If (Me.Fields(field_index)).IsImplicit Then
                Return ReaderMethods.CorrectOutOfRangeInteger((Me.Fields(field_index)).DefaultNumeric)
            End If
            Dim val As Object = data_record(field_index)
            ' String values are parsed as Double before clamping. For example, "7" gives 7, while
            ' "abc" fails TryParse and yields Nothing.
            If TypeOf val Is String Then
                Dim d As Double = 0
                If Not Double.TryParse(CStr(val), d) Then Return Nothing
                Return ReaderMethods.CorrectOutOfRangeInteger(d)
            End If
            If TypeOf val Is Integer Then
                Return ReaderMethods.CorrectOutOfRangeInteger(CInt(val))
            ElseIf TypeOf val Is Double Then
                Return ReaderMethods.CorrectOutOfRangeInteger(CDbl(val))
            End If
            ' Any other stored type, or a missing value, produces Nothing, so the property is left
            ' unset.
            Return Nothing
        End Function

#End Region

    End Class

End Namespace
