' Runs an interactive viewport mode that cuts one chosen mesh with a vertical plane defined by two
' picked points. beginState dims every project mesh and listens for selection; picking one
' eligible mesh saves the camera, sets an X/Y working plane and aligns the view; two picked points
' then feed splitMesh. splitMesh hands the plane to a ThreadedMeshSplitter, whose completion and
' error callbacks post back to the captured synchronization context to ask for a group name and
' add the pieces, or to abort. endState undoes the handlers, brightness, context menu and camera
' changes.
Imports DevExpress.XtraGrid.Columns
Imports calmeZo.UI.Controls.Dialogs
Imports UU_CAD
Imports UUBase.Common.Math.Geometry
Imports System.Threading

Public Class SplitMeshByPlaneState

    Inherits UIState

    ''' <summary>
    ''' Shared single instance; owner is shared too and is replaced on every getInstance call.
    ''' </summary>
    Private Shared instance As SplitMeshByPlaneState
    Private Shared owner As IParentForm
    ''' <summary>
    ''' Created fresh for each split and cleared once a split succeeds.
    ''' </summary>
    Private ctSource As CancellationTokenSource


    Public Sub New()

    End Sub

    ''' <summary>
    ''' Lazily creates the one instance, but still overwrites owner on every call, even when the
    ''' instance already exists.
    ''' </summary>
    Public Shared Function getInstance(owner As IParentForm) As SplitMeshByPlaneState
        SplitMeshByPlaneState.owner = owner
        If SplitMeshByPlaneState.instance Is Nothing Then
            SplitMeshByPlaneState.instance = New SplitMeshByPlaneState()
        End If
        Return SplitMeshByPlaneState.instance
    End Function

    Private _SelectedMesh As AegisMesh
    Public Property SelectedMesh As AegisMesh
        Get
            Return _SelectedMesh
        End Get
        Set(value As AegisMesh)
            _SelectedMesh = value
        End Set
    End Property

    Public Overrides Sub beginState()

        If True Then
            RemoveHandler ViewportControl().SelectionChanged, AddressOf Me.avmi_SelectionChanged
            ViewportControl.DiableContextmenu()
            AddHandler ViewportControl.MouseClick, AddressOf Me.CADViewportControl_MouseClick


            SelectedMesh = Nothing
        End If

        ViewportControl().SelectionMode = True
        ViewportControl.showHint(String.Format(My.Resources.UI_Strings.str_Select_Wireframe_to_Split_Press_Esc_to, Environment.NewLine), Nothing, My.Resources.info_24x24, 92)
        AddHandler ViewportControl().SelectionChanged, AddressOf Me.avmi_SelectionChanged

        ' Every mesh is dimmed here; endState sets each back to Normal.
        For Each mesh In GlobalSettings.ActiveProject.CADMeshes
            mesh.brightness = Intensity.Dark
        Next
    End Sub

    ''' <summary>
    ''' A right click anywhere in the viewport ends the state without splitting.
    ''' </summary>
    Private Sub CADViewportControl_MouseClick(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            finishState()
        End If
    End Sub

    Public Overrides Sub endState()
        ViewportControl().DrawArrowHead = False
        ViewportControl().SelectionMode = False

        ViewportControl().EnableContextmenu()
        restoreCamera()


        For Each mesh In GlobalSettings.ActiveProject.CADMeshes
            mesh.brightness = Intensity.Normal
        Next


        RemoveHandler ViewportControl.MouseClick, AddressOf Me.CADViewportControl_MouseClick

        RemoveHandler ViewportControl().SelectionChanged, AddressOf Me.avmi_SelectionChanged
    End Sub

    ''' <summary>
    ''' Every selection is cleared again right away, so the mesh is only remembered in SelectedMesh.
    ''' Selecting three items deselects all three and does nothing; selecting one mesh deselects it
    ''' and, if eligible and not made with the right button, starts plane definition.
    ''' </summary>
    Private Sub avmi_SelectionChanged(sender As Object, e As CADViewportControl.SelectionChangedEventArgs)
        Dim items As List(Of ICADEntity)

        items = ViewportControl.SelectedCADEntities()

        Dim mesh As AegisMesh

        If Not items.Count = 1 Then
            If items.Count > 1 Then
                For Each item In items
                    ViewportControl.deSelect(item)
                Next
            End If
            Exit Sub
        End If
        ViewportControl.deSelect(items(0))

        ' Select mesh
        If TypeOf items.Item(0) Is AegisMesh AndAlso e.MousePressed <> MouseButtons.Right Then
            mesh = TryCast(items(0), AegisMesh)

            ' Such meshes are ignored and the state keeps waiting for another pick.
            If mesh.Type = AegisMesh.MeshType.NotDirectlyReferenceable Then
                Exit Sub
            End If

            SelectedMesh = mesh
            showWorkingPlaneTools()
        End If


    End Sub

    Private Sub showWorkingPlaneTools()

        saveCamera()
        ViewportControl().DrawArrowHead = True

        ViewportControl.Focus()
        ViewportControl().WorkingPlaneLocked = False
        ' The plane passes through the origin and spans X and Y, so its vVector is (0,1,0) for the
        ' orientation check in splitMesh.
        ViewportControl().WorkingPlane = New UUBase.Common.Math.Geometry.CoordinatePlane3(
            New UUBase.Common.Math.Geometry.Point3(0, 0, 0),
            New UUBase.Common.Math.Geometry.Vector3(1, 0, 0),
            New UUBase.Common.Math.Geometry.Vector3(0, 1, 0)
            )

        ' choosePositiveUAxis runs as the callback once the camera alignment is done.
        ViewportControl().alignCameraWithWorkingPlane(False, AddressOf choosePositiveUAxis)
    End Sub

    Private Sub choosePositiveUAxis()
        ViewportControl.showHint(String.Format(My.Resources.UI_Strings.str_Choose_points_to_Define_Vertical, Environment.NewLine), Nothing, My.Resources.info_24x24, 62)

        ' splitMesh receives the picked points, or a missing or short list if picking does not
        ' yield two.
        ViewportControl.getPoints(2, AddressOf splitMesh)
    End Sub


    Private Sub splitMesh(points As List(Of UUBase.Common.Math.Geometry.Point3))
        ViewportControl.showHint(Nothing)
        ' Anything other than exactly two points aborts instead of splitting.
        If points Is Nothing OrElse points.Count <> 2 Then
            abortState()
            Exit Sub
        End If

        ' switch direction u axis if necessary
        Dim vector = points.Item(1) - points.Item(0)

        ' Flips the direction when Up × vector points along the working plane's v axis, so the
        ' plane gets the same orientation whichever point is picked first.
        If ((Vector3.Up.crossProduct(vector).dotProduct(ViewportControl.WorkingPlane.vVector)) > 0) Then
            vector = -1.0 * vector
        End If
        ' The plane contains Up and the picked direction, so it is always vertical.
        Dim plane = New Plane3(points.Item(0), Vector3.Up, vector)

        restoreCamera()
        ctSource = New CancellationTokenSource
        ' Captured here on the calling thread so the splitter callbacks can post their UI work
        ' back onto it.
        Dim callerContext As SynchronizationContext = SynchronizationContext.Current
        Dim splitter = New ThreadedMeshSplitter(callerContext, ctSource)

        AddHandler splitter.Completed, AddressOf splitter_Completed
        AddHandler splitter.ErrorOccurred, AddressOf splitter_ErrorOccurred
        splitter.GenerateMeshes(SelectedMesh, {plane}.ToList)
    End Sub

    Private Sub splitter_Completed(callerContext As SynchronizationContext, newMeshes As List(Of AegisMesh))
        callerContext.Post(Sub()
                               ' Zero or one resulting mesh counts as no split.
                               If Not newMeshes.Count > 1 Then
                                   ' don't save meshes if nothing is generated
                                   MessageBox.Show(My.Resources.UI_Strings.str_No_Split_Wireframes_generated)
                                   abortState()
                                   Exit Sub
                               End If

                               Me.ctSource = Nothing
                               ' The suggested name embeds the source mesh Id; a Nothing result
                               ' means the user cancelled, which aborts.
                               Dim groupname As String = DialogFactory.InputBox(My.Resources.UI_Strings.str_GroupName_, My.Resources.UI_Strings.str_ExportWireframesToProject,
                          String.Format(My.Resources.UI_Strings.str_Split_Meshes, SelectedMesh.Id), True)
                               If groupname Is Nothing Then
                                   abortState()
                                   Exit Sub
                               End If
                               For Each newMesh In newMeshes
                                   ' Each piece is copied, grouped and typed Unspecified, so the
                                   ' NotDirectlyReferenceable check will not reject it later.
                                   Dim renamedMesh = New AegisMesh(newMesh)
                                   renamedMesh.GroupName = groupname
                                   renamedMesh.Type = AegisMesh.MeshType.Unspecified

                                   GlobalSettings.ActiveProject.CADMeshes.Add(renamedMesh)

                               Next
                               Me.finishState()
                           End Sub, Nothing)
    End Sub

    ''' <summary>
    ''' Any error only aborts on the caller's context; the message and exception are not shown.
    ''' </summary>
    Private Sub splitter_ErrorOccurred(threadedComponent As SynchronizationContext, message As String, ex As Exception)
        threadedComponent.Post(Sub()
                                   abortState()
                               End Sub, Nothing)
    End Sub

End Class
