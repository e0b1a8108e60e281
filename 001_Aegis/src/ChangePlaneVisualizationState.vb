''' <summary>
''' Runs an interactive viewport mode in which the user redraws a CAD plane's viewing rectangle.
''' beginState hides the plane, locks the working plane to it and aligns the camera, with
''' ChooseViewingRectangle as the alignment callback. That callback asks for a box, and its corner
''' points reach DefineRectangle through UserHasDefinedRectangle. DefineRectangle swaps a rebuilt
''' plane into the active project. endState restores the camera and the saved visibility and
''' selection, which wasVisible and wasSelected carry between the steps.
''' </summary>
Public Class ChangePlaneVisualizationState
    Inherits UIState

    Public Property Plane As AegisPlane

    Private wasVisible As Boolean
    Private wasSelected As Boolean

    ''' <summary>
    ''' Created lazily by getInstance; the public constructor can still create further instances.
    ''' </summary>
    Private Shared mInstance As ChangePlaneVisualizationState


    Public Sub New()
    End Sub

    Public Shared Function getInstance() As ChangePlaneVisualizationState

        If (mInstance Is Nothing) Then
            mInstance = New ChangePlaneVisualizationState()
        End If

        Return mInstance
    End Function
    ''' <summary>
    ''' save camera parameters
    ''' undo visibility of Plane
    ''' </summary>
    Public Overrides Sub beginState()
        ' With no plane set there is nothing to edit, so the state aborts before the camera or
        ' viewport is touched.
        If Plane Is Nothing Then
            abortState()
            Return
        End If
        saveCamera()
        wasVisible = Plane.Visible
        wasSelected = Plane.Selected
        Plane.Visible = False
        Plane.Selected = True

        getActiveViewport.DrawArrowHead = True
        getActiveViewport.Focus()

        ' lock working plane to current plane
        getActiveViewport.WorkingPlaneLocked = True
        ' The working plane lies on the plane's geometry, centred on the midpoint of its current
        ' viewing rectangle.
        getActiveViewport.WorkingPlane = New UUBase.Common.Math.Geometry.CoordinatePlane3(Plane.Plane, Plane.ViewingRectangle.Midpoint)
        getActiveViewport.alignCameraWithWorkingPlane(True, AddressOf ChooseViewingRectangle)
    End Sub
    ''' <summary>
    ''' restore camera
    ''' restore visibility for Plane
    ''' </summary>
    Public Overrides Sub endState()
        getActiveViewport.DrawArrowHead = False

        restoreCamera()

        Plane.Visible = wasVisible
        Plane.Selected = wasSelected
    End Sub

    Private Sub ChooseViewingRectangle()
        getActiveViewport.ZoomFit(Plane)
        getActiveViewport.SectionView = True
        getActiveViewport.showHint(String.Format(My.Resources.UI_Strings.str_Click_Twice_to_Define_Rectangle_to, Environment.NewLine),
                   Nothing, My.Resources.info_24x24, 62)
        getActiveViewport.getBox(AddressOf UserHasDefinedRectangle)
    End Sub

    Protected Overridable Sub UserHasDefinedRectangle(ByVal points As List(Of UUBase.Common.Math.Geometry.Point3))
        DefineRectangle(points)
    End Sub

    ''' <summary>
    ''' replace current default viewing rectangle by new ones
    ''' </summary>
    Protected Function DefineRectangle(ByVal points As List(Of UUBase.Common.Math.Geometry.Point3)) As AegisPlane
        ' A cancelled or incomplete pick gives fewer than two corners, so the state aborts and the
        ' caller gets Nothing.
        If points Is Nothing OrElse points.Count < 2 Then
            abortState()
            Return Nothing
        End If
        getActiveViewport.DrawArrowHead = False

        Dim newPlane = New AegisPlane(Plane, points(0), points(1))
        GlobalSettings.ActiveProject.CADPlanes.Remove(Plane)
        GlobalSettings.ActiveProject.CADPlanes.Add(newPlane)

        newPlane.Visible = wasVisible
        newPlane.Selected = False
        newPlane.Selected = wasSelected

        newPlane.UpdateModified()
        ' Plane still refers to the replaced plane while finishState runs; it points to the new
        ' plane, which the function returns, only afterwards.
        finishState()

        Plane = newPlane
        Return Plane
    End Function
End Class
