' Writes ring pivots as a Datamine points file, tagging each point with its ring Id under RING and
' the fixed marker "P" under HOLE. Export builds these point-and-attribute pairs and measures the
' longest value of each attribute to size its column. It then passes the points, widths and a unit
' factor to the Datamine writer in one call.
Imports UU_IO.Datamine

Public Class ExportPivotsToDM
    Inherits ExportHolePivotsBaseClass
    Private Const COLLAR_COLUMN_NAME = "RING"
    Private Const DEPTH_COLUMN_NAME = "HOLE"

    Public Sub New(item As IExportable, file_name As String, Optional stream As IO.Stream = Nothing)
        MyBase.New(item, file_name, stream)
    End Sub
    Public Overrides Sub Export(is_metric As Boolean)
        ' A missing or empty pivot list means nothing to write, so the writer is never created.
        If _pivots Is Nothing OrElse _pivots.Count = 0 Then Return

        Dim col_length = 0
        Dim compartment_length = 0
        Dim point_list = GetWritablePoints(_pivots)
        ' HOLE always holds "P", so its width comes out as 1; RING gets the longest ring Id, e.g.
        ' 4 for "R100".
        For Each t In point_list
            If t.Item2.ContainsKey(COLLAR_COLUMN_NAME) Then col_length = Math.Max(col_length, t.Item2(COLLAR_COLUMN_NAME).Length)
            If t.Item2.ContainsKey(DEPTH_COLUMN_NAME) Then compartment_length = Math.Max(compartment_length, t.Item2(DEPTH_COLUMN_NAME).Length)
        Next
        Dim field_lengths As New Dictionary(Of String, Integer) From {
            {COLLAR_COLUMN_NAME, col_length},
            {DEPTH_COLUMN_NAME, compartment_length}
        }
        ' 1 when metric, else one metre converted to feet, given to the writer as its scale.
        Dim factor As Double = If(is_metric, 1, Global.UUBase.Common.Math.Units.Length.Convert(1, Global.UUBase.Common.Math.Units.Length.Unit.metre, Global.UUBase.Common.Math.Units.Length.Unit.foot))
        Dim p_writer As New Writers.DataminePointWithAttributesWriter(_file_name, point_list, field_lengths, factor)
        p_writer.write()
    End Sub
    Private Function GetWritablePoints(pivots As List(Of Tuple(Of Global.UUBase.Common.Math.Geometry.Point3, RingEntity))) As List(Of Tuple(Of Global.UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String)))
        If pivots Is Nothing OrElse pivots.Count = 0 Then Return Nothing
        Dim list As New List(Of Tuple(Of Global.UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String)))
        For Each item In pivots
            Dim epoint = item.Item1
            Dim collar_id = item.Item2.Id
            Dim t_dic As New Dictionary(Of String, String) From {
                {COLLAR_COLUMN_NAME, collar_id},
                {DEPTH_COLUMN_NAME, "P"}
            }
            Dim t = New Tuple(Of Global.UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String))(epoint, t_dic)
            list.Add(t)
        Next
        Return list
    End Function
End Class
