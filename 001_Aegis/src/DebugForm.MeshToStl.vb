' Runs debug tools from this form: picking meshes in the viewport and merging them, importing a
' Datamine strings file as a ring set, and importing DXF entities as paths and meshes. Each
' picking button sets up the shared SelectMeshState singleton (clears the selection, sets the
' prompt and the number of meshes), passes it to mStateManager, attaches a StateEnded handler,
' enables the viewport and hides the form. That handler shows the form again, removes itself and
' reads the same singleton's SelectionSet, so the singleton is the only channel between a button
' and its handler. The import buttons do not use the state manager; they write straight into the
' active project.
Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Controls
Imports Aegis.Common
Imports UU_CAD
Imports UU_IO
Imports UU_IO.Datamine
Imports UU_IO.Datamine.Readers
Imports UU_IO.VectorDrawReader
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Partial Public Class DebugForm
    Inherits ChildFormSuperClass

    ''' <summary>
    ''' Raises StateEnded when a picking state finishes. Each handler here removes itself when it is
    ''' done; a handler left attached would run again on the next state end.
    ''' </summary>
    Private mStateManager As StateManager
    ''' <summary>
    ''' Enabled before the form hides so that picks reach the viewport; the two check boxes also
    ''' write their display options to it.
    ''' </summary>
    Private mCadViewportControl As CADViewportControl
    ''' <summary>
    ''' Holds the first mesh picked in the two-pick sequence of processMeshToSTL. Nothing means the
    ''' next StateEnded is the first pick.
    ''' </summary>
    Private mCollarMesh As CADMesh

    ''' <summary>
    ''' StateEnded handler that opens the triangles form only when the pick is exactly one
    ''' AegisMesh; otherwise it returns with the form visible and nothing opened.
    ''' </summary>
    Private Sub launchTrianglesForm(ByVal a As UIState)

        Visible = True

        RemoveHandler mStateManager.StateEnded, AddressOf launchTrianglesForm

        Dim selection = SelectMeshState.getInstance.SelectionSet

        ' OrElse short-circuits, so selection(0) is read only when there is exactly one item.
        If (selection.Count <> 1) OrElse (TypeOf selection(0) Is AegisMesh = False) Then
            Return
        End If

        Dim selectedMesh = DirectCast(selection(0), AegisMesh)

        ' Using disposes the modal form after the user closes it.
        Using frm As New TrianglesAndPointsForm(Me._global, selectedMesh)
            frm.ShowDialog()

        End Using
    End Sub

    Private Sub okButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles okButton.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' RingsButton_Click treats a Nothing result as no file chosen. The filter text is completed
    ''' with the project's Datamine mesh extension.
    ''' </summary>
    Private Function ChooseDmFile() As String
        Return UserPrompts.OpenFileDialogPrompt(Me, My.Resources.str_DataminePathsFileName, String.Format(My.Resources.str_DataminePathsFilter, ProjectConstants.Mesh_DatamineFileExtension))
    End Function

    ''' <summary>
    ''' Sets up a two-mesh pick whose handler, onFinish, only reports when fewer than two meshes
    ''' were picked; no mesh is changed.
    ''' </summary>
    Private Sub MeshTurnintoStlButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        SelectMeshState.getInstance.SelectionSet.Clear()
        SelectMeshState.getInstance.Message = My.Resources.str_ChooseTwoMeshes
        SelectMeshState.getInstance.DesiredNumberOfMeshes = 2

        mStateManager.SetState(SelectMeshState.getInstance)
        ' onFinish removes this handler again when the pick ends.
        AddHandler mStateManager.StateEnded, AddressOf onFinish

        mCadViewportControl.Enabled = True
        Visible = False
    End Sub


    ''' <summary>
    ''' Merges the picked meshes into one project mesh. It first tries FaceMerge on the first two
    ''' picks; if that returns Nothing, it combines the whole selection and removes duplicate
    ''' points. Either result is wrapped in an AegisMesh with the first pick's colour and processed.
    ''' The originals are removed only after the processed mesh has been added, so any failure
    ''' leaves the project as it was.
    ''' </summary>
    Private Sub ProcessState(ByVal a As UIState)

        Visible = True
        RemoveHandler mStateManager.StateEnded, AddressOf ProcessState

        Dim objects = SelectMeshState.getInstance.SelectionSet
        ' With fewer than two picks the message replaces the output text and the method stops.
        If objects.Count < 2 Then
            OutputTextbox.Text = My.Resources.str_NotEnoughMeshesSelected
            Return
        End If

        OutputTextbox.Text = My.Resources.str_RunningMesh

        ' Lets the text box repaint before the merge runs on the UI thread.
        Application.DoEvents()

        ' DirectCast throws if either of the first two picks is not a Mesh.
        Dim mergedMesh = Mesh.FaceMerge(DirectCast(objects(0), Mesh), DirectCast(objects(1), Mesh))

        If mergedMesh Is Nothing Then

            OutputTextbox.Text &= String.Format(My.Resources.str_RunningMeshFail, Environment.NewLine)

            Application.DoEvents()

            ' The fallback uses every picked mesh, not only the first two.
            Dim temp = Mesh.CombineMeshes(objects)
            temp = DirectCast(temp, Mesh).withDuplicatePointsRemoved
            Dim meshComb As New AegisMesh(temp, objects(0).Color, My.Resources.str_MeshProperty_CadMeshDouble, "", AegisMesh.MeshType.Unspecified)

            ' Process may return Nothing. The result is reassigned so that the check below catches
            ' that case.
            meshComb = meshComb.Process

            If meshComb Is Nothing Then

                OutputTextbox.Text &= String.Format(My.Resources.str_ProcessMeshFail, Environment.NewLine)
                ' Returning here skips the ready message and keeps the original meshes in the
                ' project.
                Return

            End If

            _global.ActiveProject.CADMeshes.Add(meshComb)

            ' The combined mesh is already in the project, so removing the sources cannot leave it
            ' with no mesh.
            For Each o As CADMesh In objects
                _global.ActiveProject.CADMeshes.Remove(o)
            Next
        Else

            OutputTextbox.Text &= String.Format(My.Resources.str_RunningMeshSuccess, Environment.NewLine)

            Application.DoEvents()

            Dim newMesh As New AegisMesh(mergedMesh, objects(0).Color, My.Resources.str_MeshProperty_CadMeshDouble, "", AegisMesh.MeshType.Unspecified)

            ' Same Nothing check as the fallback path: on failure nothing is added or removed.
            newMesh = newMesh.Process

            If newMesh Is Nothing Then

                OutputTextbox.Text &= String.Format(My.Resources.str_ProcessMeshFail, Environment.NewLine)
                Return

            End If

            _global.ActiveProject.CADMeshes.Add(newMesh)

            For Each o As CADMesh In objects
                _global.ActiveProject.CADMeshes.Remove(o)
            Next

        End If


        ' Reached only after a new mesh has replaced the picked ones.
        OutputTextbox.Text &= String.Format(My.Resources.str_ReadyForInstructions, Environment.NewLine)


    End Sub

    ''' <summary>
    ''' Handler for the Button3 pick. It shows the form, removes itself and only reports a short
    ''' selection.
    ''' </summary>
    Private Sub onFinish(ByVal a As UIState)

        Visible = True
        RemoveHandler mStateManager.StateEnded, AddressOf onFinish

        If SelectMeshState.getInstance.SelectionSet.Count < 2 Then
            OutputTextbox.Text = My.Resources.str_NotEnoughMeshesSelected
        End If

    End Sub

    ''' <summary>
    ''' Same setup as Button3, but the result goes to ProcessState, which does the merge.
    ''' </summary>
    Private Sub ComplexMeshButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        SelectMeshState.getInstance.SelectionSet.Clear()
        SelectMeshState.getInstance.Message = My.Resources.str_ChooseTwoMeshesForComplex
        SelectMeshState.getInstance.DesiredNumberOfMeshes = 2

        mStateManager.SetState(SelectMeshState.getInstance)
        AddHandler mStateManager.StateEnded, AddressOf ProcessState

        mCadViewportControl.Enabled = True
        Visible = False

    End Sub

    ''' <summary>
    ''' Display toggles write straight to the viewport and keep no state of their own.
    ''' </summary>
    Private Sub surfaceChanged(ByVal sender As Object, ByVal e As EventArgs) Handles surfaceCheckBox.CheckedChanged
        mCadViewportControl.DrawSurface = surfaceCheckBox.Checked
    End Sub

    Private Sub backFaceChanged(ByVal sender As Object, ByVal e As EventArgs) Handles backFaceCheckBox.CheckedChanged
        mCadViewportControl.ShowBackfaceAsGray = backFaceCheckBox.Checked
    End Sub

    ''' <summary>
    ''' Imports a Datamine strings file as a new ring set in the active scenario. Each string
    ''' becomes a straight hole from its first to its last point and may get one charge. Holes are
    ''' grouped into rings by their segment value.
    ''' </summary>
    Private Sub RingsButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ringsButton.Click
        ' LoadingParameters is required because its explosive is given to every charge.
        If _global.ActiveProject.LoadingParameters Is Nothing Then
            MessageBox.Show(Me, My.Resources.str_SelectTcTypeFirst)
            Return
        End If

        Dim selectedExplosive = _global.ActiveProject.LoadingParameters.Explosive

        Dim fileName = ChooseDmFile()

        If fileName Is Nothing Then
            Return
        End If

        Dim reader As New StringReader(fileName)
        ' The order here fixes the indices used below: 0 is the segment number, 1 and 2 are the
        ' charge top and bottom positions along the hole, and 3 is the hole diameter.
        reader.PerStringAttributes = {My.Resources.str_RingSetSuffix, My.Resources.str_RingSetLayer, My.Resources.UI_Strings.str_Depth, My.Resources.str_HoleDiameter}

        reader.Read()

        Dim holes As New Dictionary(Of Integer, List(Of Hole))
        For i = 0 To reader.StringsAndAttributes.Count - 1
            Dim object_pl = reader.StringsAndAttributes(i)
            ' CInt rounds the value, so strings whose segment values round to the same integer
            ' share one ring.
            Dim segment = CInt(object_pl.Item2(0))
            ' The diameter is halved here and divided by 1000 when passed on. For example, 102
            ' gives a radius of 51, passed as 0.051.
            Dim radius = object_pl.Item2(3) / 2
            ' Holes are named by their string index i, so names follow file order. Points between
            ' the first and last are not used.
            Dim newHole = UUBase.Common.Core.HoleFactory.NewStraightHole(String.Format(My.Resources.str_Row, i.ToString), object_pl.Item1.points(0), object_pl.Item1.points(object_pl.Item1.points.Count - 1), radius / 1000, False)

            Dim chargeTop = newHole.getPointInHole(object_pl.Item2(1))
            Dim chargeBottom = newHole.getPointInHole(object_pl.Item2(2))
            ' The charge ends are turned into offsets along the hole, and the polyline between
            ' them is cloned as the charge path.
            Dim chargeTopOffset = newHole.getProjectionComponent(chargeTop)
            Dim chargeBottomOffset = newHole.getProjectionComponent(chargeBottom)

            Dim chargeSection = newHole.Polyline.CloneSection(chargeTopOffset, chargeBottomOffset)
            Dim newCharge As New Charge(chargeSection, selectedExplosive, radius / 1000)

            ' Charges of length 0.001 or less are dropped; the hole is still kept without one.
            If newCharge.length > 0.001 Then
                newHole.addCharge(newCharge)
            End If

            If holes.ContainsKey(segment) = False Then
                holes.Add(segment, New List(Of Hole))
            End If

            holes(segment).Add(newHole)
        Next

        ' The drill is taken from the scenario's active ring set, so one must exist. The ring set
        ' has no path.
        Dim r As New RingSet(My.Resources.UI_Strings.str_RingSet, RingSet.SourceType.Imported, fileName, CType(Nothing, AegisPath), _global.ActiveProject.ActiveScenario.ActiveRingSet.Drill)

        For Each segment In holes
            Dim newRing As New Ring(String.Format(My.Resources.str_Segment, segment.Key.ToString))
            For Each h In segment.Value
                newRing.Holes.Add(h)
            Next
            ' The plane is fitted to all collars and toes of this ring's holes.
            newRing.plane = getPlane3For(segment.Value)
            r.RingEntities.Add(New RingEntity(newRing))
        Next

        _global.ActiveProject.ActiveScenario.RingSets.Add(r)

    End Sub


    ''' <summary>
    ''' Fits a plane by brute force. It tries every ordered triple of distinct points from the
    ''' collars and toes, scores each plane by the sum of squared distances of the remaining points,
    ''' and keeps the lowest score. For example, 3 holes give 6 points, so 6·5·4 = 120 planes, each
    ''' scored against 3 points. With 0 or 1 hole there is no triple, and the result is Nothing.
    ''' </summary>
    Private Function getPlane3For(ByVal a As IEnumerable(Of Hole)) As Plane3
        Dim l As New List(Of Point3)
        For Each h In a
            l.Add(h.Toe)
            l.Add(h.Collar)
        Next

        Dim bestFit As Plane3 = Nothing
        Dim sda = Double.PositiveInfinity
        For Each p0 In l
            For Each p1 In l
                ' IsNot compares references, so two separate Point3 objects at the same position
                ' still count as different points.
                If p1 IsNot p0 Then
                    For Each p2 In l
                        If p2 IsNot p1 AndAlso p2 IsNot p0 Then
                            Dim p = New Plane3(p0, p1, p2)
                            Dim sd As Double = 0
                            For Each po In l
                                If po IsNot p0 AndAlso po IsNot p1 AndAlso po IsNot p2 Then
                                    sd += p.distanceTo(po) ^ 2
                                End If
                            Next
                            If sd < sda Then
                                sda = sd
                                bestFit = p
                                ' A score below 1e-9 counts as an exact fit; that plane is
                                ' returned and the remaining triples are skipped.
                                If sd < 0.000000001 Then
                                    Return p
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        Next

        Return bestFit

    End Function

    'Make primitives.
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click

        ' The dialog is declared outside the Try so that Finally disposes it even when an
        ' exception, such as the colour parse error, leaves the method.
        Dim openFileDialog1 As System.Windows.Forms.OpenFileDialog = Nothing

        Try
            openFileDialog1 = New System.Windows.Forms.OpenFileDialog()

            openFileDialog1.Multiselect = False
            openFileDialog1.Filter = My.Resources.str_VectorDrawFileFilter
            openFileDialog1.CheckFileExists = True
            openFileDialog1.CheckPathExists = True
            openFileDialog1.Title = My.Resources.str_ChooseADxfFile


            ' The question is asked before the file dialog. Yes skips polylines in the loop below;
            ' meshes are always imported.
            Dim result = MessageBox.Show(Me, My.Resources.str_DebugDxfDoMergeQuery, My.Resources.UI_Strings.str_Aegis, MessageBoxButtons.YesNo)
            Dim doMerge As Boolean = result = DialogResult.Yes

            Dim tempResult = openFileDialog1.ShowDialog()

            If tempResult = Windows.Forms.DialogResult.OK Then

                Dim reader = New VectorDrawReader(openFileDialog1.FileName)
                reader.read()
                OutputTextbox.Text = reader.ToString
                Dim d = reader.Document

                If d IsNot Nothing AndAlso d.Model IsNot Nothing Then


                    If d.Model.Entities IsNot Nothing Then

                        Dim entities = d.Model.Entities.Items

                        ' Counts every entity, including those that are skipped, so each name
                        ' suffix is the entity's position. It is formatted to six digits, so 42
                        ' becomes 000042.
                        Dim virtualPoint As Integer = 0

                        For Each ent In entities

                            ' These defaults stay when the layer lookup or the colour resolution
                            ' below does not apply.
                            Dim layerName As String = My.Resources.str_Erroneous
                            Dim entityColor As Color = Drawing.Color.Blue
                            Dim entColour = ent.PenColor

                            If d.Layers IsNot Nothing Then
                                If d.Layers.Items.ContainsKey(ent.LayerHandle) Then
                                    Dim layer = d.Layers.Items(ent.LayerHandle)
                                    If layer.Name IsNot Nothing Then
                                        layerName = layer.Name
                                    End If

                                    ' A missing or by-layer pen colour takes the layer's colour
                                    ' when the layer has one.
                                    If (entColour Is Nothing) OrElse (entColour = My.Resources.str_ByLayer) Then
                                        If layer.Color IsNot Nothing Then
                                            entColour = layer.Color.Value
                                        End If
                                    End If
                                End If
                            End If


                            If entColour IsNot Nothing Then
                                Dim intColour As Integer = -1

                                Select Case entColour

                                    Case My.Resources.str_ForegroundColour

                                        ' The foreground index is used only when it falls inside
                                        ' the palette; otherwise the colour stays blue.
                                        If d.Palette IsNot Nothing AndAlso ent.Foreground >= 0 AndAlso ent.Foreground < d.Palette.Items.Count Then

                                            entityColor = d.Palette.Items(ent.Foreground)
                                        End If

                                    Case Else

                                        ' A value of the form prefix(r,g,b) splits on the
                                        ' parentheses and commas into the prefix, r, g, b and an
                                        ' empty tail, so indices 1 to 3 hold the components. A
                                        ' failed TryParse leaves that component at 0.
                                        If (entColour.StartsWith(My.Resources.str_RgbStr) And entColour.EndsWith(My.Resources.str_BracketClose)) Then

                                            Dim splitColours = entColour.Split("("c, ")"c, ","c)
                                            Dim RGBs(2) As Integer

                                            For colourI = 0 To 2
                                                Integer.TryParse(splitColours(colourI + 1), RGBs(colourI))
                                            Next

                                            entityColor = Drawing.Color.FromArgb(255, RGBs(0), RGBs(1), RGBs(2))

                                        ElseIf d.Palette IsNot Nothing _
                                                AndAlso Integer.TryParse(entColour, intColour) _
                                                AndAlso intColour >= 0 AndAlso intColour < d.Palette.Items.Count Then

                                            ' A plain integer inside the palette range is used as
                                            ' a palette index.
                                            entityColor = d.Palette.Items(intColour)

                                        Else

                                            ' Any other value ends the whole import. Entities
                                            ' added earlier in the loop stay in the project.
                                            Throw New Exception(My.Resources.str_ColourParseError)

                                        End If

                                End Select

                            End If

                            ' Only polyfaces and polylines are imported. Other entity types only
                            ' advance the counter.
                            If TypeOf ent IsNot VdPolyface Then
                                If TypeOf ent Is VdPolyline AndAlso Not doMerge Then

                                    Dim ci = CType(ent, VdPolyline)
                                    ' A set Flag closes the path by adding the first point again
                                    ' to the read entity's own point list.
                                    If ci.Flag Then

                                        ci.Points.Add(ci.Points(0))
                                    End If
                                    ' A path needs at least two points.
                                    If Not (ci.Points Is Nothing) AndAlso ci.Points.Count > 1 Then
                                        _global.ActiveProject.CADPaths.Add(New AegisPath(ci.Points, entityColor, String.Format(My.Resources.str_EntNumbered, layerName, virtualPoint.ToString("000000")), openFileDialog1.FileName))
                                    End If
                                End If

                            Else

                                Dim meshEnt = DirectCast(ent, VdPolyface)

                                ' Polyface meshes take the resolved colour and layer name, with
                                ' the file name stored alongside.
                                Dim newCadMesh As New AegisMesh(meshEnt.Mesh, entityColor, layerName, openFileDialog1.FileName, AegisMesh.MeshType.Unspecified)
                                _global.ActiveProject.CADMeshes.Add(newCadMesh)

                            End If
                            virtualPoint += 1
                        Next
                    End If
                End If
            End If

        Finally

            If Not (openFileDialog1 Is Nothing) Then
                openFileDialog1.Dispose()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Starts the two-pick sequence. Clearing mCollarMesh makes the first StateEnded count as the
    ''' first pick.
    ''' </summary>
    Private Sub ComplexMeshSTLButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button6.Click
        SelectMeshState.getInstance.SelectionSet.Clear()
        SelectMeshState.getInstance.Message = My.Resources.str_ChooseMultipleMeshes
        SelectMeshState.getInstance.DesiredNumberOfMeshes = 1

        mStateManager.SetState(SelectMeshState.getInstance)
        AddHandler mStateManager.StateEnded, AddressOf processMeshToSTL

        mCadViewportControl.Enabled = True
        Visible = False

        mCollarMesh = Nothing
    End Sub

    ''' <summary>
    ''' The handler stays attached across both picks. The first state end stores the pick and
    ''' restarts the same state with a new prompt. The second removes the handler, shows the form,
    ''' reports that it finished and clears mCollarMesh. An empty pick at either step stops the
    ''' sequence and removes the handler.
    ''' </summary>
    Private Sub processMeshToSTL(ByVal a As UIState)

        ' This path keeps any stored first pick; the next click on Button6 resets it.
        If SelectMeshState.getInstance.SelectionSet.Count = 0 Then
            MyBase.Show()
            OutputTextbox.Text = My.Resources.str_NoMeshSelected
            RemoveHandler mStateManager.StateEnded, AddressOf processMeshToSTL
            Return
        End If

        If mCollarMesh Is Nothing Then
            mCollarMesh = SelectMeshState.getInstance.SelectionSet(0)
            SelectMeshState.getInstance.SelectionSet.Clear()
            SelectMeshState.getInstance.Message = My.Resources.str_ChooseTheRing
            SelectMeshState.getInstance.DesiredNumberOfMeshes = 1

            ' The handler is still attached, so this state's end calls this method again to take
            ' the second pick.
            mStateManager.SetState(SelectMeshState.getInstance)
        Else
            RemoveHandler mStateManager.StateEnded, AddressOf processMeshToSTL
            Visible = True

            OutputTextbox.Text = My.Resources.str_MeshToStlFinished
            Application.DoEvents()
            mCollarMesh = Nothing
        End If
    End Sub

End Class
