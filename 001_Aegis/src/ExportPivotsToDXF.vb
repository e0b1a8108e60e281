''' <summary>
''' Writes ring pivots to a DXF file as 3D points, each named after its ring's Id. Export stops
''' early on a missing or empty list. Otherwise it converts the pivots and writes them through one
''' DXF document, which receives a metre-to-foot converter only for non-metric output.
''' </summary>
Public Class ExportPivotsToDXF
    Inherits ExportHolePivotsBaseClass

    Public Sub New(item As IExportable, file_name As String, Optional stream As IO.Stream = Nothing)
        MyBase.New(item, file_name, stream)
    End Sub
    Public Overrides Sub Export(is_metric As Boolean)
        ' Single-pass block: Exit Do stands in for early returns.
        Do
            If _pivots Is Nothing Then Exit Do
            If _pivots.Count = 0 Then Exit Do
            Dim point_list = GetWritablePoints(_pivots)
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
    Private Function GetWritablePoints(list As List(Of Tuple(Of Global.UUBase.Common.Math.Geometry.Point3, RingEntity))) As List(Of Global.UU_IO.DXF.Geometry.Point3D)
        Dim point_list As New List(Of Global.UU_IO.DXF.Geometry.Point3D)
        For Each item In list
            Dim pnt As Global.UUBase.Common.Math.Geometry.Point3 = item.Item1
            Dim ring As RingEntity = item.Item2
            ' The ring Id is the point's only label; the coordinates are copied unchanged, leaving
            ' any unit change to the document.
            Dim po_pnt As New Global.UU_IO.DXF.Geometry.Point3D(ring.Id)
            po_pnt.X = pnt.x
            po_pnt.Y = pnt.y
            po_pnt.Z = pnt.z
            point_list.Add(po_pnt)
        Next
        Return point_list
    End Function
End Class
