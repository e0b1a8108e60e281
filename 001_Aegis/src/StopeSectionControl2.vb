' Draws a 2D section through ring and hole geometry, CAD meshes, a block model and scalar-field
' slices, and adds pan, zoom, a section slider, a measuring tool and hover tooltips. Derived
' classes supply the plane for an offset, the SectionRenderer2D and the ring-set geometry handler.
' This base decides when to rebuild the renderer through UpdateView and keeps the gradient, block
' model and slice drawing in a BufferedGraphics that ClearSliceBuffer discards whenever colours,
' data, plane, size or view change. OnPaint copies that buffer to the screen, adds field bitmaps
' that a background thread computes, then draws the renderer overlays and measurement text. Bound
' collections are watched through AddHandler/RemoveHandler pairs in the property setters, so
' replacing a collection always detaches the old one first.
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Text
Imports System.Threading
Imports Aegis.Extensions
Imports DevComponents.DotNetBar
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports calmeZo.Utilities.Strings
Imports UU_CAD
Imports CalteNor.Common.Databinding
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports UUBase.Common.ObjectStyles

Public MustInherit Class StopeSectionControl2
    Implements INotifyPropertyChanged

    Private Const SHOW_HUD_BUTTON_PROPERTY_IDENTIFIER As String = "_HUD_VISIBLE"
    Private Const SHOW_SCALE_VISIBLE_PROPERTY_IDENTIFIER As String = "_SCALE_VISIBLE"
    ''' <summary>
    ''' Suffix added to the control's Name to form the StringMap key that stores whether the
    ''' display-plane button is checked; OnLoad reads this key and ShowPlaneButtonClick writes it.
    ''' </summary>
    Private Const SHOW_DISPLAY_PLANE_BUTTON_PROPERTY_IDENTIFIER As String = "_PLANE_VISIBLE"
    ''' <summary>A StringMap key: the control's Name followed by one of the suffixes above.</summary>
    Private Const Const_VISIBLE_FORMAT_STR As String = "{0}{1}"
    ''' <summary>A value followed by its unit.</summary>
    Private Const Const_STRING_PATTERN As String = "{0} {1}"

    ''' <summary>
    ''' Built by the derived class's CreateRenderer. It stays Nothing until a plane and a ring set
    ''' exist, and most handlers here return early while it is Nothing.
    ''' </summary>
    Private _sectionRenderer As SectionRenderer2D
    ''' <summary>
    ''' Translucent surface built from the renderer's ViewQuad while the display-plane button is
    ''' checked. It is put into CADMeshes, but handleMeshes skips it and CADMeshesChanged ignores
    ''' adding or removing it on its own.
    ''' </summary>
    Private _stopeMesh As CADMesh
    ''' <summary>
    ''' Set when mesh visibility or colour, hidden-mesh display or field display changes;
    ''' HideMeshButtonClick consumes it by re-masking and clearing it.
    ''' </summary>
    Private _needsDirtyUpdate As Boolean
    Private _stateManager As StateManager
    ''' <summary>
    ''' Worker running computeMaskedSlices. It is set back to Nothing only when that worker
    ''' publishes its result, so setupMasked never starts a second worker while one is alive.
    ''' </summary>
    Private _layoutThread As System.Threading.Thread
    ''' <summary>
    ''' Replaced by the worker at the start of each pass; setupMasked cancels whichever source is
    ''' current, so a pass in progress drops its partial result.
    ''' </summary>
    Private _regionCancellationTokenSource As System.Threading.CancellationTokenSource
    ''' <summary>
    ''' True while the mouse is over the control; OnPaint draws the measuring line only while it is
    ''' set.
    ''' </summary>
    Private _lastMeasuredValueValid As Boolean
    ''' <summary>
    ''' Model-space point of the last left click. The value (NaN, NaN) means measuring has no anchor
    ''' yet, and OnPaint then draws no measurement.
    ''' </summary>
    Private _measure2DAnchor As PointF
    Private _parentForm As IParentForm
    ''' <summary>
    ''' The worker compares this list by reference with the one it sliced. A list replaced by
    ''' setupMasked meanwhile makes the worker discard its bitmaps and try again.
    ''' </summary>
    Private _maskedFields As List(Of ScalarFieldEntity)
    ''' <summary>
    ''' Used by the worker thread with Send to read and publish shared state on the UI thread.
    ''' </summary>
    Private _syncContext As SynchronizationContext
    Private _slicingBuffer As BufferedGraphics
    ''' <summary>
    ''' Plane the cached slice buffer was drawn for; OnPaint discards the buffer when the renderer's
    ''' plane differs from it.
    ''' </summary>
    Private _slicingPlaneBuffer As CoordinatePlane3
    ''' <summary>
    ''' Field slice bitmaps, each paired with its rectangle in 2D model coordinates; OnPaint draws
    ''' them under the viewport matrix.
    ''' </summary>
    Private _allMaskedBitmaps As List(Of Tuple(Of Bitmap, RectangleF))
    ''' <summary>
    ''' 500 ms timer restarted on each mouse move over a hot object, so a tooltip appears only after
    ''' the cursor rests.
    ''' </summary>
    Private _mouseStopper As System.Windows.Forms.Timer
    Private _lastMousePosition As Point
    Private _toolTip As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Hot object whose tooltip is already shown, kept so further moves over it do not restart the
    ''' timer.
    ''' </summary>
    Private _toolTipObject As Object
    Private _annotestring As String
    ''' <summary>
    ''' Screen rectangle of the mouse annotation, kept beside the cursor and invalidated on its old
    ''' and new spot on each move.
    ''' </summary>
    Private _measureRectangle As Rectangle
    Private _annoteFont As Font
    ''' <summary>
    ''' Exact slider-scale offset (0 to 1000) stored just before a programmatic slider change so
    ''' SliderChanged uses it instead of the rounded integer; NaN the rest of the time.
    ''' </summary>
    Private _selected_button_offset As Double

    ''' <summary>
    ''' Signed distance of the current section from the base plane; the slider maps 0 to 1000
    ''' linearly onto the range _zMin to _zMax.
    ''' </summary>
    Protected _zOffset As Double
    Protected _zMin As Double
    Protected _zMax As Double
    ''' <summary>
    ''' Marks the renderer's ViewQuad as moved by zoom, pan or a rebuild, so HideMeshButtonClick
    ''' rebuilds the stope mesh.
    ''' </summary>
    Protected _viewQuadUpdateNescessary As Boolean
    Protected _glyphs As Tuple(Of PointF, Color, Object)()
    Protected _hotGlyph As Tuple(Of PointF, Color, Object)
    ''' <summary>
    ''' Kept across renderer rebuilds and pushed into each new renderer, so zoom and pan survive
    ''' slider moves; Nothing makes the next UpdateView adopt the renderer's own viewport.
    ''' </summary>
    Protected _viewport As Viewport2D
    ''' <summary>
    ''' When set, the next OnPaint calls UpdateView before drawing, so several changes cause only
    ''' one rebuild.
    ''' </summary>
    Protected _viewUpdateRequired As Boolean


