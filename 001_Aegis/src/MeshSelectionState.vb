' Lets the user click meshes in the viewport one at a time and reports each accepted pick through
' the MeshSelected event. beginState turns on selection mode and subscribes to the viewport's
' SelectionChanged event. handleEntitySelected brightens the picked mesh, returns the previous one
' to normal and raises the event. endState undoes the highlight, selection mode, hint and
' subscription, and lastMesh is the only state carried between picks.
Imports UU_CAD.CADViewportControl
Imports UU_CAD

Partial Public Class MeshSelectionState
    Inherits UIState

    Private Shared instance As MeshSelectionState

    Public Shared Function getInstance() As MeshSelectionState
        If instance Is Nothing Then
            instance = New MeshSelectionState
        End If
        Return instance
    End Function

    Partial Public Class MeshSelectionEventArgs
        Inherits EventArgs

        Public Property SelectedMesh As AegisMesh

        Public Sub New(mesh As AegisMesh)
            SelectedMesh = mesh
        End Sub
    End Class

    ''' <summary>
    ''' Raised only when exactly one entity is selected and it is an AegisMesh whose Type is not
    ''' NotDirectlyReferenceable.
    ''' </summary>
    Public Event MeshSelected(sender As Object, e As MeshSelectionEventArgs)

    Private lastMesh As AegisMesh

    ''' <summary>
    ''' Removing the handler before adding it keeps a repeated beginState from subscribing twice.
    ''' </summary>
    Public Overrides Sub beginState()
        ' Detach the event handler
        RemoveHandler activeCADViewport.SelectionChanged, AddressOf Me.handleEntitySelected

        ' Tell the user what they should be selecting
        activeCADViewport.showHint(String.Format(My.Resources.UI_Strings.str_Click_Mesh_to_display_properties, Environment.NewLine), Nothing, Global.calmeZo.UI.Controls.symbolType.info_24x24, 62)
        ' Mesh selection mode
        activeCADViewport.SelectionMode = True

        ' Attach the event handler
        AddHandler activeCADViewport.SelectionChanged, AddressOf Me.handleEntitySelected
    End Sub

    Private Sub handleEntitySelected(sender As Object, e As EventArgs)
        Dim selection As List(Of ICADEntity) = activeCADViewport.SelectedCADEntities()
        If Not (lastMesh Is Nothing) Then
            ' The previous highlight is dropped on every selection change, even when the new pick
            ' is then rejected, so at most one mesh stays bright.
            lastMesh.brightness = Intensity.normal
        End If

        If selection.Count = 1 Then
            ' The entity is deselected at once, which keeps the viewport's own selection empty and
            ' leaves highlighting to brightness alone.
            activeCADViewport.deSelect(selection(0))
            If TypeOf selection(0) Is AegisMesh Then
                Dim mesh As AegisMesh = CType(selection(0), AegisMesh)
                If mesh.Type <> AegisMesh.MeshType.NotDirectlyReferenceable Then
                    mesh.brightness = Intensity.Bright
                    lastMesh = mesh
                    RaiseEvent MeshSelected(Me, New MeshSelectionEventArgs(mesh))
                    Exit Sub
                End If
            End If
        End If
    End Sub

    Public Overrides Sub endState()
        If Not (lastMesh Is Nothing) Then
            lastMesh.brightness = Intensity.normal
        End If
        activeCADViewport.SelectionMode = False

        activeCADViewport.showHint(Nothing)

        ' Detach the event handler
        RemoveHandler activeCADViewport.SelectionChanged, AddressOf Me.handleEntitySelected
    End Sub

End Class
