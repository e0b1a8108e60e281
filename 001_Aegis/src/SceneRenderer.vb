' Keeps one viewport, a collection of scene items, a collection of screen-positioned elements and
' a viewing plane, and turns changes in any of them into a single SceneUpdated event for the host
' to react to. Each setter detaches handlers from the old object before attaching them to the new
' one. Draw and UpdateElements pass the shared viewport and viewing plane to every item.
' CalculateSceneBoundingBox and CalculateScale feed ZoomFit, which needs Viewport to be set first.
Imports Aegis.Rendering
Imports UU_CAD
Imports UUBase
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Rendering

Public Class SceneRenderer

    Public Event SceneUpdated(ByVal sender As Object)

    ''' <summary>
    ''' All internal change handlers route through here, so listeners always see the renderer as
    ''' sender.
    ''' </summary>
    Public Sub OnSceneUpdated()
        RaiseEvent SceneUpdated(Me)
    End Sub

    Public Event CursorUpdated(ByVal sender As Object, e As CursorChangedEventArgs)

    ''' <summary>
    ''' Passes the original sender on, so listeners learn which scene item changed the cursor, not
    ''' just that the renderer did.
    ''' </summary>
    Public Sub OnCursorUpdated(sender As Object, e As CursorChangedEventArgs)
        RaiseEvent CursorUpdated(sender, e)
    End Sub

    Public Property Viewport As Viewport
        Set(value As Viewport)
            ' Returning early on an equal value keeps the handler from being attached twice.
            ' Unlike the other setters, swapping the viewport raises no SceneUpdated.
            If Viewport.Equals(value, _viewport) Then Exit Property

            If _viewport IsNot Nothing Then
                ' Detaching first stops the old viewport from still triggering redraws after it is
                ' replaced.
                RemoveHandler _viewport.PropertyChanged, AddressOf OnViewportPropertyChanged
            End If

            _viewport = value

            If _viewport IsNot Nothing Then
                AddHandler _viewport.PropertyChanged, AddressOf OnViewportPropertyChanged
            End If
        End Set
        Get
            Return _viewport
        End Get
    End Property
    Protected _viewport As Viewport

    Private _renderingObjects As SceneItemCollection
    Public Property RenderingObjects As SceneItemCollection
        Set(value As SceneItemCollection)
            ' Reference comparison, so assigning a different but equal collection still rewires
            ' handlers and raises SceneUpdated.
            If value Is _renderingObjects Then Exit Property

            If _renderingObjects IsNot Nothing Then
                RemoveHandler _renderingObjects.SceneItemInvalidated, AddressOf OnSceneItemInvalidated
                RemoveHandler _renderingObjects.SceneCursorChanged, AddressOf OnSceneCursorChanged
            End If

            _renderingObjects = value

            If _renderingObjects IsNot Nothing Then
                AddHandler _renderingObjects.SceneItemInvalidated, AddressOf OnSceneItemInvalidated
                AddHandler _renderingObjects.SceneCursorChanged, AddressOf OnSceneCursorChanged
            End If

            OnSceneUpdated()
        End Set
        Get
            ' Creating the default through the setter attaches the collection's events, which
            ' assigning the field directly would skip.
            If _renderingObjects Is Nothing Then Me.RenderingObjects = New SceneItemCollection()
            Return _renderingObjects
        End Get
    End Property

    Private _screenElements As ScreenPositionObjectCollection
    Public Property ScreenElements As ScreenPositionObjectCollection
        Set(value As ScreenPositionObjectCollection)
            If value Is _screenElements Then Exit Property

            If _screenElements IsNot Nothing Then
                RemoveHandler _screenElements.ElementPropertyChanged, AddressOf OnScreenElementPropertyChanged
                RemoveHandler _screenElements.CollectionChanged, AddressOf OnScreenElementCollectionChanged
            End If

            _screenElements = value

            If _screenElements IsNot Nothing Then
                AddHandler _screenElements.ElementPropertyChanged, AddressOf OnScreenElementPropertyChanged
                AddHandler _screenElements.CollectionChanged, AddressOf OnScreenElementCollectionChanged
            End If
        End Set
        Get
            ' Created through the setter for the same reason, though this setter raises no
            ' SceneUpdated.
            If _screenElements Is Nothing Then Me.ScreenElements = New ScreenPositionObjectCollection()
            Return _screenElements
        End Get
    End Property

    Public Property DisplayBaseUnits As Boolean
        Set(value As Boolean)
            If _displayBaseUnits = value Then Exit Property

            _displayBaseUnits = value
            OnSceneUpdated()
        End Set
        Get
            Return _displayBaseUnits
        End Get
    End Property
    Public Const PI_DISPLAY_BASE_UNITS = "DisplayBaseUnits"
    Private _displayBaseUnits As Boolean

#Region "ViewingPlane"

    Public Property ViewingPlane As CoordinatePlane3
        Get
            If _viewingPlane Is Nothing Then
                ' The default plane passes through the origin and is built from the Up and East
                ' vectors. Because it goes through the setter, reading ViewingPlane for the first
                ' time raises SceneUpdated, and a Nothing value set later is replaced the same way
                ' on the next read.
                Me.ViewingPlane = New CoordinatePlane3(Point3.Origin, Vector3.Up, Vector3.East)
            End If
            Return _viewingPlane
        End Get
        Set(value As CoordinatePlane3)
            ' The shared Object.Equals accepts Nothing on either side, so clearing or
            ' first-setting the plane never throws.
            If Equals(_viewingPlane, value) Then Exit Property
            _viewingPlane = value
            OnSceneUpdated()
        End Set
    End Property
    Private _viewingPlane As CoordinatePlane3
