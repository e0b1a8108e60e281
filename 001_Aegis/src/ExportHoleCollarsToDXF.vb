''' <summary>
''' Turns each inherited collar entry into a DXF point and writes them all to the file in one call.
''' Export returns without writing when there are no collars. Otherwise GetWritablePoints copies
''' each collar's coordinates into a point labelled with its ring's Id, and the hole in the tuple is
''' not used.
''' </summary>
Public Class ExportHoleCollarsToDXF
    Inherits ExportHoleCollarsBaseClass

    Public Sub New(item As IExportable, file_name As String, Optional stream As IO.Stream = Nothing)
        MyBase.New(item, file_name, stream)
    End Sub

    Public Overrides Sub Export(is_metric As Boolean)
        If _collars Is Nothing OrElse _collars.Count = 0 Then Return
        Dim point_list = GetWritablePoints(_collars)
        ' Stays Nothing for metric output, so the document gets no converter; otherwise it
        ' converts metres to feet.
        Dim lc As Global.UUBase.Common.Math.Units.LengthConverter = Nothing
        If Not is_metric Then
            lc = New UUBase.Common.Math.Units.LengthConverter(Global.UUBase.Common.Math.Units.Length.Unit.metre,
                                                              Global.UUBase.Common.Math.Units.Length.Unit.foot)
        End If
        Dim doc As New Global.UU_IO.DXF.DXFDocument(lc)
        doc.Write(_file_name, point_list)
    End Sub
    Private Function GetWritablePoints(list As List(Of Tuple(Of Global.UUBase.Common.Math.Geometry.Point3, RingEntity, Global.UUBase.Common.Core.Hole))) As List(Of Global.UU_IO.DXF.Geometry.Point3D)
        Dim point_list As New List(Of Global.UU_IO.DXF.Geometry.Point3D)
        For Each item In list
            Dim pnt As Global.UUBase.Common.Math.Geometry.Point3 = item.Item1
            Dim ring As RingEntity = item.Item2
            Dim po_pnt As New Global.UU_IO.DXF.Geometry.Point3D(ring.Id)
            po_pnt.X = pnt.x
            po_pnt.Y = pnt.y
            po_pnt.Z = pnt.z
            point_list.Add(po_pnt)
        Next
        Return point_list
    End Function
End Class
