''' <summary>
''' Walks the user through creating a vertical plane: beginState resets the working plane to the
''' world XY plane and aligns the camera, two picked points give a horizontal direction, and a plane
''' spanned by world up and that direction becomes the locked working plane. A two-click box and a
''' name prompt then complete it. Each step is handed to the CAD control as the callback of the one
''' before. The plane field links DefineVerticalDirection to DefinePlane, and beginState clears it
''' at the start of each run.
''' </summary>
Public Class NewPlaneFromTopViewState
    Inherits UIState

    Private plane As UUBase.Common.Math.Geometry.Plane3
    Private Shared _defaultNewPlaneFromTopViewState As NewPlaneFromTopViewState

    Const DefaultBaseName As String = "Plane"

    Public Sub New()
    End Sub

    Public Shared Function getInstance() As NewPlaneFromTopViewState 'singleton
        If _defaultNewPlaneFromTopViewState Is Nothing Then
            _defaultNewPlaneFromTopViewState = New NewPlaneFromTopViewState()
        End If
        getInstance = _defaultNewPlaneFromTopViewState
    End Function

    Public Overrides Sub beginState()
        saveCamera()
        plane = Nothing
        getCADControl.DrawArrowHead = True
        getCADControl.Focus()
        ' Unlocked here because DefineVerticalDirection locks it later in every completed run, and
        ' the world XY reset on the next line starts each run from the same reference.
        getCADControl.WorkingPlaneLocked = False
        getCADControl.WorkingPlane = New UUBase.Common.Math.Geometry.CoordinatePlane3(New UUBase.Common.Math.Geometry.Point3(0, 0, 0), New UUBase.Common.Math.Geometry.Vector3(1, 0, 0), New UUBase.Common.Math.Geometry.Vector3(0, 1, 0))
        getCADControl.alignCameraWithWorkingPlane(False, AddressOf ChooseVerticalDirection)
    End Sub

    Public Overrides Sub endState()
        getCADControl.DrawArrowHead = False
        restoreCamera()
    End Sub

    Private Sub ChooseVerticalDirection()
        getCADControl.showHint(String.Format(My.Resources.UI_Strings.str_Choose_points_to_Define_Vertical, System.Environment.NewLine), Nothing, My.Resources.info_24x24, 48 + 14)
        getCADControl.getPoints(2, AddressOf DefineVerticalDirection)
    End Sub

    Private Sub DefineVerticalDirection(points As List(Of UUBase.Common.Math.Geometry.Point3))
        getCADControl.showHint(Nothing)
        ' Exactly two points are needed to form a direction; any other count, or a null list,
        ' abandons the state.
        If points Is Nothing OrElse points.Count <> 2 Then
            abortState()
            Exit Sub
        End If


        ' For picks at (2, 0, 0) and (5, 0, 0) this gives (3, 0, 0).
        Dim direction = points(1) - points(0) 'the user either chooses the world horizontal or sphere choose horizontal location Hence, the projected direction will surely have a horizontal direction

        'Makes the elevation property plae's v vector perenticular to the working plane's u vector
        If UUBase.Common.Math.Geometry.Vector3.Up.crossProduct(direction).dotProduct(getCADControl.WorkingPlane.vVector) > 0 Then
            direction = -1.0 * direction
        End If
        plane = New UUBase.Common.Math.Geometry.Plane3(points(0), UUBase.Common.Math.Geometry.Vector3.Up, direction)
        getCADControl.WorkingPlaneLocked = True
        ' Locked before the new plane is assigned and the camera aligned to it; nothing later in
        ' this state unlocks it, so it stays locked through the box pick.
        getCADControl.WorkingPlane = New UUBase.Common.Math.Geometry.CoordinatePlane3(plane)
        getCADControl.alignCameraWithWorkingPlane(False, AddressOf SelectPlaneExtent)

    End Sub

    Private Sub SelectPlaneExtent()
        getCADControl.SectionView = True  'Set the camera in the plane view
        getCADControl.showHint(String.Format(My.Resources.UI_Strings.str_Click_Twice_to_Define_Rectangle_to, System.Environment.NewLine), Nothing, My.Resources.info_24x24, 48 + 14)
        getCADControl.getBox(AddressOf UserHasDefinedRectangle)
    End Sub

    Protected Overridable Sub UserHasDefinedRectangle(points As List(Of UUBase.Common.Math.Geometry.Point3))
        DefinePlane(My.Resources.UI_Strings.Plane_DefautName, points)
    End Sub

    Protected Function DefinePlane(default_name As String, points As List(Of UUBase.Common.Math.Geometry.Point3)) As AegisPlane
        If points Is Nothing OrElse points.Count < 2 Then
            abortState()
            Return Nothing
        End If
        getCADControl.DrawArrowHead = False
        Dim suggestedName As String
        Dim actualName As String = Nothing


        suggestedName = default_name
        ' Existing plane IDs feed the name suggestion; entries that are not AegisPlane contribute
        ' Nothing.
        If getCADControl.CADPlanes.Count > 0 Then suggestedName = Common.Names.SuggestName(suggestedName, (From p As UU_CAD.CADPlane In getCADControl.CADPlanes Select If(TypeOf p Is AegisPlane, DirectCast(p, AegisPlane).ID, Nothing)))
        actualName = calmeZo.UI.Controls.Dialogs.DialogFactory.InputBox(My.Resources.UI_Strings.str_Plane_Name,
                                                             My.Resources.UI_Strings.str_Enter_Name_for_the_Plane,
                                                             suggestedName, False)

        If Not String.IsNullOrEmpty(actualName) Then
            suggestedName = actualName
        Else
            finishState()
            Return Nothing
        End If

        ' Uses the plane field set in DefineVerticalDirection, with alpha 72 of 255 for a
        ' translucent fill and the two box corners as its extent.
        Dim _plane As New AegisPlane(plane, System.Drawing.Color.FromArgb(72, System.Drawing.Color.SlateBlue),
                                     suggestedName, points(0), points(1))

        Me.GlobalSettings.ActiveProject.CADPlanes.Add(_plane)
        finishState()
        Return _plane
    End Function
End Class
