Imports System.ComponentModel
Imports devDept.Eyeshot
Imports devDept.Geometry
Imports devDept.Graphics
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Units
Imports Localization
Imports Point3 = UUBase.Common.Math.Geometry.Point3

Namespace UU_CAD
<LicenseProvider(GetType(Licensing2.LicenseGuard))>
Partial Public Class CADViewportControl
    Inherits UserControl
    Implements INotifyPropertyChanged, IBaseOrTargetUnit

#Region "Fields"

    ''' <summary>
    ''' Holds components whose lifetime this control owns. Dispose releases them only when called
    ''' with disposing True, and tolerates it being Nothing.
    ''' </summary>
    Private _components As IContainer

    ''' <summary>
    ''' The cad viewport
    ''' </summary>
    Friend WithEvents CADViewport As CADViewportWithOverlay
    ''' <summary>
    ''' The context menu strip
    ''' </summary>
    Private _contextMenu As ContextMenuStrip
    ''' <summary>
    ''' The menu items by key
    ''' </summary>
    Private _menuItemsByKey As Dictionary(Of String, MenuItem)
    ''' <summary>
    ''' The working plane quad
    ''' </summary>
    Private _workingPlaneEntity As devDept.Eyeshot.Entities.Entity
    ''' <summary>
    ''' The linear paths
    ''' </summary>
    Private _linearPaths As List(Of devDept.Eyeshot.Entities.LinearPath)
    ''' <summary>
    ''' The block reference
    ''' </summary>
    Private _blockReference As devDept.Eyeshot.Entities.BlockReference
    ''' <summary>
    ''' The block
    ''' </summary>
    Private _block As Block
    ''' <summary>
    ''' The block name
    ''' </summary>
    Private _blockName As String
    ''' <summary>
    ''' The entities
    ''' </summary>
    Private _entities As List(Of devDept.Eyeshot.Entities.Entity)
    ''' <summary>
    ''' The cursor point
    ''' </summary>
    Private _cursorPoint As Point3
    ''' <summary>
    ''' Whether selection mode is on
    ''' </summary>
    Private _selectionModeEnabled As Boolean
    ''' <summary>
    ''' Whether measuring is on
    ''' </summary>
    Private _isMeasuring As Boolean
    ''' <summary>
    ''' The zoom mode menu item
    ''' </summary>
    Private ZoomModeMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The pan mode menu item
    ''' </summary>
    Private PanModeMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The measure menu item
    ''' </summary>
    Private _measureMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The zoom fit menu item
    ''' </summary>
    Private _zoomFitMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The change color menu item
    ''' </summary>
    Private _changeColorMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The cancel context menu item
    ''' </summary>
    Private _cancelContextMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The rendering quality menu
    ''' </summary>
    Private RenderingQualityMenu As ToolStripMenuItem
    ''' <summary>
    ''' The high quality menu item
    ''' </summary>
    Private HighQualityMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The medium quality menu item
    ''' </summary>
    Private MediumQualityMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The low quality menu item
    ''' </summary>
    Private LowQualityMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The copy view menu item
    ''' </summary>
    Private _copyViewMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The tool bar
    ''' </summary>
    Private _toolBar As devDept.Eyeshot.ToolBar
    ''' <summary>
    ''' The invalidated CAD entities, regenerated before the next draw
    ''' </summary>
    Private _invalidatedEntities As List(Of CADEntity)
    ''' <summary>
    ''' Whether the scene is regenerated before the next draw
    ''' </summary>
    Private _regenPending As Boolean
    ''' <summary>
    ''' The measure button
    ''' </summary>
    Private _measureButton As devDept.Eyeshot.ToolBarButton
    ''' <summary>
    ''' The section view tool button
    ''' </summary>
    Private _sectionViewButton As devDept.Eyeshot.ToolBarButton

    ''' <summary>
    ''' The CAD meshes
    ''' </summary>
    Private _meshes As ObservableCollectionWithElementPropertyChanged(Of CADMesh)
    ''' <summary>
    ''' The CAD meshes property identifier
    ''' </summary>
    Public Const PI_CAD_MESHES As String = "CADMeshes"

    ''' <summary>
    ''' The CAD linear paths
    ''' </summary>
    Private _cadLinearPaths As ObservableCollectionWithElementPropertyChanged(Of CADLinearPath)
    ''' <summary>
    ''' The CAD planes
    ''' </summary>
    Private _cadPlanes As ObservableCollectionWithElementPropertyChanged(Of CADPlane)

    ''' <summary>
    ''' The CAD entity collection
    ''' </summary>
    Private _cadEntityCollection As ObservableCollectionWithElementPropertyChanged(Of CADEntity)

    ''' <summary>
    ''' Whether the working plane is locked
    ''' </summary>
    Private _workingPlaneLocked As Boolean

    ''' <summary>
    ''' Whether section view is on
    ''' </summary>
    Private _sectionViewEnabled As Boolean

    ''' <summary>
    ''' The plane origin
    ''' </summary>
    Private _planeOrigin As Point3D

    ''' <summary>
    ''' The wireframe property identifier
    ''' </summary>
    Public Const WIREFRAME_PROPERTY_IDENTIFIER As String = "Wireframe"
    ''' <summary>
    ''' The wireframe
    ''' </summary>
    Private _isWireframe As Boolean
    ''' <summary>
    ''' The draw surface property identifier
    ''' </summary>
    Public Const DRAW_SURFACE_PROPERTY_IDENTIFIER As String = "DrawSurface"
    ''' <summary>
    ''' The draw surface
    ''' </summary>
    Private _drawSurfaceEnabled As Boolean
    ''' <summary>
    ''' The show backface as gray property identifier
    ''' </summary>
    Public Const SHOW_BACKFACE_AS_GRAY_PROPERTY_IDENTIFIER As String = "ShowBackfaceAsGray"
    ''' <summary>
    ''' The show backface as gray
    ''' </summary>
    Private _backfaceAsGrayEnabled As Boolean
    ''' <summary>
    ''' The show edges property identifier
    ''' </summary>
    Public Const SHOW_EDGES_PROPERTY_IDENTIFIER As String = "ShowEdges"
    ''' <summary>
    ''' The show edges
    ''' </summary>
    Private _edgesEnabled As Boolean
    ''' <summary>
    ''' The show silhouettes property identifier
    ''' </summary>
    Public Const SHOW_SILHOUETTES_PROPERTY_IDENTIFIER As String = "Silhouettes"
    ''' <summary>
    ''' The show silhouettes
    ''' </summary>
    Private _isShowSilhouettes As Boolean
    ''' <summary>
    ''' The rendering quality property identifier
    ''' </summary>
    Public Const RENDERING_QUALITY_PROPERTY_IDENTIFIER As String = "RenderingQuality"
    ''' <summary>
    ''' The rendering quality
    ''' </summary>
    Private _renderingQuality As CADRenderingQuality
    ''' <summary>
    ''' The display hints property identifier
    ''' </summary>
    Public Const DISPLAY_HINTS_PROPERTY_IDENTIFIER As String = "DisplayHints"
    ''' <summary>
    ''' The display hints
    ''' </summary>
    Private _hintDisplayStatus As CADHintWindowDisplayStatus

    ''' <summary>
    ''' Whether the right mouse button was pressed last
    ''' </summary>
    Private _rightButtonDown As Boolean

    ''' <summary>
    ''' The display base units property identifier
    ''' </summary>
    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"

    ''' <summary>
    ''' The viewport text outline color property identifier
    ''' </summary>
    Public Const VIEWPORT_TEXT_OUTLINE_COLOR_PROPERTY_IDENTIFIER As String = "ViewportTextOutlineColor"
    ''' <summary>
    ''' The viewport text inside color property identifier
    ''' </summary>
    Public Const VIEWPORT_TEXT_INSIDE_COLOR_PROPERTY_IDENTIFIER As String = "ViewportTextInsideColor"
    ''' <summary>
    ''' The viewport text outline thickness property identifier
    ''' </summary>
    Public Const VIEWPORT_TEXT_OUTLINE_THICKNESS_PROPERTY_IDENTIFIER As String = "ViewportTextOutlineThickness"
    ''' <summary>
    ''' The viewport text font property identifier
    ''' </summary>
    Public Const VIEWPORT_TEXT_FONT_PROPERTY_IDENTIFIER As String = "ViewportTextFont"

    ''' <summary>
    ''' The top color property identifier
    ''' </summary>
    Public Const TOP_COLOR_PROPERTY_IDENTIFIER As String = "TopColor"
    ''' <summary>
    ''' The top color
    ''' </summary>
    Private _topColor As Color

    ''' <summary>
    ''' The bottom color property identifier
    ''' </summary>
    Public Const BOTTOM_COLOR_PROPERTY_IDENTIFIER As String = "BottomColor"
    ''' <summary>
    ''' The bottom color
    ''' </summary>
    Private _bottomColor As Color

    ''' <summary>
    ''' The hint window background color property identifier
    ''' </summary>
    Public Const HINT_WINDOW_BACKGROUND_COLOR_PROPERTY_IDENTIFIER As String = "HintWindowBackgroundColor"

    ''' <summary>
    ''' The hint window text color property identifier
    ''' </summary>
    Public Const HINT_WINDOW_TEXT_COLOR_PROPERTY_IDENTIFIER As String = "HintWindowTextColor"

    ''' <summary>
    ''' The error message text
    ''' </summary>
    Private _errorMessageText As String
    ''' <summary>
    ''' Whether the clipping plane is active
    ''' </summary>
    Private _clippingPlaneActive As Boolean
