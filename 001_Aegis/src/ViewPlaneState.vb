Imports UUBase.Common.Math.Geometry

''' <summary>
''' The viewport looking straight at a plane (the ring view's section plane): the camera is kept
''' and turned onto the plane, the working plane locked to it; at the end the camera comes back
''' and the rings hidden for the view (RingEntityVisibleState, their visibility before) are shown
''' as they were.
''' </summary>
Public Class ViewPlaneState
    Inherits UIState

    Public Property Plane As CoordinatePlane3

    ''' <summary>Each ring with its visibility before the view; kept once, until the state ends.</summary>
    Public Property RingEntityVisibleState As List(Of Tuple(Of RingEntity, Boolean))

    Private Shared mInstance As ViewPlaneState
    Private _wasLocked As Boolean

    Public Shared Function getInstance() As ViewPlaneState
        If mInstance Is Nothing Then
            mInstance = New ViewPlaneState()
        End If
        Return mInstance
    End Function

    Public Overrides Sub beginState()
        If Plane Is Nothing Then
            abortState()
            Return
        End If
        saveCamera()
        _wasLocked = getActiveViewport.WorkingPlaneLocked
        getActiveViewport.WorkingPlane = Plane
        getActiveViewport.WorkingPlaneLocked = True
        getActiveViewport.alignCameraWithWorkingPlane(True, Nothing)
    End Sub

    Public Overrides Sub endState()
        getActiveViewport.WorkingPlaneLocked = _wasLocked
        restoreCamera()
        If RingEntityVisibleState IsNot Nothing Then
            For Each ringVisibility As Tuple(Of RingEntity, Boolean) In RingEntityVisibleState
                ringVisibility.Item1.Visible = ringVisibility.Item2
            Next
            RingEntityVisibleState = Nothing
        End If
    End Sub

End Class
