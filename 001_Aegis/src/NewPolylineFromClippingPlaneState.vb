''' <summary>
''' Lets the user draw a polyline on the clipping plane: beginState toggles the clipping plane,
''' makes it the working plane, requests an open-ended run of points and adds a clipping-plane
''' handler, and endState undoes the toggle, the camera and the handler. Because ToggleClippingPlane
''' is called once in each, the two calls must stay paired. The picked points go to DefineLine,
''' which names the path and adds it to the active project.
''' </summary>
Public Class NewPolylineFromClippingPlaneState
    Inherits UIState

    Private Shared _defaultNewPolylineState As NewPolylineFromClippingPlaneState

    Const DefaultName As String = "Polyline"

    Public Sub New()
    End Sub

    Public Shared Function getInstance() As NewPolylineFromClippingPlaneState 'singleton
        If _defaultNewPolylineState Is Nothing Then
            _defaultNewPolylineState = New NewPolylineFromClippingPlaneState()
        End If
        getInstance = _defaultNewPolylineState
    End Function

    Public Overrides Sub beginState()
        saveCamera()

        getCADControl.ToggleClippingPlane()
        getCADControl.SetClipPlaneAsWorkingPlane()

        getCADControl.DrawArrowHead = True

        getCADControl.showHint(String.Format(My.Resources.UI_Strings.str_Click_Repeatedly_to_Define_Polyline_Double_Click_to_Stop, System.Environment.NewLine), Nothing, My.Resources.info_24x24, 48 + 14)
        ' A count of -1 sets no fixed number of points; the hint tells the user that a
        ' double-click ends input.
        getCADControl.getPoints(-1, AddressOf UserHasDefinedLine)

        getCADControl.AddClippingPlaneHandler()
    End Sub

    Public Overrides Sub endState()
        getCADControl.DrawArrowHead = False
        getCADControl.ToggleClippingPlane()
        restoreCamera()
        getCADControl.RemoveClippingPlaneHandler()
    End Sub

    Protected Overridable Sub UserHasDefinedLine(points As List(Of UUBase.Common.Math.Geometry.Point3))
        DefineLine(My.Resources.UI_Strings.Polyline_DefautName, points)
    End Sub

    Protected Function DefineLine(default_name As String, points As List(Of UUBase.Common.Math.Geometry.Point3)) As AegisPath
        ' A polyline needs at least two points, otherwise the state aborts; an empty or cancelled
        ' name below finishes it without adding a path.
        If points Is Nothing OrElse points.Count < 2 Then
            abortState()
            Return Nothing
        End If
        getCADControl.DrawArrowHead = False

        Dim suggestedName As String
        Dim actualName As String = Nothing

        suggestedName = default_name
        ' Ids of existing AegisPath entries feed the suggestion; other path types contribute
        ' Nothing.
        If getCADControl.CADPaths.Count > 0 Then suggestedName = Common.Names.SuggestName(suggestedName, From p As UU_CAD.CADLinearPath In getCADControl.CADPaths Select If(TypeOf p Is AegisPath, DirectCast(p, AegisPath).Id, Nothing))
        actualName = calmeZo.UI.Controls.Dialogs.DialogFactory.InputBox(My.Resources.UI_Strings.str_Line_Name,
                                                          My.Resources.UI_Strings.str_Enter_Name_for_the_Line,
                                                          suggestedName, False)
        If Not String.IsNullOrEmpty(actualName) Then
            suggestedName = actualName
        Else
            finishState()
            Return Nothing
        End If

        ' The whole picked point list is passed to the path, which is drawn in black.
        Dim _line As New AegisPath(points, Color.Black, suggestedName, "")
        Me.GlobalSettings.ActiveProject.CADPaths.Add(_line)
        finishState()
        Return _line
    End Function
End Class
