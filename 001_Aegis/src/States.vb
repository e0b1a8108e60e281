' Interactive viewport states for picking meshes to export and for drawing polylines, reference
' lines and target lines. Each state class keeps one lazily created shared instance that
' getInstance returns. The polyline states run as a callback chain: beginState sets up the
' viewport, and each of setView, alignCameraWithWorkingPlane and getPoints receives the next step
' to call. The chain ends when DefineLine adds an AegisPath to the active project and calls
' finishState, or when missing input calls abortState. The reference and target subclasses reuse
' the whole chain and override only UserHasDefinedLine, so they can store the returned path on the
' project.
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Controls
Imports calmeZo.Common
Imports calmeZo.UI.Controls.Dialogs
Imports calmeZo.UI.Controls.Visual
Imports UU_ = UUBase.Common.Math.Geometry

Public Class ExportMeshState
    Inherits UIState

    ''' <summary>
    ''' Shared per class, so the same object and its SelectionSet are reused every time this state
    ''' is entered.
    ''' </summary>
    Private Shared CurrentInstance As ExportMeshState

    ''' <summary>
    ''' Creates the instance on the first call and returns that same instance on every later call.
    ''' </summary>
    Public Shared Function getInstance() As ExportMeshState
        If CurrentInstance Is Nothing Then
            CurrentInstance = New ExportMeshState()

        End If


        Return CurrentInstance
    End Function

    ''' <summary>
    ''' Holds the meshes the user has toggled on. beginState clears it, and endState reads it to
    ''' build the export list.
    ''' </summary>
    Public Property SelectionSet As New List(Of UU_CAD.CADMesh)

    Public Overrides Sub beginState()
        ' Removing the handler before adding it again at the end of beginState keeps a reused
        ' instance from reacting twice to one selection change. Removing a handler that is not
        ' attached has no effect.
        RemoveHandler ViewportControl.SelectionChanged, AddressOf avmi_SelectionChanged

        ViewportControl.DiableContextmenu()

        AddHandler ViewportControl.MouseClick, AddressOf Me_MouseClick

        ' Clearing here drops any picks left over from an earlier run of the shared instance.
        SelectionSet.Clear()

        ViewportControl.SelectionMode = True

        ViewportControl.showHint(String.Format(My.Resources.UI_Strings.str_Select_Wireframes_to_Export_Right, Environment.NewLine),
                  Nothing, My.Resources.info_24x24, 92)

        AddHandler ViewportControl.SelectionChanged, AddressOf avmi_SelectionChanged

        ' Every mesh starts at Normal brightness, because Dark is what marks a picked mesh in this
        ' state.
        For Each mesh In GlobalSettings.ActiveProject.CADMeshes
            mesh.brightness = UU_CAD.Intensity.Normal
        Next
    End Sub

    Private Sub Me_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs)
        ' A right click ends the selection. Other buttons are left to the viewport's own selection
        ' handling.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            finishState()

        End If
    End Sub

    Private Sub avmi_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs)
        Dim mylist As List(Of UU_CAD.ICADEntity) = ViewportControl.SelectedCADEntities()

        ' A single picked entity toggles membership. Clicking a mesh once adds it and darkens it,
        ' and clicking it again removes it and restores Normal brightness. A picked entity that is
        ' not a CADMesh changes nothing.
        If mylist.Count = 1 Then
            If TypeOf (mylist(0)) Is UU_CAD.CADMesh Then
                Dim bh As UU_CAD.CADMesh = CType(mylist(0), UU_CAD.CADMesh)

                If SelectionSet.Contains(bh) Then
                    SelectionSet.Remove(bh)

                    bh.brightness = UU_CAD.Intensity.Normal
                Else
                    SelectionSet.Add(bh)
                    bh.brightness = UU_CAD.Intensity.Dark
                End If
            End If

            ' The viewport's own selection is cleared after each pick, so which meshes are chosen
            ' is recorded only in SelectionSet.
            ViewportControl.deSelect(mylist(0))

        ElseIf mylist.Count > 1 Then
            ' A selection of two or more entities at once is rejected with an exception.
            Throw New Exception("not implemented")
        End If
    End Sub

    Public Overrides Sub endState()
        ' The Finally block restores the viewport even on the early returns below or if the dialog
        ' throws.
        Try
            If SelectionSet.Count = 0 Then
                Return

            End If

            Dim mylist As New List(Of AegisMesh)

            ' Only AegisMesh entries are exported. For example, if three meshes were picked and
            ' one is an AegisMesh, the dialog receives a list of one. If none qualify, no dialog
            ' opens.
            For Each mesh In SelectionSet
                If TypeOf (mesh) Is AegisMesh Then
                    mylist.Add(CType(mesh, AegisMesh))
                End If
            Next

            If mylist.Count = 0 Then
                Return
            End If

            Dim ch = New ExportMeshes(GlobalSettings, ViewportControl, mylist)
            ShowChildForm(ch)

        Finally
            ' Undoes everything beginState changed: brightness, selection mode, context menu and
            ' both handlers.
            For Each mesh In GlobalSettings.ActiveProject.CADMeshes
                mesh.brightness = UU_CAD.Intensity.Normal
            Next

            ViewportControl.SelectionMode = False

            ViewportControl.EnableContextmenu()

            RemoveHandler ViewportControl.SelectionChanged, AddressOf avmi_SelectionChanged

            RemoveHandler ViewportControl.MouseClick, AddressOf Me_MouseClick
        End Try
    End Sub

End Class


Public Class NewPolylineFromElevationState
    Inherits UIState

    Private Shared CurrentInstance As NewPolylineFromElevationState
    Private Const DEFAULT_LINE_NAME As String = "Polyline"

    Public Shared Function getInstance() As NewPolylineFromElevationState
        If CurrentInstance Is Nothing Then
            CurrentInstance = New NewPolylineFromElevationState()

        End If


        Return CurrentInstance
    End Function

    Public Overrides Sub beginState()
        ' The camera saved here is restored in endState. setView continues in beginState_2 once
        ' the Top view is set.
        Call saveCamera()

        ViewportControl.setView(UU_CAD.CADViewportControl.ViewTypeEnum.Top, AddressOf beginState_2)
    End Sub

    Public Overrides Sub endState()
        ViewportControl.DrawArrowHead = False

        Call restoreCamera()
    End Sub

    Private Sub beginState_2()
        ViewportControl.showHint(My.Resources.UI_Strings.str_Choose_Line_Elevation, Nothing, My.Resources.info_24x24, 48)
        ' Asks for exactly one point, which fixes the elevation used in beginState_3.
        ViewportControl.getPoints(1, AddressOf beginState_3)
    End Sub

    ''' <summary>
    ''' Define working plane normal to the top view.
    ''' </summary>
    Private Sub beginState_3(ByVal points As List(Of UU_.Point3))
        ViewportControl().showHint(Nothing)

        ' Having no point at all counts as a cancelled pick and aborts the state.
        If points Is Nothing OrElse points.Count = 0 Then
            Call MyBase.abortState()
            Return
        End If

        ViewportControl().setView(UU_CAD.CADViewportControl.ViewTypeEnum.North, Nothing)

        ' Moves the plane origin to the picked point but keeps the current u and v vectors, so
        ' only the plane's position changes.
        ViewportControl().WorkingPlane = New UU_.CoordinatePlane3(points(0), ViewportControl().WorkingPlane.uVector, ViewportControl().WorkingPlane.vVector)
        ViewportControl.alignCameraWithWorkingPlane(False, AddressOf defineLine)
        ViewportControl.WorkingPlaneLocked = True
    End Sub

    Private Sub defineLine()
        ViewportControl.SectionView = True
        ViewportControl.DrawArrowHead = True
        ViewportControl().showHint(String.Format(My.Resources.UI_Strings.str_Left_Click_To_Add_Points_Right_Click, Environment.NewLine), Nothing, My.Resources.info_24x24, 62)
        ' A count of -1 leaves the number of points open, unlike the fixed counts of 1 and 2 used
        ' elsewhere. The collected points go to UserHasDefinedLine.
        ViewportControl().getPoints(-1, AddressOf UserHasDefinedLine)
    End Sub

    ''' <summary>
    ''' Subclasses override this hook to decide where the created path is stored. The base version
    ''' only adds the path to the project.
    ''' </summary>
    Protected Overridable Sub UserHasDefinedLine(ByVal points As List(Of UU_.Point3))
        Call DefineLine(DEFAULT_LINE_NAME, points)
    End Sub

    Protected Function DefineLine(ByVal default_name As String, ByVal points As List(Of UU_.Point3)) As AegisPath
        ' A line needs at least two points. With fewer, the state aborts and the method returns
        ' Nothing.
        If points Is Nothing OrElse points.Count < 2 Then
            Call MyBase.abortState()
            Return Nothing
        End If

        ViewportControl.DrawArrowHead = False

        Dim line As AegisPath
        Dim name As String = default_name

        ' SuggestName receives the Id of each AegisPath, and Nothing for other entries. With no
        ' paths present, the default name is offered unchanged.
        If ViewportControl().CADPaths.Count > 0 Then
            name = Common.Names.SuggestName(name, ViewportControl().CADPaths.Select(Function(c)
                                                                             If TypeOf (c) Is AegisPath Then
                                                                                 Return CType(c, AegisPath).Id
                                                                             Else
                                                                                 Return Nothing
                                                                             End If
                                                                         End Function))
        End If

        Dim input = DialogFactory.InputBox(My.Resources.UI_Strings.str_Line_Name, My.Resources.UI_Strings.str_Enter_Name_for_the_Line, name, False)

        ' An empty or cancelled name ends the state without creating a line, and the method
        ' returns Nothing.
        If Not String.IsNullOrEmpty(input) Then
            name = input
        Else
            finishState()
            Return Nothing
        End If

        line = New AegisPath(points, Color.Black, name, String.Empty)

        ' The path is added to the project before finishState, so it already exists when the state
        ' ends.
        MyBase.GlobalSettings.ActiveProject.CADPaths.Add(line)

        Call MyBase.finishState()

        Return line
    End Function
