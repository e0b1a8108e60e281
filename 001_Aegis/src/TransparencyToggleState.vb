' Toggles the transparency of meshes the user clicks, using one shared instance. beginState shows
' a hint, darkens every mesh, enables selection mode, disables the viewport context menu, and
' subscribes to selection changes and mouse clicks. Each single non-right selection flips one
' mesh's transparency, and a right click calls finishState. endState turns selection mode off,
' re-enables the context menu and removes both handlers.
Imports UU_CAD

Public Class TransparencyToggleState
    Inherits UIState

    Private Shared _instance As TransparencyToggleState

    Public Shared Function getInstance() As UIState
        If _instance Is Nothing Then
            _instance = New TransparencyToggleState()
        End If
        Return _instance
    End Function

    Public Overrides Sub beginState()
        RemoveHandler getViewport.SelectionChanged, AddressOf selectionChangedHandler

        getViewport.showHint(String.Format(My.Resources.UI_Strings.str_Click_Mesh_to_Toggle_Transparency, Environment.NewLine), Nothing, My.Resources.info_24x24, 62)

        getViewport.SelectionMode = True

        getViewport.DiableContextmenu()

        AddHandler CType(getViewport, Control).MouseClick, AddressOf mouseClickHandler
        AddHandler getViewport.SelectionChanged, AddressOf selectionChangedHandler

        For Each m As CADMesh In Me.GlobalSettings.ActiveProject.CADMeshes
            m.brightness = Intensity.Dark
        Next
    End Sub

    Private Sub selectionChangedHandler(ByVal sender As Object, ByVal e As UU_CAD.CADViewportControl.SelectionChangedEventArgs)
        Dim selectedEntites As List(Of ICADEntity) = getViewport.SelectedCADEntities()
        If selectedEntites.Count = 1 Then
            ' The entity is deselected before the checks, so even ignored clicks leave nothing
            ' selected.
            getViewport.deSelect(selectedEntites.Item(0))

            ' Right-button selections toggle nothing, because a right click ends the state through
            ' mouseClickHandler instead.
            If TypeOf selectedEntites.Item(0) Is CADMesh AndAlso e.MousePressed <> MouseButtons.Right Then
                Dim mesh As CADMesh = selectedEntites.Item(0)
                Dim aMesh As AegisMesh = TryCast(mesh, AegisMesh)

                ' Plain CADMesh objects always toggle; AegisMesh objects of type
                ' NotDirectlyReferenceable are left unchanged.
                If aMesh Is Nothing OrElse aMesh.Type <> AegisMesh.MeshType.NotDirectlyReferenceable Then
                    mesh.SetMeshTransparency(Not mesh.IsTransparent)
                End If
            End If
        End If
    End Sub

    Private Sub mouseClickHandler(ByVal sender As Object, ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            finishState()
        End If
    End Sub

    Public Overrides Sub endState()
        getViewport.SelectionMode = False

        getViewport.EnableContextmenu()

        RemoveHandler getViewport.SelectionChanged, AddressOf selectionChangedHandler

        RemoveHandler CType(getViewport, Control).MouseClick, AddressOf mouseClickHandler
    End Sub

    Public Sub New()
    End Sub
End Class
