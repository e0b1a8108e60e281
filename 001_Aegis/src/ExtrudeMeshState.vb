' Runs an interactive viewport tool that turns a clicked closed outline into an extruded mesh
' whose depth follows the cursor. Each step hands off to the next through callbacks: camera
' alignment calls setVertical or setBoundary, point picking calls chooseVerticalPoints or
' chooseClosedProfilePoints, and the last alignment calls chooseMeshDepth. The fields carry state
' between these callbacks, and m_workingPlane fixes both the outline plane and the extrusion axis.
' endState removes the temporary path, handlers and annotation, and keeps the mesh unless the
' depth pick was cancelled.
Imports UUBase
Imports UUBase.Common.Math.Geometry
Imports UU_CAD

Public Class ExtrudeMeshState
    Inherits UIState

    ''' <summary>
    ''' Created lazily by getInstance, so every caller shares one state object and its fields.
    ''' </summary>
    Private Shared s_instance As ExtrudeMeshState

    Public Shared Function getInstance() As ExtrudeMeshState
        If (s_instance Is Nothing) Then
            s_instance = New ExtrudeMeshState()
        End If
        Return s_instance
    End Function

    ''' <summary>
    ''' Its normal is the extrusion axis, and it keeps that role after the viewport working plane is
    ''' switched for the depth step.
    ''' </summary>
    Private m_workingPlane As CoordinatePlane3
    Private m_linearPath As CADLinearPath
    Private m_depth As Double
    Private m_mesh As CADMesh
    ''' <summary>
    ''' Tells endState to drop the preview mesh.
    ''' </summary>
    Private m_abort As Boolean

    Public Overrides Sub beginState()
        saveCamera()
        ViewportControl().Focus()
        ' An unlocked plane means no drawing plane was chosen yet, so the user first picks a
        ' vertical plane from two points; a locked plane is reused and the tool goes straight to
        ' the outline.
        If Not ViewportControl().WorkingPlaneLocked Then
            ViewportControl().WorkingPlane = New CoordinatePlane3(New Point3(0, 0, 0), New Vector3(1, 0, 0), New Vector3(0, 1, 0))
            ViewportControl().alignCameraWithWorkingPlane(False, AddressOf setVertical)
        Else
            m_workingPlane = ViewportControl().WorkingPlane
            ViewportControl().alignCameraWithWorkingPlane(False, AddressOf setBoundary)
        End If

        m_abort = False
    End Sub

#Region "Choose Vertical Direction"
    Private Sub setVertical()
        ViewportControl().showHint(String.Format(My.Resources.UI_Strings.str_Choose_Points_to_Define_Vertical1, Environment.NewLine), Nothing, My.Resources.info_24x24, 62)
        ViewportControl().getPoints(2, AddressOf chooseVerticalPoints)
    End Sub

    Private Sub chooseVerticalPoints(ByVal pts As List(Of Point3))
        ViewportControl().showHint(Nothing)
        ' Anything but exactly two points, including a cancelled pick, ends the tool.
        If (pts Is Nothing OrElse (pts.Count <> 2)) Then
            abortState()
        Else
            Dim Disp As Vector3 = (pts(1) - pts(0))

            ' Reverses the horizontal direction when its cross product with Up points along the
            ' current plane's v vector, so the plane's orientation comes from this sign test and
            ' not only from click order.
            If (Vector3.Up.crossProduct(Disp).dotProduct(ViewportControl().WorkingPlane.vVector) > 0) Then
                Disp = -1.0 * Disp
            End If

            m_workingPlane = New CoordinatePlane3(pts(0), Disp, Vector3.Up)
            ViewportControl().WorkingPlaneLocked = True
            ViewportControl().WorkingPlane = m_workingPlane
            ViewportControl().alignCameraWithWorkingPlane(False, AddressOf setBoundary)
        End If
    End Sub

#End Region

#Region "Establish Mesh Boundary"
    Private Sub setBoundary()
        ViewportControl().showHint(String.Format(My.Resources.UI_Strings.str_Click_to_Define_Boundary_Right_Click1, Environment.NewLine), Nothing, My.Resources.info_24x24, 62)
        ViewportControl().getPoints(-1, AddressOf chooseClosedProfilePoints)
    End Sub

    Private Sub chooseClosedProfilePoints(ByVal pts As List(Of Point3))
        ' On a retry after a self-intersecting outline, this removes the previous preview path.
        If (m_linearPath IsNot Nothing) Then
            GlobalSettings.ActiveProject.CADPaths.Remove(m_linearPath)
        End If

        ' Fewer than three points cannot enclose an area.
        If (pts Is Nothing OrElse (pts.Count < 3)) Then
            abortState()
        Else
            ' Closes the loop by repeating the first point: clicks A, B, C give the path A, B, C,
            ' A.
            pts.Add(pts(0))
            m_linearPath = New CADLinearPath(pts, Color.Blue)
            GlobalSettings.ActiveProject.CADPaths.Add(m_linearPath)
            ViewportControl().Invalidate()

            If m_linearPath.selfIntersects() Then
                selfIntersectingBoundary()
            Else
                Dim PathBox = m_linearPath.points.boundingBox()

                Dim Center As Point3 = Point3.midpoint(PathBox.Item1, PathBox.Item2)

                ' The depth plane sits at the outline's box center projected onto the drawing
                ' plane, with Up and the drawing plane's normal as its axes. The outline is
                ' therefore seen edge-on, so the cursor can move along the extrusion direction.
                Dim TargetPlane = New CoordinatePlane3(m_workingPlane.project(Center), Vector3.Up, m_workingPlane.normal)
                ViewportControl().alignCameraWith(TargetPlane, True, AddressOf chooseMeshDepth)
                ViewportControl().WorkingPlane = TargetPlane
            End If
        End If
    End Sub
