' Lets the user mark meshes of the active project as one mesh type by clicking them, with one
' shared instance per type. getInstance creates and caches the state for a type, and beginState
' lights the meshes already of that type, darkens the other Aegis meshes, turns on viewport
' selection, shows a hint for the type and subscribes to selection changes. Each single click then
' toggles a mesh between that type and Unspecified. endState sets every mesh back to normal
' brightness, turns selection off and unsubscribes.
Imports UU_CAD

Public Class SpecifyMeshState
    Inherits UIState
    ''' <summary>
    ''' Cache keyed by mesh type: repeated calls for a type return the same object, so the handler
    ''' removed in endState is the same delegate target that beginState added.
    ''' </summary>
    Private Shared _instance As Dictionary(Of AegisMesh.MeshType, SpecifyMeshState) = New Dictionary(Of AegisMesh.MeshType, SpecifyMeshState)
    Private meshType As AegisMesh.MeshType

    Public Shared Function getInstance(ByVal meshType As AegisMesh.MeshType) As SpecifyMeshState
        If Not _instance.ContainsKey(meshType) Then
            _instance.Add(meshType, New SpecifyMeshState(meshType))
        End If
        Return _instance.Item(meshType)
    End Function

    Public Overrides Sub beginState()
        ' Removing first keeps the handler attached only once if beginState runs again while it is
        ' subscribed, since RemoveHandler does nothing when the handler is not attached.
        RemoveHandler getViewport.SelectionChanged, AddressOf selectionChangedHandler

        For Each m As CADMesh In Me.GlobalSettings.ActiveProject.CADMeshes
            If TypeOf m Is AegisMesh Then
                Dim mesh As AegisMesh = m
                If mesh.Type = meshType Then
                    mesh.brightness = Intensity.Bright
                Else
                    If mesh.Type = AegisMesh.MeshType.Unspecified Then
                        mesh.brightness = Intensity.Dark
                    Else
                        mesh.brightness = Intensity.Dark
                    End If
                End If
            End If
        Next

        getViewport.SelectionMode = True

        ' Types other than Void, StopeOutline and Contact get no hint.
        Select Case meshType
            Case AegisMesh.MeshType.Void
                getViewport.showHint(My.Resources.UI_Strings.str_Select_Void_Meshes, Nothing, My.Resources.info_24x24, 48)
            Case AegisMesh.MeshType.StopeOutline
                getViewport.showHint(String.Format(My.Resources.UI_Strings.str_Select_Drilling_Volume_Meshes, Environment.NewLine), Nothing, My.Resources.info_24x24, 62)
            Case AegisMesh.MeshType.Contact
                getViewport.showHint(String.Format(My.Resources.UI_Strings.str_Select_Ore_Contact_Meshes, Environment.NewLine), Nothing, My.Resources.info_24x24, 62)
        End Select

        AddHandler getViewport.SelectionChanged, AddressOf selectionChangedHandler
    End Sub

    Private Sub selectionChangedHandler(ByVal sender As Object, ByVal e As EventArgs)
        Dim selectedEntites As List(Of ICADEntity) = getViewport.SelectedCADEntities()
        If selectedEntites.Count = 1 Then
            If TypeOf selectedEntites.Item(0) Is AegisMesh Then
                Dim mesh As AegisMesh = selectedEntites.Item(0)
                ' The clicked mesh is deselected at once, so selection serves only as a click
                ' signal and does not persist.
                getViewport.deSelect(mesh)

                ' A mesh of this state's type goes back to Unspecified, and an Unspecified mesh
                ' takes this type; a mesh of any other type keeps its type and brightness.
                If mesh.Type = meshType Then
                    mesh.Type = AegisMesh.MeshType.Unspecified
                    mesh.brightness = Intensity.Dark
                ElseIf mesh.Type = AegisMesh.MeshType.Unspecified Then
                    mesh.Type = meshType
                    mesh.brightness = Intensity.Bright
                End If
            End If
        ElseIf selectedEntites.Count > 1 Then
            ' Two or more entities selected at once is raised as an exception to the caller of the
            ' selection event.
            Throw New Exception("More than one entity selected.")
        End If
    End Sub

    Public Overrides Sub endState()
        For Each m As CADMesh In Me.GlobalSettings.ActiveProject.CADMeshes
            m.brightness = Intensity.Normal
        Next

        getViewport.SelectionMode = False

        RemoveHandler getViewport.SelectionChanged, AddressOf selectionChangedHandler
    End Sub

    Private Sub New(ByVal meshType As AegisMesh.MeshType)
        Me.meshType = meshType
    End Sub
End Class
