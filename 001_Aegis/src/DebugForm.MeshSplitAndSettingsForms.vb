' Adds debug-panel handlers to DebugForm that open diagnostic and settings dialogs, export every
' report of the active project, and run mesh operations that need the user to pick a mesh first.
' Those mesh tools all use one two-step pattern. A click handler clears the shared SelectMeshState
' singleton, sets its prompt and mesh count, and passes it to aqmv.SetState. It then subscribes a
' callback to aqmv.StateEnded, enables aqmw and hides this form. The callback shows the form
' again, unsubscribes itself and reads the selection from the same singleton. The ring-splitting
' callbacks cut a copy of the chosen mesh with every ring plane of the active ring set in turn,
' orienting each plane against its neighbouring ring first.
Imports UU_CAD
Imports calmeZo.Aegis.UI
Imports Newtonsoft.Json
Imports System.IO
Imports CalteNor
Imports UUBase.Common.Math.Geometry

Partial Public Class DebugForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' The dialog is opened modally and disposed explicitly afterwards, because a form shown with
    ''' ShowDialog is only hidden when it closes, not disposed.
    ''' </summary>
    Private Sub AegisVersionTestButton_Click(sender As Object, e As EventArgs) Handles UnitConversionTestButton.Click
        Dim F As New UnitConversionTest(_global)
        F.ShowDialog(Me)
        F.Dispose()
    End Sub

    Private Sub btn_split_mesh_form_Click(sender As Object, e As EventArgs)
        ' Reads ActiveProject.ActiveScenario directly, so a project with an active scenario must
        ' already be loaded when this runs.
        Dim F As New SplitMeshForm(_global, _global.ActiveProject.ActiveScenario)
        F.ShowDialog()
    End Sub

    Private Sub btn_export_all_reports_Click(sender As Object, e As EventArgs) Handles btn_export_all_reports.Click
        ' A null or empty folder path means the export is skipped, so nothing is written and no
        ' message is shown.
        Dim s As String = Common.UserPrompts.BrowseFolderDialogPrompt(Me, My.Resources.UI_Strings.str_Select_Folder_to_Export_to, String.Empty)
        Dim x As Boolean = String.IsNullOrEmpty(s)
        If x = False Then
            ' Only access and I/O failures are caught and reported; any other exception from the
            ' export propagates to the caller.
            Try
                ExportReportsController.ExportAllReports(_global.ActiveProject, s)

            Catch ex As UnauthorizedAccessException
                MessageBox.Show(Me, My.Resources.UI_Strings.str_Cannot_export_to_the_specified_path, My.Resources.UI_Strings.str_Unauthorized_Access)

            Catch ex As IO.IOException
                MessageBox.Show(Me, $"Cannot export to the specified file or folder. Please ensure that the file is not in use.{vbNewLine}{vbNewLine}{ex.Message}", My.Resources.UI_Strings.str_Table_Export_Error)

            End Try

        End If

    End Sub

    Private Sub ButtonDistanceBetween2PolylinesForm_Click(sender As Object, e As EventArgs)
        Dim form As New DistanceBetween2PolylinesForm(_global)
        form.ShowDialog(Me)
    End Sub

    Private Sub btn_cost_model_manager_Click(sender As Object, e As EventArgs)
        Dim form As New CostModelManager(_global)
        form.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Runs when the mesh-selection state ends; it keeps the original mesh and adds the cap
    ''' surfaces produced at each ring cut as separate sealer meshes.
    ''' </summary>
    Private Sub Original_StateEnded(ByVal a As UIState)
        If Not k.agb.awqb(10220) Then
            Exit Sub
        End If

        Me.Visible = True
        RemoveHandler aqmv.StateEnded, AddressOf Original_StateEnded

        ' Exactly one selected mesh is required; with zero or several it stops without changing
        ' the scene.
        Dim MeshSet As List(Of AegisMesh) = SelectMeshState.getInstance.SelectionSet

        If MeshSet.Count <> 1 Then
            Exit Sub
        End If

        Dim original As AegisMesh = MeshSet.First

        If original Is Nothing Then
            Exit Sub
        End If

        ' All cutting happens on a copy, so the original keeps its geometry and is only made
        ' transparent at the end.
        Dim mesh As New AegisMesh(original)

        Dim meshList As New List(Of CADMesh)
        Dim workingList As New List(Of CADMesh)
        Dim closed As New List(Of CADMesh)

        Dim SelectedRingSet = _global.ActiveProject.ActiveScenario.ActiveRingSet
        meshList.Add(mesh)

        ' Each ring plane cuts every piece left by the previous ring, and the pieces then replace
        ' meshList. If every cut yields two parts, three rings give 1, 2, 4 and then 8 pieces.
        For Each RingEntity As RingEntity In _global.ActiveProject.ActiveScenario.ActiveRingSet.RingEntities
            workingList = New List(Of CADMesh)
            Dim SplitPlane As Plane3
            SplitPlane = RingEntity.Ring.plane

            ' Assuming reversed flips what isFacing reports, a ring that has a successor ends up
            ' not facing it, and the last ring ends up facing its predecessor. Every plane
            ' therefore points the same way along the ring sequence.
            If RingsetActions.GetNextRing(SelectedRingSet, RingEntity) IsNot Nothing Then
                If SplitPlane.isFacing(RingsetActions.GetNextRing(SelectedRingSet, RingEntity).Ring.plane.arbitraryPoint) Then
                    SplitPlane = SplitPlane.reversed()
                End If
            ElseIf RingsetActions.GetPreviousRing(SelectedRingSet, RingEntity) IsNot Nothing AndAlso Not SplitPlane.isFacing(RingsetActions.GetPreviousRing(SelectedRingSet, RingEntity).Ring.plane.arbitraryPoint) Then
                SplitPlane = SplitPlane.reversed()
            End If

            For Each cadmesh In meshList
                Dim splitMeshes = cadmesh.SplitMesh(SplitPlane)
                workingList.AddRange(splitMeshes)
                ' Closers are taken from each piece for the same plane before meshList is
                ' replaced, and they accumulate in closed across all rings.
                closed.AddRange(cadmesh.GetClosers(SplitPlane))
            Next
            meshList = New List(Of CADMesh)(workingList)
        Next

        Dim i2 = 0

        Dim total_New_Sealers = New List(Of AegisMesh)

        meshList.Reverse()

        ' Each closer becomes a sealer named from the copy's Id and a running index. Three closers
        ' give indices 0, 1 and 2.
        For Each closer In closed
            Dim x = New AegisMesh(closer, String.Format(My.Resources.UI_Strings.str_Recess_Text, mesh.Id, i2), AegisMesh.MeshType.Unspecified)
            x.GroupName = My.Resources.UI_Strings.str_Sealer
            total_New_Sealers.Add(x)

            aqmw.CADMeshes.Add(x)

            i2 = i2 + 1
        Next
        ' The split pieces themselves are not added to the scene; only the sealers are, next to
        ' the now transparent original.
        original.SetMeshTransparency(True)

        Me.OutputTextbox.AppendText(My.Resources.UI_Strings.str_Finished)

    End Sub

    ''' <summary>
    ''' Replaces the selected mesh with the pieces obtained by cutting it at every ring plane, and
    ''' logs progress to OutputTextbox.
    ''' </summary>
    Private Sub DoSplitMesh(a As UIState)

        If k.agb.awqb(10224) Then
            Exit Sub
        End If

        Me.Visible = True
        RemoveHandler aqmv.StateEnded, AddressOf DoSplitMesh

        Dim SelectionSet2 = SelectMeshState.getInstance.SelectionSet


        If SelectionSet2.Count <> 1 Then
            Exit Sub
        End If

        ' The type check lets the implicit conversion on the next line succeed, and the early exit
        ' leaves the scene untouched.
        If Not TypeOf (SelectionSet2(0)) Is AegisMesh Then
            Exit Sub
        End If

        Dim original As AegisMesh = SelectionSet2(0)
        Dim mesh As New AegisMesh(original)

        Dim meshList As New List(Of CADMesh)
        Dim workingList As New List(Of CADMesh)

        Dim SelectedRingSet = _global.ActiveProject.ActiveScenario.ActiveRingSet
        meshList.Add(mesh)

        ' Assigning Text rather than appending clears any earlier log before slicing starts.
        OutputTextbox.Text = String.Format("Slicing Mesh: Mesh.Id {0}", mesh.Id)
        OutputTextbox.AppendText(Environment.NewLine)

        For Each RingEntity As RingEntity In SelectedRingSet.RingEntities
            workingList = New List(Of CADMesh)
            Dim SplitPlane As Plane3 = RingEntity.Ring.plane
            OutputTextbox.AppendText(String.Format("Slicing with Ring {0}", RingEntity.Id))
            OutputTextbox.AppendText(Environment.NewLine)

            'We need to figure out what plane is actually facing the previous plane 
            If RingsetActions.GetNextRing(SelectedRingSet, RingEntity) IsNot Nothing Then
                If SplitPlane.isFacing(RingsetActions.GetNextRing(SelectedRingSet, RingEntity).Ring.plane.arbitraryPoint) Then
                    SplitPlane = SplitPlane.reversed()
                End If
            ElseIf RingsetActions.GetPreviousRing(SelectedRingSet, RingEntity) IsNot Nothing AndAlso Not SplitPlane.isFacing(RingsetActions.GetPreviousRing(SelectedRingSet, RingEntity).Ring.plane.arbitraryPoint) Then
                SplitPlane = SplitPlane.reversed()
            End If

            ' Unlike the sealer variant, no closers are collected here; only the cut pieces are
            ' kept.
            For Each cadmesh In meshList
                Dim splitMeshes = cadmesh.SplitMesh(SplitPlane)
                workingList.AddRange(splitMeshes)
            Next

            OutputTextbox.AppendText($"Total Meshes: {workingList.Count}")
            OutputTextbox.AppendText(Environment.NewLine)
            meshList = New List(Of CADMesh)(workingList)
        Next

        ' The original is removed before its pieces are added, so the scene shows the pieces in
        ' its place.
        aqmw.CADMeshes.Remove(original)

        Dim i2 = 0

        For Each closer In meshList

            ' Every piece is shifted by 1e-7 along each axis. A vertex at (10, 0, 5) moves to
            ' (10.0000001, 0.0000001, 5.0000001).
            Dim translate = New Vector3(0.0000001, 0.0000001, 0.0000001)
            ' Pieces reuse the recess name text with the copy's Id and a running index, numbered
            ' from 0.
            Dim x = New AegisMesh(closer.translate(translate), String.Format(My.Resources.UI_Strings.str_Recess_Text, mesh.Id, i2), AegisMesh.MeshType.Unspecified)
            aqmw.CADMeshes.Add(x)


            i2 = i2 + 1
        Next

        OutputTextbox.AppendText(My.Resources.UI_Strings.str_Finished)
    End Sub

    Private Sub SplitMesh(ByVal sender As Object, ByVal e As EventArgs)
        Throw New ArgumentNullException("Choose a mesh to split first.", New Exception("User clicked split mesh without choosing a mesh to split first", New ArgumentOutOfRangeException("mesh")))
    End Sub

    ''' <summary>
    ''' Asks for exactly one mesh and waits for the selection state to end before showing its
    ''' wireframe properties.
    ''' </summary>
    Private Sub btn_wireframe_properties_Click(ByVal sender As Object, ByVal e As EventArgs)

        SelectMeshState.getInstance.SelectionSet.Clear()
        SelectMeshState.getInstance.Message = "Select Mesh"
        SelectMeshState.getInstance.DesiredNumberOfMeshes = 1
        aqmv.SetState(SelectMeshState.getInstance)

        AddHandler aqmv.StateEnded, AddressOf ShowWireframeProperties

        aqmw.Enabled = True
        Me.Visible = False

    End Sub

    Private Sub ShowWireframeProperties(a As UIState)

        Me.Visible = True
        ' Removing the handler first means each click opens the dialog at most once. Handlers
        ' added by repeated clicks would otherwise pile up and fire on later state ends.
        RemoveHandler aqmv.StateEnded, AddressOf ShowWireframeProperties

        Dim SelectionSet2 = SelectMeshState.getInstance.SelectionSet

        If SelectionSet2.Count <> 1 OrElse Not TypeOf (SelectionSet2(0)) Is AegisMesh Then
            Exit Sub
        End If

        Dim selectedMesh As AegisMesh = SelectionSet2(0)

        ' The Using block disposes the modal dialog when it closes.
        Using form As New WireframeProperties7(_global, selectedMesh, "Wireframe Properties")
            form.ShowDialog()
        End Using

    End Sub

    Private Sub btn_hole_angles_Click(sender As Object, e As EventArgs)

        If Not k.agb.awqb(10228) Then
            Exit Sub
        End If

        ' Every link of the chain up to the selected hole is checked, so missing data simply
        ' produces no output.
        If _global Is Nothing OrElse _global.ActiveProject Is Nothing OrElse _global.ActiveProject.ActiveScenario Is Nothing Then
            Exit Sub
        End If

        If _global.ActiveProject.ActiveScenario.ActiveRingSet Is Nothing OrElse _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing Is Nothing OrElse _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SelectedHole Is Nothing Then
            Exit Sub
        End If

        Dim tiltAngle As Double = UUBase.Common.Core.HoleExtensions.CalculateTiltAngle(_global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SelectedHole)
        ' The two reference planes pair the Down vector with East and with North. The hole
        ' direction is measured against each of them and against the selected ring's own plane.
        Dim eastPlane As New Plane3(Point3.Origin, Vector3.Down, Vector3.East)
        Dim northPlane As New Plane3(Point3.Origin, Vector3.Down, Vector3.North)
        Dim eastAngle As Double = UUBase.AngleBetween.Vector_Plane(_global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SelectedHole.Direction, eastPlane)
        Dim northAngle As Double = UUBase.AngleBetween.Vector_Plane(_global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SelectedHole.Direction, northPlane)
        Dim ringAngle As Double = UUBase.AngleBetween.Vector_Plane(_global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SelectedHole.Direction, _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.getPlane())
        Dim holeId As String = _global.ActiveProject.ActiveScenario.ActiveRingSet.SelectedRing.SelectedHole.Id

        ' Text is appended with a leading newline, so repeated clicks add to the log. Angles
        ' arrive in radians and are converted before formatting; 0.5 rad is about 28.65 degrees.
        OutputTextbox.Text &= String.Format("{0}Hole {1} angle to east plane: {2}{3}", Environment.NewLine, holeId, UUBase.Extensions.DoubleExtensions.FormatDecimal(UUBase.Common.Math.Angles.Radians2Degrees(eastAngle), 2, True), " deg")
        OutputTextbox.Text &= String.Format("{0}Hole {1} angle to north plane: {2}{3}", Environment.NewLine, holeId, UUBase.Extensions.DoubleExtensions.FormatDecimal(UUBase.Common.Math.Angles.Radians2Degrees(northAngle), 2, True), " deg")
        OutputTextbox.Text &= String.Format("{0}Hole {1} angle to ring plane: {2}{3}", Environment.NewLine, holeId, UUBase.Extensions.DoubleExtensions.FormatDecimal(UUBase.Common.Math.Angles.Radians2Degrees(ringAngle), 2, True), " deg")
        OutputTextbox.Text &= String.Format("{0}Hole {1} tilt angle: {2}{3}", Environment.NewLine, holeId, UUBase.Extensions.DoubleExtensions.FormatDecimal(UUBase.Common.Math.Angles.Radians2Degrees(tiltAngle), 2, True), " deg")

    End Sub

    Private Sub btn_grid_settings_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_ring_view_grid_settings.Click
    End Sub

    Private Sub btn_plan_view_grid_settings_Click(sender As Object, e As EventArgs) Handles btn_plan_view_grid_settings.Click
        ' The form is modeless and receives the plan-view grid settings object of the active ring
        ' set.
        Dim form As New OriginGridSettingsForm(_global, _global.ActiveProject.ActiveScenario.ActiveRingSet.DisplaySettings.PlanViewDisplaySettings.GridDisplaySettings)
        form.Show(Me)
    End Sub

    Private Sub btn_Active_hole_adjustment_Click(sender As Object, e As EventArgs)
        Dim form As New ActiveObjectProperties(_global)
        form.Show(Me)
    End Sub

    Private Sub btn_Automatic_settings_Click(sender As Object, e As EventArgs)
        ' Also modeless, it receives the project's automatic-behaviour settings object.
        Dim form As New AutomaticBehaviorSettingsForm(_global, _global.ActiveProject.DisplaySettings.AutomaticBehaviorSettings)
        form.Show(Me)
    End Sub

    ''' <summary>
    ''' Uses the same selection pattern; the callback reorients the chosen mesh's normals outwards.
    ''' </summary>
    Private Sub btn_repair_normals_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonRepairNormals.Click

        SelectMeshState.getInstance.SelectionSet.Clear()
        SelectMeshState.getInstance.Message = My.Resources.UI_Strings.str_Select_Mesh_to_repair_normals
        SelectMeshState.getInstance.DesiredNumberOfMeshes = 1
        aqmv.SetState(SelectMeshState.getInstance)

        AddHandler aqmv.StateEnded, AddressOf UnweldMesh

        aqmw.Enabled = True
        Me.Visible = False

    End Sub

    Private Sub UnweldMesh(a As UIState)

        Me.Visible = True
        RemoveHandler aqmv.StateEnded, AddressOf UnweldMesh

        Dim SelectionSet2 = SelectMeshState.getInstance.SelectionSet

        ' Any CADMesh is accepted here, not only AegisMesh.
        If SelectionSet2.Count <> 1 OrElse Not TypeOf (SelectionSet2(0)) Is UU_CAD.CADMesh Then
            Exit Sub
        End If

        Dim Mesh As UU_CAD.CADMesh = SelectionSet2(0)

        'Seems to be a pointer issue so remove/add 
        _global.ActiveProject.CADMeshes.Remove(Mesh)
        ' The Finally puts the mesh back in the project even if reorienting throws. The exception
        ' is shown to the user.
        Try
            Mesh.OrientNormalsOutwards()
            Return
        Catch ex As Exception
            MessageBox.Show(Me, $"Could not reorient the mesh normals.{vbNewLine}{vbNewLine}{ex.Message}")
            Return
        Finally
            _global.ActiveProject.CADMeshes.Add(Mesh)

        End Try

    End Sub

    ''' <summary>
    ''' DesiredNumberOfMeshes is not set here, so whatever value an earlier tool left on the shared
    ''' SelectMeshState still applies.
    ''' </summary>
    Private Sub btn_weld_Click(ByVal sender As Object, ByVal e As EventArgs) Handles WeldMeshButton.Click

        SelectMeshState.getInstance.SelectionSet.Clear()
        SelectMeshState.getInstance.Message = My.Resources.UI_Strings.str_Select_Mesh_to_weld
        aqmv.SetState(SelectMeshState.getInstance)

        AddHandler aqmv.StateEnded, AddressOf WeldMesh

        aqmw.Enabled = True
        Me.Visible = False
    End Sub

    Private Sub WeldMesh(a As UIState)

        If k.agb.awqb(10232) Then
            Exit Sub
        End If

        Me.Visible = True
        RemoveHandler aqmv.StateEnded, AddressOf WeldMesh

        Dim SelectionSet2 = SelectMeshState.getInstance.SelectionSet

        ' Each selected mesh is welded on its own. A failure on one is reported, that mesh is
        ' re-added, and the loop moves on to the rest.
        For Each Mesh As AegisMesh In SelectionSet2
            If TypeOf (Mesh) Is UU_CAD.CADMesh Then
                Dim cadmesh As UU_CAD.CADMesh = Mesh

                'Seems to be a pointer issue so remove/add 
                _global.ActiveProject.CADMeshes.Remove(cadmesh)
                ' As with normal repair, the mesh goes back into the project whether Weld succeeds
                ' or throws, and errors are reported.
                Try
                    cadmesh.Weld()
                Catch ex As Exception
                    MessageBox.Show(Me, $"Could not weld the mesh.{vbNewLine}{vbNewLine}{ex.Message}")
                Finally
                    _global.ActiveProject.CADMeshes.Add(cadmesh)
                End Try

            End If
        Next


    End Sub
End Class
