' Turns each CAD path into a DXF polyline, named from its tag dictionary and coloured with the
' nearest palette index, then writes all of them to the file in one call. Coordinates are copied
' as stored, and DXFDocument applies any unit conversion.
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Public Class ExportLinesToDXF
    Inherits Aegis.ExportLinesBaseClass

    Public Sub New(lines As List(Of UU_CAD.CADLinearPath), file_name As String)
        MyBase.New(lines, file_name)
    End Sub

    Private Function AsPolyline(name As String, path As UU_CAD.CADLinearPath) As UU_IO.DXF.Geometry.Polyline

        Dim points As New List(Of UU_IO.DXF.Geometry.Point3D)
        For Each point As Point3 In path.points
            ' Coordinates are copied unchanged; any unit conversion is left to the DXFDocument
            ' created in Export.
            points.Add(New UU_IO.DXF.Geometry.Point3D(point.x, point.y, point.z, ""))
        Next
        Dim polyline As New UU_IO.DXF.Geometry.Polyline(name, points, False)
        ' DXF colours are indexed, so the path's colour is mapped to the closest palette entry.
        polyline.DXFColorCode = New UU_IO.DXF.DXFColorPaletteMap().GetNearestIndex(path.color)

        Return polyline

    End Function

    Private Function AsPolylines(lines As List(Of UU_CAD.CADLinearPath)) As List(Of UU_IO.DXF.Geometry.Polyline)

        Dim result As New List(Of UU_IO.DXF.Geometry.Polyline)
        For Each path As UU_CAD.CADLinearPath In lines
            Dim name As String = "UNDEFINED"
            ' Paths with no Dictionary(Of String, String) tag, or no NAME entry in it, are
            ' exported as UNDEFINED, and several polylines may share that name.
            If path.Tag IsNot Nothing And TypeOf path.Tag Is Dictionary(Of String, String) Then
                Dim tags = CType(path.Tag, Dictionary(Of String, String))
                If tags.ContainsKey(ExportLinesBaseClass.POINT_NAME) Then
                    name = tags(ExportLinesBaseClass.POINT_NAME)
                End If
            End If
            result.Add(AsPolyline(name, path))
        Next
        Return result

    End Function

    Public Overrides Sub Export(is_metric As Boolean)

        If _Lines IsNot Nothing AndAlso _Lines.Count > 0 Then

            Dim lines As List(Of UU_IO.DXF.Geometry.Polyline) = AsPolylines(_Lines)
            ' A Nothing converter leaves metric coordinates untouched; otherwise a metre-to-D_INCH
            ' converter is passed to the document.
            Dim dxf As New UU_IO.DXF.DXFDocument(If(is_metric, Nothing, New LengthConverter(Length.Unit.METER, Length.Unit.D_INCH)))
            dxf.Write(_file_name, lines)

        End If

    End Sub

End Class
