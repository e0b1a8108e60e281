' Lets the user pick meshes in the active viewport, cleans the picked meshes when the state ends,
' and reports combined totals in a toast. beginState dims every project mesh, clears the selection
' and hooks the viewport's selection and mouse events. Each single-entity pick toggles the mesh in
' SelectionSet and sets its brightness to match, and a right click calls finishState. endState
' runs Clean on each picked mesh, sums the results into one message, restores normal brightness
' and unhooks both handlers. One shared instance comes from getInstance, so SelectionSet and the
' toast outlive a single activation.
Imports UU_CAD

Public Class MeshCleanState
    Inherits UIState

#Region "Singleton instance"
    Private Shared mInstance As MeshCleanState

    ''' <summary>
    ''' Creates the instance on first call without locking; later calls reuse it.
    ''' </summary>
    Public Shared Function getInstance() As MeshCleanState
        If mInstance Is Nothing Then
            mInstance = New MeshCleanState
        End If
        Return mInstance
    End Function
#End Region

    ''' <summary>
    ''' Kept between runs so a later clean reuses this notification through ShowNew instead of
    ''' building another.
    ''' </summary>
    Private mToast As AegisToastNotification

#Region "Properties"
    Public Property SelectionSet As New List(Of AegisMesh)

#End Region

    Public Overrides Sub beginState()
        ' Removing before the add below leaves exactly one subscription even if beginState runs
        ' twice without endState.
        RemoveHandler ActiveViewport.SelectionChanged, AddressOf vp_SelectionChanged
        ActiveViewport.DiableContextmenu()
        AddHandler ActiveViewport.MouseClick, AddressOf vp_MouseClick
        Me.SelectionSet.Clear()
        ActiveViewport.SelectionMode = True
        ActiveViewport.showHint(String.Format(My.Resources.UI_Strings.str_Select_meshes_to_Clean_Right_Click, Environment.NewLine), Nothing, My.Resources.info_24x24, 92)
        AddHandler ActiveViewport.SelectionChanged, AddressOf vp_SelectionChanged

        ' Every mesh starts dark so that picked meshes, set bright below, stand out.
        For Each m In GlobalSettings.ActiveProject.CADMeshes
            m.brightness = Intensity.Dark
        Next
    End Sub

    Private Sub vp_MouseClick(sender As Object, e As MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            finishState()
        End If
    End Sub

    Private Sub vp_SelectionChanged(sender As Object, e As UU_CAD.CADViewportControl.SelectionChangedEventArgs)
        Dim cadEntities As List(Of UU_CAD.ICADEntity) = ActiveViewport.SelectedCADEntities()

        ' A right-button pick changes nothing in SelectionSet but is still deselected; an empty
        ' selection does nothing.
        If cadEntities.Count = 1 Then
            If TypeOf (cadEntities(0)) Is AegisMesh AndAlso
               Not e.MousePressed = Windows.Forms.MouseButtons.Right Then
                Dim mesh As AegisMesh = CType(cadEntities(0), AegisMesh)

                If Me.SelectionSet.Contains(mesh) Then
                    'Mesh already selected - Deselect
                    Me.SelectionSet.Remove(mesh)
                    mesh.brightness = Intensity.Dark
                Else
                    'Mesh not selected - Select
                    Me.SelectionSet.Add(mesh)
                    mesh.brightness = Intensity.bright
                End If
            End If
            ' The viewport keeps no selection, so SelectionSet alone records which meshes are
            ' picked.
            ActiveViewport.deSelect(cadEntities(0))
        ElseIf cadEntities.Count > 1 Then
            ' More than one selected entity at once is treated as an error.
            Throw New Exception(My.Resources.UI_Strings.Str_expected_1_entity_exception)
        End If
    End Sub

    Public Overrides Sub endState()
        ' Iterate through meshes
        If Me.SelectionSet.Count > 0 Then
            Dim numTrianglesRemoved As Integer = 0
            Dim numVerticesRemoved As Integer = 0
            Dim numFixedNormals As Integer = 0
            Dim numFlippedNormals As Integer = 0
            Dim px As System.Drawing.Bitmap
            For Each e In Me.SelectionSet
                If TypeOf (e) Is CADMesh Then
                    Dim mesh As CADMesh = e
                    Dim results As CADMesh.CleaningResults = Nothing
                    ' The mesh is out of the project list while Clean runs and goes back in the
                    ' Finally block, even if Clean throws.
                    GlobalSettings.ActiveProject.CADMeshes.Remove(mesh)
                    Try
                        results = mesh.Clean()
                    Catch ex As Exception
                        'Ignore
                    Finally
                        GlobalSettings.ActiveProject.CADMeshes.Add(mesh)
                        ' results stays Nothing when Clean throws, so a failed mesh adds nothing
                        ' to the totals.
                        If Not results Is Nothing Then
                            numFixedNormals += results.NumberOfFixedNormals
                            numTrianglesRemoved += results.NumberOfRemovedTriangles
                            numVerticesRemoved += results.NumberOfRemovedVertices
                            If results.MeshNormalsFlipped Then
                                ' Counts meshes whose normals were flipped, not individual
                                ' normals.
                                numFlippedNormals = numFlippedNormals + 1
                            End If
                        End If
                    End Try
                End If
            Next

            px = My.Resources.checkmark_16x16
            Dim meshesStr As String
            ' Picks the noun for the flipped count: 2 flipped meshes use str_Meshes, while 1 uses
            ' str_Mesh1.
            If numFlippedNormals > 1 Then
                meshesStr = My.Resources.UI_Strings.str_Meshes
            Else
                meshesStr = My.Resources.UI_Strings.str_Mesh1
            End If
            Dim infoStr As String = String.Empty
            Dim infoBuilder As Text.StringBuilder = New Text.StringBuilder
            If numTrianglesRemoved > 0 AndAlso numVerticesRemoved > 0 Then
                infoBuilder.AppendFormat(My.Resources.UI_Strings.str_Removed_triangles_and_vertices, numTrianglesRemoved, numVerticesRemoved)
            ElseIf numTrianglesRemoved > 0 Then
                infoBuilder.AppendFormat(My.Resources.UI_Strings.str_Removed_triangles, numTrianglesRemoved)
            ElseIf numVerticesRemoved > 0 Then
                infoBuilder.AppendFormat(My.Resources.UI_Strings.str_Removed_vertices, numVerticesRemoved)
            End If
            ' A newline is passed to the normals sentences only when a removal sentence came
            ' first, putting them on separate lines; otherwise they get an empty string.
            If infoBuilder.Length > 0 Then
                infoStr = Environment.NewLine
            End If
            If numFixedNormals > 0 AndAlso numFlippedNormals > 0 Then
                infoBuilder.AppendFormat(My.Resources.UI_Strings.str_Repaired_normals_and_flipped_the, infoStr, numFixedNormals, numFlippedNormals, meshesStr)
            ElseIf numFixedNormals > 0 Then
                infoBuilder.AppendFormat(My.Resources.UI_Strings.str_Repaired_normals, infoStr, numFixedNormals)
            ElseIf numFlippedNormals > 0 Then
                infoBuilder.AppendFormat(My.Resources.UI_Strings.str_Flipped_the_normals_on, infoStr, numFlippedNormals, meshesStr)
            End If


            ' All four totals were zero, so the message and icon switch to the no-problems info.
            If infoBuilder.Length = 0 Then
                infoBuilder.Append(My.Resources.UI_Strings.str_No_problems_detected)
                px = My.Resources.info_16x16
            End If

            If mToast Is Nothing Then
                mToast = New AegisToastNotification(infoBuilder.ToString, ActiveViewport, Color.Black, px, 5000)
                mToast.Show()
            Else
                mToast.ShowNew(infoBuilder.ToString, ActiveViewport, Color.Black, px)
            End If
        End If

        ' Runs even when nothing was picked, so meshes dimmed in beginState always return to
        ' normal.
        For Each m In GlobalSettings.ActiveProject.CADMeshes
            m.brightness = Intensity.normal
        Next

        ActiveViewport.SelectionMode = False
        ActiveViewport.EnableContextmenu()
        ' Unhooked here so viewport clicks no longer reach this state after it ends.
        RemoveHandler ActiveViewport.SelectionChanged, AddressOf vp_SelectionChanged
        RemoveHandler ActiveViewport.MouseClick, AddressOf vp_MouseClick
    End Sub

End Class
