' Hosts an Eyeshot design control that layers interactive overlays on the 3D scene: a two-point
' measuring cursor, client-requested point or box entry on a working plane, sliding hint windows
' and animated camera pans. The mouse overrides update the cursor, snap and point state, and
' DrawOverlay renders the active mode with XOR-drawn lines and outlined text. Point entry starts
' with getPoints or getBox. The stored callback then receives the points or Nothing, through
' endPointEntry, a workingPlane change or a newer request. Animation timing comes from a Stopwatch
' stepped by DrawViewport and the Application.Idle handler, which also runs queued pan-completion
' callbacks and, once nothing moves, lets operationFinished restore rendering settings.
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports OpenGL
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports UUBase.Common.Math.Units

Namespace UU_CAD
Public Class CADViewportWithOverlay
    Inherits devDept.Eyeshot.Design

    ''' <summary>
    ''' Delegate invoked when the Scene needs to be redrawn.
    ''' User can subscribe to this event to update the model or perform animation before the drawing.
    ''' </summary>
    Public Event AboutToDraw(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' Receives the collected points, or Nothing when a request is superseded, cancelled by a
    ''' working plane change or ends with the wrong number of points.
    ''' </summary>
    Public Delegate Sub pointsSelectedDelegate(ByVal points As List(Of Point3D))
    Private PointSelectedHandler As pointsSelectedDelegate
    ''' <summary>
    ''' Custom point-entry mode, kept apart from the base ActionMode; when not measuring,
    ''' DrawOverlay picks its crosshair, polyline or box preview from this value.
    ''' </summary>
    Private ActionModeMode As ActionType = ActionType.None
    ''' <summary>
    ''' Number of clicks that completes a request; -1 means unlimited, so only a right-click or a
    ''' switch to SelectVisibleByPickDynamic ends entry.
    ''' </summary>
    Private maxPointCount As Integer
    Public Property offsetTesting As UUBase.Common.Math.Geometry.Point3
    ''' <summary>
    ''' Points clicked for the current request, in click order; the same list instance is handed to
    ''' the handler and cleared right after, so a handler must copy it to keep the points.
    ''' </summary>
    Private clientSelectedPoints As New List(Of Point3D)
    Public Enum ActionType
        None
        SelectingPoints
        DefiningBox
    End Enum
    ''' <summary>
    ''' Measuring start point, set by a left click while measuring to the current snapped location
    ''' and cleared when Measuring is turned off.
    ''' </summary>
    Private cursorAnchor As Point3D
    ''' <summary>
    ''' Last cursor position in world space, snapped to the nearest vertex when one is found,
    ''' otherwise projected by ScreenToWorld.
    ''' </summary>
    Private cursorSnappedLocation As Point3D
    ''' <summary>
    ''' Vertex-snapped cursor position; Nothing when no vertex was near, which makes DrawOverlay
    ''' draw a plus instead of the square cursor.
    ''' </summary>
    Private cursorLocation As Point3D
    Private hintWindows As New List(Of HintWindow)
    ''' <summary>
    ''' Start and end state of a camera pan; panToT counts elapsed milliseconds from 0 up to
    ''' panToDuration.
    ''' </summary>
    Private panToOriginalRotation As Quaternion
    Private panToDesiredRotation As Quaternion
    Private panToOriginalZoom As Double
    Private panToDesiredZoom As Double
    Private panToChangeFactor As Double
    Private panToOriginalTarget As Point3D
    Private panToDesiredTarget As Point3D
    Private panToT As Double
    Private panToActive As Boolean
    ''' <summary>
    ''' Measures milliseconds between frames; Nothing means no animation has been started since the
    ''' last operationFinished, which is what sets it back to Nothing.
    ''' </summary>
    Private qAnimationTimer As Stopwatch
    ''' <summary>
    ''' Set when a pan reaches its end so the next idle pass runs the queued completion handlers
    ''' outside the drawing code.
    ''' </summary>
    Private panToFinished As Boolean
    Private operationFinishedQueue As Queue(Of operationFinishedDelegate)
    Public Delegate Sub operationFinishedDelegate()

    ''' <summary>
    ''' Pan length in milliseconds.
    ''' </summary>
    Private Const panToDuration As Double = 750
    Private Const cursorSize As Integer = 12

    ''' <summary>
    ''' The idle handler is removed on Disposed so the shared Application.Idle event stops calling a
    ''' disposed control.
    ''' </summary>
    Public Sub New()
        AddHandler Application.Idle, AddressOf Viewport_Idle
        AddHandler Disposed, Sub() RemoveHandler Application.Idle, AddressOf Viewport_Idle
    End Sub

    ''' <summary>
    ''' Called with flags 0 (PM_NOREMOVE) only to test whether a window message is waiting, leaving
    ''' it in the queue.
    ''' </summary>
    <DllImport("user32.dll", EntryPoint:="PeekMessage", CharSet:=CharSet.Auto, SetLastError:=True)>
    Friend Shared Function PeekMessage(ByRef msg As NativeMessage, ByVal hWnd As IntPtr, ByVal messageFilterMin As Integer, ByVal messageFilterMax As Integer, ByVal flags As Integer) As Boolean
    End Function

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property UnitConverter As LengthConverter

    Private _BaseUnits As Boolean
    ''' <summary>
    ''' Assign UnitConverter before setting this to False, otherwise the setter throws.
    ''' </summary>
    Public Property BaseUnits As Boolean
        Get
            Return _BaseUnits
        End Get
        Set(value As Boolean)
            _BaseUnits = value
            If _BaseUnits = False And UnitConverter Is Nothing Then
                Throw New Exception("Must provide a UnitConverter if not using BaseUnits")
            End If
        End Set
    End Property

    Private _DrawArrowHead As Boolean
    Public Property DrawArrowHead As Boolean
        Get
            Return _DrawArrowHead
        End Get
        Set(value As Boolean)
            _DrawArrowHead = value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ViewportTextOutlineColor As Color
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ViewportTextInsideColor As Color
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ViewportTextOutlineThickness As Single

    Public Property CursorAnnotation As String

    Private _allowRotate As Boolean
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property allowRotate As Boolean
        Get
            Return _allowRotate
        End Get
        Set(value As Boolean)
            _allowRotate = value
            Me.ActiveViewport.Rotate.Enabled = value
        End Set
    End Property

    ''' <summary>
    ''' When True, assigning workingPlane keeps a pending point request alive instead of cancelling
    ''' it.
    ''' </summary>
    Public FlexibleWorkingPlaneMode As Boolean
    Private _WorkingPlane As Plane
    Private dragging As Boolean

    ''' <summary>
    ''' Keeps the menu the client assigned while the base control's menu is detached during point
    ''' entry, so it can be restored afterward.
    ''' </summary>
    Private Property savedContextMenuStrip As Windows.Forms.ContextMenuStrip

    ''' <summary>
    ''' The getter returns the saved menu even while point entry has set the base menu to Nothing.
    ''' </summary>
    Public Overrides Property ContextMenuStrip As Windows.Forms.ContextMenuStrip
        Get
            Return savedContextMenuStrip
        End Get
        Set(value As Windows.Forms.ContextMenuStrip)
            savedContextMenuStrip = value
            MyBase.ContextMenuStrip = savedContextMenuStrip
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property workingPlane As Plane
        Get
            If _WorkingPlane Is Nothing Then
                Dim dir = Vector3D.Subtract(Me.ActiveViewport.Camera.Target, Me.ActiveViewport.Camera.Location)
                _WorkingPlane = New Plane(New Point3D(0, 0, 0), dir)
            End If
            Return _WorkingPlane
        End Get
        Set(value As Plane)
            ' Outside FlexibleWorkingPlaneMode a new plane ends any pending request: the handler
            ' is cleared before being invoked with Nothing, so a getPoints call made from inside
            ' it is not overwritten.
            _WorkingPlane = value
            If FlexibleWorkingPlaneMode = False Then
                If PointSelectedHandler IsNot Nothing Then
                    Dim temp As pointsSelectedDelegate = PointSelectedHandler
                    PointSelectedHandler = Nothing
                    temp.Invoke(Nothing)
                End If
                ActionModeMode = ActionType.None
            End If
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Overloads Property ActionMode As devDept.Eyeshot.actionType
        Get
            Return MyBase.ActionMode
        End Get
        Set(value As devDept.Eyeshot.actionType)
            If MyBase.ActionMode <> value Then
                MyBase.ActionMode = value
            End If
            If value = devDept.Eyeshot.actionType.SelectVisibleByPickDynamic Then endPointEntry()
        End Set
    End Property

    Private _Measuring As Boolean
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property Measuring As Boolean
        Get
            Return _Measuring
        End Get
        Set(value As Boolean)
            If _Measuring = value Then Exit Property
            _Measuring = value
            If Not _Measuring Then
                cursorAnchor = Nothing
            End If
        End Set
    End Property
    ''' <summary>
    ''' Planar reflection setting saved when an animation starts and restored by operationFinished,
    ''' since panTo turns reflections off while the camera moves.
    ''' </summary>
    Private PlanarReflectionBuffer As Boolean
    ''' <summary>
    ''' First drains the completion handlers of a finished pan in enqueue order. Then, during a pan
    ''' it only invalidates, so DrawViewport advances the pan; with no pan and no sliding hint
    ''' window it ends the animation; while a hint window slides it repaints and animates in a tight
    ''' loop until PeekMessage reports a pending message, then returns so input gets handled.
    ''' </summary>
    Private Sub Viewport_Idle(sender As Object, e As EventArgs)
        If panToFinished Then
            panToFinished = False
            If operationFinishedQueue IsNot Nothing AndAlso operationFinishedQueue.Count > 0 Then
                Dim temp As operationFinishedDelegate
                While operationFinishedQueue.Count > 0
                    temp = operationFinishedQueue.Dequeue
                    If temp IsNot Nothing Then temp.Invoke()
                End While
            End If
        End If

        Dim animationRunning As Boolean = False
        For Each window In hintWindows
            If window.state = HintWindow.SlideState.SlidingIn Or window.state = HintWindow.SlideState.SlidingOut Then animationRunning = True
        Next

        If panToActive Then
            Invalidate()
        ElseIf (animationRunning = False) Then
            operationFinished()
        Else
            Dim msg As NativeMessage = Nothing
            While Not PeekMessage(msg, IntPtr.Zero, 0, 0, 0)
                PaintBackBuffer()
                SwapBuffers()
                DoAnimation()
            End While
        End If

    End Sub
    ''' <summary>
    ''' A left click with no base action adds the plane point under the cursor or sets the measuring
    ''' anchor; a right click during point entry ends it; clicks over the toolbar go straight to the
    ''' base.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)

        ' Ensures the ToolBars array is non-empty before ActiveViewport.ToolBar is tested below.
        If ActiveViewport.ToolBars.Count = 0 Then
            ActiveViewport.ToolBars = New devDept.Eyeshot.ToolBar() {New devDept.Eyeshot.ToolBar}
        End If

        If ActiveViewport.ToolBar.Contains(e.Location) Then
            MyBase.OnMouseUp(e)
            Return
        End If

        If Me.ActionMode = devDept.Eyeshot.actionType.None AndAlso e.Button = Windows.Forms.MouseButtons.Left Then
            Dim pos As New Drawing.Point(e.X, Height - e.Y)
            Dim result As Point3D = Nothing
            Me.ScreenToPlane(e.Location, workingPlane, result)
            ' While measuring, clicks only move the anchor to the snapped location and never add
            ' request points.
            If Measuring Then
                Dim yaySnapped = Me.cursorSnappedLocation
                If yaySnapped IsNot Nothing Then
                    Me.cursorAnchor = yaySnapped
                End If
            Else
                ' Only a bare Control modifier skips the point, since ModifierKeys is compared to
                ' Keys.Control exactly; a click that misses the working plane leaves result
                ' Nothing and adds nothing.
                If Control.ModifierKeys <> Keys.Control AndAlso result IsNot Nothing Then
                    clientSelectedPoints.Add(result)
                End If
                ' With maxPointCount -1 the count never matches, so unlimited requests end only by
                ' other paths. Example: getBox asks for 2, so the second click delivers both
                ' corners.
                If ActionModeMode <> ActionType.None AndAlso clientSelectedPoints.Count = maxPointCount Then
                    endPointEntry()
                End If
            End If
        ElseIf Me.ActionMode = devDept.Eyeshot.actionType.None AndAlso ActionModeMode <> ActionType.None AndAlso e.Button = Windows.Forms.MouseButtons.Right Then
            ' Right-click delivers the points of an unlimited request or Nothing for an incomplete
            ' fixed one, and the click is not passed to the base.
            endPointEntry()
            Return
        End If

        MyBase.OnMouseUp(e)
    End Sub

    ''' <summary>
    ''' Leaving the control clears dragging and repaints at once so the cursor, crosshair and
    ''' preview lines vanish from the overlay.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        dragging = False
        PaintBackBuffer()
        SwapBuffers()
    End Sub



    ''' <summary>
    ''' When rotation is disabled the arrow keys are reported as input keys, so they reach the
    ''' control's key events instead of moving focus.
    ''' </summary>
    Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean

        If allowRotate = False And (keyData = Keys.Up Or keyData = Keys.Down Or keyData = Keys.Left Or keyData = Keys.Right) Then
            Return True
        End If

        Return MyBase.IsInputKey(keyData)
    End Function

    Dim mouseCursorLocation As Drawing.Point
    ''' <summary>
    ''' dragging here means the cursor is over the scene, outside the toolbar, with no base action;
    ''' only then are snapping and repainting done on each move.
    ''' </summary>
    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)

        mouseCursorLocation = e.Location
        dragging = False

        If ActionMode = devDept.Eyeshot.actionType.None Then
            If ActiveViewport.ToolBar.Contains(e.Location) = False Then
                dragging = True
                snapPoint()
                PaintBackBuffer()
                SwapBuffers()
            End If
        End If

        ' Base mouse handling may switch ActionMode by itself; when the mode before was None or
        ' SelectVisibleByPickDynamic it is forced back so the overlay modes stay in control.
        Dim previousActionMode As devDept.Eyeshot.actionType = Me.ActionMode

        MyBase.OnMouseMove(e)

        If Not ActionMode = previousActionMode And (previousActionMode = devDept.Eyeshot.actionType.None Or previousActionMode = devDept.Eyeshot.actionType.SelectVisibleByPickDynamic) Then
            'reset our action Mode
            ActionMode = previousActionMode
        End If

    End Sub

    ''' <summary>
    ''' Hint windows re-check their layout on each invalidation and lay out their controls on each
    ''' layout pass.
    ''' </summary>
    Private Sub OnInvalidate(sender As Object, e As InvalidateEventArgs) Handles Me.Invalidated

        For Each window As HintWindow In hintWindows
            window.doLayoutIfNescessary()
        Next
    End Sub

    Private Sub OnLayout(sender As Object, e As EventArgs) Handles Me.Layout
        For Each window As HintWindow In hintWindows
            window.layoutControls()
        Next
    End Sub

    ''' <summary>
    ''' Starts a point request; numPoints is a positive count or -1 for unlimited. The previous
    ''' handler, if any, is invoked with Nothing after the new request is in place, the base action
    ''' is reset to None and the context menu is detached until entry ends.
    ''' </summary>
    Public Sub getPoints(ByVal numPoints As Integer, ByVal handler As pointsSelectedDelegate)
        Dim temp As pointsSelectedDelegate = PointSelectedHandler

        PointSelectedHandler = handler
        If numPoints < -1 Or numPoints = 0 Then Throw New ArgumentException("The number of points requested must be >0 or -1")
        maxPointCount = numPoints

        Me.ActionMode = devDept.Eyeshot.actionType.None

        ActionModeMode = ActionType.SelectingPoints
        clientSelectedPoints.Clear()
        MyBase.ContextMenuStrip = Nothing
        If temp IsNot Nothing Then
            temp.Invoke(Nothing)
        End If
    End Sub
    ''' <summary>
    ''' Box request of two corner clicks on the working plane; the mode is set after getPoints
    ''' because getPoints sets SelectingPoints, which would draw a polyline instead of the rectangle
    ''' preview.
    ''' </summary>
    Public Sub getBox(ByVal handler As pointsSelectedDelegate)
        getPoints(2, handler)
        ActionModeMode = ActionType.DefiningBox ' implies selecting points
    End Sub
    ''' <summary>
    ''' The handler is taken and cleared first so it may start a new request from within the call.
    ''' An unlimited request delivers whatever was clicked, even nothing; a fixed one delivers only
    ''' an exact, non-zero count, otherwise Nothing. The menu is restored and the overlay repainted.
    ''' </summary>
    Private Sub endPointEntry()
        If PointSelectedHandler IsNot Nothing Then

            Dim tempClientHandler = PointSelectedHandler
            PointSelectedHandler = Nothing
            ActionModeMode = ActionType.None
            dragging = False

            If maxPointCount = -1 OrElse (clientSelectedPoints.Count = maxPointCount And clientSelectedPoints.Count <> 0) Then
                MyBase.ContextMenuStrip = savedContextMenuStrip

                tempClientHandler.Invoke(clientSelectedPoints)

                'invoke our function THEN empty the set
                clientSelectedPoints.Clear()
            Else
                MyBase.ContextMenuStrip = savedContextMenuStrip

                tempClientHandler.Invoke(Nothing)

                clientSelectedPoints.Clear()
            End If
            PaintBackBuffer()
            SwapBuffers()
        End If
    End Sub
    ''' <summary>
    ''' Ends a request silently: unlike endPointEntry the handler is never invoked.
    ''' </summary>
    Public Sub cancelPointEntry()
        If PointSelectedHandler IsNot Nothing Then
            PointSelectedHandler = Nothing
            clientSelectedPoints.Clear()
            ActionModeMode = ActionType.None
            dragging = False
            PaintBackBuffer()
            SwapBuffers()
            MyBase.ContextMenuStrip = savedContextMenuStrip
        End If
    End Sub
    ''' <summary>
    ''' Hides every existing hint window so it slides out, then adds a new one when message is not
    ''' Nothing; passing Nothing just dismisses current hints. Starting the timer lets the idle loop
    ''' animate the slides.
    ''' </summary>
    Public Sub ShowHint(ByVal message As String, ByVal controls As ICollection(Of Control), ByVal overlay As Bitmap, ByVal height As Integer)
        For Each window As HintWindow In hintWindows
            window.hide()
        Next

        If message IsNot Nothing Then
            hintWindows.Add(New HintWindow(Me, message, controls, overlay, height))
        End If

        ' The reflection setting is captured only when no timer exists, so a value already
        ' switched off by a running pan is not saved over the original.
        If qAnimationTimer Is Nothing Then
            PlanarReflectionBuffer = Me.Rendered.PlanarReflections
            qAnimationTimer = New Stopwatch()
        End If
        qAnimationTimer.Start()
    End Sub

    ''' <summary>
    ''' The other overload leaves the zoom unchanged, so the desired zoom and target are set
    ''' afterwards to animate the full camera state.
    ''' </summary>
    Public Sub panTo(ByVal desiredCamera As Camera, handler As operationFinishedDelegate)
        panTo(desiredCamera.Rotation, desiredCamera.Target, handler)
        panToDesiredZoom = desiredCamera.ZoomFactor
        panToDesiredTarget = desiredCamera.Target
    End Sub
    ''' <summary>
    ''' Starts a 750 ms pan from the current camera toward targetRotation and, if given,
    ''' targetPoint. The handler is queued and run by the idle handler after the pan ends; rotation
    ''' input and planar reflections stay off meanwhile.
    ''' </summary>
    Public Sub panTo(ByVal targetRotation As Quaternion, targetPoint As Point3D, handler As operationFinishedDelegate)
        If qAnimationTimer Is Nothing Then PlanarReflectionBuffer = Me.Rendered.PlanarReflections
        Me.Rendered.PlanarReflections = False
        If operationFinishedQueue Is Nothing Then operationFinishedQueue = New Queue(Of operationFinishedDelegate)()
        operationFinishedQueue.Enqueue(handler)

        If targetPoint IsNot Nothing Then
            Me.panToOriginalTarget = Me.ActiveViewport.Camera.Target
        Else
            panToOriginalTarget = Nothing
        End If

        panToDesiredTarget = targetPoint
        Me.panToOriginalZoom = Me.ActiveViewport.Camera.ZoomFactor
        Me.panToDesiredZoom = Me.ActiveViewport.Camera.ZoomFactor
        Me.panToOriginalRotation = ActiveViewport.Camera.Rotation
        Me.panToDesiredRotation = targetRotation
        ' q and -q are the same rotation; when the dot product is negative the target is negated
        ' so interpolation takes the shorter arc.
        If panToOriginalRotation.X * panToDesiredRotation.X + panToOriginalRotation.Y * panToDesiredRotation.Y + panToOriginalRotation.Z * panToDesiredRotation.Z + panToOriginalRotation.W * panToDesiredRotation.W < 0 Then
            panToDesiredRotation.X *= -1
            panToDesiredRotation.Y *= -1
            panToDesiredRotation.Z *= -1
            panToDesiredRotation.W *= -1
        End If
        ' Euclidean distance between the two quaternions; after the flip it lies between 0 and
        ' about 1.414, and updateAnimation zooms out more for larger turns.
        Me.panToChangeFactor = Math.Sqrt(Math.Pow((Me.panToOriginalRotation.X - Me.panToDesiredRotation.X), 2) + Math.Pow((Me.panToOriginalRotation.Y - Me.panToDesiredRotation.Y), 2) + Math.Pow((Me.panToOriginalRotation.Z - Me.panToDesiredRotation.Z), 2) + Math.Pow((Me.panToOriginalRotation.W - Me.panToDesiredRotation.W), 2))

        Me.allowRotate = False
        If Me.ActionMode = devDept.Eyeshot.actionType.Rotate Then
            Me.ActionMode = devDept.Eyeshot.actionType.None
        End If

        Me.panToT = 0
        Me.panToActive = True
        If qAnimationTimer Is Nothing Then qAnimationTimer = New Stopwatch()
        qAnimationTimer.Start()
    End Sub
    ''' <summary>
    ''' Advances the pan by the elapsed milliseconds, clamping at panToDuration and flagging
    ''' completion; zoom follows linear t scaled by z, while rotation and target use the eased
    ''' value.
    ''' </summary>
    Private Sub updateAnimation(ByVal miliseconds As Double)
        If panToActive = True Then
            Me.panToT += miliseconds
            If Me.panToT >= panToDuration Then
                Me.panToT = panToDuration
                Me.panToActive = False
                Me.allowRotate = True
                Me.panToFinished = True
            End If
            Dim t As Double = Me.panToT / panToDuration
            ' z is 1 at both ends and lowest at t=0.5, where z = 1 - 0.5*factor; for a factor of
            ' 1.414 the zoom drops to about 0.29 of the interpolated zoom midway.
            Dim z As Double = 1 - (2 * t * (1 - t) * Me.panToChangeFactor)
            Me.ActiveViewport.Camera.ZoomFactor = z * ((1 - t) * Me.panToOriginalZoom + t * Me.panToDesiredZoom)
            ' Smootherstep easing 6t^5-15t^4+10t^3: 0 maps to 0, 0.5 to 0.5 and 1 to 1, with zero
            ' speed at both ends.
            t = Math.Pow(t, 3) * (10 - 15 * t + 6 * Math.Pow(t, 2))
            ' Normalized linear blend of the quaternions; if normalizing fails the frame returns
            ' early, leaving target and rotation unchanged though the zoom is already applied.
            Dim myRotationalRunningTotal As New Quaternion((1 - t) * Me.panToOriginalRotation.X + t * Me.panToDesiredRotation.X, (1 - t) * Me.panToOriginalRotation.Y + t * Me.panToDesiredRotation.Y, (1 - t) * Me.panToOriginalRotation.Z + t * Me.panToDesiredRotation.Z, (1 - t) * Me.panToOriginalRotation.W + t * Me.panToDesiredRotation.W)
            If myRotationalRunningTotal.Normalize() = False Then
                Return
            End If
            ' The target moves only when both ends are set; panTo leaves the original Nothing when
            ' no target point was given.
            If Me.panToOriginalTarget IsNot Nothing AndAlso Me.panToDesiredTarget IsNot Nothing Then
                Me.ActiveViewport.Camera.Target = (1 - t) * Me.panToOriginalTarget + t * Me.panToDesiredTarget
            End If
            Me.ActiveViewport.Camera.Rotation = myRotationalRunningTotal
            AdjustNearAndFarPlanes()
        End If
    End Sub

    ''' <summary>
    ''' Runs from the idle handler once nothing animates: drops the timer so later ShowHint or panTo
    ''' calls start fresh, disposes hint windows that have finished sliding, restores reflections
    ''' and redraws once.
    ''' </summary>
    Private Sub operationFinished()
        If qAnimationTimer IsNot Nothing Then
            qAnimationTimer.Stop()
            qAnimationTimer = Nothing

            For Each window As HintWindow In Me.hintWindows
                If window.state = HintWindow.SlideState.Finished Then
                    window.Dispose()
                End If
            Next
            Me.Rendered.PlanarReflections = PlanarReflectionBuffer

            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Gives hint windows and the pan the milliseconds since the last step; under 1 ms it returns
    ''' so zero steps are not applied, and resetting the stopwatch makes each step a frame delta.
    ''' </summary>
    Private Sub DoAnimation()
        If qAnimationTimer Is Nothing Then Return
        If Not qAnimationTimer.IsRunning OrElse qAnimationTimer.ElapsedMilliseconds < 1 Then Return

        Dim miliseconds As Long = qAnimationTimer.ElapsedMilliseconds
        qAnimationTimer.Reset()
        qAnimationTimer.Start()

        For Each window As HintWindow In hintWindows
            window.animate(miliseconds)
        Next

        If panToActive Then
            updateAnimation(miliseconds)
        End If
    End Sub

    ''' <summary>
    ''' AboutToDraw fires before the base paints, so subscribers can change the model for this
    ''' frame.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)

        RaiseEvent AboutToDraw(Me, New EventArgs())

        MyBase.OnPaintBackground(e)

    End Sub

    Dim _TextOverlay As String
    ''' <summary>
    ''' Each scene draw advances the animation, so during a pan the Invalidate calls from the idle
    ''' handler drive the frames.
    ''' </summary>
    Protected Overrides Sub DrawViewport(ByVal myParams As DrawSceneParams)
        MyBase.DrawViewport(myParams)

        DoAnimation()

    End Sub
    Property TextOverlay As String
        Get
            Return _TextOverlay
        End Get
        Set(value As String)

            ' Redraws only when the text actually changes.
            If String.Compare(_TextOverlay, value) <> 0 Then
                _TextOverlay = value
                Invalidate()
            End If

        End Set
    End Property
    ''' <summary>
    ''' Draws hint windows, the optional centred text, then one interaction mode: measuring takes
    ''' precedence, else point selection or box definition chosen by ActionModeMode. Lines use XOR
    ''' with white so they invert the pixels below and show on any background.
    ''' </summary>
    Protected Overrides Sub DrawOverlay(ByVal myParams As DrawSceneParams)
        MyBase.DrawOverlay(myParams)

        For Each window As HintWindow In Me.hintWindows
            If window.state <> HintWindow.SlideState.Finished Then
                window.draw()
            End If
        Next

        If String.IsNullOrEmpty(_TextOverlay) = False Then
            DrawText(Width \ 2, 50, _TextOverlay, Font, Color.Black, Color.White, ContentAlignment.MiddleCenter)
        End If

        If Measuring = True Then
            ' A square marks a snapped vertex, else a plus marks the projected location while over
            ' the scene; the fixed anchor gets an X.
            If Me.cursorLocation IsNot Nothing Then
                DrawMeasuringCursorV2(WorldToScreen(Me.cursorLocation))
            ElseIf Me.dragging AndAlso Me.cursorSnappedLocation IsNot Nothing Then
                DrawCrossV2(WorldToScreen(Me.cursorSnappedLocation))
            End If
            If Me.cursorAnchor IsNot Nothing Then
                DrawCross(WorldToScreen(Me.cursorAnchor))
            End If

            If ActionMode = devDept.Eyeshot.actionType.None Then
                gl.Enable(gl.COLOR_LOGIC_OP)
                gl.LogicOp(gl.XOR)
                gl.Color3ub(255, 255, 255)
                gl.LineWidth(1)

                ' Rubber band from anchor to cursor, labelled with the world distance between
                ' them; the label sits on the side away from the anchor.
                If dragging AndAlso cursorAnchor IsNot Nothing AndAlso cursorSnappedLocation IsNot Nothing Then
                    '1) label placement
                    Dim labelPlacement As Point3D = WorldToScreen(Me.cursorSnappedLocation)
                    '2) anchor placement
                    Dim anchor As Point3D = WorldToScreen(Me.cursorAnchor)
                    gl.Begin(gl.LINES)
                    anchor.DrawGL()
                    labelPlacement.DrawGL()
                    gl.End()

                    Dim alignment As ContentAlignment
                    If anchor.X < labelPlacement.X Then
                        alignment = ContentAlignment.BottomLeft
                    Else
                        alignment = ContentAlignment.BottomRight
                    End If

                    Dim myLength As Double = Point3D.Distance(Me.cursorAnchor, Me.cursorSnappedLocation)

                    ' XOR is off while the text is drawn so its colours come out as given, then
                    ' re-enabled before the closing Disable.
                    gl.Disable(gl.COLOR_LOGIC_OP)

                    ' The formatted length is stored in the control's Text property and drawn from
                    ' there.
                    Text = FormatLength(myLength, 2, True)
                    DrawTextOutlined(CInt(labelPlacement.X), CInt(labelPlacement.Y), Text, Font, ViewportTextInsideColor, ViewportTextOutlineColor, ViewportTextOutlineThickness, alignment)

                    gl.Enable(gl.COLOR_LOGIC_OP)
                End If

                gl.Disable(gl.COLOR_LOGIC_OP)
            End If
        ElseIf ActionModeMode = ActionType.SelectingPoints Then

            gl.Disable(gl.DEPTH_TEST)

            gl.Enable(gl.COLOR_LOGIC_OP)

            gl.LogicOp(gl.XOR)
            gl.Color3ub(255, 255, 255)
            gl.LineWidth(2)
            ' GL screen coordinates have their origin at the bottom-left, so the mouse Y is
            ' flipped against the control height.
            Dim lowerLeft As New Point2D(mouseCursorLocation.X, Height - mouseCursorLocation.Y)
            Dim cursorOnPlane As Point3D = Nothing
            Me.ScreenToPlane(mouseCursorLocation, workingPlane, cursorOnPlane)

            ' Crosshair with 15-pixel arms at the cursor, labelled with the plane coordinates.
            If dragging AndAlso ActionMode = devDept.Eyeshot.actionType.None Then
                gl.Begin(gl.LINES)
                gl.Vertex2d(lowerLeft.X - 15, lowerLeft.Y)
                gl.Vertex2d(lowerLeft.X + 15, lowerLeft.Y)
                gl.Vertex2d(lowerLeft.X, lowerLeft.Y - 15)
                gl.Vertex2d(lowerLeft.X, lowerLeft.Y + 15)
                gl.End()

                Dim labelText As String = String.Empty
                If cursorOnPlane IsNot Nothing Then labelText = String.Format("X: {0}{3} Y: {1}{3} Z: {2}", FormatLength(cursorOnPlane.X, 2, False), FormatLength(cursorOnPlane.Y, 2, False), FormatLength(cursorOnPlane.Z, 2, False), System.Environment.NewLine)

                ' Once a point is clicked, a dashed segment runs from the last point to the
                ' cursor.
                If clientSelectedPoints.Count > 0 AndAlso cursorOnPlane IsNot Nothing Then
                    Dim start As Point3D = clientSelectedPoints(clientSelectedPoints.Count - 1)
                    Dim startOnScreen As Point3D = WorldToScreen(start)
                    Dim sizeOfArrow As Point3D = cursorOnPlane - start
                    gl.LineStipple(1, &HF0F)
                    gl.Enable(gl.LINE_STIPPLE)
                    gl.Begin(gl.LINES)
                    gl.Vertex2d(startOnScreen.X, startOnScreen.Y)
                    lowerLeft.DrawGL()

                    ' Arrow barbs sit 25 pixels back along the segment and 15 pixels to each side,
                    ' using the unit screen direction and its perpendicular.
                    If DrawArrowHead Then
                        Dim v As Vector2D = Vector2D.Subtract(lowerLeft, startOnScreen)
                        Dim arrowSide As Vector2D
                        v.Normalize()

                        arrowSide = New Vector2D(-v.Y, v.X)
                        Dim arrowPoint1 As Point2D = lowerLeft - 25 * v - 15 * arrowSide
                        Dim arrowPoint2 As Point2D = lowerLeft - 25 * v + 15 * arrowSide

                        arrowPoint1.DrawGL()
                        lowerLeft.DrawGL()
                        arrowPoint2.DrawGL()
                        lowerLeft.DrawGL()
                    End If

                    gl.End()
                    gl.Disable(gl.LINE_STIPPLE)

                    ' Horizontal plane: azimuth in degrees clockwise from +Y. Example: a move of
                    ' (1,0) gives atan2(-1,0) = -90, plus 180 is 90; a move of (0,1) gives 360.
                    If _WorkingPlane.AxisZ.Z = 1 Then
                        Dim azimuth As Double = Math.Atan2(-sizeOfArrow.X, -sizeOfArrow.Y) / Math.PI * 180 + 180
                        labelText &= String.Format(Localization.Resources2.str_Az, System.Environment.NewLine, azimuth)
                    ElseIf _WorkingPlane.AxisZ.Z = 0 Then
                        Dim run As Double = Math.Sqrt(Math.Pow(sizeOfArrow.X, 2) + Math.Pow(sizeOfArrow.Y, 2))
                        If run > 0 Then
                            Dim grade As Double = 100 * sizeOfArrow.Z / run
                            If Math.Abs(grade) < 10000 Then
                                labelText &= String.Format(Localization.Resources2.str_grade, System.Environment.NewLine, grade)
                            End If
                        End If
                    End If

                    ' Total length is the live segment plus every segment between clicked points,
                    ' walking back from the last one.
                    Dim totalLength As Double = Point3D.Distance(start, cursorOnPlane)
                    For i As Integer = clientSelectedPoints.Count - 2 To 0 Step -1
                        totalLength += Point3D.Distance(clientSelectedPoints(i + 1), clientSelectedPoints(i))
                    Next
                    labelText = labelText & System.Environment.NewLine & FormatLength(totalLength, 2, True)
                End If

                ' A set CursorAnnotation replaces the whole generated label.
                If CursorAnnotation IsNot Nothing Then
                    labelText = CursorAnnotation
                End If
                gl.Disable(gl.COLOR_LOGIC_OP)

                DrawTextOutlined(CInt(lowerLeft.X + 4), CInt(lowerLeft.Y + 4), labelText, Font, ViewportTextInsideColor, ViewportTextOutlineColor, ViewportTextOutlineThickness, ContentAlignment.BottomLeft)
                gl.Enable(gl.COLOR_LOGIC_OP)
            End If

            'Draw the actual selected points
            If clientSelectedPoints.Count > 0 Then
                gl.LineStipple(1, &HF0F)
                gl.Enable(gl.LINE_STIPPLE)
                gl.Begin(gl.LINES)
                ' Dashed polyline joining consecutive clicked points in screen space.
                For i As Integer = 0 To clientSelectedPoints.Count - 2
                    WorldToScreen(clientSelectedPoints(i)).DrawGL()
                    WorldToScreen(clientSelectedPoints(i + 1)).DrawGL()
                Next
                gl.End()
                gl.Disable(gl.LINE_STIPPLE)
            End If

            gl.Disable(gl.COLOR_LOGIC_OP)
        ElseIf ActionModeMode = ActionType.DefiningBox Then
            gl.Enable(gl.COLOR_LOGIC_OP)
            gl.LogicOp(gl.XOR)
            gl.Color3ub(255, 255, 255)

            gl.LineWidth(1)

            Dim cursorOnPlane As Point3D = Nothing
            Me.ScreenToPlane(mouseCursorLocation, workingPlane, cursorOnPlane)

            ' Before the first corner, two lines reaching 100000 units each way along the plane
            ' axes through the cursor act as a crosshair.
            If clientSelectedPoints.Count = 0 AndAlso cursorOnPlane IsNot Nothing Then
                If dragging AndAlso ActionMode = devDept.Eyeshot.actionType.None Then
                    gl.Begin(gl.LINES)
                    WorldToScreen(cursorOnPlane + 100000 * workingPlane.AxisY).DrawGL()
                    WorldToScreen(cursorOnPlane - 100000 * workingPlane.AxisY).DrawGL()

                    WorldToScreen(cursorOnPlane + 100000 * workingPlane.AxisX).DrawGL()
                    WorldToScreen(cursorOnPlane - 100000 * workingPlane.AxisX).DrawGL()
                    gl.End()
                End If
            ElseIf clientSelectedPoints.Count > 0 AndAlso cursorOnPlane IsNot Nothing Then
                Dim corner As Point3D = clientSelectedPoints(0)
                If dragging AndAlso ActionMode = devDept.Eyeshot.actionType.None Then
                    ' The diagonal from the first corner to the cursor is projected onto each
                    ' plane axis. Example: corner (0,0,0), cursor (3,2,0) and axes X and Y give
                    ' (0,0),(3,0),(3,2),(0,2),(0,0); the shape is a true rectangle when AxisX and
                    ' AxisY are perpendicular unit vectors.
                    Dim diagonal As Vector3D = Vector3D.Subtract(cursorOnPlane, corner)
                    gl.Begin(gl.LINE_STRIP)
                    WorldToScreen(corner).DrawGL()
                    WorldToScreen(corner + Vector3D.Dot(diagonal, workingPlane.AxisX) * workingPlane.AxisX).DrawGL()
                    WorldToScreen(cursorOnPlane).DrawGL()
                    WorldToScreen(corner + Vector3D.Dot(diagonal, workingPlane.AxisY) * workingPlane.AxisY).DrawGL()
                    WorldToScreen(corner).DrawGL()
                    gl.End()
                End If
            End If

            gl.Disable(gl.COLOR_LOGIC_OP)
        End If
    End Sub

    ''' <summary>
    ''' Returns whatever FindClosestVertex leaves in the point; snapPoint treats Nothing as no
    ''' vertex within snap_threshold.
    ''' </summary>
    Protected Function GetSnappedWorldPoint(point As Drawing.Point, Optional ByVal snap_threshold As Integer = 15) As Point3D
        Dim snapped As New Point3D()
        FindClosestVertex(point, snap_threshold, snapped)
        Return snapped
    End Function

    ''' <summary>
    ''' Prefers the closest vertex, otherwise the world point under the cursor; a
    ''' NullReferenceException from ScreenToWorld leaves the previous snapped location in place.
    ''' </summary>
    Private Sub snapPoint()
        cursorLocation = GetSnappedWorldPoint(Me.mouseCursorLocation)

        If cursorLocation IsNot Nothing Then
            Me.cursorSnappedLocation = cursorLocation
        Else
            Try
                Me.cursorSnappedLocation = ScreenToWorld(Me.mouseCursorLocation)
            Catch ex As NullReferenceException

            End Try
        End If

    End Sub
    ''' <summary>
    ''' Without a converter, or in base units, the raw value is rounded and BaseUnit is appended
    ''' only when a converter exists and showUnits is True; otherwise the value is converted from
    ''' base first and TargetUnit appended. Example: 1.2345 with 2 decimals gives "1.23" before any
    ''' unit text.
    ''' </summary>
    Private Function FormatLength(ByVal number As Double, ByVal decimals As Integer, ByVal showUnits As Boolean) As String
        If UnitConverter Is Nothing Or BaseUnits = True Then
            Dim value As Double = Math.Round(number, decimals)
            If UnitConverter Is Nothing Or Not showUnits Then
                Return value.ToString()
            End If
            Return value.ToString() & UnitConverter.BaseUnit
        Else

            Dim value As Double = Math.Round(UnitConverter.ConvertFromBase(number), decimals)
            If Not showUnits Then
                Return value.ToString()
            End If
            Return String.Format("{0}{1}", value.ToString(), UnitConverter.TargetUnit)
        End If
    End Function
    ''' <summary>
    ''' Outline of a 12-pixel square centred on the screen position.
    ''' </summary>
    Private Sub DrawMeasuringCursorV2(ByVal cursor As Point3D)
        Dim right As Double = cursor.X + 6
        Dim top As Double = cursor.Y + 6
        Dim left As Double = cursor.X - 6
        Dim bottom As Double = cursor.Y - 6
        Dim cornerPoint As Point3D = New Point3D(left, top)
        Dim firstPoint As Point3D = New Point3D(right, top)
        Dim middlePoint As Point3D = New Point3D(right, bottom)
        Dim fourthPoint As Point3D = New Point3D(left, bottom)
        RenderContext.DrawLineLoop(New Point3D() {fourthPoint, middlePoint, firstPoint, cornerPoint})
    End Sub
    ''' <summary>
    ''' Plus sign with 6-pixel arms; the points are listed in pairs, vertical stroke then
    ''' horizontal.
    ''' </summary>
    Private Sub DrawCrossV2(ByVal screenPosition As Point3D)
        Dim right As Double = screenPosition.X + 6
        Dim top As Double = screenPosition.Y + 6
        Dim left As Double = screenPosition.X - 6
        Dim bottom As Double = screenPosition.Y - 6
        Dim centerX As Double = screenPosition.X
        Dim centerY As Double = screenPosition.Y

        Dim topEnd As Point3D = New Point3D(centerX, top)
        Dim bottomEnd As Point3D = New Point3D(centerX, bottom)
        Dim rightEnd As Point3D = New Point3D(right, centerY)
        Dim leftEnd As Point3D = New Point3D(left, centerY)

        RenderContext.DrawLines(New Point3D() {bottomEnd, topEnd, leftEnd, rightEnd})
    End Sub
    ''' <summary>
    ''' X mark: the points pair bottom-left with top-right and top-left with bottom-right.
    ''' </summary>
    Public Sub DrawCross(screenPosition As Point3D)
        Dim right As Double
        Dim top As Double
        Dim left As Double
        right = screenPosition.X + 6
        top = screenPosition.Y + 6
        left = screenPosition.X - 6

        Dim v0 As New Point3D(left, top)
        Dim v1 As New Point3D(right, top)
        Dim v2 As New Point3D(right, screenPosition.Y - 6)
        Dim v3 As New Point3D(left, screenPosition.Y - 6)

        RenderContext.DrawLines(New Point3D() {v3, v1, v0, v2})
    End Sub

    ''' <summary>
    ''' Laid out like the Win32 MSG structure so PeekMessage has a buffer of the right shape; its
    ''' contents are not read here.
    ''' </summary>
    Friend Structure NativeMessage
        Public _windowHandle As IntPtr
        Public _messageId As Integer
        Public _wParam As Integer
        Public _lParam As Integer
        Public _time As Integer
        Public _cursorPosition As NativePoint
    End Structure

    Friend Structure NativePoint
        Public _x As Integer
        Public _y As Integer
    End Structure
End Class
End Namespace