End Class

Public Class NewPolylineFromTopViewState
    Inherits UIState

    Private Shared CurrentInstance As NewPolylineFromTopViewState
    Private Const DEFAULT_LINE_NAME As String = "Polyline"

    Public Shared Function getInstance() As NewPolylineFromTopViewState
        If CurrentInstance Is Nothing Then
            CurrentInstance = New NewPolylineFromTopViewState()

        End If

        Return CurrentInstance
    End Function

    Public Overrides Sub beginState()
        Call saveCamera()

        ' Arrow heads are switched on here and switched off again in DefineLine and endState.
        ViewportControl.DrawArrowHead = True
        ViewportControl.Focus()
        ViewportControl.WorkingPlaneLocked = False

        ' Starts from a horizontal plane through the origin with u along x and v along y, which
        ' defineVertical_2 reads to orient the vertical.
        ViewportControl.WorkingPlane = New UU_.CoordinatePlane3(New UU_.Point3(0.0, 0.0, 0.0), New UU_.Vector3(1.0, 0.0, 0.0), New UU_.Vector3(0.0, 1.0, 0.0))


        ViewportControl.alignCameraWithWorkingPlane(False, AddressOf defineVertical)
    End Sub

    Public Overrides Sub endState()
        ViewportControl.DrawArrowHead = False

        Call restoreCamera()
    End Sub

    Private Sub defineVertical()
        ViewportControl.showHint(String.Format(My.Resources.UI_Strings.str_Choose_points_to_Define_Vertical, Environment.NewLine), Nothing, My.Resources.info_24x24, 62)
        ' The two points give an origin and a direction for the new vertical plane.
        ViewportControl.getPoints(2, AddressOf defineVertical_2)
    End Sub

    ''' <summary>
    ''' Redefines the working plane
    ''' </summary>
    ''' <param name="points">New vertical and origin.</param>
    Private Sub defineVertical_2(points As List(Of UU_.Point3))
        ViewportControl().showHint(Nothing)

        ' Anything other than exactly two points aborts the state.
        If points Is Nothing OrElse points.Count <> 2 Then
            Call MyBase.abortState()
            Return
        End If

        Dim vertical = points(1) - points(0)
        ' Flips the picked direction whenever Up crossed with it points along the current vVector.
        ' For example, if Up is (0,0,1), vVector is (0,1,0) and the user picks direction (1,0,0),
        ' the cross product is (0,1,0) and the dot product is 1. The direction then becomes
        ' (-1,0,0).
        If (UU_.Vector3.Up.crossProduct(vertical)).dotProduct(ViewportControl.WorkingPlane.vVector) > 0.0 Then
            vertical = -1.0 * vertical
        End If


        ' The new plane passes through the first picked point, with Up as its u axis and the
        ' picked horizontal direction as its v axis.
        Dim plane = New UU_.CoordinatePlane3(points(0), UU_.Vector3.Up, vertical)
        ViewportControl.WorkingPlaneLocked = True ' make sure to lock plane; otherwise changes dont "stick"
        ViewportControl.WorkingPlane = plane

        ViewportControl.alignCameraWithWorkingPlane(False, AddressOf defineLine)
    End Sub

    Private Sub defineLine()
        ViewportControl.SectionView = True
        ViewportControl().showHint(String.Format(My.Resources.UI_Strings.str_Click_to_Add_Polyline_Right_Click_When, Environment.NewLine), Nothing, My.Resources.info_24x24, 62)
        ViewportControl().getPoints(-1, AddressOf UserHasDefinedLine)
    End Sub

    Protected Overridable Sub UserHasDefinedLine(ByVal points As List(Of UU_.Point3))
        Call DefineLine(DEFAULT_LINE_NAME, points)
    End Sub

    ''' <summary>
    ''' Follows the same rules as the elevation variant: it needs at least two points, a blank name
    ''' ends the state, and a created path is added before finishState.
    ''' </summary>
    Protected Function DefineLine(ByVal default_name As String, ByVal points As List(Of UU_.Point3)) As AegisPath
        If points Is Nothing OrElse points.Count < 2 Then
            Call MyBase.abortState()
            Return Nothing
        End If

        ViewportControl.DrawArrowHead = False

        Dim line As AegisPath
        Dim name As String = default_name

        If ViewportControl.CADPaths.Count > 0 Then
            name = Common.Names.SuggestName(name, ViewportControl.CADPaths.Select(Function(c)
                                                                           If TypeOf (c) Is AegisPath Then
                                                                               Return CType(c, AegisPath).Id
                                                                           Else
                                                                               Return Nothing
                                                                           End If
                                                                       End Function))
        End If

        Dim input = DialogFactory.InputBox(My.Resources.UI_Strings.str_Line_Name, My.Resources.UI_Strings.str_Enter_Name_for_the_Line, name, False)

        If Not String.IsNullOrEmpty(input) Then
            name = input
        Else
            finishState()
            Return Nothing
        End If

        line = New AegisPath(points, Color.Black, name, String.Empty)

        MyBase.GlobalSettings.ActiveProject.CADPaths.Add(line)

        Call MyBase.finishState()

        Return line
    End Function
