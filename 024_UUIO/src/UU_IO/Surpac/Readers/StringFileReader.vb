Imports System.Globalization
Imports System.IO
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Namespace UU_IO.Surpac.Readers
    ''' <summary>
    ''' Reads the strings of a Surpac string file. After the header line each record is string
    ''' number, Y, X, Z and D fields; a record of string number 0 ends a string segment.
    ''' </summary>
    Public Class StringFileReader

        Private ReadOnly _fileName As String
        Private ReadOnly _units As UnitConverter

        ''' <summary>
        ''' Coordinates are converted to the converter's base unit; Nothing keeps them as read.
        ''' </summary>
        Public Sub New(file_name As String, Optional units As UnitConverter = Nothing)
            _fileName = file_name
            _units = units
        End Sub

        ''' <summary>
        ''' The segments read, in file order; a segment of one point is left out. Nothing until
        ''' Read has run.
        ''' </summary>
        Public ReadOnly Property Strings As List(Of PiecewiseLinearPath3)

        ''' <summary>
        ''' A record whose string number or coordinates are not numbers throws
        ''' InvalidDataException naming its line.
        ''' </summary>
        Public Sub Read()
            Dim lines As String() = File.ReadAllLines(_fileName)
            Dim strings As New List(Of PiecewiseLinearPath3)
            Dim points As New List(Of Point3)
            For index As Integer = 1 To lines.Length - 1
                If String.IsNullOrWhiteSpace(lines(index)) Then Continue For
                Dim fields As String() = lines(index).Split(","c)
                Dim values(3) As Double
                For i As Integer = 0 To 3
                    If fields.Length < 4 OrElse Not Double.TryParse(fields(i).Trim(), NumberStyles.Float, CultureInfo.InvariantCulture, values(i)) Then
                        Throw New InvalidDataException(String.Format("Line {0} of {1} is not a string record: {2}", index + 1, _fileName, lines(index)))
                    End If
                Next
                If values(0) = 0 Then
                    If points.Count > 1 Then strings.Add(New PiecewiseLinearPath3(points))
                    points = New List(Of Point3)
                Else
                    points.Add(New Point3(ToBase(values(2)), ToBase(values(1)), ToBase(values(3))))
                End If
            Next
            If points.Count > 1 Then strings.Add(New PiecewiseLinearPath3(points))
            _Strings = strings
        End Sub

        Private Function ToBase(value As Double) As Double
            Return If(_units Is Nothing, value, _units.ConvertToBase(value))
        End Function

    End Class
End Namespace
