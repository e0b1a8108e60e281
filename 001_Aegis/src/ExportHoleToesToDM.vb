' Writes hole toes as a Datamine points file with two text attributes per point: the ring Id under
' RING and the hole Id under HOLE. Export first turns the toes into point-and-attribute pairs. It
' then sizes each attribute column to its longest value before handing the points, widths and a
' unit factor to the Datamine writer.
Imports UU_IO.Datamine

Public Class ExportHoleToesToDM
    Inherits ExportHoleToesBaseClass
    Private Const COLLAR_COLUMN_NAME = "RING"
    Private Const DEPTH_COLUMN_NAME = "HOLE"

    Public Sub New(item As IExportable, file_name As String)
        MyBase.New(item, file_name)
    End Sub
    Public Overrides Sub Export(is_metric As Boolean)
        ' Single-pass block: Exit Do skips writing when there are no toes.
        Do
            If _toes Is Nothing Then Exit Do
            If _toes.Count = 0 Then Exit Do
            Dim col_length = 0
            Dim depth_length = 0
            Dim point_list = GetWritablePoints(_toes)
            ' Column width is the longest value seen, e.g. ring Ids "R1" and "R12" give a RING
            ' width of 3; with no matches it stays 0.
            For Each t In point_list
                If t.Item2.ContainsKey(COLLAR_COLUMN_NAME) Then col_length = Math.Max(col_length, t.Item2(COLLAR_COLUMN_NAME).Length)
                If t.Item2.ContainsKey(DEPTH_COLUMN_NAME) Then depth_length = Math.Max(depth_length, t.Item2(DEPTH_COLUMN_NAME).Length)
            Next
            Dim field_lengths As New Dictionary(Of String, Integer) From {
                {COLLAR_COLUMN_NAME, col_length},
                {DEPTH_COLUMN_NAME, depth_length}
            }
            ' 1 when metric, else one metre converted to feet, given to the writer as its scale.
            Dim factor As Double = If(is_metric, 1, Global.UUBase.Common.Math.Units.Length.Convert(1, Global.UUBase.Common.Math.Units.Length.Unit.metre, Global.UUBase.Common.Math.Units.Length.Unit.foot))
            Dim p_writer As New Writers.DataminePointWithAttributesWriter(_file_name, point_list, field_lengths, factor)
            p_writer.write()
            Exit Do
        Loop
    End Sub
    Private Function GetWritablePoints(pivots As List(Of Tuple(Of Global.UUBase.Common.Math.Geometry.Point3, RingEntity, Global.UUBase.Common.Core.Hole))) As List(Of Tuple(Of Global.UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String)))
        ' Returns Nothing for empty input, but Export never calls this with an empty list.
        If pivots Is Nothing OrElse pivots.Count = 0 Then Return Nothing
        Dim list As New List(Of Tuple(Of Global.UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String)))
        For Each item In pivots
            Dim epoint = item.Item1
            Dim collar_id = item.Item2.Id
            Dim depth_id = item.Item3.Id
            Dim t_dic As New Dictionary(Of String, String) From {
                {COLLAR_COLUMN_NAME, collar_id},
                {DEPTH_COLUMN_NAME, depth_id}
            }
            Dim t = New Tuple(Of Global.UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String))(epoint, t_dic)
            list.Add(t)
        Next
        Return list
    End Function
End Class
