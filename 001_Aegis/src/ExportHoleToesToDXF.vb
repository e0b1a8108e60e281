' Writes hole toes to a DXF file as labelled 3D points. Export copies each toe's coordinates into
' a point named after its ring's Id and writes the whole list through one DXF document. When the
' output is not metric, the document is given a metre-to-foot converter.
Imports UU_IO.DXF
Imports UU_IO.DXF.Geometry

Imports ProjectTree
Public Class ExportHoleToesToDXF
    Inherits ExportHoleToesBaseClass

    Public Sub New(item As IExportable, file_name As String)
        MyBase.New(item, file_name)
    End Sub

    Public Overrides Sub Export(is_metric As Boolean)
        ' Single-pass block so Exit Do can skip writing when there are no toes.
        Do
            If _toes Is Nothing Then Exit Do
            If _toes.Count = 0 Then Exit Do
            Dim point_list = GetWritablePoints(_toes)
            Dim lc As Global.UUBase.Common.Math.Units.LengthConverter = Nothing
            If Not is_metric Then
                lc = New UUBase.Common.Math.Units.LengthConverter(Global.UUBase.Common.Math.Units.Length.Unit.metre,
                                                                  Global.UUBase.Common.Math.Units.Length.Unit.foot)
            End If
            Dim doc As New Global.UU_IO.DXF.DXFDocument(lc)
            doc.Write(_file_name, point_list)
            Exit Do
        Loop
    End Sub
    Private Function GetWritablePoints(list As List(Of Tuple(Of Global.UUBase.Common.Math.Geometry.Point3, RingEntity, Global.UUBase.Common.Core.Hole))) As List(Of Global.UU_IO.DXF.Geometry.Point3D)
        Dim point_list As New List(Of Global.UU_IO.DXF.Geometry.Point3D)
        For Each item In list
            Dim pivot As Global.UUBase.Common.Math.Geometry.Point3 = item.Item1
            Dim ring As RingEntity = item.Item2
            ' Points take the ring's Id, not the hole's, so every toe of one ring carries the same
            ' label.
            Dim po_pnt As New Global.UU_IO.DXF.Geometry.Point3D(ring.Id)
            po_pnt.X = pivot.x
            po_pnt.Y = pivot.y
            po_pnt.Z = pivot.z
            point_list.Add(po_pnt)
        Next
        Return point_list
    End Function
End Class
