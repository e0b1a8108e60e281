Namespace UU_IO.Datamine.Readers
    ''' <summary>
    ''' The records of a results file by field name, and their sums per triangle.
    ''' </summary>
    Public Class Results

        ''' <summary>
        ''' One record: its text fields and its numeric fields by name.
        ''' </summary>
        Public Class DMResultsRow
            Public Property Strings As New Dictionary(Of String, String)
            Public Property Numerics As New Dictionary(Of String, Double)

            Public Function StringColumnNames() As List(Of String)
                Return Me.Strings.Keys.ToList()
            End Function

            Public Function NumericColumnNames() As List(Of String)
                Return Me.Numerics.Keys.ToList()
            End Function

            Public Function GetString(ByVal name As String) As String
                Return If(Me.Strings.ContainsKey(name), Me.Strings(name), String.Empty)
            End Function

            Public Function GetNumeric(ByVal name As String) As Double
                Return If(Me.Numerics.ContainsKey(name), Me.Numerics(name), 0.0)
            End Function
        End Class

        Private ReadOnly _triangleFieldIdentifier As String

        Public ReadOnly Property FormatedDataRecords As List(Of DMResultsRow)

        ''' <summary>
        ''' Records hold a value for each field that is not implicit, in field order; a text field
        ''' stored in several words repeats its name, and its words are joined. Implicit fields take
        ''' their default value.
        ''' </summary>
        Public Sub New(ByVal triangle_field_identifier As String, ByVal fields As List(Of DMFieldColumn), ByVal records As List(Of List(Of Object)))
            ' A Datamine field name holds eight characters, so a longer identifier is found by those.
            _triangleFieldIdentifier = If(triangle_field_identifier.Length > 8, triangle_field_identifier.Substring(0, 8), triangle_field_identifier)
            _FormatedDataRecords = New List(Of DMResultsRow)
            For Each record As List(Of Object) In records
                Dim row As New DMResultsRow
                Dim index As Integer = 0
                For Each field As DMFieldColumn In fields
                    Dim name As String = field.Name.Trim()
                    If field.IsImplicit Then
                        If field.Type = DMFieldColumn.DataType.numeric Then row.Numerics(name) = field.DefaultNumeric
                    ElseIf index < record.Count Then
                        Dim value As Object = record(index)
                        If TypeOf value Is String Then
                            row.Strings(name) = row.GetString(name) & CStr(value)
                        Else
                            row.Numerics(name) = Convert.ToDouble(value)
                        End If
                        index += 1
                    End If
                Next
                For Each name In row.Strings.Keys.ToList()
                    row.Strings(name) = row.Strings(name).Trim()
                Next
                _FormatedDataRecords.Add(row)
            Next
        End Sub

        ''' <summary>
        ''' The sum of each attribute over the records of each triangle, keyed by the triangle ID
        ''' field given when reading.
        ''' </summary>
        Public Function Summarize(ByVal attributes As IEnumerable(Of String)) As Dictionary(Of Integer, Dictionary(Of String, Double))
            Dim summary As New Dictionary(Of Integer, Dictionary(Of String, Double))
            For Each row As DMResultsRow In Me.FormatedDataRecords
                Dim triangle As Integer = CInt(row.GetNumeric(_triangleFieldIdentifier))
                If Not summary.ContainsKey(triangle) Then summary(triangle) = New Dictionary(Of String, Double)
                For Each attribute As String In attributes
                    If row.Numerics.ContainsKey(attribute) Then
                        summary(triangle)(attribute) = If(summary(triangle).ContainsKey(attribute), summary(triangle)(attribute), 0.0) + row.Numerics(attribute)
                    End If
                Next
            Next
            Return summary
        End Function

    End Class
End Namespace