#End Region

#Region "Choose Extrusion Depth"
    Private Sub chooseMeshDepth()
        ' The path is no longer displayed, but m_linearPath is kept because createMesh extrudes it
        ' again on each update.
        GlobalSettings.ActiveProject.CADPaths.Remove(m_linearPath)
        m_depth = 1
        createMesh()
        selectMeshDepth()
    End Sub

    Private Sub createMesh()
        ' Only one preview mesh exists at a time, so the old one is removed before each rebuild.
        If (m_mesh IsNot Nothing) Then
            GlobalSettings.ActiveProject.CADMeshes.Remove(m_mesh)
        End If

        Dim triMesh = ViewportControl().extrude(m_linearPath, -m_depth * m_workingPlane.normal, Color.Blue)

        m_mesh = New AegisMesh(triMesh, My.Resources.UI_Strings.str_Extruded_Mesh, AegisMesh.MeshType.Unspecified)
        GlobalSettings.ActiveProject.CADMeshes.Add(m_mesh)
    End Sub

    Private Sub selectMeshDepth()
        ViewportControl().WorkingPlaneLocked = True
        ViewportControl().showHint(My.Resources.UI_Strings.str_Set_Mesh_Depth, Nothing, My.Resources.info_24x24, 46)
        AddHandler ViewportControl().MouseMove, AddressOf meshDepthMoveHandler
        ViewportControl().getPoints(1, AddressOf meshDepthClickHandler)
    End Sub

    'depth dragged into place using cursor
    Private Sub meshDepthMoveHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim pt As Point3 = ViewportControl().CursorPosition
        ' Negating makes createMesh's vector point toward the cursor. A cursor 3 units behind the
        ' plane gives depth 3 and -3 times the normal. A cursor 2 units in front gives -2 and +2
        ' times the normal.
        m_depth = -m_workingPlane.signedDistanceTo(pt)
        ViewportControl().CursorAnnotation = String.Format(My.Resources.UI_Strings.str_Depth, formatLength(Math.Abs(m_depth), 2, True))
        createMesh()
    End Sub

    Private Sub meshDepthClickHandler(pts As List(Of Point3))
        ' A cancelled pick marks the mesh for removal; otherwise the last dragged depth stands.
        If (pts Is Nothing) Then
            m_abort = True
        End If

        finishState()
    End Sub
#End Region

    Private Sub selfIntersectingBoundary()
        ViewportControl().showHint(String.Format(My.Resources.UI_Strings.str_Boundary_Self_Intersects_Try_Again, Environment.NewLine), Nothing, My.Resources.warning_24x24, 62)
        AddHandler ViewportControl().MouseUp, AddressOf abortSelfIntersectingLoop
        ' Loops back to the same callback until the outline no longer crosses itself.
        ViewportControl().getPoints(-1, AddressOf chooseClosedProfilePoints)
    End Sub
    Private Sub abortSelfIntersectingLoop(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        GlobalSettings.ActiveProject.CADPaths.Remove(m_linearPath)
        m_linearPath = Nothing
        RemoveHandler ViewportControl().MouseUp, AddressOf abortSelfIntersectingLoop
    End Sub


    Public Overrides Sub endState()
        RemoveHandler ViewportControl().MouseUp, AddressOf abortSelfIntersectingLoop

        RemoveHandler ViewportControl().MouseMove, AddressOf meshDepthMoveHandler
        ViewportControl().CursorAnnotation = Nothing

        If (m_linearPath IsNot Nothing) Then GlobalSettings.ActiveProject.CADPaths.Remove(m_linearPath)
        If m_abort AndAlso (m_mesh IsNot Nothing) Then
            GlobalSettings.ActiveProject.CADMeshes.Remove(m_mesh)
        End If
        ' Forgetting the mesh here means a later run's createMesh will not remove a mesh that was
        ' kept.
        m_mesh = Nothing
        restoreCamera()
    End Sub

End Class
