''' <summary>
''' Singleton UI state that lets the user pick one mesh in the viewport for voxelizing. beginState
''' brightens every project mesh, turns on selection mode and hooks selection and mouse-click
''' handlers. Picking a single mesh, unless the right button was pressed, ends the state. A right
''' click ends it with no mesh. endState opens the voxelize form only when a mesh was chosen, then
''' dims the meshes and unhooks the handlers.
''' </summary>
Public Class MeshVoxelizeState
  Inherits UIState

  Private Shared instance As MeshVoxelizeState

  Shared Function getInstance() As MeshVoxelizeState
    ' The instance is created lazily and then shared, so its fields carry over between uses.
    If instance Is Nothing Then instance = New MeshVoxelizeState
    Return instance
  End Function

  Private selected As AegisMesh
  Public Property Selection As AegisMesh
    Get
      Return selected
    End Get
    Set(value As AegisMesh)
      selected = value
    End Set
  End Property


  Public Overrides Sub beginState()
    ' Removing the handler before adding it keeps a repeated beginState from subscribing twice.
    RemoveHandler Viewport.SelectionChanged, AddressOf setSelection

    Viewport.DiableContextmenu()

    AddHandler Viewport.MouseClick, AddressOf Click_CAD_Viewport
    ' A selection left over from an earlier use is cleared, so exiting with a right click opens no
    ' form.
    Me.Selection = Nothing
    Viewport.SelectionMode = True
    Viewport.showHint(String.Format(My.Resources.UI_Strings.str_Select_wireframe_to_preform_CMS, "CMS"), Nothing, My.Resources.info_24x24, 92)

    AddHandler Viewport.SelectionChanged, AddressOf setSelection

    For Each mesh In Me.GlobalSettings.ActiveProject.CADMeshes
      mesh.brightness = UU_CAD.Intensity.Bright
    Next
  End Sub

  Private Sub Click_CAD_Viewport(sender As Object, e As MouseEventArgs)
    If e.Button = MouseButtons.Right Then finishState()
  End Sub
  Private Sub setSelection(sender As Object, e As UU_CAD.CADViewportControl.SelectionChangedEventArgs)

    Dim select_range = Viewport.SelectedCADEntities()
    ' With no entities nothing happens, more than one shows a hint to pick a single wireframe, and
    ' a single entity that is not a mesh is ignored.
    If select_range.Count <> 1 Then
      If select_range.Count > 1 Then Viewport.showHint(My.Resources.UI_Strings.Multi_selection_csv, Nothing, My.Resources.info_24x24, 92)
    ElseIf TypeOf select_range(0) Is AegisMesh Then
      Dim selectedMesh = CType(select_range(0), AegisMesh)
      ' A right-button press on a mesh does not select it, because a right click is the gesture
      ' that leaves the state.
      If e.MousePressed <> MouseButtons.Right Then
        Selection = selectedMesh
        finishState()
      End If


    End If

  End Sub

  Public Overrides Sub endState()
    If Me.Selection IsNot Nothing Then ShowChildForm(New VoxelizeMeshForm(Me.GlobalSettings, Selection))

    For Each mesh In Me.GlobalSettings.ActiveProject.CADMeshes
      mesh.brightness = UU_CAD.Intensity.Normal
    Next

    Viewport.SelectionMode = False
    Viewport.EnableContextmenu()

    RemoveHandler Viewport.SelectionChanged, AddressOf setSelection
    RemoveHandler Viewport.MouseClick, AddressOf Click_CAD_Viewport
  End Sub

End Class
