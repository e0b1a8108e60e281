' Three viewport interaction states share one cycle. beginState hooks the viewport's mouse-click
' and selection events, disables the context menu, shows a hint and sets mesh brightness. Each
' selected entity is deselected at once and handled by the state, and a right click calls
' finishState. endState restores brightness, re-enables the context menu and unhooks the handlers.
' One state opens a form to assign a single clicked mesh to the active blast; the other two build
' a toggled SelectionSet and, on exit, either recolour it through a colour prompt or delete it
' after confirmation.
Imports UU_CAD
Imports DevComponents.DotNetBar

''' <summary>
''' One-shot state: the first valid mesh picked opens the assignment form for the active scenario's
''' active blast, then the state finishes.
''' </summary>
Public Class AssignMeshToBlastState : Inherits UIState

    'singleton
    Private Shared _instance As AssignMeshToBlastState

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Lazily creates the shared instance, so every caller gets the same object and its handlers
    ''' and fields carry over between runs.
    ''' </summary>
    Public Shared Function getInstance() As AssignMeshToBlastState
        If _instance Is Nothing Then
            _instance = New AssignMeshToBlastState()
        End If
        Return _instance
    End Function

    Public Overrides Sub beginState()
        ' The handler is removed before it is added again below, so re-entering the same shared
        ' instance never subscribes it twice.
        RemoveHandler activeViewport.SelectionChanged, AddressOf _SelectionChanged
        activeViewport.DiableContextmenu()
        AddHandler activeViewport.MouseClick, AddressOf _MouseClick
        activeViewport.SelectionMode = True

        'assume we start selecting blast
        activeViewport.showHint(String.Format(My.Resources.UI_Strings.str_Select_Wireframe_to_add_to, Environment.NewLine, GlobalSettings.ActiveProject.ActiveScenario.ActiveBlast.Id), Nothing, My.Resources.info_24x24, 62)
        AddHandler activeViewport.SelectionChanged, AddressOf _SelectionChanged

        For Each m As CADMesh In GlobalSettings.ActiveProject.CADMeshes
            If Not TypeOf m Is AegisMesh Then
                m.brightness = 4  'dim meshes that cannot be assigned
            End If
        Next
    End Sub

    ''' <summary>
    ''' A right click anywhere on the viewport ends the state; other buttons are ignored here.
    ''' </summary>
    Private Sub _MouseClick(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            finishState()
        End If
    End Sub

    Private Sub _SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Each pick is consumed at once by deselecting it, so the viewport never keeps a selection
        ' while this state is active.
        Dim ls As List(Of ICADEntity) = activeViewport.SelectedCADEntities
        If ls IsNot Nothing AndAlso ls.Count > 0 Then
            activeViewport.deSelect(ls(0))
            If ls.Count = 1 Then
                If TypeOf ls(0) Is AegisMesh Then
                    Dim m As AegisMesh = CType(ls(0), AegisMesh)
                    ' A mesh of type NotDirectlyReferenceable returns before finishState, so the
                    ' state stays active and the user can pick again.
                    If m.Type = AegisMesh.MeshType.NotDirectlyReferenceable Then Return
                    ShowChildForm(New AssignMeshToBlastForm2(GlobalSettings, GlobalSettings.ActiveProject.ActiveScenario.ActiveBlast, m))
                End If
                ' A pick that is not an AegisMesh still ends the state, but no form is shown.
                finishState()
            ElseIf ls.Count > 1 Then 'too many meshes selected
                ' A selection change that leaves two or more entities selected raises an exception
                ' instead of being handled.
                Throw New Exception("Should only select 1 mesh to assign")
            End If
        End If
    End Sub

    Public Overrides Sub endState()
        ' Every mesh goes back to Intensity.dark, including those dimmed in beginState, whatever
        ' brightness they had before.
        For Each m As CADMesh In GlobalSettings.ActiveProject.CADMeshes
            m.brightness = Intensity.dark  'reset back to darker colour
        Next

        activeViewport.SelectionMode = False
        activeViewport.EnableContextmenu()
        RemoveHandler activeViewport.SelectionChanged, AddressOf _SelectionChanged
        RemoveHandler activeViewport.MouseClick, AddressOf _MouseClick
    End Sub
End Class

Public Class MeshColorState : Inherits UIState
    Private Shared _instance As MeshColorState

    ''' <summary>
    ''' CAD Meshes that are currently selected in the CAD view. 
    ''' </summary>
    Public Property SelectionSet As New List(Of AegisMesh)

    Public Sub New()

    End Sub

    Public Shared Function getInstance() As MeshColorState
        If _instance Is Nothing Then
            _instance = New MeshColorState()
        End If
        Return _instance
    End Function

    ''' <summary>
    ''' SelectionSet is emptied on entry.
    ''' </summary>
    Public Overrides Sub beginState()
        RemoveHandler activeViewport.SelectionChanged, AddressOf _SelectionChanged
        activeViewport.DiableContextmenu()
        AddHandler activeViewport.MouseClick, AddressOf _CanvasMouseClick

        'we don't create a new collection 
        'because MeshesState has a reference to this collection too
        SelectionSet.Clear()

        activeViewport.SelectionMode = True
        activeViewport.showHint(String.Format(My.Resources.UI_Strings.str_Select_Wireframes_to_Change_Colour, Environment.NewLine), Nothing, My.Resources.info_24x24, 92)
        AddHandler activeViewport.SelectionChanged, AddressOf _SelectionChanged

        For Each m As CADMesh In GlobalSettings.ActiveProject.CADMeshes
            ' All meshes start dark, so a bright mesh shows that it is in SelectionSet.
            m.brightness = Intensity.Dark
        Next
    End Sub

    Private Sub _CanvasMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If (e.Button = MouseButtons.Right) Then
            finishState()
        End If
    End Sub

    ''' <summary>
    ''' Toggles membership. Clicking mesh A adds it and sets it bright; clicking A again removes it
    ''' and sets it dark. The entity is deselected in both cases.
    ''' </summary>
    Private Sub _SelectionChanged(ByVal sender As Object, ByVal e As CADViewportControl.SelectionChangedEventArgs)
        Dim selectedEntities As List(Of ICADEntity)
        Dim mesh As AegisMesh

        selectedEntities = activeViewport.SelectedCADEntities
        If selectedEntities.Count = 1 Then
            'select one entity at a time
            activeViewport.deSelect(selectedEntities.Item(0))

            ' A selection made with the right button is deselected but not toggled; the right
            ' button is also the one that ends the state.
            If e.MousePressed <> MouseButtons.Right Then
                If TypeOf selectedEntities.Item(0) Is AegisMesh Then
                    mesh = selectedEntities.Item(0)
                    If Not mesh.Type = AegisMesh.MeshType.NotDirectlyReferenceable Then
                        If SelectionSet.Contains(mesh) Then
                            SelectionSet.Remove(mesh)
                            mesh.brightness = Intensity.Dark
                        Else
                            SelectionSet.Add(mesh)
                            mesh.brightness = Intensity.bright
                        End If
                    End If
                End If
            End If
        ElseIf selectedEntities.Count > 1 Then 'too many meshes selected
            Throw New Exception("Should only select 1 mesh to assign")
        End If
    End Sub

    Public Overrides Sub endState()
        Dim backupColor As System.Drawing.Color

        ' With an empty set nothing is prompted, and the state only resets brightness and unhooks.
        If SelectionSet.Count > 0 Then
            ' The first selected mesh's colour seeds the prompt and is the baseline for detecting
            ' a change.
            backupColor = SelectionSet.Item(0).Color
            Dim newColor As System.Drawing.Color = Common.UserPrompts.SelectColor(backupColor)
            ' If the prompt returns the same colour, no mesh is touched, even if the other
            ' selected meshes differ from the first.
            If newColor <> backupColor Then
                For Each mymesh In SelectionSet
                    ' Each mesh keeps its own alpha and takes the new colour's RGB; alpha 128 with
                    ' a pure red choice gives ARGB (128, 255, 0, 0).
                    mymesh.Color = Color.FromArgb(mymesh.Color.A, newColor)
                Next
            End If
        End If

        For Each m As CADMesh In GlobalSettings.ActiveProject.CADMeshes
            m.brightness = Intensity.dark  'reset back to darker colour
        Next

        activeViewport.SelectionMode = False
        activeViewport.EnableContextmenu()
        RemoveHandler activeViewport.SelectionChanged, AddressOf _SelectionChanged
        RemoveHandler activeViewport.MouseClick, AddressOf _CanvasMouseClick
    End Sub

End Class

Public Class DeleteMeshState
    Inherits UIState

    Private Shared _instance As DeleteMeshState

    ''' <summary>
    ''' CAD Meshes that are currently selected in the CAD view. 
    ''' </summary>
    Public Property SelectionSet As New List(Of AegisMesh)

    Public Shared Function getInstance() As DeleteMeshState
        If _instance Is Nothing Then
            _instance = New DeleteMeshState()
        End If
        Return _instance
    End Function

    ''' <summary>
    ''' Its contents from the last run remain until this Clear.
    ''' </summary>
    Public Overrides Sub beginState()
        RemoveHandler activeViewport.SelectionChanged, AddressOf _SelectionChanged
        activeViewport.DiableContextmenu()
        AddHandler activeViewport.MouseClick, AddressOf _CanvasMouseClick

        'we don't create a new collection 
        'because MeshesState has a reference to this collection too
        SelectionSet.Clear()

        activeViewport.SelectionMode = True
        activeViewport.showHint(String.Format(My.Resources.UI_Strings.str_Select_Wireframes_to_Delete_Right, Environment.NewLine), Nothing, My.Resources.info_24x24, 92)

        AddHandler activeViewport.SelectionChanged, AddressOf _SelectionChanged

        For Each m As CADMesh In GlobalSettings.ActiveProject.CADMeshes
            m.brightness = Intensity.Dark
        Next
    End Sub

    Private Sub _CanvasMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If (e.Button = MouseButtons.Right) Then
            finishState()
        End If
    End Sub

    Private Sub _SelectionChanged(ByVal sender As Object, ByVal e As CADViewportControl.SelectionChangedEventArgs)
        Dim selectedEntities As List(Of ICADEntity)
        Dim mesh As AegisMesh

        selectedEntities = activeViewport.SelectedCADEntities
        If selectedEntities.Count = 1 Then
            'select one entity at a time
            activeViewport.deSelect(selectedEntities.Item(0))

            ' As in MeshColorState, right-button selections are deselected without changing the
            ' set.
            If e.MousePressed <> MouseButtons.Right Then
                If TypeOf selectedEntities.Item(0) Is AegisMesh Then
                    mesh = selectedEntities.Item(0)
                    If Not mesh.Type = AegisMesh.MeshType.NotDirectlyReferenceable Then
                        If SelectionSet.Contains(mesh) Then
                            SelectionSet.Remove(mesh)
                            mesh.brightness = Intensity.Dark
                        Else
                            SelectionSet.Add(mesh)
                            mesh.brightness = Intensity.bright
                        End If
                    End If
                End If
            End If
        ElseIf selectedEntities.Count > 1 Then 'too many meshes selected
            Throw New Exception("Should only select 1 mesh to assign")
        End If
    End Sub

    Public Overrides Sub endState()

        If SelectionSet.Count > 0 Then
            ' The prompt shows how many meshes are selected; meshes are removed only when the user
            ' answers Yes.
            If MessageBox.Show(String.Format(My.Resources.UI_Strings.str_The_total_number_of_wireframes, SelectionSet.Count), My.Resources.UI_Strings.str_Delete_Wireframes, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                For Each mesh In SelectionSet
                    ' Removal is from the project's mesh list; SelectionSet itself is left filled
                    ' after this loop.
                    GlobalSettings.ActiveProject.CADMeshes.Remove(mesh)
                Next
            End If
        End If
        ' Brightness is reset after the removals, so only the meshes still in the project are
        ' reset.
        For Each m As CADMesh In GlobalSettings.ActiveProject.CADMeshes
            m.brightness = Intensity.dark  'reset back to darker colour
        Next

        ' SelectionMode is cleared and both handlers are removed, undoing beginState so the
        ' viewport returns to its normal behaviour.
        activeViewport.SelectionMode = False
        activeViewport.EnableContextmenu()
        RemoveHandler activeViewport.SelectionChanged, AddressOf _SelectionChanged
        RemoveHandler activeViewport.MouseClick, AddressOf _CanvasMouseClick

    End Sub
End Class