#End Region

    Public Sub UpdateElements()
        ' Viewport is passed as it is and may be Nothing here.
        For Each element In ScreenElements
            If element IsNot Nothing Then element.Update(Viewport, ViewingPlane)
        Next
    End Sub

    Public Sub Draw(g As Graphics)
        If ViewingPlane Is Nothing Then Exit Sub
        ' Antialiasing is set on the caller's Graphics and left on after drawing.
        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' Items draw in collection order, so later items paint over earlier ones.
        For Each ro In RenderingObjects
            If ro IsNot Nothing Then ro.Draw(g, Viewport, ViewingPlane, DisplayBaseUnits)
        Next
    End Sub

    Public Function CalculateSceneBoundingBox() As AxisAlignedBoundingBoxF
        ' The function name serves as the result variable; each item's box is merged into it
        ' through Update.
        CalculateSceneBoundingBox = New AxisAlignedBoundingBoxF()
        If ViewingPlane Is Nothing Then Exit Function

        For Each ro In RenderingObjects
            If ro IsNot Nothing Then
                CalculateSceneBoundingBox.Update(ro.GetCalculatedBoundingBox(ViewingPlane))
            End If
        Next

        ' If any edge is still infinite, the result is replaced by a 2-by-2 square centred on the
        ' origin.
        If Double.IsInfinity(CalculateSceneBoundingBox.XMin) OrElse
            Double.IsInfinity(CalculateSceneBoundingBox.XMax) OrElse
            Double.IsInfinity(CalculateSceneBoundingBox.YMin) OrElse
            Double.IsInfinity(CalculateSceneBoundingBox.YMax) Then
            CalculateSceneBoundingBox = New AxisAlignedBoundingBoxF(-1, 1, -1, 1)
        End If
    End Function

    Private Sub OnSceneItemInvalidated(ByVal sender As Object)
        OnSceneUpdated()
    End Sub

    Private Sub OnSceneCursorChanged(sender As Object, e As CursorChangedEventArgs)
        OnCursorUpdated(sender, e)
    End Sub

    Private Sub OnScreenElementPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of ScreenPositionObject).ElementPropertyChangedEventArgs)
        OnSceneUpdated()
    End Sub

    Private Sub OnScreenElementCollectionChanged(sender As Object, e As Specialized.NotifyCollectionChangedEventArgs)
        OnSceneUpdated()
    End Sub

    Private Sub OnViewportPropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs)
        ' Only scale, display rectangle and centre changes trigger a redraw; other viewport
        ' properties are ignored.
        Select Case e.PropertyName
            Case ViewportProperties.ScaleProperty
                OnSceneUpdated()
            Case ViewportProperties.DisplayRectangleProperty
                OnSceneUpdated()
            Case ViewportProperties.CenterProperty
                OnSceneUpdated()
        End Select
    End Sub

    Public Function GetViewingPlaneMesh() As CADMesh
        ' The corners go top-right, top-left, bottom-left, bottom-right in screen pixels, mapped
        ' onto the viewing plane, giving a half-transparent grey quad that covers the visible
        ' area.
        Return If(Viewport Is Nothing OrElse ViewingPlane Is Nothing,
               Nothing,
               CADMesh.createConcaveSuface({
                   ScreenCoordinates.To_World(Viewport, ViewingPlane, New PointF(Viewport.ScreenRectangle.Width, 0)),
                   ScreenCoordinates.To_World(Viewport, ViewingPlane, New PointF(0, 0)),
                   ScreenCoordinates.To_World(Viewport, ViewingPlane, New PointF(0, Viewport.ScreenRectangle.Height)),
                   ScreenCoordinates.To_World(Viewport, ViewingPlane, New PointF(Viewport.ScreenRectangle.Width, Viewport.ScreenRectangle.Height))
               }, Color.FromArgb(128, 128, 128, 128)))
    End Function

    Public Sub ZoomFit()
        ' The scene box is computed twice. Setting Center and then Scale fires two viewport
        ' changes, so SceneUpdated is raised twice.
        Viewport.Center = CalculateSceneBoundingBox().ComputeCenter()
        Viewport.Scale = CalculateScale(CalculateSceneBoundingBox(), Viewport.DisplayRectangle)
    End Sub

    Private Function CalculateScale(ByVal aabb As AxisAlignedBoundingBoxF, ByVal bounds As RectangleF) As Single
        ' Empty, infinite, NaN or flat boxes fall back to a scale of 1.
        If aabb Is Nothing OrElse aabb.isInfinity() OrElse aabb.isNaN() OrElse aabb.Height = 0 OrElse aabb.Width = 0 Then
            Return 1
        End If

        Dim scale As Single = 1, w As Single = aabb.Width, h As Single = aabb.Height

        ' The tighter axis decides the scale. For example, a 100×50 box has a ratio of 0.5 and an
        ' 800×600 display has 0.75, so width limits: scale = 800/100 = 8, and the box's height
        ' becomes 400, which fits within 600.
        If (h / w) < (bounds.Height / bounds.Width) Then
            scale = bounds.Width / w
        Else
            scale = bounds.Height / h
        End If

        ' A zero-sized display can yield infinity or NaN; any unusable scale falls back to 1.
        If (Single.IsInfinity(scale) OrElse Single.IsNaN(scale)) Or scale <= 0 Then scale = 1

        Return scale
    End Function

End Class
