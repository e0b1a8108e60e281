' Writes the points to a DXF file. Each Point3 is copied into a DXF Point3D on the layer named by
' its LAYER attribute, and the list is written through DXFDocument. Imperial output is requested
' by handing the document a metres-to-feet converter, while metric output passes Nothing.
Imports UU_IO
Imports UU_IO.DXF
Imports UU_IO.DXF.Geometry
Public Class ExportPointsToDXF
    Inherits ExportPointsBaseClass

    Public Sub New(points As List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String))), file_name As String)
        MyBase.New(points, file_name)
    End Sub

    Public Overrides Sub Export(is_metric As Boolean)
        If _points IsNot Nothing AndAlso _points.Count > 0 Then
            Dim export_points = ConvertPointsForExport(_points)
            Dim unit_conversion As UUBase.Common.Math.Units.LengthConverter
            If Not is_metric Then
                unit_conversion = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meters, UUBase.Common.Math.Units.Length.Unit.Feet)
            Else
                unit_conversion = Nothing
            End If
            Dim wrtr As New DXFDocument(unit_conversion)
            wrtr.Write(_file_name, export_points)
        End If
    End Sub

    Private Function ConvertPointsForExport(points As List(Of Tuple(Of UUBase.Common.Math.Geometry.Point3, Dictionary(Of String, String)))) As List(Of Point3D)
        Dim result As New List(Of Point3D)
        For Each pt In points
            Dim source_point = pt.Item1
            Dim attributes = pt.Item2
            Dim dxf_point As Point3D
            ' Points without a LAYER attribute are placed on a layer with an empty name.
            If attributes.ContainsKey(ExportPointsBaseClass.LAYER) Then
                dxf_point = New Point3D(attributes(LAYER))
            Else
                dxf_point = New Point3D(String.Empty)
            End If
            ' Only the coordinates are copied, so attributes such as NAME, RING or STOPE are not
            ' carried into the DXF.
            dxf_point.X = source_point.x
            dxf_point.Y = source_point.y
            dxf_point.Z = source_point.z
            result.Add(dxf_point)
        Next
        Return result
    End Function

End Class
