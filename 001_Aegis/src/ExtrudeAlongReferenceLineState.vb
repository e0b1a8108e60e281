' Collects a closed boundary polygon from clicks in the viewport, using one shared instance of the
' state. beginState clears any earlier boundary and starts an open-ended point pick.
' pointsSelected then closes the polygon and either accepts it through finishState or rejects it
' when it self-intersects. A rejected polygon is drawn in red and the pick restarts. The red
' outline is removed by the next mouse-up or by endState, and Boundary exposes only an accepted
' polygon.
Imports System.ComponentModel
Imports UUBase.Common.Math.Geometry
Imports UU_CAD.CADViewportControl
Imports UU_CAD

Public Class ExtrudeAlongReferenceLineState
    Inherits UIState

    Private _boundary As PiecewiseLinearPath3
    Private offsetLine As CADLinearPath
    Private Shared instance As ExtrudeAlongReferenceLineState

    Public ReadOnly Property Boundary As PiecewiseLinearPath3
        Get
            Return _boundary
        End Get
    End Property

    Public Shared Function getInstance() As ExtrudeAlongReferenceLineState
        If instance Is Nothing Then
            instance = New ExtrudeAlongReferenceLineState
        End If
        Return instance
    End Function

    Public Overrides Sub beginState()
        _boundary = Nothing

        activeCADViewport.showHint(String.Format(My.Resources.UI_Strings.str_Click_to_Define_Boundary_Right_Click, Environment.NewLine), Nothing, Global.calmeZo.UI.Controls.symbolType.info_24x24, 62)
        activeCADViewport.getPoints(-1, AddressOf pointsSelected)
    End Sub

    Private Sub pointsSelected(ptlist As List(Of Point3))
        ' A polygon needs at least three vertices, so Nothing or a shorter list aborts the state
        ' and leaves Boundary unset.
        If ptlist Is Nothing OrElse ptlist.Count < 3 Then
            abortState()
        Else
            ' Appending the first point closes the loop, so the three clicks A, B, C become the
            ' path A, B, C, A with three edges.
            ptlist.Add(ptlist(0))
            _boundary = New PiecewiseLinearPath3(ptlist)
            If _boundary.selfIntersects() Then
                ' The rejected path is cleared so Boundary never holds a self-intersecting
                ' polygon, while the red copy shows the user where it crossed.
                _boundary = Nothing
                offsetLine = New CADLinearPath(ptlist, Color.Red)
                GlobalSettings.ActiveProject.CADPaths.Add(offsetLine)
                activeCADViewport.Invalidate()
                retryBoundarySelection()
            Else
                finishState()
            End If
        End If
    End Sub

    Private Sub retryBoundarySelection()
        ' Reselect our points and try again
        activeCADViewport.showHint(String.Format(My.Resources.UI_Strings.str_Boundary_Self_Intersects_Try_Again, Environment.NewLine), Nothing, Global.calmeZo.UI.Controls.symbolType.warning_24x24, 62)
        ' The first mouse-up of the new pick removes the red outline and unsubscribes itself.
        AddHandler activeCADViewport.MouseUp, AddressOf handleMouseUp
        activeCADViewport.getPoints(-1, AddressOf pointsSelected)
    End Sub

    Private Sub handleMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        GlobalSettings.ActiveProject.CADPaths.Remove(offsetLine)
        _boundary = Nothing
        RemoveHandler activeCADViewport.MouseUp, AddressOf handleMouseUp
    End Sub

    Public Overrides Sub endState()
        ' Removing a handler that was never added has no effect, so this is also correct when the
        ' state ends without any retry.
        RemoveHandler activeCADViewport.MouseUp, AddressOf handleMouseUp
        If Not offsetLine Is Nothing Then
            ' The state is ending so let's get rid of the offset line.
            GlobalSettings.ActiveProject.CADPaths.Remove(offsetLine)
        End If
    End Sub

End Class
