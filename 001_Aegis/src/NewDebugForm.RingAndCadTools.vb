' Debug-menu handlers for this form that act on the shared _global state: the active ring entity,
' the active stope, the active ring set and the project's CAD path list. Most handlers first call
' qtz on the clicked ButtonItem and clear panel_preview. Diagnostic handlers then put text into a
' new BasicDebugOutputControl in that panel. The export handlers build two-point lines or point
' lists from ring entities or CAD paths, then choose a writer by file extension or write a
' tab-separated text file.
Imports System.IO
Imports DevComponents.DotNetBar
Imports Aegis.Common
Imports UU_CAD
Imports CalteNor.Notification
Imports UU_IO.Datamine.Writers
Imports UU_IO.Surpac.Writers
Imports UU_IO.DXF
Imports UU_IO.DXF.Geometry
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Common.files

Partial Public Class NewDebugForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Turns the active ring entity's tunnel outline segments into one blue AegisPath and adds it
    ''' to the active project's CAD paths. It does nothing when no ring entity is active.
    ''' </summary>
    Private Sub AddTunnelOutlinePath(sender As Object, e As EventArgs)

        Dim ActiveRE As RingEntity = _global.InteractionObject.ActiveRingEntity
        If (ActiveRE Is Nothing) Then
            Return
        End If
        ' Each segment adds its start and end point in turn, so shared corners repeat: segments
        ' A-B and B-C give A, B, B, C.
        Dim tunnel_outlines As List(Of IREDES.Core.Line) = ActiveRE.ToIREDESRing().TunnelOutLines, edge_outlines As List(Of Point3) = New List(Of Point3)

        For Each outline In tunnel_outlines
            edge_outlines.Add(outline.StartPoint)
            edge_outlines.Add(outline.EndPoint)
        Next
        ' One outline segment already yields two points, so only an empty outline list skips
        ' adding a path.
        If (edge_outlines.Count >= 2) Then
            Dim EdgeLine = New AegisPath(edge_outlines, Color.Blue, String.Format("{0} isocentric TUNNEL center line", ActiveRE.Id), String.Empty)
            _global.ActiveProject.CADPaths.Add(EdgeLine)
        End If

    End Sub


    ''' <summary>
    ''' Reports the first missing link in the chain _global, InteractionObject, ActiveStope, checked
    ''' in that order; only when all three exist are the ring planes changed. Unlike most handlers
    ''' here, it does not call qtz.
    ''' </summary>
    Private Sub ReverseRingDirections(sender As Object, e As EventArgs)
        panel_preview.Controls.Clear()
        Dim tb As BasicDebugOutputControl = New BasicDebugOutputControl
        panel_preview.Controls.Add(tb)
        tb.Dock = DockStyle.Fill
        If (_global Is Nothing) Then
            tb.RichTextBox1.Text = "Global is nothing!"
        ElseIf (_global.InteractionObject Is Nothing) Then
            tb.RichTextBox1.Text = "Selected Nothing!"
        ElseIf (_global.InteractionObject.ActiveStope Is Nothing) Then
            tb.RichTextBox1.Text = "Selected current stope is nothing!"
        Else
            Dim active_stope = _global.InteractionObject.ActiveStope
            For Each re In active_stope.RingEntities
                ' Each ring entity gets the reversed copy of its own current plane, applied
                ' through UpdateRingPlane.
                re.UpdateRingPlane(re.getPlane().reversed())
            Next
            tb.RichTextBox1.Text = "Updated the ring_direction of all ringentity!"
        End If
    End Sub

    ''' <summary>
    ''' Copies the viewport image to the clipboard, then saves it through SaveRaster.
    ''' </summary>
    Private Sub CopyAndSaveViewportRaster(sender As Object, e As EventArgs)

        qtz(CType(sender, ButtonItem))
        panel_preview.Controls.Clear()
        m_viewport.RasterToClipboard()

        m_viewport.SaveRaster()

    End Sub

    ''' <summary>
    ''' Exports one reference line per ring entity in the active ring set, as Datamine, Surpac
    ''' string or DXF, depending on the extension the user picks. It returns early if the project,
    ''' scenario or ring set is missing.
    ''' </summary>
    Private Sub ExportRingReferenceLines(sender As Object, e As EventArgs)

        qtz(CType(sender, ButtonItem))
        panel_preview.Controls.Clear()
        If (_global.ActiveProject Is Nothing OrElse _global.ActiveProject.ActiveScenario Is Nothing OrElse _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing) Then
            Return
        End If

        Dim ring_lines As List(Of PiecewiseLinearPath3) = New List(Of PiecewiseLinearPath3)
        For Each re In _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities
            ' Up crossed with the ring normal is horizontal and perpendicular to the normal. For a
            ' unit horizontal normal it has length 1, so p1 and p2 lie 10 units either side of the
            ' reference point, 20 apart. A vertical normal gives a zero vector, and both points
            ' then equal the reference point.
            Dim direction As Vector3 = Vector3.Up.crossProduct(re.Ring.plane.normal), p1 As Point3 = re.ReferencePoint + 10 * direction, p2 As Point3 = re.ReferencePoint - 10 * direction
            Dim new_path As New PiecewiseLinearPath3({p1, p2})
            ring_lines.Add(new_path)
        Next

        Dim ring_set_id As String = String.Format("{0}", _global.ActiveProject.ActiveScenario.ActiveRingSet.ID)
        Dim metric As Boolean = _global.ActiveProject.Metric
        Dim file_name As String = Paths.MakeSafeFilename(String.Format("Visual settings point export {0}_{1}", ring_set_id, If(metric, "Metric", "Imperial")), "_"c)

        ' Both Datamine filter entries use the same extension, so either one goes to the Datamine
        ' branch. An empty result (a cancelled dialog) ends the export.
        Dim fa As String = UserPrompts.SaveFileDialogPrompt(Me, String.Format("Export visualised points to line based format of {0}.", ring_set_id), String.Format("Datamine DAT File(*.{0})|*.{0}|Datamine TXT File(*.{0})|*.{0}|Surpac STR File(*.{1})|*.{1}|AutoCAD DXF|*.{2}",
                                                                         ProjectConstants.Mesh_DatamineFileExtension, ProjectConstants.Surpac_STRFileExtension, ProjectConstants.Mesh_DXFFileExtension), file_name)
        If (String.IsNullOrEmpty(fa)) Then
            Return
        End If

        ' The branches are tested in order with a case-sensitive EndsWith. A name matching none of
        ' the three extensions writes nothing.
        If (fa.EndsWith(ProjectConstants.Mesh_DatamineFileExtension)) Then
            ' The scale factor is 1.0 for metric projects; otherwise it is the metre-to-millimetre
            ' conversion of 1.0.
            Dim dw As DatamineWriter = New DatamineStringWriter(fa, ring_lines, If(metric, 1.0, Length.Convert(1.0, Length.Unit.Metre, Length.Unit.Millimetre)))
            dw.write()
        ElseIf (fa.EndsWith(ProjectConstants.Surpac_STRFileExtension)) Then
            Dim container As List(Of StringFileWriter.StringContainer) = New List(Of StringFileWriter.StringContainer)

            ' The Surpac branch rebuilds the same lines instead of reusing ring_lines, so that
            ' each string can carry its ring's Id as an "ID" attribute.
            For Each re In _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities
                Dim direction As Vector3 = Vector3.Up.crossProduct(re.Ring.plane.normal), p1 As Point3 = re.ReferencePoint + 10 * direction, p2 As Point3 = re.ReferencePoint - 10 * direction
                Dim new_path As New PiecewiseLinearPath3({p1, p2})
                Dim str As New StringFileWriter.StringContainer(new_path, New Dictionary(Of String, String) From {{"ID", re.Id}})
                container.Add(str)
            Next
            Dim sw As StringFileWriter = New StringFileWriter(fa, container, If(metric, 1.0, Length.Convert(1.0, Length.Unit.Metre, Length.Unit.Millimetre)))
            sw.write()
        ElseIf (fa.EndsWith(ProjectConstants.Mesh_DXFFileExtension)) Then

            Dim ls As List(Of UU_IO.DXF.Geometry.Polyline) = New List(Of UU_IO.DXF.Geometry.Polyline)

            ' Index i pairs ring_lines(i) with RingEntities(i). This holds because ring_lines was
            ' filled by iterating the same collection in order.
            For i As Integer = 0 To ring_lines.Count - 1 Step 1
                Dim re As RingEntity = _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities(i), pp = ring_lines(i)
                Dim list_p3d As List(Of Point3D) = New List(Of Point3D)
                For Each p In pp.points
                    list_p3d.Add(New Point3D(p.x, p.y, p.z, ""))
                Next
                ' Each DXF polyline is labelled with its ring's Id, and its points are copied from
                ' the path with an empty per-point label.
                Dim pl As UU_IO.DXF.Geometry.Polyline = New UU_IO.DXF.Geometry.Polyline(re.Id, list_p3d, False)
                ls.Add(pl)
            Next
            ' Metric projects pass no converter; other projects pass a metre-to-millimetre
            ' converter.
            Dim dxf = New DXFDocument(If(metric, Nothing, New LengthConverter(Length.Unit.Metre, Length.Unit.Millimetre)))

            dxf.Write(fa, ls)

        End If

    End Sub

    Private Sub ShowCadPreviewNotSupported(sender As Object, e As EventArgs)

        qtz(CType(sender, ButtonItem))

        panel_preview.Controls.Clear()

        ' The message is fixed text, with 5 substituted into the format string.
        NotificationManager.DisplaySingleFaddingNotification("Preview/Print not yet supported", String.Format("CAD Preview/print is not yet supported in the {0}th qtr of 2023.", 5), My.Resources.AEGIS_48x48, Me)

    End Sub

    ''' <summary>
    ''' Lists every CAD path in the active project with its Id and point count. If the list is empty
    ''' it shows "Nothing is selected".
    ''' </summary>
    Private Sub ListCadPaths(sender As Object, e As EventArgs)
        qtz(CType(sender, ButtonItem))
        panel_preview.Controls.Clear()
        Dim tb As BasicDebugOutputControl = New BasicDebugOutputControl
        panel_preview.Controls.Add(tb)
        tb.RichTextBox1.Clear()

        ' The "Where True" query keeps every item. Each Count() call enumerates the query again.
        Dim linear_paths = From l In _global.ActiveProject.CADPaths Where True
        If (linear_paths Is Nothing OrElse linear_paths.Count() <= 0) Then
            tb.RichTextBox1.Text = "Nothing is selected"
            Return
        End If

        Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder()
        sb.AppendFormat("Number of PLP : {0}", linear_paths.Count()).AppendLine().AppendLine()

        ' Each item is treated as an AegisPath to read its Id and PointCount.
        For Each linpath As AegisPath In linear_paths

            sb.AppendFormat("PLP ID : {0} plps count : {1}", linpath.Id, linpath.PointCount).AppendLine()

        Next
        tb.RichTextBox1.Text = sb.ToString()

    End Sub

    ''' <summary>
    ''' Clears five parameter sets on DefaultProject, not on ActiveProject, and confirms this in the
    ''' preview panel.
    ''' </summary>
    Private Sub ResetOptimiserParameters(sender As Object, e As EventArgs)

        Dim tb As BasicDebugOutputControl

        qtz(CType(sender, ButtonItem))
        panel_preview.Controls.Clear()
        tb = New BasicDebugOutputControl
        panel_preview.Controls.Add(tb)

        _global.DefaultProject.StopeLayoutParameters = Nothing
        _global.DefaultProject.DrillingParameters = Nothing
        _global.DefaultProject.Drill = Nothing
        _global.DefaultProject.LoadingParameters = Nothing
        _global.DefaultProject.PrimingParameters = Nothing

        tb.RichTextBox1.Text = "Reset the optimiser parameters!!!"

    End Sub

    Private Sub GenerateShotChuteExport(sender As Object, e As EventArgs)

        qtz(CType(sender, ButtonItem))
        panel_preview.Controls.Clear()
        ExportShotChute()
    End Sub

    ''' <summary>
    ''' Runs only when the active project has CAD paths and the chosen folder exists; a cancelled or
    ''' invalid folder ends it silently. Paths.GenerateNewFileName supplies the file name. The file
    ''' has a header line, then one line per path: its Id, then a tab and an x,y,z triple for each
    ''' point. For example, path P1 with points (1,2,3) and (4,5,6) gives
    ''' "P1&lt;tab&gt;1,2,3&lt;tab&gt;4,5,6".
    ''' </summary>
    Private Sub ExportShotChute()
        Dim project_folder As String
        Dim full_link_template_name As String, link_template_builder As System.Text.StringBuilder
        If (_global.ActiveProject.CADPaths IsNot Nothing AndAlso _global.ActiveProject.CADPaths.Count > 0) Then
            project_folder = UserPrompts.BrowseFolderDialogPrompt(Me, "Select a export artifact folder", String.Empty)
            If (Directory.Exists(project_folder)) Then
                Dim fn = Paths.GenerateNewFileName(project_folder, "shot_chute_export", "txt")
                full_link_template_name = Path.Combine(project_folder, fn)
                link_template_builder = New System.Text.StringBuilder()
                link_template_builder.AppendFormat("The node under link {0}", ControlChars.Tab).AppendLine()
                For Each path_line As AegisPath In From linPath In _global.ActiveProject.CADPaths Where True

                    link_template_builder.AppendFormat("{0}", path_line.Id)
                    For Each p3 In path_line.points
                        link_template_builder.AppendFormat("{0}{1},{2},{3}", ControlChars.Tab, p3.x, p3.y, p3.z)
                    Next
                    link_template_builder.AppendLine()
                Next
                ' FileMode.Create empties any existing file, so the seek to the end below still
                ' leaves the position at the start.
                Using swstream = New FileStream(full_link_template_name, FileMode.Create, FileAccess.Write)
                    Using sws = New StreamWriter(swstream, System.Text.Encoding.UTF8)
                        sws.BaseStream.Seek(0, SeekOrigin.End)
                        sws.Write(link_template_builder.ToString())
                        sws.Flush()
                    End Using
                End Using

                ' This message appears only after the file has been written and both streams have
                ' been closed.
                MessageBox.Show(Me, "Already exported the shot chute!")
            End If
        End If

    End Sub

End Class