End Class


Public Class NewReferenceLineFromElevationState
    Inherits NewPolylineFromElevationState

    ''' <summary>
    ''' Each subclass declares its own shared field, so its getInstance returns a subclass object
    ''' that is separate from the base class's instance.
    ''' </summary>
    Private Shared CurrentInstance As NewReferenceLineFromElevationState

    ''' <summary>
    ''' The base constant is private, so the subclass passes this name to DefineLine through its
    ''' parameter.
    ''' </summary>
    Private Const DEFAULT_LINE_NAME As String = "Reference Line"

    Public Shared Function getInstance() As NewReferenceLineFromElevationState
        If CurrentInstance Is Nothing Then
            CurrentInstance = New NewReferenceLineFromElevationState()

        End If
        Return CurrentInstance
    End Function

    Protected Overrides Sub UserHasDefinedLine(ByVal points As List(Of UU_.Point3))
        ' DefineLine returns Nothing on abort or an empty name, and in that case ReferenceLine is
        ' set to Nothing.
        MyBase.GlobalSettings.ActiveProject.ReferenceLine = DefineLine(DEFAULT_LINE_NAME, points)
    End Sub
End Class

Public Class NewReferenceLineFromTopViewState
    Inherits NewPolylineFromTopViewState

    Private Shared CurrentInstance As NewReferenceLineFromTopViewState

    Private Const DEFAULT_LINE_NAME As String = "Reference Line"

    Public Shared Function getInstance() As NewReferenceLineFromTopViewState
        If CurrentInstance Is Nothing Then
            CurrentInstance = New NewReferenceLineFromTopViewState()

        End If

        Return CurrentInstance
    End Function


    Protected Overrides Sub UserHasDefinedLine(ByVal points As List(Of UU_.Point3))
        MyBase.GlobalSettings.ActiveProject.ReferenceLine = DefineLine(DEFAULT_LINE_NAME, points)
    End Sub
