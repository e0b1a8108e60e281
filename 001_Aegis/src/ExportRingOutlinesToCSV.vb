''' <summary>
''' Writes each selected ring's outline to a semicolon-delimited text file, and does nothing when
''' there are no rings or no settings. The file is recreated and starts with a generated-by line
''' stamped with the local time, followed by a Scenario;RingSet;Ring;X;Y;Z header. Each outline
''' comes from RingEntityCalculations.GetRingOutline, using the overlay settings and the project's
''' CAD meshes, and writes one row per point tagged with the scenario, ring set and ring ids. An
''' outline that is Nothing or empty adds no rows. When the first and last points are equal, the
''' repeated last point is skipped, so a closed five-point square writes four rows. Coordinates are
''' converted from metres to feet unless is_metric is set.
''' </summary>
Public Class ExportRingOutlinesToCSV
    Inherits ExportRingOutlinesBaseClass


    Public Sub New(selected_rings As List(Of RingEntity), display_settings As RingOutlineOverlayDisplaySettings, file_name As String)
        MyBase.New(selected_rings, display_settings, file_name)
    End Sub

    Public Overrides Sub Export(is_metric As Boolean)
        If SelectedRings IsNot Nothing AndAlso SelectedRings.Count AndAlso RingOutlineSettings IsNot Nothing Then
            'export
            Dim output_delim As Char = ";"c
            Dim display_settings = RingOutlineSettings
            Dim unit_converter As New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meters, UUBase.Common.Math.Units.Length.Unit.Feet)
            Using output_stream As New IO.FileStream(FileName, IO.FileMode.Create, IO.FileAccess.Write)
                Using wrtr As New IO.StreamWriter(output_stream)
                    With wrtr
                        .BaseStream.Seek(0, IO.SeekOrigin.End)

                        Dim timestamp = DateTime.Now.ToLocalTime

                        .WriteLine(String.Format(My.Resources.UI_Strings.str_Generated_by_Aegis, timestamp))

                        Dim headers As New List(Of String)({"Scenario", "RingSet", "Ring", "X", "Y", "Z"})

                        Dim num_columns = headers.Count

                        Dim hdr_line = String.Join(output_delim, headers)

                        .WriteLine(hdr_line)

                        For Each sel_ln As RingEntity In SelectedRings
                            Dim outline = RingEntityCalculations.GetRingOutline(sel_ln, display_settings.LeftOffset, display_settings.RightOffset, display_settings.CollarOffset, display_settings.ToeOffset, display_settings.MeasureFrom,
display_settings.LeftRightOffsetMode, display_settings.IncludeSlot, display_settings.ExtendToMesh, New AegisMeshList(sel_ln?.RingSet?.Scenario?.Project?.CADMeshes), display_settings.MeshTypeToTrace, display_settings.IntersectionLocation, display_settings.LimitToStopeLimit)
                            If outline IsNot Nothing AndAlso outline.Points.Count > 0 Then
                                Dim closed_poly As Boolean = False
                                If outline.Points.First = outline.Points.Last Then
                                    closed_poly = True
                                End If
                                For Each pt In outline.Points
                                    If closed_poly AndAlso pt Is outline.Points.Last Then
                                        Continue For
                                    End If
                                    Dim x = If(is_metric, pt.x, unit_converter.ConvertFromBase(pt.x))
                                    Dim y = If(is_metric, pt.y, unit_converter.ConvertFromBase(pt.y))
                                    Dim z = If(is_metric, pt.z, unit_converter.ConvertFromBase(pt.z))
                                    .WriteLine(String.Join(output_delim, New String() {sel_ln.RingSet.Scenario.ID, sel_ln.RingSet.ID, sel_ln.Id, x.ToString, y.ToString, z.ToString}))

                                Next

                            End If

                        Next

                    End With
                End Using
            End Using
        End If
    End Sub

End Class
