' Builds a set of meshes by toggling them with clicks in the viewport until a target count is
' reached. Callers set SelectionSet, DesiredNumberOfMeshes and Message before the state begins.
' beginState brightens the members, darkens every other AegisMesh, drops members no longer in the
' viewport and subscribes to SelectionChanged. handleEntitySelected toggles membership and
' brightness on each click and calls finishState when done, and endState returns every project
' mesh to normal brightness.
Imports UUBase.Common.Math.Geometry
Imports UU_CAD.CADViewportControl
Imports UU_CAD

Public Class SelectMeshState
    Inherits UIState

    Private Shared instance As SelectMeshState

    Private _selectionSet As New List(Of AegisMesh)
    ''' <summary>
    ''' A value of -1 means there is no fixed count, and the state instead finishes on a selection
    ''' change that leaves nothing selected.
    ''' </summary>
    Private _desiredNumberOfMeshes As Integer
    Private _message As String

    Public Shared Function getInstance() As SelectMeshState
        If instance Is Nothing Then
            instance = New SelectMeshState
        End If
        Return instance
    End Function

    Public Property SelectionSet As List(Of AegisMesh)
        Get
            Return _selectionSet
        End Get
        Set(value As List(Of AegisMesh))
            _selectionSet = value
        End Set
    End Property

    Public Property DesiredNumberOfMeshes As Integer
        Get
            Return _desiredNumberOfMeshes
        End Get
        Set(value As Integer)
            _desiredNumberOfMeshes = value
        End Set
    End Property

    Public Property Message As String
        Get
            Return _message
        End Get
        Set(value As String)
            _message = value
        End Set
    End Property

    Public Overrides Sub beginState()
        ' Detach the event handler
        RemoveHandler activeCADViewport.SelectionChanged, AddressOf handleEntitySelected

        ' Set mesh brightness correctly
        For Each mesh As CADMesh In GlobalSettings.ActiveProject.CADMeshes
            If TypeOf mesh Is AegisMesh Then
                Dim aegMesh As AegisMesh = CType(mesh, AegisMesh)
                If SelectionSet.Contains(aegMesh) Then
                    aegMesh.brightness = Intensity.Bright
                Else
                    aegMesh.brightness = Intensity.Dark
                End If
            End If
        Next

        ' Remove any invalid meshes from the selection set
        SelectionSet.RemoveAll(Function(mesh)
                                   Return Not activeCADViewport.CADMeshes.Contains(mesh)
                               End Function)

        ' Enable mesh selection
        activeCADViewport.SelectionMode = True
        activeCADViewport.showHint(Message, Nothing, Global.calmeZo.UI.Controls.symbolType.info_24x24, 62)

        ' Attach the event handler
        AddHandler activeCADViewport.SelectionChanged, AddressOf handleEntitySelected
    End Sub

    Private Sub handleEntitySelected(sender As Object, e As EventArgs)
        Dim selection As List(Of ICADEntity) = activeCADViewport.SelectedCADEntities()
        If selection.Count = 1 Then
            ' Deselecting at once leaves the viewport selection empty, so each click arrives as a
            ' single-entity change and toggles exactly one mesh.
            activeCADViewport.deSelect(selection(0))
            If TypeOf selection(0) Is AegisMesh Then
                Dim mesh As AegisMesh = CType(selection(0), AegisMesh)
                If mesh.Type <> AegisMesh.MeshType.NotDirectlyReferenceable Then
                    ' Clicking a member again removes and darkens it. For example, with a target
                    ' of 2, clicking A then B finishes, but A, A, B leaves one member and the
                    ' state keeps waiting.
                    If SelectionSet.Contains(mesh) Then
                        SelectionSet.Remove(mesh)
                        mesh.brightness = Intensity.Dark
                    Else
                        SelectionSet.Add(mesh)
                        mesh.brightness = Intensity.Bright
                    End If
                Else
                    ' Non-referenceable meshes are ignored entirely, including the completion
                    ' check below.
                    Exit Sub
                End If
            End If
        ElseIf selection.Count > 1 Then
            ' This should never happen.
            Throw New Exception("Multiple meshes selection!")
        End If
        ' With -1 the state ends on a change that selects nothing; otherwise it ends as soon as
        ' the set size equals the target.
        If DesiredNumberOfMeshes = -1 And selection.Count = 0 Then
            ' Done
            finishState()
        ElseIf SelectionSet.Count = DesiredNumberOfMeshes Then
            ' Done
            finishState()
        End If
    End Sub

    Public Overrides Sub endState()
        ' Every project mesh is reset because beginState may have brightened or darkened any
        ' AegisMesh among them.
        For Each mesh As CADMesh In GlobalSettings.ActiveProject.CADMeshes
            mesh.brightness = Intensity.normal
        Next
        activeCADViewport.SelectionMode = False

        ' Detach the event handler
        RemoveHandler activeCADViewport.SelectionChanged, AddressOf handleEntitySelected
    End Sub
End Class
