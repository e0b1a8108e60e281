' Holds the debug form's import and export handlers: a VDX CAD import into the active project's
' meshes and paths, a text dump of a Datamine results file, a block model export, scenario import
' and export controls, and a ring set built from a Datamine string file. Every button handler
' clears panel_preview before doing its work. The handlers that import or export read or write
' _global.ActiveProject, so they rely on a project being loaded. BuildRingSet also needs an active
' scenario with an active ring set, and it uses FitRingPlane to give each imported ring a plane.
Imports UU_CAD
Imports UU_IO
Imports UU_IO.VectorDrawReader
Imports UU_IO.Datamine.Readers
Imports UU_IO.Datamine.Readers.Results
Imports UUBase.Common.Core
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Geometry


Partial Public Class NewDebugForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Reads the chosen VDX file and shows the reader's text dump. For each entity it works out a
    ''' description and colour from its layer and the palette. Polyfaces become AegisMesh entries in
    ''' CADMeshes, and polylines become AegisPath entries in CADPaths.
    ''' </summary>
    Private Sub buttonItemImportVectorDrawing(sender As Object, e As EventArgs)

        qtz(CType(sender, DevComponents.DotNetBar.ButtonItem))

        ' Make sure our environment is good
        panel_preview.Controls.Clear()

        ' Add our output
        Dim output As New BasicDebugOutputControl()
        Me.panel_preview.Controls.Add(output)

        ' Pop up a file dialog for our user
        Using ofd As New OpenFileDialog()
            ofd.Multiselect = False
            ofd.Filter = "CAD (*.VDX) | *.VDX"
            ofd.CheckFileExists = True
            ofd.CheckPathExists = True
            ofd.Title = "Importing CAD data to RingSet"

            ' The question is asked before the file dialog opens. Answering Yes makes the polyline
            ' branch below skip every polyline, so only polyfaces are imported.
            Dim savePolygons As Boolean = MessageBox.Show(Me, "Save any polyline layers CAD file which are closed as Polygons.", "Import CAD", MessageBoxButtons.YesNo) = DialogResult.Yes

            If ofd.ShowDialog() <> DialogResult.OK Then
                Return
            End If

            ' read the file
            Dim reader As New VectorDrawReader(ofd.FileName)
            reader.read()
            output.RichTextBox1.Text = reader.ToString()

            ' Loop through objects
            Dim document = reader.Document
            If document IsNot Nothing AndAlso document.Model IsNot Nothing AndAlso document.Model.Entities IsNot Nothing Then
                Dim entities = document.Model.Entities.Items
                ' Counts every entity, not just polylines, so a path's name carries its position
                ' in the entity list. For example, the third entity on layer "Walls" is named
                ' "Walls(2)".
                Dim count As Integer = 0
                For Each v In entities

                    ' Create or add to aegis object collection (lines and meshes) - matching on layer
                    Dim description As String = "cad"
                    ' If the entity's layer handle is not in the layer table, the defaults stay as
                    ' description "cad" and blue.
                    Dim lineColor As Drawing.Color = Drawing.Color.Blue
                    Dim colorKey = v.PenColor
                    If document.Layers IsNot Nothing AndAlso document.Layers.Items.ContainsKey(v.LayerHandle) Then
                        Dim layer = document.Layers.Items(v.LayerHandle)

                        If layer.Name IsNot Nothing Then description = layer.Name

                        ' A missing or "ByLayer" pen colour falls back to the layer's colour. If
                        ' the layer also has none, colorKey stays Nothing and the default blue is
                        ' kept.
                        If colorKey Is Nothing OrElse colorKey = "ByLayer" Then
                            If layer.Color IsNot Nothing Then
                                colorKey = layer.Color.Value
                            End If
                        End If
                    End If

                    If colorKey IsNot Nothing Then
                        Dim colorValue = -1
                        ' "ByEntity" takes the entity's Foreground as a palette index. A negative
                        ' or too-large index leaves the colour unchanged.
                        If colorKey = "ByEntity" Then
                            colorValue = v.Foreground

                            If document.Palette IsNot Nothing AndAlso colorValue >= 0 Then
                                If colorValue < document.Palette.Items.Count Then
                                    lineColor = document.Palette.Items(colorValue)
                                End If
                            End If
                        ElseIf colorKey.StartsWith("(") And colorKey.EndsWith(")") Then
                            ' Splitting "(255,128,0)" on the characters '(', ',' and ')' gives "",
                            ' "255", "128", "0", "", so indices 1 to 3 hold the components. Any
                            ' component that fails to parse stays 0.
                            Dim estrings = colorKey.Split("(),".ToCharArray())
                            Dim color(2) As Integer

                            ' rgb
                            For i As Integer = 0 To 2
                                Integer.TryParse(estrings(i + 1), color(i))
                            Next

                            lineColor = Drawing.Color.FromArgb(255, color(0), color(1), color(2))
                        ElseIf document.Palette IsNot Nothing AndAlso Integer.TryParse(colorKey, colorValue) AndAlso colorValue >= 0 AndAlso colorValue < document.Palette.Items.Count Then
                            lineColor = document.Palette.Items(colorValue)
                        Else
                            Throw New Exception("Unrecognised CAD colour")
                        End If
                    End If

                    If TypeOf v Is VdPolyface Then
                        Dim polyface = CType(v, VdPolyface)
                        Dim mesh As New AegisMesh(polyface.Mesh, lineColor, description, ofd.FileName, AegisMesh.MeshType.Unspecified)
                        _global.ActiveProject.CADMeshes.Add(mesh)
                    ElseIf TypeOf v Is VdPolyline AndAlso Not savePolygons Then
                        Dim visitedLine = CType(v, VdPolyline)
                        ' A set Flag marks a closed polyline. The first point is appended so the
                        ' path ends where it began, and this changes the reader's own point list.
                        If visitedLine.Flag Then
                            visitedLine.Points.Add(visitedLine.Points(0))
                        End If

                        ' Polylines with fewer than two points cannot form a path and are skipped.
                        If (visitedLine.Points IsNot Nothing AndAlso visitedLine.Points.Count > 1) Then
                            ' create/populate new polyline
                            _global.ActiveProject.CADPaths.Add(
                                New AegisPath(
                                    visitedLine.Points, lineColor, String.Format("{0}({1})", description, count.ToString("0")),
                                    ofd.FileName
                                )
                            )
                        End If
                    End If

                    count += 1
                Next
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Dumps a Datamine results file as a table. The header holds the sorted string column names,
    ''' then the sorted numeric column names, each padded to 25 characters. One row follows per
    ''' record, and then a per-ring summary.
    ''' </summary>
    Private Sub buttonItemStringReader(sender As Object, e As EventArgs)

        qtz(CType(sender, DevComponents.DotNetBar.ButtonItem))

        ' Make sure our output is clear
        panel_preview.Controls.Clear()
        Dim output As New BasicDebugOutputControl()
        panel_preview.Controls.Add(output)
        Dim fileName As String = PromptForDatamineFile()

        If fileName Is Nothing Then
            Return
        End If

        Dim result As New DatamineResultsFileReader(fileName)
        result.Read("FFLDv3_0A")

        Dim records = result.Results.FormatedDataRecords
        ' If the file has no records, the output control is left empty.
        If records Is Nothing OrElse records.Count = 0 Then
            Return
        End If

        Dim firstRow = records(0)
        ' The column names come from the first record only, and every later record is looked up by
        ' those same names.
        Dim sColumns As List(Of String) = firstRow.StringColumnNames()
        sColumns.Sort()
        Dim nColumns As List(Of String) = firstRow.NumericColumnNames()
        nColumns.Sort()

        Dim sb As New System.Text.StringBuilder()
        For Each column In sColumns
            sb.Append(column.PadRight(25))
        Next
        For Each column In nColumns
            sb.Append(column.PadRight(25))
        Next
        sb.AppendLine()

        For Each f In records
            ' A record with no string values still gets a line break, so it shows up as a blank
            ' row.
            If f.Strings.Count > 0 Then

                For Each sc In sColumns
                    sb.Append(f.GetString(sc).PadRight(25))
                Next

                For Each nc In nColumns
                    sb.Append(f.GetNumeric(nc).ToString().PadRight(25))
                Next

            End If
            sb.AppendLine()
        Next

        sb.AppendLine().AppendLine()

        sb.AppendLine("Summary")
        ' The summary is iterated as a ring key mapped to a set of key/value entries, and each
        ' entry is printed on its own line under its ring.
        Dim summary = result.Results.Summarize(New String() {"RING", "HOLE", "CHARGE", "TONNES"})
        For Each ringSummary In summary
            sb.AppendFormat("Ring {0}", ringSummary.Key.ToString()).AppendLine()
            For Each entry In ringSummary.Value
                sb.AppendFormat("{0}: {1}", entry.Key, entry.Value.ToString()).AppendLine()
            Next
        Next

        output.RichTextBox1.Text = sb.ToString()

    End Sub

    ''' <summary>
    ''' Writes the project's block model to a Datamine file. It returns without a message if there
    ''' is no block model or the save dialog gives no name.
    ''' </summary>
    Private Sub buttonItemExportBlockModel(sender As Object, e As EventArgs)

        qtz(CType(sender, DevComponents.DotNetBar.ButtonItem))

        panel_preview.Controls.Clear()
        If _global.ActiveProject.BlockModel Is Nothing Then
            Return
        End If

        ' open a standard file-save dialog, get filename, save out blockmodel as Datamine
        Dim datamineBlockFilename As String = Global.Aegis.Common.UserPrompts.SaveFileDialogPrompt(Nothing, "Datamine (*.dm)|*.dm", "Export block model")
        If String.IsNullOrEmpty(datamineBlockFilename) Then
            Return
        End If
        Dim w As New BlockModelWriter(datamineBlockFilename, _global.ActiveProject.BlockModel)
        w.write()

    End Sub

    Private Sub buttonItemImportScenario(sender As Object, e As EventArgs)

        qtz(CType(sender, DevComponents.DotNetBar.ButtonItem))

        panel_preview.Controls.Clear()
        ' The control is bound to _global so the import can reach the project.
        Dim importControl As New ImportScenario(_global)
        qty(importControl)

    End Sub

    Private Sub buttonItemExportScenario(sender As Object, e As EventArgs)

        qtz(CType(sender, DevComponents.DotNetBar.ButtonItem))

        panel_preview.Controls.Clear()
        ' The export control gets the active scenario, so one must be set.
        Dim exportControl As New ExportScenario(_global, _global.ActiveProject.ActiveScenario)
        qty(exportControl)

    End Sub

    ''' <summary>
    ''' Fits a plane to a ring by brute force. It uses the toe and collar of every hole and tries
    ''' each ordered triple of distinct points. Each plane is scored by the sum of squared distances
    ''' to all remaining points, and the lowest score wins. With 10 holes there are 20 points,
    ''' giving 20×19×18 = 6840 planes, each checked against 17 points. Each unordered triple is
    ''' therefore tried six times.
    ''' </summary>
    Private Function FitRingPlane(holes As IEnumerable(Of Hole)) As Plane3

        Dim points As New List(Of Point3)()
        For Each hole In holes
            points.Add(hole.Toe)
            points.Add(hole.Collar)
        Next

        Dim bestPlane As Plane3 = Nothing
        Dim bestError As Double = Double.PositiveInfinity

        For Each first As Point3 In points
            For Each second As Point3 In points
                ' Distinctness is tested by reference, not by coordinates.
                If second IsNot first Then
                    For Each third As Point3 In points
                        If third IsNot second AndAlso third IsNot first Then
                            Dim plane As New Plane3(first, second, third)
                            Dim squaredError As Double = 0
                            For Each other As Point3 In points
                                If other IsNot first AndAlso other IsNot second AndAlso other IsNot third Then
                                    squaredError += System.Math.Pow(plane.distanceTo(other), 2)
                                End If
                            Next

                            If squaredError < bestError Then
                                bestError = squaredError
                                bestPlane = plane
                                ' A near-zero error means the points are all but coplanar, so
                                ' searching further cannot improve on it.
                                If squaredError < 0.000000001 Then
                                    Return plane
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        Next

        ' Returns Nothing when fewer than three distinct point objects exist, because no plane was
        ' ever built.
        Return bestPlane

    End Function

    Private Sub BuildRingSet(sender As Object, e As EventArgs)

        Dim explosive As Explosive
        Dim fileName As String

        qtz(CType(sender, DevComponents.DotNetBar.ButtonItem))

        ' Make sure our environment is good
        panel_preview.Controls.Clear()

        ' The explosive for every charge comes from LoadingParameters, so the handler stops
        ' without it.
        If _global.ActiveProject.LoadingParameters Is Nothing Then
            MessageBox.Show(Me, "Loading from CAD not currently supported from this form")
            Return
        End If

        explosive = _global.ActiveProject.LoadingParameters.Explosive
        fileName = PromptForDatamineFile()
        If fileName Is Nothing Then
            Return
        End If

        ' DM File - Well by Ring for now
        Dim sreader As New StringReader(fileName)
        sreader.PerStringAttributes = New String() {
            "HOLEID",
            "X", "Y",
            "LENGTH"
            }
        sreader.Read()

        Dim holes As New Dictionary(Of Integer, List(Of Hole))
        ' Item2 is read by position in PerStringAttributes order. Index 0 is the ring id, 1 and 2
        ' are the distances for charge start and end, and 3 is halved to give the radius. A value
        ' of 102 gives 51, which is then passed as 0.051.
        For i = 0 To sreader.StringsAndAttributes.Count - 1
            Dim ringId = CType(sreader.StringsAndAttributes(i).Item2(0), Integer)
            Dim holeRadius = sreader.StringsAndAttributes(i).Item2(3) / 2
            ' Hole names use the string's index across the whole file, not within its ring. Each
            ' hole runs straight from the string's first point to its last.
            Dim hole = UUBase.Common.Core.HoleFactory.NewStraightHole(
                String.Format("H{0}", i.ToString()),
                sreader.StringsAndAttributes(i).Item1.points(0),
                sreader.StringsAndAttributes(i).Item1.points(sreader.StringsAndAttributes(i).Item1.points.Count - 1),
                holeRadius / 1000,
                False
                )
            Dim chargeStartPoint = hole.getPointInHole(sreader.StringsAndAttributes(i).Item2(1))
            Dim chargeEndPoint = hole.getPointInHole(sreader.StringsAndAttributes(i).Item2(2))

            Dim s_cp = hole.getProjectionComponent(chargeStartPoint)
            Dim s_tp = hole.getProjectionComponent(chargeEndPoint)

            ' The charge covers the hole polyline between the projections of the start and end
            ' points. Charges of length 0.001 or less are dropped, and the hole stays uncharged.
            Dim section = hole.Polyline.CloneSection(s_cp, s_tp)
            Dim holeCharge As New Charge(section, explosive, holeRadius / 1000)
            If holeCharge.length > 0.001 Then
                hole.addCharge(holeCharge)
            End If

            ' Groups the holes by ring id so each ring becomes one Ring.
            If Not holes.ContainsKey(ringId) Then
                holes.Add(ringId, New List(Of Hole)())
            End If
            holes(ringId).Add(hole)
        Next

        ' The new set reuses the Drill of the current active ring set, so an active ring set must
        ' exist.
        Dim importedSet As New RingSet("Imported", RingSet.SourceType.Imported, fileName, Nothing, _global.ActiveProject.ActiveScenario.ActiveRingSet.Drill)
        For Each ringHoles In holes
            Dim ring As New Ring(String.Format("R{0}", ringHoles.Key.ToString()))
            For Each ringHole In ringHoles.Value
                ring.Holes.Add(ringHole)
            Next
            ring.plane = FitRingPlane(ringHoles.Value)
            importedSet.RingEntities.Add(New RingEntity(ring))
        Next

        ' The set is added to the scenario's ring sets but is not made active here.
        _global.ActiveProject.ActiveScenario.RingSets.Add(importedSet)

    End Sub
End Class
