''' <summary>
''' Walks the user through creating a plane at a picked elevation, with each step handing the next
''' one to the CAD control as a callback: north view, one picked point, top view aligned to the new
''' working plane, a two-click box, then a name prompt. The elevation field carries the plane built
''' from the picked point into DefinePlane, so DefinePlane relies on UserHasDefinedNewPlaneElevation
''' having run earlier in the same run. The camera is saved in beginState and restored in endState.
''' </summary>
Public Class NewPlaneFromElevationState
    Inherits UIState

    Private elevation As UUBase.Common.Math.Geometry.Plane3
    Private Shared _defaultNewPlaneFromElevationState As NewPlaneFromElevationState

    Const DefaultBaseName As String = "Plane"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Creates the shared instance on the first call and returns that same instance on every later
    ''' call.
    ''' </summary>
    Public Shared Function getInstance() As NewPlaneFromElevationState 'singleton
        If _defaultNewPlaneFromElevationState Is Nothing Then
            _defaultNewPlaneFromElevationState = New NewPlaneFromElevationState()
        End If
        getInstance = _defaultNewPlaneFromElevationState
    End Function

    Public Overrides Sub beginState()
        saveCamera()
        ' Cleared at the start of every run so a plane from an earlier run is never carried into
        ' this one.
        elevation = Nothing
        getCADControl.setView(UU_CAD.CADViewportControl.ViewTypeEnum.North, AddressOf SetWorkingPlaneToElevation)
    End Sub

    Public Overrides Sub endState()
        getCADControl.DrawArrowHead = False
        restoreCamera()
    End Sub

    Private Sub SetWorkingPlaneToElevation()
        getCADControl.showHint(My.Resources.UI_Strings.str_Choose_Plane_Elevation, Nothing, My.Resources.info_24x24, 48)
        ' Asks for exactly one point; the callback checks the list it receives for null or empty
        ' before using it.
        getCADControl.getPoints(1, AddressOf UserHasDefinedNewPlaneElevation)
    End Sub

    Private Sub UserHasDefinedNewPlaneElevation(points As List(Of UUBase.Common.Math.Geometry.Point3))
        getCADControl.showHint(Nothing)
        If points Is Nothing OrElse points.Count = 0 Then
            abortState()
            Exit Sub
        End If

        'this sets the view to Top View and changes the clipping plane to be perendicular to the view direction
        getCADControl.setView(UU_CAD.CADViewportControl.ViewTypeEnum.Top, Nothing)
        ' The new plane passes through the picked point and keeps the u and v vectors of the
        ' working plane as it stands after the Top view call, so relative to that working plane
        ' only its position changes.
        elevation = New UUBase.Common.Math.Geometry.Plane3(points(0), getCADControl.WorkingPlane.uVector, getCADControl.WorkingPlane.vVector)
        getCADControl.WorkingPlane = New UUBase.Common.Math.Geometry.CoordinatePlane3(elevation)
        getCADControl.alignCameraWithWorkingPlane(False, AddressOf SelectPlaneExtent)
        getCADControl.WorkingPlaneLocked = True
    End Sub

    Private Sub SelectPlaneExtent()
        getCADControl.SectionView = True ' set to plan view
        getCADControl.DrawArrowHead = True

        getCADControl.showHint(String.Format(My.Resources.UI_Strings.str_Click_Twice_to_Define_Rectangle_to, System.Environment.NewLine), Nothing, My.Resources.info_24x24, 48 + 14)
        getCADControl.getBox(AddressOf UserHasDefinedRectangle)
    End Sub

    ''' <summary>
    ''' Overridable so a derived state can supply a different default name while reusing
    ''' DefinePlane.
    ''' </summary>
    Protected Overridable Sub UserHasDefinedRectangle(points As List(Of UUBase.Common.Math.Geometry.Point3))
        DefinePlane(My.Resources.UI_Strings.Plane_DefautName, points)
    End Sub

    Protected Function DefinePlane(default_name As String, points As List(Of UUBase.Common.Math.Geometry.Point3)) As AegisPlane
        ' Fewer than two points means no box was completed, so the state aborts; an empty or
        ' cancelled name below instead finishes the state without adding a plane.
        If points Is Nothing OrElse points.Count < 2 Then
            abortState()
            Return Nothing
        End If
        getCADControl.DrawArrowHead = False
        Dim suggestedName As String
        Dim actualName As String = Nothing

        suggestedName = default_name
        If getCADControl.CADPlanes.Count > 0 Then suggestedName = Common.Names.SuggestName(suggestedName, (From p As UU_CAD.CADPlane In getCADControl.CADPlanes Select If(TypeOf p Is AegisPlane, DirectCast(p, AegisPlane).ID, String.Empty)))
        actualName = calmeZo.UI.Controls.Dialogs.DialogFactory.InputBox(My.Resources.UI_Strings.str_Plane_Name,
                                                             My.Resources.UI_Strings.str_Enter_Name_for_the_Plane,
                                                             suggestedName, False)

        If Not String.IsNullOrEmpty(actualName) Then
            suggestedName = actualName
        Else
            finishState()
            Return Nothing
        End If

        ' Alpha 72 of 255 gives a translucent slate blue; points(0) and points(1) are the two
        ' corners returned by the box pick.
        Dim _plane As New AegisPlane(elevation, System.Drawing.Color.FromArgb(72, System.Drawing.Color.SlateBlue),
                                     suggestedName, points(0), points(1))

        Me.GlobalSettings.ActiveProject.CADPlanes.Add(_plane)
        finishState()
        Return _plane
    End Function
End Class