#End Region

#Region "Methods"

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    ''' <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base class still releases its handle and child controls,
        ' such as CADViewport, even if disposing the owned components throws.
        Try
            ' Managed components are released only on an explicit Dispose call. A finalizer call
            ' must not touch other managed objects, which may already have been finalized.
            If disposing AndAlso _components IsNot Nothing Then _components.Dispose()
        Finally
            ' This runs whether or not the block above succeeded, so the base cleanup is never
            ' skipped.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Public Sub New()
        LicenseManager.Validate(GetType(CADViewportControl), Me)
        InitializeComponent()
        _linearPaths = New List(Of devDept.Eyeshot.Entities.LinearPath)
        _invalidatedEntities = New List(Of CADEntity)
        CADMeshes = New ObservableCollectionWithElementPropertyChanged(Of CADMesh)
        CADPaths = New ObservableCollectionWithElementPropertyChanged(Of CADLinearPath)
        CADPlanes = New ObservableCollectionWithElementPropertyChanged(Of CADPlane)
        CADEntities = New ObservableCollectionWithElementPropertyChanged(Of CADEntity)
        BuildContextMenu()
        CADViewport.ContextMenuStrip = _contextMenu
    End Sub

    ''' <summary>
    ''' Initializes the component.
    ''' </summary>
    Private Sub InitializeComponent()
        Dim buttonSettings1 As ButtonSettings = New ButtonSettings(32, 3, 4, Color.Yellow)
        Dim cancelToolBarButton1 As CancelToolBarButton = New CancelToolBarButton("Cancel", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim progressBar1 As devDept.Eyeshot.ProgressBar = New devDept.Eyeshot.ProgressBar(devDept.Eyeshot.ProgressBar.styleType.Circular, 0, "Cancel", Color.Black, Color.Transparent, Color.Green, 1.0, True, cancelToolBarButton1, False, 0.1, 0.333, True)
        Dim shortcutKeysSettings1 As ShortcutKeysSettings = New ShortcutKeysSettings(Keys.None, Keys.None, Keys.None, Keys.Control Or Keys.F,
                                                         Keys.Control Or Keys.Add, Keys.Control Or Keys.Subtract, Keys.None, Keys.None, Keys.None, Keys.None,
                                                         Keys.None, Keys.Right, Keys.Up, Keys.Left, Keys.Down, Keys.Control Or Keys.Space Or Keys.MButton Or Keys.RButton Or Keys.LButton,
                                                         Keys.Control Or Keys.Space Or Keys.MButton Or Keys.RButton, Keys.Control Or Keys.Space Or Keys.MButton Or Keys.LButton, Keys.Control Or Keys.Space Or Keys.Back,
                                                         Keys.Escape, Keys.D, Keys.A, Keys.E, Keys.Q, Keys.W, Keys.S)
        Dim backgroundSettings1 As BackgroundSettings = New BackgroundSettings(backgroundStyleType.LinearGradient, Color.WhiteSmoke, Color.White, Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(237, Byte), Integer)),
                                                     0.75, Nothing, Nothing, 0.3)
        Dim camera1 As devDept.Eyeshot.Camera = New devDept.Eyeshot.Camera(New Point3D(0.0, 0.0, 50.0), 600.0, New Quaternion(0.08682408883346517, 0.15038373318043533, 0.492403876506104, 0.8528685319524434), projectionType.Orthographic, 50.0, 2.0, False, 0.001)
        Dim homeToolBarButton1 As HomeToolBarButton = New HomeToolBarButton("Home", devDept.Eyeshot.ToolBarButton.styleType.PushButton, True, True)
        Dim magnifyingGlassToolBarButton1 As MagnifyingGlassToolBarButton = New MagnifyingGlassToolBarButton("Magnifying Glass", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim zoomWindowToolBarButton1 As ZoomWindowToolBarButton = New ZoomWindowToolBarButton("ZoomWindow", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim zoomToolBarButton1 As ZoomToolBarButton = New ZoomToolBarButton("Zoom", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim panToolBarButton1 As PanToolBarButton = New PanToolBarButton("Pan", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim rotateToolBarButton1 As RotateToolBarButton = New RotateToolBarButton("Rotate", devDept.Eyeshot.ToolBarButton.styleType.ToggleButton, True, True)
        Dim zoomFitToolBarButton1 As ZoomFitToolBarButton = New ZoomFitToolBarButton("Fit All", devDept.Eyeshot.ToolBarButton.styleType.PushButton, True, True)
        Dim toolBar1 As devDept.Eyeshot.ToolBar = New devDept.Eyeshot.ToolBar(devDept.Eyeshot.ToolBar.positionType.HorizontalBottomCenter, False, New devDept.Eyeshot.ToolBarButton() {homeToolBarButton1, magnifyingGlassToolBarButton1, zoomWindowToolBarButton1, zoomToolBarButton1, panToolBarButton1,
                                                             rotateToolBarButton1, zoomFitToolBarButton1})
        Dim grid2 As Grid = New Grid(New Point3D(-100.0, -100.0, 0.0), New Point3D(100.0, 100.0, 0.0), 1.0, New Plane(New Point3D(0.0, 0.0, 0.0), New Vector3D(0.0, 0.0, 1.0)), Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer)),
                                     Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer)), Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer), CType(CType(32, Byte), Integer)),
                                     False, False, False, False, 10, 100, 10, Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer), CType(CType(90, Byte), Integer)), Color.Transparent, True)
        Dim rotateSettings1 As RotateSettings = New RotateSettings(New MouseButton(mouseButtonsZPR.Middle, devDept.Eyeshot.modifierKeys.Ctrl), 10.0, True, 1.0, rotationType.Turntable, rotationCenterType.CursorLocation, New Point3D(0.0, 0.0, 0.0), False)
        Dim zoomSettings1 As ZoomSettings = New ZoomSettings(New MouseButton(mouseButtonsZPR.Middle, modifierKeys.Shift), 25, True, zoomStyleType.AtCursorLocation, False, 1.0, Color.DeepSkyBlue, devDept.Eyeshot.Camera.perspectiveFitType.Accurate, False, 10, True)
        Dim panSettings1 As PanSettings = New PanSettings(New MouseButton(mouseButtonsZPR.Middle, modifierKeys.None), 25, True)
        Dim navigationSettings1 As NavigationSettings = New NavigationSettings(devDept.Eyeshot.Camera.navigationType.Examine, New MouseButton(mouseButtonsZPR.Left, modifierKeys.None), New Point3D(-1000.0, -1000.0, -1000.0), New Point3D(1000.0, 1000.0, 1000.0), 8.0, 50.0, 50.0)
        Dim generalSavedViewsManager1 As Viewport.SavedViewsManager = New Viewport.SavedViewsManager(8)
        Dim originSymbol1 As OriginSymbol = New OriginSymbol(10, originSymbolStyleType.Ball, Color.Black, Color.Black, Color.Black, Color.Black, Color.Red, Color.Green, Color.Blue, "CursorText", "ClosestGeometryText", "WorldText", "WorkingText", False, Nothing, True)
        originSymbol1.LabelFont = New Font("Lucida Console", 8.25!)
        Dim viewport1 As Viewport = New Viewport(New System.Drawing.Point(0, 0), New System.Drawing.Size(504, 493), backgroundSettings1, camera1, New devDept.Eyeshot.ToolBar() {toolBar1}, displayType.Rendered, True, False, False, False, New Grid() {grid2}, New OriginSymbol() {originSymbol1},
                                 False, rotateSettings1, zoomSettings1, panSettings1, navigationSettings1, generalSavedViewsManager1, viewType.Trimetric)
        Dim coordinateSystemIcon1 As CoordinateSystemIcon = New CoordinateSystemIcon(Color.Black, Color.Black, Color.Black, Color.Black, Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)), Color.FromArgb(CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer), CType(CType(80, Byte), Integer)),
                                                 Color.OrangeRed, "CursorText", "ClosestGeometryText", "WorldText", "WorkingText", True, coordinateSystemPositionType.BottomLeft, 37, Nothing, True)
        Dim legend1 As Legend = New Legend(0.0, 100.0, "Legend Title", "Legend Text", New System.Drawing.Point(24, 24), New System.Drawing.Size(10, 30), True, False, False, "{0:F2}", Color.Transparent, Color.Black, Color.Black, New Color() {
                                 Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer)),
                                 Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(255, Byte), Integer)),
                                 Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer)),
                                 Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(255, Byte), Integer)),
                                 Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer)),
                                 Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(191, Byte), Integer)),
                                 Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer)),
                                 Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(63, Byte), Integer)),
                                 Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)),
                                 Color.FromArgb(CType(CType(63, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)),
                                 Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)),
                                 Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)),
                                 Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer)),
                                 Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(191, Byte), Integer), CType(CType(0, Byte), Integer)),
                                 Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer)),
                                 Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(63, Byte), Integer), CType(CType(0, Byte), Integer)),
                                 Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))}, True, False)
        Dim viewCubeIcon1 As ViewCubeIcon = New ViewCubeIcon(coordinateSystemPositionType.BottomRight, True, Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(69, Byte), Integer), CType(CType(0, Byte), Integer)), True,
                                       "Front", "Back", "Left", "Right", "Top", "Bottom", Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)),
                                       Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)),
                                       Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)), Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer), CType(CType(77, Byte), Integer)),
                                       "S"c, "N"c, "W"c, "E"c, True,
                                       New Font(FontFamily.GenericSansSerif, 12.0!, FontStyle.Regular), Color.White, Color.Black, 120, True, True, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, New Quaternion(0.0, 0.0, 1.0, 1.0), True)
        Me.CADViewport = New CADViewportWithOverlay()
        CType(Me.CADViewport, ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CADViewport
        '
        Me.CADViewport.BaseUnits = True
        Me.CADViewport.ButtonStyle = buttonSettings1
        Me.CADViewport.Cursor = Cursors.Default
        Me.CADViewport.CursorAnnotation = Nothing
        Me.CADViewport.Dock = DockStyle.Fill
        Me.CADViewport.DrawArrowHead = False
        Me.CADViewport.Location = New System.Drawing.Point(0, 0)
        Me.CADViewport.Name = "CADViewport"
        Me.CADViewport.ProgressBar = progressBar1
        Me.CADViewport.Selection.ColorDynamic = Color.White
        Me.CADViewport.ShortcutKeys = shortcutKeysSettings1
        Me.CADViewport.Size = New System.Drawing.Size(504, 493)
        Me.CADViewport.TabIndex = 1
        Me.CADViewport.Text = "CADViewport1"
        Me.CADViewport.TextOverlay = ""
        coordinateSystemIcon1.LabelFont = New Font("Lucida Console", 8.25!)
        viewport1.CoordinateSystemIcon = coordinateSystemIcon1
        legend1.TextFont = New Font("Lucida Console", 8.25!)
        legend1.TitleFont = New Font("Lucida Console", 10.0!, FontStyle.Bold)
        viewport1.Legends = New Legend() {legend1}
        viewCubeIcon1.Font = Nothing
        viewCubeIcon1.InitialRotation = New Quaternion(0.0, 0.0, 0.0, 1.0)
        viewport1.ViewCubeIcon = viewCubeIcon1
        Me.CADViewport.Viewports.Add(viewport1)
        Me.CADViewport.WriteDepthForTransparents = False
        '
        'CADViewportControl
        '
        Me.AutoScaleDimensions = New SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = AutoScaleMode.Font
        Me.BackColor = SystemColors.Control
        Me.Controls.Add(Me.CADViewport)
        Me.DoubleBuffered = True
        Me.Name = "CADViewportControl"
        Me.Size = New System.Drawing.Size(504, 493)
        CType(Me.CADViewport, ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Applies the localized texts and ring labels to the view cube.
    ''' </summary>
    Private Sub ApplyViewCubeText()
        ' Viewports(0) is the single viewport that InitializeComponent adds. This method must
        ' therefore run after InitializeComponent, or the index fails. These assignments overwrite
        ' the "Top", "Bottom", "Front", "Back", "Left" and "Right" texts set there with localized
        ' resource strings.
        CADViewport.Viewports(0).ViewCubeIcon.TopText = Resources2.str_Down
        CADViewport.Viewports(0).ViewCubeIcon.BottomText = Resources2.str_Up
        CADViewport.Viewports(0).ViewCubeIcon.FrontText = Resources2.str_North
        CADViewport.Viewports(0).ViewCubeIcon.BackText = Resources2.str_South
        CADViewport.Viewports(0).ViewCubeIcon.LeftText = Resources2.str_East
        CADViewport.Viewports(0).ViewCubeIcon.RightText = Resources2.str_West
        ' Convert.ToChar(String) accepts only a string of exactly one character. Any localized
        ' resource here that is longer or empty throws FormatException, and a Nothing value throws
        ' ArgumentNullException. Translations of String33 to String36 must stay one character
        ' long. These four labels replace the "S", "N", "W" and "E" ring characters from
        ' InitializeComponent.
        CADViewport.Viewports(0).ViewCubeIcon.FrontRingLabel = Convert.ToChar(Resources2.String33)
        CADViewport.Viewports(0).ViewCubeIcon.BackRingLabel = Convert.ToChar(Resources2.String34)
        CADViewport.Viewports(0).ViewCubeIcon.LeftRingLabel = Convert.ToChar(Resources2.String35)
        CADViewport.Viewports(0).ViewCubeIcon.RightRingLabel = Convert.ToChar(Resources2.String36)
    End Sub
#End Region

#Region "v14"

    ''' <summary>
    ''' Disables the context menu.
    ''' </summary>
    Public Sub DiableContextmenu()
        ' Clearing the property only detaches the right-click menu from the viewport. The strip
        ' stays in _contextMenu with its items and state, so EnableContextmenu can restore the
        ' same instance. Calling this repeatedly has no further effect.
        CADViewport.ContextMenuStrip = Nothing
    End Sub

    ''' <summary>
    ''' Enables the context menu.
    ''' </summary>
    Public Sub EnableContextmenu()
        ' This reattaches the instance held in _contextMenu, so item changes made while the menu
        ' was disabled are kept. If _contextMenu is Nothing, the viewport simply has no context
        ' menu. Calling this more than once is harmless because it assigns the same reference each
        ' time.
        CADViewport.ContextMenuStrip = _contextMenu
    End Sub

#End Region

End Class
End Namespace