End Class


Public Class NewTargetLineFromElevationState
    Inherits NewPolylineFromElevationState

    Private Shared CurrentInstance As NewTargetLineFromElevationState

    Private Const DEFAULT_LINE_NAME As String = "Target Line"

    ''' <summary>
    ''' Shadows hides the base getInstance, so calling it through this class yields a
    ''' NewTargetLineFromElevationState.
    ''' </summary>
    Public Shared Shadows Function getInstance() As NewTargetLineFromElevationState
        If CurrentInstance Is Nothing Then
            CurrentInstance = New NewTargetLineFromElevationState()

        End If

        Return CurrentInstance
    End Function

    Protected Overrides Sub UserHasDefinedLine(ByVal points As List(Of UU_.Point3))
        ' TargetLine receives whatever DefineLine returns, including Nothing when no line was
        ' created.
        MyBase.GlobalSettings.ActiveProject.TargetLine = DefineLine(DEFAULT_LINE_NAME, points)
    End Sub
End Class

Public Class NewTargetLineFromTopViewState
    Inherits NewPolylineFromTopViewState

    Private Shared CurrentInstance As NewTargetLineFromTopViewState

    Private Const DEFAULT_LINE_NAME As String = "Target Line"

    Public Shared Function getInstance() As NewTargetLineFromTopViewState
        If CurrentInstance Is Nothing Then
            CurrentInstance = New NewTargetLineFromTopViewState()

        End If

        Return CurrentInstance
    End Function

    Protected Overrides Sub UserHasDefinedLine(ByVal points As List(Of UU_.Point3))
        ' The top-view variant stores its result the same way, so TargetLine is Nothing when the
        ' line is cancelled.
        MyBase.GlobalSettings.ActiveProject.TargetLine = DefineLine(DEFAULT_LINE_NAME, points)
    End Sub
End Class
