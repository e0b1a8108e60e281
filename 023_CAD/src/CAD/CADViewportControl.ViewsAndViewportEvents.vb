' Handles view changes and viewport events for the CAD viewport control. setView turns a view
' choice into a working plane around _planeOrigin and passes it to SetWorkingPlane, which turns
' the camera with panTo using a quaternion built from the plane normal.
' getRotationOriginFromBoundingBox recomputes _planeOrigin as the centre of the entities' bounding
' box, and later setView calls use whichever origin was last stored. Viewport handle creation,
' mouse moves and selection changes are passed on to the control's own events, and mouse moves
' also record _cursorPoint on the working plane. InitializeViewport sets up materials, render
' settings and a hidden toolbar whose clicks switch selection, section view and measuring modes,
' while the export helpers render the viewport to a file, the clipboard or a bitmap.
Imports System.ComponentModel
Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports devDept.Geometry
Imports devDept.Graphics
Imports UUBase.Common.Math.Units
Imports Features
Imports Localization
Imports Bootstrap

Namespace UU_CAD
Partial Public Class CADViewportControl
    Inherits UserControl
    Implements INotifyPropertyChanged
    Implements IBaseOrTargetUnit

    Private _selectionChangedHandler As SelectionChangedEventHandler
    Private _mouseMoveHandler As MouseMoveEventHandler
    Private _handleCreatedHandler As HandleCreatedEventHandler

    ''' <summary>
    ''' Menu items carry their target ViewTypeEnum in Tag, and clicks from any other sender or tag
    ''' type are ignored. Pending window messages are processed before the view change starts.
    ''' </summary>
    Private Sub OnViewMenuItemClick(sender As Object, e As EventArgs)
        Application.DoEvents()

        If TypeOf sender Is ToolStripMenuItem Then
            Dim menuItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)

            If TypeOf menuItem.Tag Is ViewTypeEnum Then
                Dim tag As ViewTypeEnum = CType(menuItem.Tag, ViewTypeEnum)
                setView(tag, Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Top, Bottom and Horizontal build their plane from the current viewing direction (camera
    ''' target minus location), so the camera keeps its heading around the vertical axis. The other
    ''' views use fixed normals. Nothing happens unless StringLookup.sl(152) is true.
    ''' </summary>
    Public Sub setView(view As ViewTypeEnum, Optional handler As CADViewportWithOverlay.operationFinishedDelegate = Nothing)
        If Not StringLookup.sl(152) Then
            Exit Sub
        End If

        Dim upVector As Vector3D = New Vector3D(0, 0, 1)
        Dim viewDirection As Vector3D = Vector3D.Subtract(CADViewport.ActiveViewport.Camera.Target, CADViewport.ActiveViewport.Camera.Location)

        Dim unitX As Vector3D = New Vector3D(1, 0, 0)
        Dim unitY As Vector3D = New Vector3D(0, 1, 0)
        Dim negativeX As Vector3D = New Vector3D(-1, 0, 0)
        Dim negativeZ As Vector3D = New Vector3D(0, 0, -1)
        Dim negativeY As Vector3D = New Vector3D(0, -1, 0)

        Dim axisX, axisY As Vector3D

        Select Case view
            Case ViewTypeEnum.Top
                ' When the camera looks straight along Z, the cross product with the vertical axis
                ' would be zero, so Top falls back to the fixed TopUpNorth view.
                If viewDirection.X = 0 And viewDirection.Y = 0 Then
                    setView(ViewTypeEnum.TopUpNorth, handler)
                    Exit Sub
                Else
                    ' Worked example: with the camera at (0,-10,10) looking at the origin,
                    ' viewDirection is (0,10,-10). Crossing it with (0,0,1) gives (10,0,0), which
                    ' normalizes to (1,0,0). axisY = up × axisX = (0,1,0), so the plane normal is
                    ' +Z and the camera looks down with screen X unchanged.
                    axisX = Vector3D.Cross(viewDirection, upVector)
                    axisX.Normalize()
                    axisY = Vector3D.Cross(upVector, axisX)
                    SetWorkingPlane(New Plane(_planeOrigin, axisX, axisY), False, handler)
                    Exit Sub
                End If

            Case ViewTypeEnum.Bottom
                If viewDirection.X = 0 And viewDirection.Y = 0 Then
                    setView(ViewTypeEnum.BottomUpNorth, handler)
                    Exit Sub
                Else
                    ' negativeZ replaces the up vector, so the plane normal points down. For
                    ' viewDirection (0,10,-10), axisX is (-1,0,0) and axisY is (0,1,0), which
                    ' gives a normal of (0,0,-1), so the camera looks up from below.
                    axisX = Vector3D.Cross(viewDirection, negativeZ)
                    axisX.Normalize()
                    axisY = Vector3D.Cross(negativeZ, axisX)
                    SetWorkingPlane(New Plane(_planeOrigin, axisX, axisY), False, handler)
                    Exit Sub
                End If

            Case ViewTypeEnum.Horizontal
                If viewDirection.X = 0 And viewDirection.Y = 0 Then
                    setView(ViewTypeEnum.North, handler)
                    Exit Sub
                Else
                    ' The plane is spanned by a horizontal axisX and the vertical, so it stands
                    ' upright. For axisX (1,0,0), the normal axisX × up is (0,-1,0), and the
                    ' camera looks along (0,1,0), which is the horizontal part of the old view.
                    axisX = Vector3D.Cross(viewDirection, upVector)
                    axisX.Normalize()
                    SetWorkingPlane(New Plane(_planeOrigin, axisX, upVector), False, handler)
                    Exit Sub
                End If

            Case ViewTypeEnum.North
                ' The camera looks along the negated normal. North therefore looks along +Y, South
                ' along -Y, East along +X and West along -X.
                SetWorkingPlane(New Plane(_planeOrigin, negativeY), False, handler)
                Exit Sub
            Case ViewTypeEnum.South
                SetWorkingPlane(New Plane(_planeOrigin, unitY), False, handler)
                Exit Sub
            Case ViewTypeEnum.East
                SetWorkingPlane(New Plane(_planeOrigin, negativeX), False, handler)
                Exit Sub
            Case ViewTypeEnum.West
                SetWorkingPlane(New Plane(_planeOrigin, New Vector3D(1, 0, 0)), False, handler)
                Exit Sub

            Case ViewTypeEnum.TopUpNorth
                ' The normal X × Y is +Z, so the camera looks straight down. Its roll is taken
                ' from AxisY (0,1,0) in SetWorkingPlane.
                SetWorkingPlane(New Plane(_planeOrigin, unitX, unitY), False, handler)
                Exit Sub

            Case ViewTypeEnum.BottomUpNorth
                ' (-1,0,0) × (0,1,0) gives a normal of (0,0,-1), so the camera looks straight up,
                ' with +Y still used for roll.
                SetWorkingPlane(New Plane(_planeOrigin, negativeX, unitY), False, handler)
                Exit Sub

            Case ViewTypeEnum.NorthEast
                ' The diagonal normals are not unit length. This does not matter because
                ' ToQuaternion only uses ratios through Atan2. NorthEast looks along (1,1,0).
                SetWorkingPlane(New Plane(_planeOrigin, New Vector3D(-1, -1, 0)), False, handler)
                Exit Sub
            Case ViewTypeEnum.NorthWest
                SetWorkingPlane(New Plane(_planeOrigin, New Vector3D(1, -1, 0)), False, handler)
                Exit Sub
            Case ViewTypeEnum.SouthEast
                SetWorkingPlane(New Plane(_planeOrigin, New Vector3D(-1, 1, 0)), False, handler)
                Exit Sub
            Case ViewTypeEnum.SouthWest
                SetWorkingPlane(New Plane(_planeOrigin, New Vector3D(1, 1, 0)), False, handler)
                Exit Sub
        End Select
    End Sub

    ''' <summary>
    ''' The base OnHandleCreated runs first with the viewport's arguments, then the event is raised.
    ''' The delegate is copied to a local before the null check, so it cannot become Nothing between
    ''' the check and the invoke.
    ''' </summary>
    Private Sub RaiseHandleCreated(sender As Object, e As EventArgs) Handles CADViewport.HandleCreated
        MyBase.OnHandleCreated(e)

        Dim currentHandler As HandleCreatedEventHandler = HandleCreatedEvent
        If currentHandler IsNot Nothing Then
            currentHandler.Invoke(sender, e)
        End If
    End Sub

    Private Sub OnMouseMoveViewport(sender As Object, e As MouseEventArgs) Handles CADViewport.MouseMove
        ' While picking with the left button in SelectVisibleByPick mode, moving the mouse only
        ' re-fits the working plane (unless it is locked). It skips cursor tracking and the
        ' MouseMove event.
        If CADViewport.ActionMode = actionType.SelectVisibleByPick And e.Button = MouseButtons.Left Then
            If Not WorkingPlaneLocked Then
                UpdateWorkingPlane()
            End If
            Return
        End If

        Dim planePoint As Point3D = Nothing
        ' planePoint stays Nothing when the screen ray does not meet the plane. In that case neither
        ' the cursor point nor the handler is updated.
        CADViewport.ScreenToPlane(e.Location, CADViewport.workingPlane, planePoint)

        If planePoint IsNot Nothing Then
            ' The plane hit is converted from its coordinate array into the library's own Point3
            ' type.
            _cursorPoint = New UUBase.Common.Math.Geometry.Point3(planePoint.ToArray())
            Dim mouseMoveHandler As MouseMoveEventHandler = MouseMoveEvent
            If mouseMoveHandler IsNot Nothing Then
                mouseMoveHandler.Invoke(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Nothing happens when StringLookup.sl(156) is true. Buttons are identified by comparing Name
    ''' with looked-up strings.
    ''' </summary>
    Private Sub OnToolBarButtonClick(sender As Object, e As EventArgs)
        If StringLookup.sl(156) Then
            Exit Sub
        End If

        Dim toolbarBtn As devDept.Eyeshot.ToolBarButton = TryCast(sender, devDept.Eyeshot.ToolBarButton)

        If toolbarBtn Is Nothing Then
            Exit Sub
        End If

        Dim buttonName As String = toolbarBtn.Name
        Dim pushed As Boolean = toolbarBtn.Pushed

        If buttonName = StringLookup.sn(408) Then
            SelectionMode = pushed
        ElseIf buttonName = StringLookup.sn(412) Then
            SectionView = pushed
        ElseIf buttonName = StringLookup.sn(416) Then
            Measuring = pushed
        ElseIf pushed Then
            SelectionMode = False
            Measuring = False
        Else
            SelectionMode = _selectionModeEnabled
            Measuring = _isMeasuring
        End If

        ' Each menu checkmark follows the pushed state only of its own button. A click on any
        ' other button clears both, so pushing the sn(280) button checks Zoom and unchecks Pan.
        ZoomModeMenuItem.Checked = If(buttonName = StringLookup.sn(280), pushed, False)
        PanModeMenuItem.Checked = If(buttonName = StringLookup.sn(276), pushed, False)
    End Sub

    ''' <summary>
    ''' Every selected LinearPath whose EntityData is a Mesh marks that Mesh selected before the
    ''' event is raised. Nothing here sets Selected back to False.
    ''' </summary>
    Private Sub RaiseSelectionChanged(sender As Object, e As EventArgs) Handles CADViewport.SelectionChanged
        For Each entity As Entity In GetSelectedEntities()
            If TypeOf entity Is LinearPath Then
                Dim path As LinearPath = CType(entity, LinearPath)
                If TypeOf path.EntityData Is Mesh Then
                    CType(path.EntityData, Mesh).Selected = True
                End If
            End If
        Next

        Dim selectionChangedHandler As SelectionChangedEventHandler = SelectionChangedEvent
        If selectionChangedHandler IsNot Nothing Then
            ' The event carries Right when _rightButtonDown is set, and Left otherwise.
            selectionChangedHandler.Invoke(sender, New SelectionChangedEventArgs(If(_rightButtonDown, MouseButtons.Right, MouseButtons.Left)))
        End If
    End Sub

    ''' <summary>
    ''' This is a no-op while the entity collection is Nothing or the viewport handle does not exist
    ''' yet. Invalidate forces a repaint after the fit.
    ''' </summary>
    Public Sub ZoomFit()
        If CADViewport.Entities Is Nothing Then
            Exit Sub
        End If

        If Not CADViewport.IsHandleCreated Then
            Exit Sub
        End If

        CADViewport.ZoomFit()
        CADViewport.Invalidate()
    End Sub

    ''' <summary>
    ''' Fits only the one entity, converted to its Eyeshot entity for this viewport. A Nothing
    ''' entity or a viewport without a handle does nothing.
    ''' </summary>
    Public Sub ZoomFit(entity As ILocalCADEntity)
        If entity IsNot Nothing Then
            If CADViewport.IsHandleCreated Then
                CADViewport.ZoomFit(New Entity() {entity.devDeptEntity(CADViewport)}.ToList(), False)
                CADViewport.Invalidate()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A Nothing or empty file name throws before anything is rendered. The image is written at
    ''' scale 1.0.
    ''' </summary>
    Public Sub ExportImage(file_name As String, file_format As Drawing.Imaging.ImageFormat)
        If String.IsNullOrEmpty(file_name) Then
            Throw New ArgumentException(StringLookup.sn(420))
        End If

        CADViewport.WriteToFileRaster(1.0F, file_name, file_format)
    End Sub

    Public Sub SaveRaster()
        Dim folderPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
        Dim index As Integer = 0
        Dim text As String = String.Empty

        ' Index starts at 1 and grows while the formatted path already exists. The resource format
        ' gets the folder as argument 0 and the index as argument 1, so if files 1 and 2 exist,
        ' file 3 is written.
        Do
            index += 1
            text = String.Format(Resources2.str_Aegis_Screenshot_png, folderPath, index.ToString())
        Loop While System.IO.File.Exists(text)

        CADViewport.WriteToFileRaster(1.0F, 1.0, text, New Drawing.Imaging.ImageFormat(Nothing), True, True)
    End Sub

    Public Sub RasterToClipboard()
        My.Computer.Clipboard.SetImage(RenderToBitmap())
    End Sub

    Public Function RenderToBitmap() As Drawing.Bitmap
        Return CADViewport.RenderToBitmap(1.0, True, False)
    End Function

    ''' <summary>
    ''' Scans every viewport entity in collection order and returns the EntityData of selected ones
    ''' that implement ICADEntity. Entities with no data or other data are skipped, and the list is
    ''' empty when none match.
    ''' </summary>
    Public Function SelectedCADEntities() As List(Of ICADEntity)
        Dim list As List(Of ICADEntity) = New List(Of ICADEntity)()
        For Each current As Entity In CADViewport.Entities
            If current.Selected AndAlso current.EntityData IsNot Nothing AndAlso TypeOf current.EntityData Is ICADEntity Then
                list.Add(CType(current.EntityData, ICADEntity))
            End If
        Next
        Return list
    End Function

    ''' <summary>
    ''' Runs on viewport Load and exits when StringLookup.sl(160) is true.
    ''' </summary>
    Private Sub InitializeViewport(sender As Object, e As EventArgs) Handles CADViewport.Load
        If StringLookup.sl(160) Then
            Exit Sub
        End If

        CADViewport.Materials.Add(New Material(StringLookup.sn(424), Color.FromArgb(192, Color.White)))
        CADViewport.DefaultMaterial = New Material(StringLookup.sn(428), Color.Black, Color.Blue, Color.White, 0.5F)

        CADViewport.Materials.Add(New Material(StringLookup.sn(212), Color.FromArgb(255, 255, 255, 255), Color.FromArgb(255, 255, 255, 255), Color.FromArgb(255, 255, 255, 255), 1.0F))
        CADViewport.Rendered.ShadowMode = shadowType.Planar
        CADViewport.Rendered.SilhouettesDrawingMode = silhouettesDrawingType.Always
        CADViewport.Rendered.PlanarReflections = False

        CADViewport.Rendered.ShowInternalWires = False
        CADViewport.Rendered.SilhouetteThickness = 1.0F
        CADViewport.Shaded.ShadowMode = shadowType.Planar
        CADViewport.Shaded.ShowInternalWires = True
        CADViewport.Shaded.SilhouetteThickness = 1.0F
        CADViewport.PlanarShadowOpacity = 1.0

        ' The measure and section buttons are kept in fields so other code can reach them, while
        ' the pan and rotate buttons have no images.
        _measureButton = New devDept.Eyeshot.ToolBarButton(ResourceImages.B_W_ruler, Resources2.str_Measure, Resources2.str_Invoke_Measureing_Tool, devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True)
        _sectionViewButton = New devDept.Eyeshot.ToolBarButton(ResourceImages.B_W_Section_View_32x32, Resources2.str_Section_View, Resources2.str_Toggle_Section_View, devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True)
        _toolBar = New devDept.Eyeshot.ToolBar(devDept.Eyeshot.ToolBar.positionType.HorizontalTopRight, True, New devDept.Eyeshot.ToolBarButton() {
            _measureButton,
            _sectionViewButton,
            New devDept.Eyeshot.ToolBarButton(Nothing, Resources2.str_Pan, Resources2.str_Pan, devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True),
            New devDept.Eyeshot.ToolBarButton(Nothing, Resources2.str_Rotate, Resources2.str_Rotate, devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True)
        })

        ' Every toolbar button, including pan and rotate, goes through OnToolBarButtonClick.
        For Each button As devDept.Eyeshot.ToolBarButton In _toolBar.Buttons
            AddHandler button.Click, AddressOf OnToolBarButtonClick
        Next

        CADViewport.ButtonStyle = New ButtonSettings(32, 0, 4, Color.FromArgb(-270023596))
        _toolBar.Visible = False
        ' The toolbar starts hidden and is stored in slot 0 of the active viewport's ToolBars
        ' array, replacing whatever was there.
        CADViewport.ActiveViewport.ToolBars.SetValue(_toolBar, 0)
    End Sub

    ''' <summary>
    ''' heading = Atan2(Y, -X) and elevation = Atan2(-Z, horizontal length), with roll zero. Worked
    ''' example: (1,1,0) gives heading 3π/4 and elevation 0. Straight up or down directions are
    ''' handled in SetWorkingPlane instead.
    ''' </summary>
    Private Function ToQuaternion(normal As Vector3D) As Quaternion
        Dim heading As Double = System.Math.Atan2(normal.Y, -normal.X)
        Dim elevation As Double = System.Math.Atan2(-normal.Z, System.Math.Sqrt(System.Math.Pow(normal.X, 2) + System.Math.Pow(normal.Y, 2)))
        Return New Quaternion(elevation, 0, heading)
    End Function

    ''' <summary>
    ''' Moves the camera to look along the plane's negated AxisZ. While _workingPlaneLocked is set, the
    ''' camera still moves but the working plane is left unchanged. When setOrigin is False, Nothing
    ''' is passed as the origin, and every setView call passes False.
    ''' </summary>
    Private Sub SetWorkingPlane(pl As Plane, setOrigin As Boolean, handler As CADViewportWithOverlay.operationFinishedDelegate)
        ' Nothing happens unless StringLookup.sl(164) is true.
        If Not StringLookup.sl(164) Then
            Exit Sub
        End If

        Dim origin As Point3D = Nothing
        If setOrigin Then
            origin = pl.Origin
        End If

        If Not _workingPlaneLocked Then
            CADViewport.workingPlane = pl
        End If

        Dim lookDirection As Vector3D = New Vector3D(-pl.AxisZ.X, -pl.AxisZ.Y, -pl.AxisZ.Z)

        ' A vertical look direction has no heading, so the angle comes from the plane's AxisY.
        ' Looking down uses elevation π/2 with that angle, and looking up uses -π/2 with the angle
        ' negated. For TopUpNorth, AxisY (0,1,0) gives angle π/2.
        If lookDirection.X = 0 And lookDirection.Y = 0 Then
            Dim angle As Double = System.Math.Atan2(pl.AxisY.Y, -pl.AxisY.X)

            If lookDirection.Z < 0 Then
                CADViewport.panTo(New Quaternion(System.Math.PI / 2, 0, angle), origin, handler)
            Else
                CADViewport.panTo(New Quaternion(-System.Math.PI / 2, 0, -angle), origin, handler)
            End If
        Else
            CADViewport.panTo(ToQuaternion(lookDirection), origin, handler)
        End If
    End Sub

    ''' <summary>
    ''' The working plane entity is removed while the box is measured, so it cannot enlarge it, and
    ''' is added back afterwards. Example: BoxMin (0,0,0) and BoxMax (10,4,2) give _planeOrigin
    ''' (5,2,1).
    ''' </summary>
    Public Sub getRotationOriginFromBoundingBox()
        If _workingPlaneEntity IsNot Nothing Then
            CADViewport.Entities.Remove(_workingPlaneEntity)
        End If

        CADViewport.Entities.UpdateBoundingBox()
        _planeOrigin = 0.5 * CADViewport.Entities.BoxMax + 0.5 * CADViewport.Entities.BoxMin

        If _workingPlaneEntity IsNot Nothing Then
            CADViewport.Entities.Add(_workingPlaneEntity)
        End If
    End Sub

End Class
End Namespace
