' A user control that keeps a CAD viewport in step with a BMECADViewportController. Assigning
' Controller moves three event subscriptions to the new controller and rebinds the viewport. A
' scenario change rebuilds the entity list from every ring set, a ring change makes only the
' selected rings visible, and a highlight change swaps in a single plane mesh. Toolbar buttons
' pass show or hide mesh requests to the controller and refit the view.
Imports System.ComponentModel
Imports UU_CAD

Public Class ViewportWithOptions

    ''' <summary>
    ''' Holds the plane mesh this control last added for the highlighted ring, so that mesh can be
    ''' removed before a replacement is added.
    ''' </summary>
    Private _mesh As CADMesh

    Private _controller As BMECADViewportController

    Private Sub rebind()
        ' Clearing first ensures the viewport holds one binding, to the current controller only;
        ' Invalidate then repaints with the new state.
        CadViewport.DataBindings.Clear()
        CadViewport.DataBindings.Add(New Binding("", _controller, ""))
        CadViewport.Invalidate()
    End Sub

    ''' <summary>
    ''' Controller for this viewport
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property Controller() As BMECADViewportController
        Get
            Return _controller
        End Get
        Set(ByVal value As BMECADViewportController)
            ' Reassigning the same controller does nothing, so its handlers are never attached
            ' twice.
            If _controller IsNot value Then
                ' Detaching from the old controller stops it from driving this viewport after it
                ' is replaced.
                If _controller IsNot Nothing Then
                    RemoveHandler _controller.ScenarioChanged, AddressOf _controller_ScenarioChanged
                    RemoveHandler _controller.RingsChanged, AddressOf _controller_RingsChanged
                    RemoveHandler _controller.HighlightedRingChanged, AddressOf OnHighlightedRingChanged
                End If

                _controller = value

                If _controller IsNot Nothing Then
                    AddHandler _controller.ScenarioChanged, AddressOf _controller_ScenarioChanged
                    AddHandler _controller.RingsChanged, AddressOf _controller_RingsChanged
                    AddHandler _controller.HighlightedRingChanged, AddressOf OnHighlightedRingChanged
                End If

                ' Also runs when the new value is Nothing.
                rebind()
            End If
        End Set
    End Property

#Region " Mesh "

    Private Sub showRingMesh(ByVal ring As RingEntity)
        ' With no mesh collection there is nothing to remove or add.
        If CadViewport.CADMeshes Is Nothing Then Exit Sub

        ' Remove current mesh
        CadViewport.CADMeshes.Remove(_mesh)

        ' A Nothing ring only removes the previous highlight mesh.
        If ring Is Nothing Then Exit Sub

        ' Get and show the mesh for the current ring
        _mesh = RingEntityCalculations.GetRingPlaneMesh(ring)

        ' GetRingPlaneMesh may return Nothing, in which case no mesh is shown.
        If _mesh IsNot Nothing Then
            CadViewport.CADMeshes.Add(_mesh)
        End If
    End Sub

#End Region

#Region " Entities "

    Private Sub _controller_ScenarioChanged(ByVal sender As Object, ByVal e As EventArgs)
        redisplayEntities()
    End Sub

    Private Sub redisplayEntities()
        If _controller Is Nothing Then
            Exit Sub
        End If

        If _controller.Scenario Is Nothing Then Exit Sub

        ' Clearing first keeps repeated scenario changes from adding the same rings twice.
        CadViewport.CADEntities.Clear()

        For Each ringSet In _controller.Scenario.RingSets
            For Each ring In ringSet.RingEntities
                CadViewport.CADEntities.Add(ring)
            Next
        Next
    End Sub

#End Region

#Region " Ring set modifications "

    Private Sub _controller_RingsChanged(ByVal sender As Object, ByVal e As EventArgs)
        setSelectedRings()
    End Sub

    Private Sub setSelectedRings()
        ' Set the visibility on all rings found in the entity collection to false
        Dim visibleRingCount As Integer = 0

        ' Count visible meshes
        For Each cadMesh As CADMesh In CadViewport.CADMeshes
            If cadMesh.Visible Then
                visibleRingCount += 1
            End If
        Next

        For Each cadEntity As CADEntity In CadViewport.CADEntities
            If cadEntity.Visible Then
                visibleRingCount += 1
            End If

            ' Every entity is hidden here, then the selected rings are shown, so the visible
            ' entities end up matching the selection.
            cadEntity.Visible = False
        Next

        ' Set the visibility on the selected rings to true
        For Each ring In _controller.SelectedRings
            ring.Visible = True
        Next

        If visibleRingCount = 0 Then
            CadViewport.ZoomFit()
        End If
    End Sub

    Private Sub OnHighlightedRingChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' Runs only while a controller is attached, because the handler exists only then.
        showRingMesh(_controller.HighlightedRingEntity)
    End Sub
#End Region

#Region " Visibility "
    ' Unlock the current workplane..

    Private Sub viewport_OnRender() Handles CadViewport.Load
        ' Runs on the viewport's Load: it unlocks the working plane and fills the entities from
        ' the current scenario.
        CadViewport.WorkingPlaneLocked = False
        redisplayEntities()
    End Sub

#End Region

#Region " Visibility "

    Private Sub btni_show_project_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btni_show_project.Click
        ' Each visibility button changes the controller's mesh set and then refits the view to
        ' what is shown.
        _controller.ShowProjectMeshes()
        CadViewport.ZoomFit()
    End Sub

    Private Sub btni_show_generated_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btni_show_generated.Click
        _controller.ShowGeneratedMeshes()
        CadViewport.ZoomFit()
    End Sub

    Private Sub btni_hide_project_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btni_hide_project.Click
        _controller.HideProjectMeshes()
        CadViewport.ZoomFit()
    End Sub

    Private Sub btni_hide_generated_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btni_hide_generated.Click
        _controller.HideGeneratedMeshes()
        CadViewport.ZoomFit()
    End Sub

    Private Sub btni_options_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_option.Click, btni_options.Click
        ' Shows a modal dialog over the controller's project and generated mesh lists; Using
        ' disposes it once it closes.
        Using dlg As ViewportMeshOptions = New ViewportMeshOptions(_controller.ProjectMeshes, _controller.GeneratedMeshes)
            dlg.ShowDialog()
        End Using
    End Sub

#End Region

End Class
