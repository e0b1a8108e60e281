' Writes hole collars as a Datamine points file. Export turns each collar into a point plus a
' dictionary of ring and hole Ids. It then measures the longest Id of each kind to size the
' attribute fields, and passes everything with a length factor to a
' DataminePointWithAttributesWriter.
Imports System.IO
Imports UU_IO.Datamine.Writers
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Core
Imports UUBase.Common.Core.Hole

Public Class ExportHoleCollarsToDM
    Inherits ExportHoleCollarsBaseClass

    Const PROD_ID As String = "RING"
    Const PATTERN_ID As String = "HOLE"

#Region "stream support here"

    Public Sub New(item As IExportable,
                   file_name As String,
                   Optional stream As Stream = Nothing)
        MyBase.New(item, file_name, stream)
    End Sub

#End Region


    Public Overrides Sub Export(is_metric As Boolean)
        Dim max_length_of_ringID, max_length_of_HoleID As Integer
        ' Count is used as a Boolean, so any nonzero count proceeds, and an empty or missing list
        ' writes nothing.
        If _collars IsNot Nothing AndAlso _collars.Count Then
            Dim points As List(Of Tuple(Of Point3, Dictionary(Of String, String))) = _convert_to_tuples(_collars)
            For Each tup In points
                ' Field widths are the longest Id seen, e.g. ring Ids "R1" and "R12" give a RING
                ' width of 3.
                If tup.Item2.ContainsKey(PROD_ID) Then max_length_of_ringID = Math.Max(max_length_of_ringID, tup.Item2(PROD_ID).Length)
                If tup.Item2.ContainsKey(PATTERN_ID) Then max_length_of_HoleID = Math.Max(max_length_of_HoleID, tup.Item2(PATTERN_ID).Length)
            Next
            Dim attribute_lengths As New Dictionary(Of String, Integer) From {{PROD_ID, max_length_of_ringID},
                                                                              {PATTERN_ID, max_length_of_HoleID}}
            ' Metric output uses a factor of 1. Otherwise the factor is the number of feet in one
            ' meter, about 3.2808, which is passed to the writer.
            Dim factor As Double = If(is_metric, 1.0, Length.Convert(1.0, Length.Unit.Meters, Length.Unit.Feet))
            Dim writer As DatamineWriter = New DataminePointWithAttributesWriter(_file_name, points, attribute_lengths, factor)
            writer.write()
        End If
    End Sub

    ''' <summary>
    ''' 將RingEntity及Hole中的資訊存入Dictionary中
    ''' </summary>
    Private Function _convert_to_tuples(points As List(Of Tuple(Of Point3, RingEntity, Hole))) As List(Of Tuple(Of Point3, Dictionary(Of String, String)))
        ' Returns Nothing when there is no input, but Export only calls it with a non-empty list.
        If points Is Nothing OrElse points.Count = 0 Then Return Nothing
        Dim results As New List(Of Tuple(Of Point3, Dictionary(Of String, String)))
        For Each coord In points
            Dim p As Point3 = coord.Item1()
            Dim ring As RingEntity = coord.Item2()
            Dim hole_item As Hole = coord.Item3()
            ' Every dictionary gets both keys, so the ContainsKey checks in Export always succeed
            ' for lists built here.
            Dim dic As Dictionary(Of String, String) = New Dictionary(Of String, String) From {{PROD_ID, ring.Id}, {PATTERN_ID, hole_item.Id}}
            Dim pair As New Tuple(Of Point3, Dictionary(Of String, String))(p, dic)
            results.Add(pair)
        Next
        Return results
    End Function


End Class
