' Builds boolean voxel grids from project meshes and adds the resulting meshes for display, and
' wires debug buttons that open ring, scenario and mesh tools or print a ring intersection report.
' The mesh path starts in OnSelectMeshStateEnded, which runs once when a mesh-selection state
' ends. It grids the one selected mesh, builds a void grid on the same lattice through the
' template overload of CreateBooleanGrid, and subtracts the void grid from the mesh grid. It then
' turns the result into meshes directly and through MeshBooleanGrid. The report path runs
' ReportRingIntersections, which validates the active scenario and calls GetIntersectingRings for
' each ring against every other populated ring set.
Imports UU_IO
Imports UU_IO.Datamine
Imports UU_IO.Datamine.Writers
Imports CalmeZo.Utilities.Logging
Imports CalmeZo.Utilities.IO
Imports CalmeZo.Utilities.Validation
Imports Aegis.Extensions
Imports UU_CAD
Imports UUBase.Common.Math.Geometry
Imports CalmeZo.Utilities.Colors
Imports System.ServiceModel
Imports Serilog

Partial Public Class DebugForm
    Inherits Aegis.ChildFormSuperClass

    ''' <summary>
    ''' Runs as a StateEnded callback and unsubscribes itself first, so each subscription yields one
    ''' run. Work happens only when exactly one mesh was selected; any other selection count just
    ''' makes the form visible again.
    ''' </summary>
    Private Sub OnSelectMeshStateEnded(ByVal state As UIState)
        Me.Visible = True
        RemoveHandler aqmv.StateEnded, AddressOf OnSelectMeshStateEnded
        Dim selection As List(Of AegisMesh) = SelectMeshState.getInstance().SelectionSet
        If (selection.Count = 1 AndAlso TypeOf selection(0) Is AegisMesh) Then
            Dim selectedMesh As AegisMesh = selection(0)
            ' Only OperationCanceledException is absorbed here, silently. Any other exception from
            ' gridding or meshing propagates out of the callback.
            Try
                OutputTextbox.Text = String.Format("Testing boolean grid on mesh plane perimeter: {0}", selectedMesh.Id)
                OutputTextbox.AppendText(Environment.NewLine)
                ' The same cell size feeds both the preview grid and meshGrid. Both are built from
                ' the selected mesh's bounding box, so their lattices coincide.
                Dim resolution As Double = 0.3
                ' CreateGridMesh builds its own grid internally, so the selected mesh is gridded
                ' twice at this resolution.
                Dim testMesh As AegisMesh = CreateGridMesh(selectedMesh, resolution)
                aqmw.CADMeshes.Add(testMesh)
                'Create a boolean grid from the open boundaries
                Dim voidMeshes As IEnumerable(Of AegisMesh) = _global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void)
                Dim meshGrid As BooleanGrid = CreateBooleanGrid(selectedMesh, resolution)
                ' The template overload copies meshGrid's origin, axis vectors and cell counts.
                ' The void grid therefore lines up cell for cell with meshGrid, which Minus relies
                ' on when subtracting.
                Dim voidGrid As BooleanGrid = CreateBooleanGrid(voidMeshes, meshGrid)
                Dim shellGrid As BooleanGrid = meshGrid.Minus(voidGrid)
                Dim shellMesh As AegisMesh = New AegisMesh(shellGrid.MeshAroundSolid, Color.LightSeaGreen, String.Format(ProjectConstants.DILUTION_SHELL_PREFIX & " {0}", selectedMesh.Id))
                aqmw.CADMeshes.Add(shellMesh)
                ' This integer goes to the marching-cubes mesher and is also written into the mesh
                ' name as a size in metres.
                Dim shellSize As Integer = 6
                Dim shellSurface As Mesh = MeshBooleanGrid(shellGrid, shellSize)
                Dim dilutionMesh As AegisMesh = New AegisMesh(shellSurface, Color.LightGray, String.Format("Dilution Shell {0} - ({1}m)", selectedMesh.Id, shellSize))
                aqmw.CADMeshes.Add(dilutionMesh)
                OutputTextbox.AppendText("Successful BG. Extracting non-open meshes...")
            Catch ex As OperationCanceledException

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Grids the mesh with the single-mesh overload and wraps the surface around its solid cells in
    ''' an aquamarine AegisMesh labelled with the mesh Id.
    ''' </summary>
    Private Function CreateGridMesh(ByVal mesh As AegisMesh, ByVal cellSize As Double) As AegisMesh
        Dim solid As Mesh = CreateBooleanGrid(mesh, cellSize).MeshAroundSolid
        Dim result As AegisMesh = New AegisMesh(solid, Color.Aquamarine, String.Format("Testing Gens, Opening {0}", mesh.Id))
        Return result
    End Function
    ''' <summary>
    ''' Surfaces the grid with the marching-cubes boundary method, passing size straight through to
    ''' BooleanGridMesher.Mesh.
    ''' </summary>
    Private Function MeshBooleanGrid(ByVal grid As BooleanGrid, ByVal size As Integer) As Mesh
        Dim mesher As New BooleanGridMesher(grid)
        Dim result As Mesh = mesher.Mesh(UUBase.Common.Math.Geometry.BooleanGridMesher.BoundaryMeshingMethod.MarchingCubes, size)
        Return result
    End Function
    ''' <summary>
    ''' Builds an axis-aligned grid starting at the bounding box minimum corner, with East, North
    ''' and Up steps each scaled to cellSize. Returns Nothing for a Nothing mesh.
    ''' </summary>
    Private Function CreateBooleanGrid(ByVal mesh As AegisMesh, ByVal cellSize As Double) As BooleanGrid
        If (mesh Is Nothing = False) Then
            Dim bounds As Tuple(Of Point3, Point3) = mesh.BoundingBox
            Dim extent As Vector3 = bounds.Item2 - bounds.Item1
            ' Cell counts come from extent / cellSize plus 0.5, rounded by CInt. For example, an x
            ' extent of 10.0 with cellSize 0.3 gives 33.33 + 0.5 = 33.83, so 34 cells. Math.Abs
            ' keeps the count non-negative if the extent is negative.
            Dim uCount As Integer = Math.Abs(CInt(extent.x / cellSize + 0.5))
            Dim vCount As Integer = Math.Abs(CInt(extent.y / cellSize + 0.5))
            Dim wCount As Integer = Math.Abs(CInt(extent.z / cellSize + 0.5))
            Dim east As Vector3 = Vector3.East
            Dim north As Vector3 = Vector3.North
            Dim up As Vector3 = Vector3.Up
            Dim grid As BooleanGrid = BooleanGrid.CreateGrid(bounds.Item1, cellSize * east, cellSize * north, cellSize * up, uCount, vCount, wCount, mesh)
            Return grid
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Same sizing as the single-mesh overload, except the bounds are the combined bounding box of
    ''' all meshes and the grid is filled with CreateGridFaultTollerant. A Nothing or empty sequence
    ''' returns Nothing.
    ''' </summary>
    Private Function CreateBooleanGrid(ByVal meshes As IEnumerable(Of AegisMesh), ByVal cellSize As Double) As BooleanGrid
        If (meshes Is Nothing = False AndAlso meshes.Count > 0) Then
            Dim bounds As Tuple(Of Point3, Point3) = meshes.BoundingBox
            Dim extent As Vector3 = bounds.Item2 - bounds.Item1
            Dim uCount As Integer = Math.Abs(CInt(extent.x / cellSize + 0.5))
            Dim vCount As Integer = Math.Abs(CInt(extent.y / cellSize + 0.5))
            Dim wCount As Integer = Math.Abs(CInt(extent.z / cellSize + 0.5))
            Dim east As Vector3 = Vector3.East
            Dim north As Vector3 = Vector3.North
            Dim up As Vector3 = Vector3.Up
            Dim grid As BooleanGrid = BooleanGrid.CreateGridFaultTollerant(bounds.Item1, cellSize * east, cellSize * north, cellSize * up, uCount, vCount, wCount, meshes)
            Return grid
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Reuses another grid's origin, axis vectors and resolutions instead of deriving them from the
    ''' meshes' bounds. It returns Nothing when meshes is Nothing or empty, or when template is
    ''' Nothing.
    ''' </summary>
    Private Function CreateBooleanGrid(ByVal meshes As IEnumerable(Of AegisMesh), ByVal template As BooleanGrid) As BooleanGrid
        If (meshes Is Nothing = False AndAlso meshes.Count > 0) Then
            If (template Is Nothing = False) Then
                Dim grid As BooleanGrid = BooleanGrid.CreateGridFaultTollerant(template.Origin, template.UVector, template.VVector, template.WVector, template.URes, template.VRes, template.WRes, meshes)
                Return grid
            End If
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Shared Random used by RandomPointNear, created on first use so every call draws from one
    ''' sequence.
    ''' </summary>
    Private Shared aqmz As Random
    ''' <summary>
    ''' Returns a point uniformly distributed over a disc of radius 1 around center in the XY plane;
    ''' z is copied unchanged. Taking the square root of the draw makes the density uniform by area.
    ''' For example, a draw of 0.25 gives radius 0.5. A Nothing center returns Nothing.
    ''' </summary>
    Private Function RandomPointNear(ByVal center As Point3) As Point3
        If center Is Nothing Then
            Return Nothing
        End If
        If DebugForm.aqmz Is Nothing Then
            DebugForm.aqmz = New Random
        End If
        'Random size radius
        Dim radius As Double = 1.0 * Math.Sqrt(DebugForm.aqmz.NextDouble())
        'Random angle
        Dim angle As Double = (2 * Math.PI * DebugForm.aqmz.NextDouble())
        'Calculating coordinates
        Dim x As Double = (center.x + (radius) * Math.Cos(angle))
        Dim y As Double = (center.y + (radius) * Math.Sin(angle))
        Dim result As New Point3(x, y, center.z)
        Return result
    End Function
    Private Sub WireframeBlockModel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WireframeBlockModel.Click
        ' Replaces the project's block model entity with a new one built from the current block
        ' model.
        _global.ActiveProject.BlockModelEntity = New BlockModelEntity(_global.ActiveProject.BlockModel)

    End Sub
    Private Sub RandomizeColorsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RandomizeColorsButton.Click
        ' Returns at once with no prompt when the project has no CAD meshes.
        If _global.ActiveProject.CADMeshes.Count = 0 Then
            Exit Sub
        End If
        ' The confirmation defaults to No (Button2). Only an explicit Yes recolours the meshes,
        ' giving each one the next colour from ColorWheel in list order.
        If MessageBox.Show(Me, ProjectConstants.RANDOMIZE_ALL_MESH_COLORS_TEXT, ProjectConstants.RANDOMIZE_ALL_MESH_COLORS_CAPTION, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            For Each meshItem As CADMesh In _global.ActiveProject.CADMeshes
                meshItem.Color = ColorWheel.GetNextColor
            Next
        End If
    End Sub
    Private Sub ShowMeshProperties(ByVal sender As Object, ByVal e As EventArgs)
        Dim meshes As New List(Of AegisMesh)
        meshes.AddRange(New List(Of AegisMesh)(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Contact)))
        meshes.AddRange(New List(Of AegisMesh)(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Void)))
        Dim breakMeshes As New List(Of AegisMesh)(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.BreakMesh))
        meshes.AddRange(New List(Of AegisMesh)(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.BreakMesh)))
        meshes.AddRange(New List(Of AegisMesh)(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.StopeOutline)))
        meshes.AddRange(New List(Of AegisMesh)(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.Unspecified)))
        meshes.AddRange(New List(Of AegisMesh)(_global.ActiveProject.GetAllMeshesOfType(AegisMesh.MeshType.NotDirectlyReferenceable)))

        'Open a Mesh Properties form.
        Dim propertiesForm As Form = New MeshPropertiesForm(_global, _global.ActiveProject.GetAllMeshes, My.Resources.SELECT_MESH)
        propertiesForm.Show(Me)

    End Sub
    Private Sub BtnExportBlockModel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BtnExportBlockModel.Click
        ' Does nothing without a block model. An empty path, for example from a cancelled save
        ' dialog, skips writing.
        If (_global.ActiveProject.BlockModel Is Nothing = False) Then
            Dim filepath As String = Common.UserPrompts.SaveFileDialogPrompt(Nothing, My.Resources.DIALOG_SAVE_FILE_AS_TEXT, My.Resources.DIALOG_SAVE_FILE_AS_FILTER)
            If (String.IsNullOrEmpty(filepath) = False) Then
                Dim blockModelWriter As New UU_IO.BlockModelWriter(filepath, _global.ActiveProject.BlockModel)
                blockModelWriter.write()
            End If
        End If


    End Sub
    Private Sub AddRingEntity(ByVal sender As Object, ByVal e As EventArgs)
        ' Adds to the active ring set of the active scenario; this handler does no checks before
        ' calling the prompt.
        Call Aegis.UI.Dialogs.AddRingEntityToRingSetPrompt(_global.ActiveProject.ActiveScenario.ActiveRingSet, Me, _global)
    End Sub
    Private Sub ButtonX8_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonX8.Click
        Dim form As Form = New CopyRingPlanes(_global, True)
        form.Show(Me)
    End Sub

    Private Sub LaunchBuildLines_Click(ByVal sender As Object, ByVal e As EventArgs) Handles LaunchBuildLines.Click
        Dim form As Form = New BuildLines(_global)
        form.Show(Me)
    End Sub
    Private Sub ExtractSlotPattButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExtractSlotPattButton.Click
        Dim slotPattern As UUBase.Common.Core.SlotPattern = _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SlotParameters.SlotPattern
        ' Saves the selected ring's slot pattern into the slot pattern folder and stores the
        ' returned file name back on the pattern.
        slotPattern.FileName = UUBase.Common.Core.SlotSaveObjectFactory.SaveFileToFolder(slotPattern, ProjectConstants.SlotPatternPath, ProjectConstants.SlotPatternExtension, False)

    End Sub
    Private Sub ShowExportScenario(ByVal sender As Object, ByVal e As EventArgs)
        Dim form As Form = New ExportScenario(_global, _global.ActiveProject.ActiveScenario)
        form.Show(Me)
    End Sub
    Private Sub ImportScenarioButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ImportScenarioButton.Click
        Dim form As Form = New ImportScenario(_global)
        form.Show(Me)
    End Sub

    ''' <summary>Prints the rings that intersect boundaries of other rings in the active Scenario.</summary>
    Private Sub PrintRingIntersections(ByVal sender As Object, ByVal e As EventArgs)
        'begin output
        ReportRingIntersections()
    End Sub
    ''' <summary>
    ''' Guards run in order: project, scenario, active ring set, scenario ring sets, then rings in
    ''' the active set. The first failure writes its message to the output box and stops.
    ''' </summary>
    Private Sub ReportRingIntersections()
        OutputTextbox.Clear()
        If _global.ActiveProject Is Nothing Then
            OutputTextbox.Text = "No Active Project. Invalid Output."
            Exit Sub
        End If
        If _global.ActiveProject.ActiveScenario Is Nothing Then
            OutputTextbox.Text = "No Active Scenario. Invalid Output."
            Exit Sub
        End If
        If _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing Then
            OutputTextbox.Text = "No Active Ringset"
            Exit Sub
        End If
        Dim ringSets As List(Of RingSet) = _global.ActiveProject.ActiveScenario.RingSets.ToList
        If ringSets IsNot Nothing Then
            If ringSets.Count = 0 Then
                OutputTextbox.Text = "No Ringsets in Active Scenario. Invalid Output."
                Exit Sub
            End If
        Else
            'invalid results text
            OutputTextbox.Text = "No Ringsets in Active Scenario. Invalid Output."
            Exit Sub
        End If

        Dim activeRingSet As RingSet = _global.ActiveProject.ActiveScenario.ActiveRingSet
        If activeRingSet.RingEntities Is Nothing OrElse (activeRingSet.RingEntities.Count = 0) Then
            'No rings in Active Ringset
            OutputTextbox.Text = "No Rings in Active Ringset. Invalid Output."
            Exit Sub
        End If
        'ring sets excluding this one (for comparison) - only ones with ring entities
        Dim otherRingSets As New List(Of RingSet)
        ' Collects every ring set other than the active one that has at least one ring. The active
        ' ring set is excluded by reference.
        For Each candidate As RingSet In ringSets
            'do the comparison only if 1) the ring sets are not the same, 2) the ring set to be compared has rings
            If candidate IsNot activeRingSet AndAlso candidate.RingEntities IsNot Nothing AndAlso candidate.RingEntities.Count > 0 Then
                otherRingSets.Add(candidate)
            End If
        Next
        If otherRingSets.Count = 0 Then
            OutputTextbox.Text = "No Other Ringsets have Rings. No Valid Results."
            Exit Sub
        End If
        Dim report As New System.Text.StringBuilder
        ' Rings count as intersecting within 0.1; the report prints this value in metres.
        Dim tolerance As Double = 0.1
        For Each ring As RingEntity In activeRingSet.RingEntities
            Dim intersecting As New List(Of RingEntity)
            'check whether an intersection exists at all
            For Each otherRingSet As RingSet In otherRingSets
                ' GetIntersectingRings can throw when an other ring set has no reference line. The
                ' exception propagates out of the report unhandled.
                Dim found As List(Of RingEntity) = GetIntersectingRings(ring, otherRingSet, tolerance)
                If found IsNot Nothing AndAlso found.Count > 0 Then
                    intersecting.AddRange(found)
                End If
            Next
            ' Each ring gets a header line such as "Ring 5:". It is followed by one tab-indented
            ' "- RS 2 R 7" line per match, or a single no-intersection line.
            report.AppendFormat("Ring {0}: ", ring.Id).AppendLine()
            If intersecting.Count > 0 Then
                For Each intersectingRing As RingEntity In intersecting
                    report.AppendFormat("{0}- RS {1} R {2}", ChrW(9), intersectingRing.RingSet.ID, intersectingRing.Id).AppendLine()
                Next
            Else
                report.AppendFormat("{0}- No intersections within {1}m", ChrW(9), tolerance).AppendLine()
            End If
        Next
        OutputTextbox.Text = report.ToString
    End Sub
    ''' <summary>
    ''' Returns the list of ring entities that intersect the reference line of the input ring set within a set distance.
    ''' </summary>
    Private Function GetIntersectingRings(ByVal ring As RingEntity, ByVal otherSet As RingSet, ByVal tolerance As Double) As List(Of RingEntity)
        ' A Nothing ring, or an other set with no rings, returns Nothing instead of an empty list.
        ' Callers must check for Nothing.
        If ring Is Nothing Then
            Return Nothing
        End If
        If otherSet Is Nothing OrElse otherSet.RingEntities Is Nothing OrElse otherSet.RingEntities.Count = 0 Then
            Return Nothing
        End If
        If otherSet.ReferenceLine Is Nothing Then
            ' A missing reference line is thrown as an error rather than skipped, because no ring
            ' in that set can be tested without it.
            Throw New NullReferenceException(String.Format("Ring set {0} does not have a spatial reference line.", otherSet.ID))
        End If
        If tolerance < 0 Then
            Throw New ArgumentException("Tolerance must be zero or greater.")
        End If
        Dim result As New List(Of RingEntity)
        For Each other As RingEntity In otherSet.RingEntities
            Dim point As Point3 = otherSet.ReferenceLine.intersectionPoint(other.Ring.plane)
            If point IsNot Nothing AndAlso ring.Ring.plane.distanceTo(point) <= tolerance Then
                'This ring's plane intersects the other ring's reference line within the distance of the ring entity. 
                result.Add(other)
            End If
        Next
        Return result
    End Function
    Private Sub ButtonExEx_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonExEx.Click
        Dim builder As ExpansionExpressionBuilder = Nothing
        ' AndAlso short-circuits, so RingEntities(0) is read only after the scenario and ring set
        ' exist and the count is positive. With a ring available, the builder opens on the first
        ' ring; otherwise it opens without one.
        If _global.ActiveProject.ActiveScenario IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario.ActiveRingSet IsNot Nothing AndAlso _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities.Count > 0 AndAlso _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities(0) IsNot Nothing Then
            builder = New ExpansionExpressionBuilder(_global, _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities(0))
        Else
            builder = New ExpansionExpressionBuilder(_global)
        End If
        ' The builder is cast to Form so it can be shown as owned by this form.
        DirectCast(builder, Form).Show(Me)
    End Sub
End Class
