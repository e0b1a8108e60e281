' Reads a Datamine file through the base reader, checks that it has the xc, yc and zc coordinate
' columns, and builds a Results object from its fields and data records. Callers call Read with a
' triangle field identifier and then take the outcome from the Results property. A file without
' all three columns makes Read throw an ArgumentException.
Imports UU_IO.Datamine

Namespace UU_IO.Datamine.Readers
    Public Class DatamineResultsFileReader
        Inherits DatamineFileReader
        Private _results As Results
        Public Property Results() As Results
            Get
                Return Me._results
            End Get
            Set(ByVal value As Results)
                Me._results = value
            End Set
        End Property

        Public Sub New()
        End Sub
        Public Sub New(ByVal file_name As String)
            MyBase.New(file_name)
        End Sub

        ''' <summary>
        ''' Read runs the base read first, because the check and the conversion need its Fields and
        ''' DataRecords.
        ''' </summary>
        Public Sub Read(ByVal triangle_field_identifier As String)
            MyBase.Read()
            If Not Me.IsResultsFile() Then
                Throw New ArgumentException(String.Format(My.Resources.ErrInvalidResultsFile, Me.FileName))
            Else
                Me.ConvertIntoResultsFile(triangle_field_identifier)
                Exit Sub
            End If
        End Sub

        ''' <summary>
        ''' Names are trimmed and compared without case, so a column named " XC " counts. A file
        ''' with no fields is never treated as a results file.
        ''' </summary>
        Public Function IsResultsFile() As Boolean
            If Me.Fields Is Nothing OrElse Me.Fields.Count = 0 Then Return False

            If Me.Fields.Any(Function(f) String.Compare(f.Name.Trim(), "xc", True) = 0) _
                AndAlso (Me.Fields.Any(Function(f) String.Compare(f.Name.Trim(), "yc", True) = 0) _
                AndAlso (Me.Fields.Any(Function(f) String.Compare(f.Name.Trim(), "zc", True) = 0))) Then
                Return True
            Else
                Return False
            End If
        End Function

        Private Sub ConvertIntoResultsFile(ByVal triangle_field_identifier As String)
            ' When there are no records, Results keeps whatever it held before, which may be
            ' Nothing.
            If Me.DataRecords Is Nothing OrElse Me.DataRecords.Count = 0 Then Exit Sub
            Me.Results = New Results(triangle_field_identifier, Me.Fields, Me.DataRecords)
        End Sub

    End Class
End Namespace