#Region "Properties"


    Public Const PI_ENABLE_CONTEXT_MENUS As String = "EnableContextMenus"

    Private _enableContextMenus As Boolean
    Public Property EnableContextMenus As Boolean
        Get
            Return _enableContextMenus
        End Get
        Set(value As Boolean)
            ' Uses Equals on the boxed values; the event is raised only on a real change, as in
            ' every setter here.
            If Not Equals(value, _enableContextMenus) Then
                _enableContextMenus = value
                Me.OnPropertyChanged(PI_ENABLE_CONTEXT_MENUS)
            End If
        End Set
    End Property

    Public Const SHOW_VIEW_IN_3D_BUTTON_PROPERTY_IDENTIFIER As String = "ShowViewIn3DButton"

    Private _showViewIn3DButton As Boolean
    Public Property ShowViewIn3DButton As Boolean
        Get
            Return _showViewIn3DButton
        End Get
        Set(value As Boolean)
            If _showViewIn3DButton <> value Then
                _showViewIn3DButton = value
                Me.OnPropertyChanged(SHOW_VIEW_IN_3D_BUTTON_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property


    Public Const SHOW_SCALE_BUTTON_PROPERTY_IDENTIFIER As String = "ShowScaleButton"

    Private _showScaleButton As Boolean
    Public Property ShowScaleButton As Boolean
        Get
            Return _showScaleButton
        End Get
        Set(value As Boolean)
            If _showScaleButton <> value Then
                _showScaleButton = value
                Me.OnPropertyChanged(SHOW_SCALE_BUTTON_PROPERTY_IDENTIFIER)
            End If

        End Set
    End Property


    Public Const SHOW_PIVOT_REGION_BUTTON_PROPERTY_IDENTIFIER As String = "ShowPivotRegionButton"

    Private _showPivotRegionButton As Boolean
    Public Property ShowPivotRegionButton As Boolean
        Get
            Return _showPivotRegionButton
        End Get
        Set(value As Boolean)
            If _showPivotRegionButton <> value Then
                _showPivotRegionButton = value
                Me.OnPropertyChanged(SHOW_PIVOT_REGION_BUTTON_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property


    Public Const SHOW_SECTION_SLIDER_PROPERTY_IDENTIFIER As String = "ShowSectionSlider"

    Private _showSectionSlider As Boolean
    Public Property ShowSectionSlider As Boolean
        Get
            Return _showSectionSlider
        End Get
        Set(value As Boolean)
            If _showSectionSlider <> value Then
                _showSectionSlider = value
                ' The slider's visibility follows the property directly; no layout change is made
                ' beyond that.
                Me.SectionSlider.Visible = value
                Me.OnPropertyChanged(SHOW_SECTION_SLIDER_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property


    Public Const SHOW_PLANE_BUTTON_PROPERTY_IDENTIFIER As String = "ShowDisplayPlaneButton"

    Private _showDisplayPlaneButton As Boolean
    Public Property ShowDisplayPlaneButton As Boolean
        Get
            Return _showDisplayPlaneButton
        End Get
        Set(value As Boolean)
            If _showDisplayPlaneButton <> value Then
                _showDisplayPlaneButton = value
                Me.showPlaneButton.Visible = value
                Me.OnPropertyChanged(SHOW_PLANE_BUTTON_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property


    Public Const SHOW__ADD_PLANE_BUTTON_PROPERTY_IDENTIFIER As String = "ShowAddPlaneButton"

    Private _showAddPlaneButton As Boolean
    Public Property ShowAddPlaneButton As Boolean
        Get
            Return _showAddPlaneButton
        End Get
        Set(value As Boolean)
            If _showAddPlaneButton <> value Then
                _showAddPlaneButton = value
                Me.addPlaneButton.Visible = value
                Me.OnPropertyChanged(SHOW__ADD_PLANE_BUTTON_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Const SHOW_MEASURE_BUTTON_PROPERTY_IDENTIFIER As String = "ShowMeasureButton"

    Private _showMeasureButton As Boolean
    Public Property ShowMeasureButton As Boolean
        Get
            Return _showMeasureButton
        End Get
        Set(value As Boolean)
            If _showMeasureButton <> value Then
                _showMeasureButton = value
                Me.measureButton.Visible = value
                Me.OnPropertyChanged(SHOW_MEASURE_BUTTON_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Const CONTROL_SELFCONTAINED_PROPERTY_IDENTIFIER As String = "ControlSelfContained"

    Protected _controlSelfContained As Boolean
    Public Property ControlSelfContained As Boolean
        Get
            Return _controlSelfContained
        End Get
        Set(value As Boolean)
            If Not _controlSelfContained = value Then
                _controlSelfContained = value
                Me.OnPropertyChanged(CONTROL_SELFCONTAINED_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Const CONTROL_STATE_MANAGER_PROPERTY_IDENTIFIER As String = "ControlStateManager"

    Public Property ControlStateManager As StateManager
        Get
            Return Me._stateManager
        End Get
        Set(value As StateManager)
            If Not Me._stateManager Is value Then
                Me._stateManager = value
                Me.OnPropertyChanged(CONTROL_STATE_MANAGER_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property


    Public Const CONTORL_GLOBAL_SETTINGS_PROPERTY_IDENTIFIER As String = "ControlGlobalSettings"

    Protected _global As GlobalSettings
    Protected _globalBindings As RecursiveDataBindingController

    Public Overridable Property ControlGlobalSettings As GlobalSettings
        Get
            Return Me._global
        End Get
        Set(value As GlobalSettings)
            If Not Me._global Is value Then
                Me._global = value
                ' A new binding controller is built for each new settings object, so the bindings
                ' follow the current one.
                Me._globalBindings = New RecursiveDataBindingController(Me._global)
                Me.OnPropertyChanged(CONTORL_GLOBAL_SETTINGS_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property


    Public Const CONTROL_PARENT_FORM_PROPERTY_IDENTIFIER As String = "ControlParentForm"

    Public Property ControlParentForm As IParentForm
        Get
            Return Me._parentForm
        End Get
        Set(value As IParentForm)
            If Not Me._parentForm Is value Then
                Me._parentForm = value
                Me.OnPropertyChanged(CONTROL_PARENT_FORM_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Private _measuring As Boolean
    Public Property Measuring As Boolean
        Get
            Return _measuring
        End Get
        Set(value As Boolean)
            If Not value = _measuring Then
                _measuring = value
                ' The cursor and the toolbar button follow the measuring state. Unlike most
                ' setters here, this one raises no PropertyChanged.
                Me.Cursor = If(Me._measuring, Cursors.Cross, Cursors.Default)
                Me.measureButton.Checked = Me._measuring
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Const DISPLAY_HIDDEN_MESHES_PROPERTY_IDENTIFIER As String = "DisplayHiddenMeshes"

    Private _displayHiddenMeshes As Boolean
    Public Property DisplayHiddenMeshes As Boolean
        Get
            Return _displayHiddenMeshes
        End Get
        Set(value As Boolean)
            If _displayHiddenMeshes <> value Then
                _displayHiddenMeshes = value
                Me.OnPropertyChanged(DISPLAY_HIDDEN_MESHES_PROPERTY_IDENTIFIER)
                ' handleMeshes rebuilds the renderer's mesh list, where hidden AegisMesh items now
                ' appear or disappear in dimmed form.
                Me.handleMeshes()
                Me._needsDirtyUpdate = True
            End If
        End Set
    End Property

    Public Const DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER As String = "DisplayBaseUnits"

    Private _displayBaseUnits As Boolean
    Public Property DisplayBaseUnits As Boolean
        Get
            Return _displayBaseUnits
        End Get
        Set(value As Boolean)
            If _displayBaseUnits <> value Then
                _displayBaseUnits = value
                If Not Me._sectionRenderer Is Nothing Then
                    ' A multiplier of 1 keeps the scale bar in base units; otherwise it is the
                    ' u-to-m factor from Length.Convert, so the bar reads in metres.
                    Me._sectionRenderer.ScaleMultipler = If(value, 1, Length.Convert(1, Length.Unit.u, Length.Unit.m))
                End If
                Me.OnPropertyChanged(DISPLAY_BASE_UNITS_PROPERTY_IDENTIFIER)
                Me.Invalidate()
            End If
        End Set
    End Property

    Public Const ALLOW_EDIT_PROPERTY_IDENTIFIER As String = "AllowEdit"

    Protected _allowEdit As Boolean
    Public Overridable Property AllowEdit As Boolean
        Get
            Return Me._allowEdit
        End Get
        Set(value As Boolean)
            If Not Me._allowEdit = value Then
                Me._allowEdit = value
                Me.addPlaneButton.Enabled = Me._allowEdit
                Me.Invalidate()
                Me.OnPropertyChanged(ALLOW_EDIT_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Const TOP_COLOR_PROPERTY_IDENTIFIER As String = "TopColor"

    Private _topColor As Color
    Public Property TopColor As Color
        Get
            Return Me._topColor
        End Get
        Set(value As Color)
            ' The gradient is baked into the slice buffer, so the buffer must be thrown away for
            ' the new colour to show.
            If TopColor <> value Then
                Me._topColor = value
                ClearSliceBuffer()
                Me.Invalidate()
                Me.OnPropertyChanged(TOP_COLOR_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Const BOTTOM_COLOR_PROPERTY_IDENTIFIER As String = "BottomColor"

    Private _bottomColor As Color
    Public Property BottomColor As Color
        Get
            Return Me._bottomColor
        End Get
        Set(value As Color)
            If BottomColor <> value Then
                Me._bottomColor = value
                ClearSliceBuffer()
                Me.Invalidate()
                Me.OnPropertyChanged(BOTTOM_COLOR_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Const CAD_MESHES_PROPERTY_IDENTIFIER As String = "CADMeshes"

    Private _cadMeshes As ObservableCollectionWithElementPropertyChanged(Of CADMesh)
    Public Property CADMeshes As ObservableCollectionWithElementPropertyChanged(Of CADMesh)
        Get
            Return _cadMeshes
        End Get
        Set(value As ObservableCollectionWithElementPropertyChanged(Of CADMesh))
            If value IsNot _cadMeshes Then
                ' The stope mesh is taken out of the outgoing collection so it does not stay
                ' behind in a collection this control no longer manages.
                If _cadMeshes IsNot Nothing Then
                    If Not Me._stopeMesh Is Nothing Then
                        _cadMeshes.Remove(Me._stopeMesh)
                    End If

                    RemoveHandler _cadMeshes.CollectionChanged, AddressOf CADMeshesChanged
                    RemoveHandler _cadMeshes.ElementPropertyChanged, AddressOf CadMeshesElementPropertyChanged
                End If

                _cadMeshes = value
                ' The mesh list is rebuilt before the new handlers attach; a Nothing collection
                ' leaves the renderer's meshes as they were.
                Me.handleMeshes()

                If _cadMeshes IsNot Nothing Then
                    AddHandler _cadMeshes.CollectionChanged, AddressOf CADMeshesChanged
                    AddHandler _cadMeshes.ElementPropertyChanged, AddressOf CadMeshesElementPropertyChanged
                End If
            End If
        End Set
    End Property

    Private Sub CADMeshesChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        ' updateStopeMesh and ShowPlaneButtonClick add or remove the stope mesh on its own.
        ' Treating that as a data change would mark the view dirty on every pan or zoom. Any other
        ' add, remove or reset clears the cached slices.
        If e.NewItems IsNot Nothing AndAlso e.NewItems.Count = 1 AndAlso e.NewItems(0) Is Me._stopeMesh Then
            'no need to redo the quad projects
        Else
            If e.OldItems IsNot Nothing AndAlso e.OldItems.Count = 1 AndAlso e.OldItems(0) Is Me._stopeMesh Then
                'no need to redo the quad projects
            Else

                Me._needsDirtyUpdate = True
                ClearSliceBuffer()
            End If
        End If
    End Sub

    Private Sub CadMeshesElementPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of CADMesh).ElementPropertyChangedEventArgs)
        ' handleMeshes reads only these two properties to build outlines, so other property
        ' changes leave the cached drawing valid.
        If e.PropertyName = "Visible" Or e.PropertyName = "Color" Then
            Me._needsDirtyUpdate = True
            ClearSliceBuffer()
        End If
    End Sub

    Public Const CAD_ENTITIES_PROPERTY_IDENTIFIER As String = "CadEntities"

    Private _cadEntities As ObservableCollectionWithElementPropertyChanged(Of CADEntity)
    Public Property CadEntities As ObservableCollectionWithElementPropertyChanged(Of CADEntity)
        Get
            Return _cadEntities
        End Get
        Set(value As ObservableCollectionWithElementPropertyChanged(Of CADEntity))
            ' While this feature flag is set the setter ignores every value, so CadEntities keeps
            ' its earlier value.
            If CompanySpecificFeatures.IREDES Then Return
            If Not _cadEntities Is value Then
                If Not _cadEntities Is Nothing Then
                    RemoveHandler _cadEntities.CollectionChanged, AddressOf cadentitiesCollectionChanged
                    RemoveHandler _cadEntities.ElementPropertyChanged, AddressOf cadentitiesPropertyChanged
                End If

                _cadEntities = value
                ' The field slices are rebuilt before the handlers attach; setupMasked returns at
                ' once when the collection is Nothing.
                setupMasked()

                If Not _cadEntities Is Nothing Then
                    AddHandler _cadEntities.CollectionChanged, AddressOf cadentitiesCollectionChanged
                    AddHandler _cadEntities.ElementPropertyChanged, AddressOf cadentitiesPropertyChanged
                End If

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(CAD_ENTITIES_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property

    Private Sub cadentitiesCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        Me.setupMasked()
    End Sub

    Private Sub cadentitiesPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of CADEntity).ElementPropertyChangedEventArgs)
        ' Only visibility and transparency changes re-run the field masking; other entity property
        ' changes are ignored.
        If e.PropertyName = "Visible" OrElse e.PropertyName = "Transparency" Then
            Me.setupMasked()
        End If
    End Sub

    Public Const SELECTED_RING_PROPERTY_IDENTIFIER As String = "SelectedRing"

    Protected _selectedRing As RingEntity
    Public Property SelectedRing As RingEntity
        Get
            Return Me._selectedRing
        End Get
        Set(value As RingEntity)
            If Not Me._selectedRing Is value Then
                ' The hole handler sits on the ring's Holes collection, so it must be detached
                ' from the old ring before the reference is replaced.
                If Not Me._selectedRing Is Nothing AndAlso Not Me._selectedRing.Ring Is Nothing Then
                    RemoveHandler Me._selectedRing.Ring.Holes.ElementPropertyChanged, AddressOf holeElementPropertiesChanged
                End If
                Me._selectedRing = value
                ClearSliceBuffer()

                If Not Me._selectedRing Is Nothing AndAlso Not Me._selectedRing.Ring Is Nothing Then
                    AddHandler Me._selectedRing.Ring.Holes.ElementPropertyChanged, AddressOf holeElementPropertiesChanged
                End If

                Me.OnPropertyChanged(SELECTED_RING_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Private Sub holeElementPropertiesChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of Hole).ElementPropertyChangedEventArgs)
        ' A hole's selection only affects drawing done after the cached buffer, so an Invalidate
        ' without clearing the buffer is enough.
        If e.PropertyName = "Selected" Then
            Me.Invalidate()
        End If
    End Sub


    Public Const RING_SET_PROPERTY_IDENTIFIER As String = "RingSet"

    Protected _ringSet As RingSet
    Public Overridable Property RingSet As RingSet
        Get
            Return Me._ringSet
        End Get
        Set(value As RingSet)
            If Not Me._ringSet Is value Then
                If Not Me._ringSet Is Nothing Then
                    RemoveHandler Me._ringSet.GeometryChange, AddressOf RingSetGeometryHandler
                    RemoveHandler Me._ringSet.RingEntities.CollectionChanged, AddressOf RingSetChanged
                    RemoveHandler Me._ringSet.RingEntities.ElementPropertyChanged, AddressOf ringEntitiesPropertyChanged
                End If

                Me._ringSet = value

                If Not Me._ringSet Is Nothing Then
                    AddHandler Me._ringSet.GeometryChange, AddressOf RingSetGeometryHandler
                    AddHandler Me._ringSet.RingEntities.CollectionChanged, AddressOf RingSetChanged
                    AddHandler Me._ringSet.RingEntities.ElementPropertyChanged, AddressOf ringEntitiesPropertyChanged
                End If
                ' Recomputes the depth range and schedules a new renderer; the glyph array is
                ' emptied because the old glyphs belong to the old ring set.
                Me.ResetOffsetsAndCreateView()
                Me._glyphs = New Tuple(Of PointF, Color, Object)() {}
                Me.OnPropertyChanged(RING_SET_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Const VIEWPORT_TEXT_COLOR_PROPERTY_IDENTIFIER As String = "ViewportTextColor"

    Protected _viewportTextColor As Color
    Public Property ViewportTextColor As Color
        Get
            Return Me._viewportTextColor
        End Get
        Set(value As Color)
            If Not Me._viewportTextColor = value Then
                Me._viewportTextColor = value
                If Not Me._sectionRenderer Is Nothing Then
                    ' The scale bar and compass use the viewport text colour, so both follow it
                    ' whenever a renderer exists.
                    Me._sectionRenderer.ScaleColor = Me._viewportTextColor
                    Me._sectionRenderer.CompassColor = Me._viewportTextColor
                End If
                Me.Invalidate()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(VIEWPORT_TEXT_COLOR_PROPERTY_IDENTIFIER))
            End If
        End Set
    End Property


    Public Const REFERENCE_LINE_COLOR_PROPERTY_IDENTIFIER As String = "ReferenceLineColor"

    Private _referenceLineColor As Color
    Public Property ReferenceLineColor As Color
        Get
            Return Me._referenceLineColor
        End Get
        Set(value As Color)
            If Not Me._referenceLineColor = value Then
                Me._referenceLineColor = value
                If Not Me._sectionRenderer Is Nothing Then
                    Me._sectionRenderer.ReferenceLineColor = Me._referenceLineColor
                End If

                Me.Invalidate()
                Me.OnPropertyChanged(REFERENCE_LINE_COLOR_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property


    Public Const LEGEND_PROPERTY_IDENTIFIER As String = "Legend"

    Private _legend As Legend
    Public Property Legend As Legend
        Get
            Return _legend
        End Get
        Set(value As Legend)
            If Not _legend Is value Then
                _legend = value
                ClearSliceBuffer()
                If Not Me._sectionRenderer Is Nothing Then
                    ' The block-model slice must be rebuilt with the new legend's colours, and the
                    ' slice buffer that holds its drawing is cleared with it.
                    Me._sectionRenderer.ClearBlockModelSlice()
                End If
                If Not Me._sectionRenderer Is Nothing Then
                    Me._sectionRenderer.Legend = Me._legend
                End If
                Me.Invalidate()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Legend"))
            End If
        End Set
    End Property


    Public Const BLOCK_MODEL_DISPLAY_PARAMETERS_PROPERTY_IDENTIFIER As String = "BlockModelDisplayParameters"

    Private _blockModeldisplayparameters As BlockModelDisplayParameters
    Public Property BlockModelDisplayParameters As BlockModelDisplayParameters
        Get
            Return Me._blockModeldisplayparameters
        End Get
        Set(value As BlockModelDisplayParameters)
            If Not Me._blockModeldisplayparameters Is value Then
                If Not Me._blockModeldisplayparameters Is Nothing Then
                    RemoveHandler Me._blockModeldisplayparameters.PropertyChanged, AddressOf BlockModelDisplayParametersPropertyHandler
                End If

                Me._blockModeldisplayparameters = value

                If Not Me._blockModeldisplayparameters Is Nothing Then
                    AddHandler Me._blockModeldisplayparameters.PropertyChanged, AddressOf BlockModelDisplayParametersPropertyHandler
                End If

                If Not Me._sectionRenderer Is Nothing Then
                    Me._sectionRenderer.BlockModelDisplayParameters = Me._blockModeldisplayparameters
                    ' New display parameters make the cached block-model slice stale; the renderer
                    ' also receives later changes through
                    ' BlockModelDisplayParametersPropertyHandler.
                    Me._sectionRenderer.ClearBlockModelSlice()
                End If
                ClearSliceBuffer()

                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("BlockModelDisplayParameters"))
            End If
        End Set
    End Property

    Public Const BLOCK_MODEL_PROPERTY_IDENTIFIER As String = "BlockModel"

    Private _blockModel As BlockModel
    Public Property BlockModel As BlockModel
        Get
            Return Me._blockModel
        End Get
        Set(value As BlockModel)
            If Not _blockModel Is value Then
                Me._blockModel = value
                ClearSliceBuffer()
                If Not Me._sectionRenderer Is Nothing Then
                    Me._sectionRenderer.BlockModel = Me._blockModel
                End If
                Me.Invalidate()
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("BlockModel"))
            End If
        End Set
    End Property


    Private _hotObject As Object
    Protected Property HotObject As Object
        Get
            Return Me._hotObject

        End Get
        Set(value As Object)
            ' A new hot object hides the current tooltip and forgets which object it belonged to,
            ' so the hover timer may show one for the new object.
            If Not Me._hotObject Is value Then
                Me._hotObject = value
                If Not Me._toolTip Is Nothing Then
                    Me._toolTip.Hide(Me)
                End If
                Me._toolTipObject = Nothing
            End If
        End Set

    End Property


    Public Const TOOLBAR_COLOR_PROPERTY_IDENTIFIER As String = "ToolbarColor"

    Private _toolbarColor As Color
    Public Property ToolbarColor As Color
        Get
            Return _toolbarColor
        End Get
        Set(value As Color)
            If Not _toolbarColor = value Then
                _toolbarColor = value
                ' Only the toolbar's back colour changes; the viewport is not repainted.
                Me.Bar1.BackColor = _toolbarColor
                Me.OnPropertyChanged(TOOLBAR_COLOR_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property IgnoreMeshTransparency As Boolean

    Public Const PI_DISPLAY_FIELDS As String = "DisplayFieldSlices"
    Private _displayFieldSlices As Boolean
    Public Property DisplayFieldSlices As Boolean
        Get
            Return _displayFieldSlices
        End Get
        Set(value As Boolean)
            If Not _displayFieldSlices = value Then
                _displayFieldSlices = value
                Me.Invalidate()
                Me._needsDirtyUpdate = True
                OnPropertyChanged("DisplayFieldSlices")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shared by every instance of the class; OnPaint swaps in 1 for the length of a paint and
    ''' returns at once if the previous value was already 1.
    ''' </summary>
    Private Shared isRunning As Integer = 0
    ''' <summary>
    ''' When True, UpdateView turns the reference line on in each new renderer; when False the
    ''' renderer's own setting is left alone.
    ''' </summary>
    Public Property ForceShowReferenceLine As Boolean

#End Region


#Region "Events"

    Public Event PropertyChanged(sender As Object, e As PropertyChangedEventArgs) Implements INotifyPropertyChanged.PropertyChanged

#End Region


#Region "Event Handlers"

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        ' Restores the display-plane button from StringMap. IsSet first stores "False" for a key
        ' it does not find, so the first load leaves the button unchecked.
        showPlaneButton.Checked = IsSet(Me.Name & SHOW_DISPLAY_PLANE_BUTTON_PROPERTY_IDENTIFIER)
    End Sub


    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' Exchange returns the previous value, so only the caller that changed 0 to 1 goes on; the
        ' Finally block puts 0 back even when drawing throws.
        If Interlocked.Exchange(isRunning, 1) <> 0 Then Return 'prevent re-entry
        Try

            If Me._viewUpdateRequired Then Me.UpdateView()
            ' The renderer returned here is not stored, so without a renderer the branch below
            ' paints only the background.
            If Me._sectionRenderer Is Nothing Then Me.CreateRenderer(Me._zOffset)

            If Me._sectionRenderer Is Nothing Then

                ' A self-contained control paints in its own client coordinates. Otherwise
                ' Location and Bounds are used, which matches the parent-coordinate renderer
                ' Bounds set in OnResize and UpdateView.
                Using gradientBrush As New Drawing2D.LinearGradientBrush(If(Me.ControlSelfContained, New Point(0, 0), Me.Location), If(Me.ControlSelfContained, New Point(Me.Width, Me.Height), New Point(Me.Left, Me.Bottom)), Me._topColor, Me._bottomColor)
                    e.Graphics.FillRectangle(gradientBrush, If(Me.ControlSelfContained, New Rectangle(New Point(0, 0), Me.Size), Me.Bounds))
                End Using

                Return
            End If

            If Not Me._viewport Is Nothing Then Me._sectionRenderer.Viewport = Me._viewport
            ' A buffer drawn for another plane (after a slider move or rebuild) is discarded, so
            ' the block model and slices are redrawn for the current plane.
            If Not Me._sectionRenderer.Plane.Equals(Me._slicingPlaneBuffer) Then Me.ClearSliceBuffer()
            If Me._slicingBuffer Is Nothing Then 'need a re-draw
                ' The buffer covers the client rectangle; the gradient, block model and
                ' anti-aliased slices are drawn into it once and reused until ClearSliceBuffer.
                Me._slicingBuffer = BufferedGraphicsManager.Current.Allocate(e.Graphics, Me.ClientRectangle)
                Me._slicingPlaneBuffer = Me._sectionRenderer.Plane
                Dim g As Graphics = Me._slicingBuffer.Graphics
                Using gradientBrush As New Drawing2D.LinearGradientBrush(If(Me.ControlSelfContained, New Point(0, 0), Me.Location), If(Me.ControlSelfContained, New Point(Me.Width, Me.Height), New Point(Me.Left, Me.Bottom)), Me._topColor, Me._bottomColor)
                    g.FillRectangle(gradientBrush, If(Me.ControlSelfContained, New Rectangle(New Point(0, 0), Me.Size), Me.Bounds))
                End Using
                Me._sectionRenderer.DrawBlockModelRenderer(g)
                g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                Me._sectionRenderer.DrawSliceRenderers(g)
            End If
            Me._slicingBuffer.Render(e.Graphics)


            ' Field bitmaps are drawn in model space by multiplying the viewport matrix onto the
            ' current transform; the saved matrix is put back afterwards so the later overlays
            ' draw in screen pixels.
            If Me.DisplayFieldSlices AndAlso isFieldDisplayEX.HasFlag() AndAlso (Not Me._allMaskedBitmaps Is Nothing And Not Me._viewport Is Nothing) Then
                Dim m As Drawing2D.Matrix = e.Graphics.Transform
                e.Graphics.PixelOffsetMode = Drawing2D.PixelOffsetMode.Half
                e.Graphics.MultiplyTransform(Me._viewport.Matrix)
                For Each tup As Tuple(Of Bitmap, RectangleF) In Me._allMaskedBitmaps
                    e.Graphics.DrawImage(tup.Item1, tup.Item2)
                Next

                e.Graphics.Transform = m
            End If
            ' The renderer's own overlays are drawn last, over the cached slices and field
            ' bitmaps.
            Me._sectionRenderer.Draw(e.Graphics, True)

            If (Not String.IsNullOrEmpty(Me._annotestring)) Then System.Windows.Forms.TextRenderer.DrawText(e.Graphics, Me._annotestring, If(Me.ControlGlobalSettings Is Nothing, Me._annoteFont, Me.ControlGlobalSettings.Theme.ViewportTextFont), _measureRectangle, Me._viewportTextColor)

            ' The NaN check skips drawing until a left click has set an anchor after measuring
            ' started.
            If Me._measuring And Me._lastMeasuredValueValid AndAlso Not Single.IsNaN(Me._measure2DAnchor.X) Then
                ' The distance is measured in model units between the anchor and the cursor, then
                ' formatted by LengthToString in base units or metres.
                Dim pmouse As PointF = Me._sectionRenderer.Viewport.ScreenTo2DModel(Me._lastMousePosition)
                Dim v As VectorF = VectorF.FromDifferenceOf(pmouse, Me._measure2DAnchor)
                Dim sb As New StringBuilder()
                sb.AppendLine(Me.LengthToString(v.Length))

                Dim pt0 As PointF = Me._sectionRenderer.Viewport.Model2DToScreen(Me._measure2DAnchor)
                Dim v1 As VectorF = VectorF.FromDifferenceOf(Me._lastMousePosition, pt0)

                Dim vn As VectorF = v1.Norm()
                ' A vector perpendicular to the measuring line, twice the larger control side in
                ' length, so the dashed guide lines through both ends always cross the whole
                ' control.
                Dim w As VectorF = (2 * Math.Max(Me.Width, Me.Height)) * vn.Perp()
                Using p As New Pen(Me._viewportTextColor, 1)
                    p.CustomEndCap = New Drawing2D.AdjustableArrowCap(4, 4, True)
                    e.Graphics.DrawSafeLine(p, pt0, Me._lastMousePosition)
                End Using
                ' For a near-horizontal section (normal |z| above 0.999) with a segment longer
                ' than 0.01, the world azimuth is shown in degrees. Otherwise the 2D angle is
                ' shifted by 180 degrees, so an Angle of −π/2 shows as 90°.
                If Math.Abs(Me._sectionRenderer.Plane.normal.z) > 0.999 And v.Length > 0.01 Then
                    sb.AppendLine(String.Format(My.Resources.UI_Strings.str_Az, Me._sectionRenderer.Model2DToWorld(v).azimuth / Math.PI * 180))
                Else
                    sb.AppendLine($"{v.Angle / Math.PI * 180 + 180}°")
                End If

                Using p As New Pen(Me._viewportTextColor, 1)
                    p.DashStyle = Drawing2D.DashStyle.Custom
                    p.DashPattern = {6, 3}
                    e.Graphics.DrawSafeLine(p, Me._lastMousePosition.X - w.X, Me._lastMousePosition.Y - w.Y, Me._lastMousePosition.X + w.X, Me._lastMousePosition.Y + w.Y)
                    e.Graphics.DrawSafeLine(p, pt0.X - w.X, pt0.Y - w.Y, pt0.X + w.X, pt0.Y + w.Y)
                End Using
                ' The text sits 10 px right of and below the cursor so the pointer does not cover
                ' it.
                System.Windows.Forms.TextRenderer.DrawText(e.Graphics, sb.ToString(), If(Me.ControlGlobalSettings Is Nothing, Me._annoteFont, Me.ControlGlobalSettings.Theme.ViewportTextFont), New Point(Me._lastMousePosition.X + 10, Me._lastMousePosition.Y + 10), Me._viewportTextColor)
            End If

        Finally
            Interlocked.Exchange(isRunning, 0)
        End Try
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        If Not Me._sectionRenderer Is Nothing Then
            ' Renderer bounds use the same coordinate choice as the gradient in OnPaint.
            Me._sectionRenderer.Bounds = If(Me.ControlSelfContained, New Rectangle(New Point(0, 0), Me.Size), New Rectangle(Me.Location, New Size(Me.Width, Me.Height)))
        End If

        Me.SetupScale()
        Me.ClearSliceBuffer()
        ' Sets the shared context's limit to one pixel more than the control, so a buffer the size
        ' of the control stays within it.
        BufferedGraphicsManager.Current.MaximumBuffer = New Size(Me.Width + 1, Me.Height + 1)
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
        MyBase.OnMouseWheel(e)
        If Me._sectionRenderer Is Nothing Then Return
        Dim delta As Integer = e.Delta
        If Me._viewport Is Nothing Then Return
        Me.ClearSliceBuffer()
        ' Bounds is in parent coordinates. A self-contained control first shifts the mouse point
        ' by its Location, while the other case compares e.Location as it is.
        If Not Me.Bounds.Contains(If(Me.ControlSelfContained, New Point(e.Location.X + Me.Location.X, e.Location.Y + Me.Location.Y), e.Location)) Then Return

        ' Zoom factor 1.002 raised to the wheel delta: one notch of +120 gives about 1.271, and
        ' −120 about 0.787.
        Dim droot As Single = CSng(Math.Pow(1.002, delta))

        Dim s As Single = droot * Me._viewport.Scale
        ' A scale outside 0.02 to 500000 drops the whole notch, leaving centre and scale
        ' unchanged.
        If s < 500000 AndAlso s > 0.02 Then
            Me._viewport.Scale = s
            ' pm is measured after the new scale is set. For a viewport that maps linearly about
            ' Center, moving the centre by (droot − 1)·pm keeps the model point under the cursor
            ' in place: with droot 1.25 and a point 8 units off centre, pm is 6.4 and the centre
            ' moves 1.6.
            Dim pm As VectorF = VectorF.FromDifferenceOf(Me._viewport.ScreenTo2DModel(New PointF(e.X, e.Y)), Me._viewport.Center)
            Me._viewport.Center -= (1 - droot) * pm
            Me._sectionRenderer.Viewport = Me._viewport
            Me._viewQuadUpdateNescessary = True

            Me.SetupScale()
            ' Refresh paints at once rather than waiting, so wheel zooming follows the mouse
            ' without lag.
            Me.Refresh()

        End If
    End Sub

    Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
        MyBase.OnMouseMove(e)
        If Me._lastMousePosition <> e.Location Then
            ' Stored in client coordinates, the same as the measure anchor.
            Me._lastMousePosition = e.Location
            If Me._measuring Then
                Invalidate()
            End If

            If Not Me._annotestring Is Nothing Then
                ' The old and new annotation rectangles are both invalidated, so the text follows
                ' the cursor without a full repaint.
                Me.Invalidate(Me._measureRectangle)
                Me._measureRectangle = New Rectangle(New Point(Me._lastMousePosition.X + 2, Me._lastMousePosition.Y - Me._measureRectangle.Height - 2), Me._measureRectangle.Size)
                Me.Invalidate(Me._measureRectangle)
            End If

            ' The timer is created on first use. Each move stops it, and it restarts only while
            ' hovering a hot object that has no tooltip yet.
            If Me._mouseStopper Is Nothing Then
                Me._mouseStopper = New System.Windows.Forms.Timer
                Me._mouseStopper.Interval = 500
                AddHandler Me._mouseStopper.Tick, AddressOf Me.MouseStopped
            Else
                Me._mouseStopper.Stop()
            End If
            If Me._hotObject IsNot Nothing And Me._hotObject IsNot Me._toolTipObject Then
                Me._mouseStopper.Start()
            End If
        End If
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        If Not Me._mouseStopper Is Nothing Then
            Me._mouseStopper.Stop()
        End If
        ' Leaving the control hides the measuring line until OnMouseEnter sets the flag again.
        Me._lastMeasuredValueValid = False
        If Me._measuring Then
            Me.Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        MyBase.OnMouseEnter(e)
        Me._lastMeasuredValueValid = True
    End Sub

    Protected Overrides Sub OnMouseClick(e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        ' A right click ends measuring. A left click always sets a new anchor, even when not
        ' measuring, so the first measured segment may start from an earlier click unless
        ' MeasureButtonClick has reset it.
        If e.Button = MouseButtons.Right And Me.Measuring Then
            Me.Measuring = False
        End If
        If e.Button = MouseButtons.Left And Not Me._sectionRenderer Is Nothing Then
            Me._measure2DAnchor = Me._sectionRenderer.Viewport.ScreenTo2DModel(e.Location)
        End If
        Me.Invalidate()
    End Sub

    Private Sub MeasureButtonClick(sender As Object, e As EventArgs) Handles measureButton.Click
        Me.Measuring = Me.measureButton.Checked
        ' Starting or stopping measurement clears the anchor, so no line is drawn until the next
        ' left click.
        Me._measure2DAnchor = New PointF(Single.NaN, Single.NaN)
    End Sub

    ''' <summary>
    ''' Called after resize, wheel zoom and each UpdateView; the base does nothing.
    ''' </summary>
    Protected Overridable Sub SetupScale()
    End Sub

    Protected Overridable Sub ringEntitiesPropertyChanged(sender As Object, e As PropertyChangedEventArgs)

    End Sub

    Protected Overridable Sub setupGlyphs()
    End Sub


    Protected Overridable Sub PanToPlane()
    End Sub

    ''' <summary>
    ''' Builds the slider's depth range from the signed distances of every ring and slot hole collar
    ''' and toe to the plane at offset 0. The range starts from 0, so the base plane is always
    ''' inside it, and it is padded by 10 on both sides.
    ''' </summary>
    Protected Overridable Sub ResetOffsetsAndCreateView()
        Dim offp As Double
        Me._zMin = 0
        Me._zMax = 0
        Me._zOffset = 0
        Dim p As CoordinatePlane3 = Me.GetPlane(0)

        ' With no base plane or ring set, the renderer is dropped, the stope mesh is taken out of
        ' the collection, and the slider and add-plane button are disabled.
        If p Is Nothing OrElse Me._ringSet Is Nothing Then
            Me._sectionRenderer = Me.CreateRenderer(0)
            Me._sectionRenderer = Nothing
            If Not Me._stopeMesh Is Nothing And Not Me._cadMeshes Is Nothing Then
                Me._cadMeshes.Remove(Me._stopeMesh)
            End If
            Me.Invalidate()
            Me.SectionSlider.Enabled = False
            Me.addPlaneButton.Enabled = False
            Return
        End If

        ' Clearing the viewport makes the next UpdateView adopt the new renderer's default view
        ' instead of the old pan and zoom.
        Me._viewport = Nothing
        Me.SectionSlider.Enabled = True
        Me.addPlaneButton.Enabled = Me.AllowEdit

        For Each re As RingEntity In Me._ringSet.RingEntities
            If Not re.Ring Is Nothing Then
                For Each h As Hole In re.Ring.Holes
                    Me._zMin = Math.Min(Math.Min(p.signedDistanceTo(h.Collar), p.signedDistanceTo(h.Toe)), Me._zMin)
                    Me._zMax = Math.Max(Math.Max(p.signedDistanceTo(h.Collar), p.signedDistanceTo(h.Toe)), Me._zMax)
                Next

                If Not re.Ring.Slot Is Nothing Then
                    For Each h As Hole In re.Ring.Slot.Holes
                        Me._zMin = Math.Min(Math.Min(p.signedDistanceTo(h.Collar), p.signedDistanceTo(h.Toe)), Me._zMin)
                        Me._zMax = Math.Max(Math.Max(p.signedDistanceTo(h.Collar), p.signedDistanceTo(h.Toe)), Me._zMax)
                    Next
                End If

            End If
        Next

        ' A NaN distance would spoil every Min and Max after it, so the range falls back to zero
        ' width before padding.
        If Double.IsNaN(Me._zMin) Or Double.IsNaN(Me._zMax) Then
            Me._zMin = 0
            Me._zMax = 0
        End If

        Me._zMax += 10
        Me._zMin -= 10

        If Me._zMin = Me._zMax Then
            Me.SectionSlider.Value = 500
        ElseIf Not Double.IsNaN(Me._zMin) And Not Double.IsNaN(Me._zMax) Then
            ' Slider position of offset 0. For zMin −25 and zMax 35 it gives 416.67; the slider
            ' gets 417, but SliderChanged uses the stored 416.67, so _zOffset comes out at 0. If
            ' the slider already holds that value, no ValueChanged is raised and the stored offset
            ' is cleared on the next lines.
            offp = -Me._zMin / (Me._zMax - Me._zMin) * 1000
            Me._selected_button_offset = offp
            Me.SectionSlider.Value = CInt(offp)
            Me._selected_button_offset = Double.NaN
            Me.ClearSliceBuffer()
        End If

        ' The renderer is rebuilt at the next OnPaint rather than here.
        Me._viewUpdateRequired = True
        Me.Invalidate()
    End Sub

    Protected Overridable Sub RingSetChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        ' Any add or remove goes to the geometry handler; a Reset, which carries neither list, is
        ' not forwarded.
        If e.NewItems IsNot Nothing Then
            Me.RingSetGeometryHandler(sender, e)
        Else
            If e.OldItems IsNot Nothing Then
                Me.RingSetGeometryHandler(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Derived classes return a pair or Nothing. MouseStopped shows Item2 as the tooltip text and
    ''' puts Item1 after "Area:" in the title, and Nothing shows no tooltip.
    ''' </summary>
    Protected Overridable Function GetTooltip(hotObject As Object) As Tuple(Of String, String)
        Return Nothing
    End Function

    Public Sub BlockModelDisplayParametersPropertyHandler(sender As Object, e As PropertyChangedEventArgs)
        ClearSliceBuffer()
        If Not Me._sectionRenderer Is Nothing Then
            Me._sectionRenderer.ClearBlockModelSlice()
        End If
        Me.Invalidate()
    End Sub

#End Region


#Region "Methods"

    ''' <summary>
    ''' Plane at the given signed offset from the base plane; ResetOffsetsAndCreateView asks for
    ''' offset 0 and treats Nothing as no geometry.
    ''' </summary>
    Protected MustOverride Overloads Function GetPlane(offset As Double) As CoordinatePlane3
    ''' <summary>
    ''' Builds a renderer for the section at the given offset, or returns Nothing when none can be
    ''' built.
    ''' </summary>
    Protected MustOverride Function CreateRenderer(offset As Double) As SectionRenderer2D
    Protected MustOverride Sub RingSetGeometryHandler(sender As Object, e As EventArgs)

    ''' <summary>
    ''' Reads a Boolean flag from StringMap, first seeding a missing key with "False". Boolean.Parse
    ''' throws if the stored text is not True or False in any letter case.
    ''' </summary>
    Private Function IsSet(a As String) As Boolean
        If Me.ControlGlobalSettings Is Nothing Then
        Else
            If Not Me.ControlGlobalSettings.StringMap.ContainsKey(a) Then Me.ControlGlobalSettings.StringMap.Add(a, "False")
        End If

        If Me.ControlGlobalSettings Is Nothing Then
            Return False
        Else
            Return Boolean.Parse(Me.ControlGlobalSettings.StringMap(a))
        End If
    End Function

    Private Sub HideMeshButtonClick(sender As Object, e As EventArgs)
        ' A dirty state calls for a full rebuild of the mesh list and field slices, and the stope
        ' mesh is left for a later call; otherwise only a moved view quad rebuilds the stope mesh.
        If Me._needsDirtyUpdate Then
            'do the masking
            ClearSliceBuffer()
            Me.handleMeshes()
            Me.setupMasked()
            Me._needsDirtyUpdate = False
            Me.Refresh()
            Return
        End If

        If Me._viewQuadUpdateNescessary Then
            Me.updateStopeMesh()
            Me._viewQuadUpdateNescessary = False
        End If
    End Sub

    Private Sub setupMasked()
        ' Returns without changes when there is no renderer or entity collection, when field
        ' display is off, or when isFieldDisplayEX.HasFlag returns False.
        If Me._sectionRenderer Is Nothing OrElse Me._cadEntities Is Nothing OrElse Not Me.DisplayFieldSlices OrElse Not isFieldDisplayEX.HasFlag() Then Return

        Me._sectionRenderer.ClearBlockModelSlice()
        Me._allMaskedBitmaps = New List(Of Tuple(Of Bitmap, RectangleF))
        Me._maskedFields = New List(Of ScalarFieldEntity)

        Dim slice As Tuple(Of Bitmap, RectangleF) = Nothing
        For Each entity As CADEntity In Me._cadEntities
            If TypeOf entity Is ScalarFieldEntity Then
                Dim field As ScalarFieldEntity = DirectCast(entity, ScalarFieldEntity)
                If field.Visible Then
                    ' The UI-thread pass calls SliceToBitmap with False. The worker repeats each
                    ' slice with True, and its bitmaps replace these once it finishes.
                    slice = field.SliceToBitmap(Me._sectionRenderer.Plane, False)
                    If slice IsNot Nothing Then
                        Me._allMaskedBitmaps.Add(slice)
                        Me._maskedFields.Add(field)
                    End If
                End If
            End If
        Next

        ' Cancels any worker pass in progress; that pass catches the cancellation and restarts
        ' with the new _maskedFields list.
        If Me._regionCancellationTokenSource IsNot Nothing Then
            Me._regionCancellationTokenSource.Cancel()
        End If

        If Me._maskedFields.Count > 0 Then
            ' A worker that is still alive picks up the new list on its next pass, so a second
            ' thread is not started.
            If Me._layoutThread Is Nothing Then
                Me._regionCancellationTokenSource = New CancellationTokenSource()
                Me._layoutThread = New Thread(AddressOf Me.computeMaskedSlices)
                Me._layoutThread.Priority = ThreadPriority.Lowest
                Me._layoutThread.Start()
            End If
        Else
            ' An empty result becomes Nothing, so a running worker finds no fields and keeps
            ' polling.
            Me._maskedFields = Nothing
        End If

        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Worker loop: it reads the list on the UI thread, slices every field off the UI thread, and
    ''' publishes only if the list is still current. It ends when it publishes, when the control is
    ''' disposed, or when Send fails because the UI thread is gone. While _maskedFields is Nothing
    ''' it polls every 200 ms.
    ''' </summary>
    Private Sub computeMaskedSlices()
        Dim fields As List(Of ScalarFieldEntity) = Nothing
        Dim cancelled As Boolean = False
        Do
            cancelled = False
            If Me.IsDisposed Then Return

            Try
                Me._syncContext.Send(Sub()
                                         ' The token source is replaced on the UI thread with the
                                         ' read of the list, so a later setupMasked cancels
                                         ' exactly this pass.
                                         Me._regionCancellationTokenSource = New CancellationTokenSource()
                                         fields = Me._maskedFields
                                     End Sub, Nothing)
            Catch ex As InvalidAsynchronousStateException
                Return
            End Try

            If fields IsNot Nothing Then
                Dim token As CancellationToken = Me._regionCancellationTokenSource.Token
                Dim bitmaps As New List(Of Tuple(Of Bitmap, RectangleF))
                Try
                    For Each field As ScalarFieldEntity In fields.ToArray()
                        If token.IsCancellationRequested Then Exit For
                        ' The renderer is read afresh for each field. If it is gone, the worker
                        ' waits 200 ms and starts the whole pass again with a fresh list read.
                        Dim renderer As SectionRenderer2D = Me._sectionRenderer
                        If renderer Is Nothing Then
                            Thread.Sleep(200)
                            Continue Do
                        End If
                        Dim slice As Tuple(Of Bitmap, RectangleF) = field.SliceToBitmap(renderer.Plane, True)
                        If slice IsNot Nothing Then
                            bitmaps.Add(slice)
                        End If
                    Next

                    ' A cancel seen in the loop only exits the For; this line turns it into the
                    ' exception, so the partial bitmap list is never published.
                    token.ThrowIfCancellationRequested()
                    Dim applied As Boolean = False
                    If Me.IsDisposed Then Return
                    Me._syncContext.Send(Sub()
                                             ' Reference check on the UI thread: bitmaps made from
                                             ' a list that setupMasked has since replaced are
                                             ' thrown away, and the loop goes round again.
                                             If fields Is Me._maskedFields Then
                                                 Me._allMaskedBitmaps = bitmaps
                                                 applied = True
                                                 ' Clearing the thread reference lets the next
                                                 ' setupMasked start a new worker.
                                                 Me._layoutThread = Nothing
                                                 Me.Refresh()
                                             End If
                                         End Sub, Nothing)
                    If applied Then Return
                Catch ex As OperationCanceledException
                    cancelled = True
                End Try
            End If

            ' After a cancel the next pass starts at once; otherwise the worker waits 200 ms
            ' before retrying.
            If Not cancelled Then
                Thread.Sleep(200)
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Rebuilds the renderer's mesh list and outline styles from CADMeshes, leaving out the stope
    ''' mesh. A hidden mesh is drawn only if it is an AegisMesh and DisplayHiddenMeshes is on; it
    ''' then gets alpha 128 and width 1, while a visible mesh gets alpha 255 and width 2.
    ''' </summary>
    Private Sub handleMeshes()
        If Me._cadMeshes Is Nothing Or Me._sectionRenderer Is Nothing Then Return

        Dim meshes As New List(Of Mesh)
        Dim styles As New Dictionary(Of Mesh, PolygonStyle)

        For Each cm As CADMesh In Me._cadMeshes
            If cm Is Me._stopeMesh Then Continue For
            If (Not TypeOf cm Is AegisMesh AndAlso Not cm.Visible) OrElse (Not cm.Visible AndAlso Not Me.DisplayHiddenMeshes) Then Continue For

            Dim lineColor As Color = Color.FromArgb(If(cm.Visible, 255, 128), cm.Color.R, cm.Color.G, cm.Color.B)
            Dim thickness As Integer = If(cm.Visible, 2, 1)
            Dim dash As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid
            If Not Me.IgnoreMeshTransparency Then
                ' A mesh colour with alpha below 255 gives a dashed outline unless
                ' IgnoreMeshTransparency is set.
                dash = If(cm.Color.A < 255, Drawing2D.DashStyle.Dash, Drawing2D.DashStyle.Solid)
            End If

            Dim style As New PolygonStyle With {.OutlineColor = lineColor, .OutlineStyle = dash, .OutlineThickness = thickness}
            meshes.Add(cm)
            ' If the same mesh appears twice in the collection, it is added to the list twice but
            ' keeps a single style entry.
            If styles.ContainsKey(cm) Then
                styles(cm) = style
            Else
                styles.Add(cm, style)
            End If
        Next

        Me._sectionRenderer.Meshes = meshes
        Me._sectionRenderer.MeshStyles = styles
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Rebuilds the renderer at the current offset and copies every display setting into it. The
    ''' existing viewport is reused so pan and zoom survive; with no renderer the stope mesh is
    ''' taken out of the collection.
    ''' </summary>
    Public Sub UpdateView()
        Me._viewUpdateRequired = False
        Me._sectionRenderer = Me.CreateRenderer(Me._zOffset)
        If Me._sectionRenderer Is Nothing Then
            If Not Me._stopeMesh Is Nothing And Not Me._cadMeshes Is Nothing Then
                Me._cadMeshes.Remove(Me._stopeMesh)
            End If
            Me.Invalidate()
            Return
        End If

        Me._sectionRenderer.Bounds = If(Me.ControlSelfContained, New Rectangle(New Point(0, 0), Me.Size), New Rectangle(Me.Location, New Size(Me.Width, Me.Height)))
        ' 50 px margins on every side of the drawing area.
        Me._sectionRenderer.TopMargin = 50
        Me._sectionRenderer.RightMargin = 50
        Me._sectionRenderer.BottomMargin = 50
        Me._sectionRenderer.LeftMargin = 50
        Me._sectionRenderer.ScaleColor = Me._viewportTextColor
        Me._sectionRenderer.CompassColor = Me._viewportTextColor
        Me._sectionRenderer.ReferenceLineColor = Me._referenceLineColor
        If Me.ForceShowReferenceLine Then
            Me._sectionRenderer.ShowReferenceLine = True
        End If
        Me._sectionRenderer.ScaleMultipler = If(Me.DisplayBaseUnits, 1, Length.Convert(1, Length.Unit.u, Length.Unit.m))
        Me._sectionRenderer.Font = If(Me.ControlGlobalSettings Is Nothing, Me._annoteFont, Me.ControlGlobalSettings.Theme.ViewportTextFont)
        ' The block-model slice is switched off on each new renderer.
        Me._sectionRenderer.ShowBlockModelSlice = False
        Me._sectionRenderer.BlockModel = Me._blockModel
        Me._sectionRenderer.BlockModelDisplayParameters = Me._blockModeldisplayparameters
        Me._sectionRenderer.Legend = Me._legend
        ' A new renderer has a new ViewQuad, so the stope mesh must follow it.
        Me._viewQuadUpdateNescessary = True
        Me.handleMeshes()

        If Me._viewport Is Nothing Then
            Me._viewport = Me._sectionRenderer.Viewport
        Else
            Me._sectionRenderer.Viewport = Me._viewport
        End If

        Me.SetupScale()
        Me.setupMasked()
    End Sub

    ''' <summary>
    ''' Replaces the stope mesh with a surface built from the current ViewQuad when the
    ''' display-plane button is checked. The project's IsDirty flag is saved first and restored
    ''' after, so adding or removing this mesh does not mark the project as modified.
    ''' </summary>
    Private Sub updateStopeMesh()
        If Me._sectionRenderer Is Nothing Then Return

        Dim wasDirty As Boolean = If(Me.ControlGlobalSettings IsNot Nothing, Me.ControlGlobalSettings.ActiveProject.IsDirty, False)

        If Not Me._stopeMesh Is Nothing And Not Me._cadMeshes Is Nothing Then
            Me._cadMeshes.Remove(Me._stopeMesh)
        End If

        If Me.showPlaneButton.Checked Then
            ' Grey with alpha 128 gives a half-transparent surface.
            Me._stopeMesh = CADMesh.createConcaveSuface(Me._sectionRenderer.ViewQuad, Color.FromArgb(128, 128, 128, 128))
            If Me._cadMeshes IsNot Nothing AndAlso Me._stopeMesh IsNot Nothing Then
                Me._cadMeshes.Add(Me._stopeMesh)
            End If
        End If

        If Not Me.ControlGlobalSettings Is Nothing Then
            Me.ControlGlobalSettings.ActiveProject.IsDirty = wasDirty
        End If
    End Sub

    ''' <summary>
    ''' Adds the current view quad to the active project as a named, coloured plane. It needs
    ''' exactly four corners, global settings and an active project; if the user cancels the dialog,
    ''' nothing is added.
    ''' </summary>
    Protected Sub AddViewQuadToProject(ByVal default_name As String)

        If Me._sectionRenderer Is Nothing Then Return
        Dim q As Point3() = Me._sectionRenderer.ViewQuad
        If q Is Nothing OrElse Me._sectionRenderer.ViewQuad.Count() <> 4 OrElse Me.ControlGlobalSettings Is Nothing OrElse Me.ControlGlobalSettings.ActiveProject Is Nothing Then Return

        ' The proposed name comes from GetUniqueName, given default_name and every plane name
        ' already in the project.
        Dim n As String = default_name.GetUniqueName(Me.ControlGlobalSettings.ActiveProject.GetAllPlaneNames(), True, 1, True)
        Dim c As Color = Color.FromArgb(128, 128, 128, 128)


        Using planeForm As New CreatePlaneForm(n, c)
            planeForm.ShowDialog(Me)
            If planeForm.DialogResult = Windows.Forms.DialogResult.Cancel Then Return
            n = planeForm.PlaneName
            c = planeForm.PlaneColor
        End Using

        ' ViewQuad is read again after the modal dialog, so the plane uses the view as it stands
        ' when the dialog closes.
        Dim vq As Point3() = Me._sectionRenderer.ViewQuad
        Dim vp As AegisPlane = New AegisPlane(c, n, vq(0), vq(1), vq(2), vq(3))
        ControlGlobalSettings.Actions.AddAegisPlaneToProject(vp, Nothing)


    End Sub

    ''' <summary>
    ''' Disposes the cached drawing; the next OnPaint redraws the gradient, block model and slices
    ''' into a new buffer. Calling it with no buffer only invalidates.
    ''' </summary>
    Protected Sub ClearSliceBuffer()
        If Me._slicingBuffer IsNot Nothing Then
            Me._slicingBuffer.Dispose()
        End If
        Me._slicingBuffer = Nothing
        Me.Invalidate()
    End Sub

    Private Sub SliderChanged(sender As Object, e As EventArgs) Handles SectionSlider.ValueChanged
        ' A zero-width range gives no offset to map to, so the slider change is ignored.
        If Me._zMin = Me._zMax Then Return
        ' Linear map of the slider to depth: with zMin −25 and zMax 35, value 500 gives −25 + 0.5
        ' × 60 = 5.
        Me._zOffset = Me._zMin + (Me.SectionSlider.Value / 1000 * (Me._zMax - Me._zMin))
        If Not Double.IsNaN(Me._selected_button_offset) Then
            Me._zOffset = Me._zMin + (Me._selected_button_offset / 1000 * (Me._zMax - Me._zMin))
            Me._selected_button_offset = Double.NaN
        End If
        Me.ClearSliceBuffer()
        ' The renderer is rebuilt at once for the new offset, and Refresh paints it at once.
        Me.UpdateView()
        Me.Refresh()
    End Sub

    Private Sub ShowPlaneButtonClick(sender As Object, e As EventArgs) Handles showPlaneButton.Click
        ' Unchecking removes the stope mesh at once; checking only marks the view quad, so the
        ' mesh is created by the next updateStopeMesh.
        If Not Me.showPlaneButton.Checked Then
            If Not Me._stopeMesh Is Nothing Then
                Me._cadMeshes.Remove(Me._stopeMesh)
            End If
        Else
            Me._viewQuadUpdateNescessary = True
        End If
        If Not Me.ControlGlobalSettings Is Nothing Then
            ' Uses the same Name-plus-suffix key that OnLoad reads through IsSet, so the choice is
            ' restored for this control name.
            Me.ControlGlobalSettings.StringMap(String.Format(Const_VISIBLE_FORMAT_STR, Me.Name, SHOW_DISPLAY_PLANE_BUTTON_PROPERTY_IDENTIFIER)) = Me.showPlaneButton.Checked.ToString()
        End If
    End Sub

    Protected Overridable Sub OnPropertyChanged(propertyName As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Protected Function ContextMenuRequested(ByVal button As MouseButtons) As Boolean
        ' Context menus open only on the right button and only while EnableContextMenus is set.
        Return button = MouseButtons.Right AndAlso Me.EnableContextMenus
    End Function

    ''' <summary>
    ''' Formats a model length with up to six significant digits ("G6"): in base units with "u",
    ''' otherwise converted to metres with "m", for example 12.3456789 m becomes "12.3457 m".
    ''' </summary>
    Protected Function LengthToString(ByVal value As Double) As String
        Dim v As Double = 0
        Dim Text As String = "u"

        If Me.DisplayBaseUnits Then
            v = value
        Else
            v = Length.Convert(value, Length.Unit.u, Length.Unit.m)
            Text = "m"
        End If

        Return String.Format(Const_STRING_PATTERN, v.ToString("G6"), Text)
    End Function

    ''' <summary>
    ''' Diameter text in inches when DisplayBaseUnits is on and in millimetres when it is off, six
    ''' significant digits each.
    ''' </summary>
    Protected Function DiameterToString(ByVal value As Double) As String
        Dim v As Double = 0
        Dim Text As String = "in"
        If Me.DisplayBaseUnits Then
            v = Length.Convert(value, Length.Unit.u, Length.Unit.[in])
        Else
            v = Length.Convert(value, Length.Unit.u, Length.Unit.mm)
            Text = "mm"
        End If
        Return String.Format(Const_STRING_PATTERN, v.ToString("G6"), Text)
    End Function

    ''' <summary>
    ''' Formats the value with six significant digits, followed by the unit text chosen by
    ''' DisplayBaseUnits.
    ''' </summary>
    Protected Function MassToString(ByVal value As Double) As String
        Dim v As Double = 0
        Dim Text As String = "MASS_UNIT_TONS"
        If Me.DisplayBaseUnits Then
            v = value
        Else
            v = Length.Convert(value, Length.Unit.u, Length.Unit.m)
            Text = "MASS_UNIT_TONNES"
        End If

        Return String.Format(Const_STRING_PATTERN, v.ToString("G6"), Text)
    End Function

    ''' <summary>
    ''' Places the annotation just above and to the right of the cursor (2 px gap), sized to the
    ''' measured text; OnMouseMove keeps it beside the cursor, and OnPaint draws it while the string
    ''' is not empty.
    ''' </summary>
    Protected Sub showMouseAnnotation(ByVal annotation As String)
        Dim s As Size
        Me._annotestring = annotation
        s = System.Windows.Forms.TextRenderer.MeasureText(Me._annotestring, If(Me.ControlGlobalSettings Is Nothing, Me._annoteFont, Me.ControlGlobalSettings.Theme.ViewportTextFont))
        Me._measureRectangle = New Rectangle(New Point(Me._lastMousePosition.X + 2, Me._lastMousePosition.Y - s.Height - 2), s)
        Me.Invalidate(Me._measureRectangle)

    End Sub

    ''' <summary>
    ''' Arrow keys pan by 10 screen pixels' worth of model units (10 / Scale, so 5 units at scale
    ''' 2), and Escape ends measuring. Handled keys return True so they go no further; other keys
    ''' pass to the base class.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, keyData As Keys) As Boolean
        If Me._viewport Is Nothing Then Return MyBase.ProcessCmdKey(msg, keyData)
        Me.ClearSliceBuffer()

        If keyData = Keys.Up Then
            If Not Me._viewport Is Nothing Then
                Me._viewport.Center = New PointF(Me._viewport.Center.X, CSng(Me._viewport.Center.Y + 10.0 / Me._viewport.Scale))
                Me._viewQuadUpdateNescessary = True
            End If
        ElseIf keyData = Keys.Down Then
            If Not Me._viewport Is Nothing Then
                Me._viewport.Center = New PointF(Me._viewport.Center.X, CSng(Me._viewport.Center.Y - 10.0 / Me._viewport.Scale))
                Me._viewQuadUpdateNescessary = True
            End If
        ElseIf keyData = Keys.Left Then
            If Not Me._viewport Is Nothing Then
                Me._viewport.Center = New PointF(CSng(Me._viewport.Center.X + 10.0 / Me._viewport.Scale), Me._viewport.Center.Y)
                Me._viewQuadUpdateNescessary = True
            End If
        ElseIf keyData = Keys.Right Then
            If Not Me._viewport Is Nothing Then
                Me._viewport.Center = New PointF(CSng(Me._viewport.Center.X - 10.0 / Me._viewport.Scale), Me._viewport.Center.Y)
                Me._viewQuadUpdateNescessary = True
            End If
        ElseIf keyData = Keys.Escape Then
            Me.Measuring = False
        Else
            Return MyBase.ProcessCmdKey(msg, keyData)

        End If
        ' The renderer gets the moved viewport before the immediate repaint.
        If Not Me._sectionRenderer Is Nothing Then Me._sectionRenderer.Viewport = Me._viewport
        Me.Refresh()
        Return True
    End Function


    Protected Sub ShowChildForm(childForm As ChildFormSuperClass)
        ' Needs ControlParentForm to be set, since the call goes straight to it.
        Me.ControlParentForm.ShowChildForm(childForm)
    End Sub


    Protected Sub PopupContextMenu(ctxMenu As Global.DevComponents.DotNetBar.ButtonItem, loc As Point)
        ' The menu is placed on the control's context bar before popping up; the location is given
        ' in client coordinates and converted to screen coordinates.
        Me.ContextMenuBar1.Items.Clear()

        Me.LayoutContextMenu = ctxMenu
        Me.ContextMenuBar1.Items.AddRange(New BaseItem() {ctxMenu})


        ctxMenu.Popup(Me.PointToScreen(loc))
    End Sub

    ''' <summary>
    ''' Timer tick: it builds a fresh ToolTip for the hot object and records that object, so further
    ''' moves over it do not restart the timer. The tooltip appears 10 px right of and 2 px below
    ''' the last mouse position, with GetTooltip supplying the text.
    ''' </summary>
    Private Sub MouseStopped()
        If Me._hotObject Is Nothing Then Return
        If Me._toolTip IsNot Nothing Then
            Me._toolTip.Dispose()
        End If
        Me._toolTip = New Global.System.Windows.Forms.ToolTip()
        Me._toolTip.ShowAlways = True

        Me._toolTip.UseFading = True
        Me._toolTipObject = Me._hotObject
        Me._mouseStopper.Stop()
        Dim tp As Tuple(Of String, String) = Me.GetTooltip(Me._toolTipObject)

        If tp Is Nothing Then Return

        Me._toolTip.Show(tp.Item2, Me, New Point(Me._lastMousePosition.X + 10, Me._lastMousePosition.Y + 2))
        ' The title puts Item1 after "Area:", padded on the left with two spaces.
        Me._toolTip.ToolTipTitle = String.Format("Area:    {0}", tp.Item1.PadLeft(tp.Item1.Length + 2))
    End Sub

#End Region

End Class
