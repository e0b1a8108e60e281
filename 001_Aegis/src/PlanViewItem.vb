' Plan-view report item that cuts a ring set's rings with a plane at a chosen elevation and
' azimuth, and draws the result through a StopeRenderer2D kept in _section2d. Most setters store a
' backing field, push the value onto the current renderer when one exists, and raise a
' property-changed notification. slice builds a fresh renderer and copies the stored fields onto
' it, so values set while no renderer exists still apply at the next rebuild. ContextChanged finds
' the extents, assigns the elevation and slices whenever a ring set is present. ReadFromStream and
' writeToStream share one versioned binary layout, and buildPropertySettingsList describes the
' editable properties for the property grid.
Imports System.ComponentModel
Imports DevComponents.DotNetBar
Imports calmeZo.GlobalResources.Helpers
Imports System.Drawing
Imports Aegis.Reporting
Imports Aegis.Reporting.PlanViewDimension
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports System.IO
Imports DevComponents.DotNetBar.Charts
Imports System.Drawing.Drawing2D
Imports UUBase.Common.Math
Imports UUBase.Extensions
Imports calmeZo.Utilities.Helpers
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase.Common.Sorting
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects

''' <summary>
''' Implements IContainSettingsCoordinator through the private Coordinator property, which hands out
''' a lazily built PlanViewItemRendererCoordinator. That coordinator's events feed back into
''' InvalidateRenderer and SetupRings, so display-setting changes made elsewhere reach this item's
''' notifications and its current renderer.
''' </summary>
Public Class PlanViewItem
    Inherits AbstractStopeViewItem
    Implements IContainSettingsCoordinator
    Private _holeMeshes As List(Of Mesh)
    ''' <summary>
    ''' Lowest and highest z of the reference line's points, as Item1 and Item2, filled by
    ''' FindElevationExtents and read by AssignElevation. It stays Nothing until a ring set arrives
    ''' through ContextChanged, and AssignElevation leaves the elevation untouched while it is
    ''' Nothing.
    ''' </summary>
    Private _elevationExtents As Tuple(Of Double, Double)

#Region "Dimension Properties"
    Private _ShowDimensions As Boolean
    Public Const PI_SHOW_DIMENSIONS = "ShowDimensions"
    ''' <summary>
    ''' Turning dimensions on must call InitializeDimension before UpdateResult, because the
    ''' calculator is configured at that moment from the stored source, signed offset, holes option
    ''' and measurement option. Turning them off only clears the renderer flag. Unlike the other
    ''' dimension setters, this one raises its notification whether or not a renderer exists.
    ''' </summary>
    Public Property ShowDimensions As Boolean
        Get
            Return _ShowDimensions
        End Get
        Set(value As Boolean)
            If _ShowDimensions = value Then Exit Property
            _ShowDimensions = value
            If _section2d Is Nothing = False Then
                CType(_section2d, StopeRenderer2D).ShowDimensions = value
                If _ShowDimensions Then
                    CType(_section2d, StopeRenderer2D).InitializeDimension(_DimensionSource, DimensionElevationOffset(_DimensionReferenceAbsoluteOffset, _DimensionOffsetDirection), _DimensionHolesWithDimension, _DimensionMeasureFromReferenceLine)
                    CType(_section2d, StopeRenderer2D).DimensionCalculator.UpdateResult()
                End If
            End If
            OnPropertyChanged(PI_SHOW_DIMENSIONS)
        End Set
    End Property

    Private _DimensionSource As eDimensionSource
    Public Const PI_DIMENSION_SOURCE = "DimensionSource"

    ''' <summary>
    ''' This and the following dimension setters share one pattern: store the field, then update the
    ''' calculator and recompute with UpdateResult only if both a renderer and its
    ''' DimensionCalculator exist. The notification is raised only while dimensions are shown, so
    ''' editing a dimension option with dimensions hidden changes the stored value without
    ''' announcing it; slice applies it at the next rebuild.
    ''' </summary>
    Public Property DimensionSource As eDimensionSource
        Get
            Return _DimensionSource
        End Get
        Set(value As eDimensionSource)
            If _DimensionSource = value Then Exit Property
            _DimensionSource = value
            If _section2d Is Nothing = False Then
                Dim renderer As PlanViewDimension = (CType(_section2d, StopeRenderer2D)).DimensionCalculator
                If renderer Is Nothing = False Then
                    renderer.Source = _DimensionSource
                    renderer.UpdateResult()
                    If _ShowDimensions Then
                        OnPropertyChanged(PI_DIMENSION_SOURCE)
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored as Short and written as Int16 in the stream, so the numeric values Down = 0 and Up =
    ''' 1 are part of the saved file layout. DimensionElevationOffset turns Down into a negative
    ''' offset and any other value into a positive one.
    ''' </summary>
    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum eDimensionOffsetDirection As Short

        <LocalizableDescription("str_Offset_Direction_Down")>
        Down = 0
        <LocalizableDescription("str_Offset_Direction_Up")>
        Up = 1
    End Enum
    Private _DimensionOffsetDirection As eDimensionOffsetDirection
    Public Const PI_DIMENSION_OFFSET_DIRECTION = "DimensionOffsetDirection"
    Public Property DimensionOffsetDirection As eDimensionOffsetDirection
        Get
            Return _DimensionOffsetDirection
        End Get
        Set(value As eDimensionOffsetDirection)
            If _DimensionOffsetDirection = value Then Exit Property
            _DimensionOffsetDirection = value
            If _section2d Is Nothing = False Then
                Dim renderer As PlanViewDimension = (CType(_section2d, StopeRenderer2D)).DimensionCalculator
                If renderer Is Nothing = False Then
                    ' The calculator takes one signed offset, so direction and magnitude are
                    ' combined here; for example a magnitude of 2.5 with Down gives -2.5, and with
                    ' Up gives 2.5.
                    renderer.DimensionElevationOffset = DimensionElevationOffset(_DimensionReferenceAbsoluteOffset, _DimensionOffsetDirection)
                    renderer.UpdateResult()
                    If _ShowDimensions Then
                        OnPropertyChanged(PI_DIMENSION_OFFSET_DIRECTION)
                    End If
                End If
            End If
        End Set
    End Property

    Private _DimensionReferenceAbsoluteOffset As Double
    Public Const PI_DIMENSION_REFERENCE_ABSOLUTE_OFFSET = "DimensionReferenceAbsoluteOffset"
    Public Property DimensionReferenceAbsoluteOffset As Double
        Get
            Return _DimensionReferenceAbsoluteOffset
        End Get
        Set(value As Double)
            ' Only the magnitude is kept; the sign comes from DimensionOffsetDirection. Setting -3
            ' stores 3, and a Down direction turns it back into -3 when it reaches the calculator.
            ' The absolute value is taken before the equality test, so setting -3 when 3 is
            ' already stored is treated as no change.
            value = Math.Abs(value)
            If _DimensionReferenceAbsoluteOffset = value Then Exit Property
            _DimensionReferenceAbsoluteOffset = value
            If _section2d Is Nothing = False Then
                Dim renderer As PlanViewDimension = (CType(_section2d, StopeRenderer2D)).DimensionCalculator
                If renderer Is Nothing = False Then
                    renderer.DimensionElevationOffset = DimensionElevationOffset(_DimensionReferenceAbsoluteOffset, _DimensionOffsetDirection)
                    renderer.UpdateResult()
                    If _ShowDimensions Then
                        OnPropertyChanged(PI_DIMENSION_REFERENCE_ABSOLUTE_OFFSET)
                    End If
                End If
            End If
        End Set
    End Property

    Private _DimensionHolesWithDimension As eHolesWithDimension
    Public Const PI_DIMENSION_HOLES_WITH_DIMENSIONS = "DimensionHolesWithDimension"
    Public Property DimensionHolesWithDimension As eHolesWithDimension
        Get
            Return _DimensionHolesWithDimension
        End Get
        Set(value As eHolesWithDimension)
            If value = _DimensionHolesWithDimension Then Exit Property
            _DimensionHolesWithDimension = value

            If _section2d Is Nothing = False Then
                Dim renderer As PlanViewDimension = (CType(_section2d, StopeRenderer2D)).DimensionCalculator
                If renderer Is Nothing = False Then
                    renderer.WithDimension = _DimensionHolesWithDimension
                    renderer.UpdateResult()
                    If _ShowDimensions Then
                        OnPropertyChanged(PI_DIMENSION_HOLES_WITH_DIMENSIONS)
                    End If
                End If
            End If
        End Set
    End Property

    Private _DimensionMeasureFromReferenceLine As eDimensionMeasurementFromReferenceLine
    Public Const PI_DIMENSION_MEASUREMENT_FROM_REFERENCE_LINE = "DimensionMeasureFromReferenceLine"

    Public Property DimensionMeasureFromReferenceLine As eDimensionMeasurementFromReferenceLine
        Get
            Return _DimensionMeasureFromReferenceLine
        End Get
        Set(value As eDimensionMeasurementFromReferenceLine)
            If value = _DimensionMeasureFromReferenceLine Then Exit Property
            _DimensionMeasureFromReferenceLine = value
            If _section2d Is Nothing = False Then
                Dim renderer As PlanViewDimension = (CType(_section2d, StopeRenderer2D)).DimensionCalculator
                If renderer Is Nothing = False Then
                    renderer.MeasurementFromReferenceLine = _DimensionMeasureFromReferenceLine
                    renderer.UpdateResult()
                    If _ShowDimensions Then
                        OnPropertyChanged(PI_DIMENSION_MEASUREMENT_FROM_REFERENCE_LINE)
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Backed entirely by DisplaySettings.RingMarkerLineSettings, with no local field and no
    ''' notification in the setter. InvalidateRenderer, run when the coordinator raises
    ''' RendererInvalidated, is where this property's identifier is announced.
    ''' </summary>
    Public Property ShowRingMarkers As Boolean
        Get
            Return DisplaySettings.RingMarkerLineSettings.ShowRingMarkerLines
        End Get
        Set(value As Boolean)
            DisplaySettings.RingMarkerLineSettings.ShowRingMarkerLines = value
        End Set
    End Property
    Public Const PI_SHOW_RING_MARKER_LINES = "ShowRingMarkers"

    Private _DimensionConditionalVisibility As DimensionConditionalVibility
    Public Const PI_DIMENSION_CONDITIONAL_VISIBILITY = "DimensionConditionalVisibility"

    ''' <summary>
    ''' Created on first read and subscribed once, so ReadFromStream, slice and
    ''' buildPropertySettingsList all share the same instance, and any change to its thresholds
    ''' reaches DimensionConditionalVisibilityHandler.
    ''' </summary>
    Public ReadOnly Property DimensionConditionalVisibility As DimensionConditionalVibility
        Get
            If _DimensionConditionalVisibility Is Nothing Then
                _DimensionConditionalVisibility = New DimensionConditionalVibility()
                AddHandler _DimensionConditionalVisibility.PropertyChanged, AddressOf DimensionConditionalVisibilityHandler
            End If
            Return _DimensionConditionalVisibility
        End Get
    End Property

    ''' <summary>
    ''' Copies both minimum-length thresholds onto the current renderer. With no renderer nothing is
    ''' copied and no notification is raised; slice applies the thresholds when it next builds a
    ''' renderer.
    ''' </summary>
    Private Sub DimensionConditionalVisibilityHandler()
        Dim renderer As StopeRenderer2D = TryCast(_section2d, StopeRenderer2D)
        If renderer Is Nothing = False Then
            renderer.DimensionLineMinimumLength = _DimensionConditionalVisibility.DisplayLineMinimumLength
            renderer.DimensionTextMinimumLength = _DimensionConditionalVisibility.DisplayTextMinimumLength
            OnPropertyChanged(PI_DIMENSION_CONDITIONAL_VISIBILITY)
        End If
    End Sub

    Private _DimensionAppearance As DimensionLinesAppearance
    Public Const PI_DIMENSION_APPEARANCE = "DimensionAppearance"

    ''' <summary>
    ''' The getter creates its default through the property setter rather than the field, so the
    ''' first read also subscribes the change handler and pushes the default values to any renderer
    ''' that already exists.
    ''' </summary>
    Public Property DimensionAppearance As DimensionLinesAppearance
        Get
            If _DimensionAppearance Is Nothing Then Me.DimensionAppearance = New DimensionLinesAppearance
            Return _DimensionAppearance
        End Get
        Set(value As DimensionLinesAppearance)
            If value Is _DimensionAppearance Then Exit Property
            ' The old object is unsubscribed before the swap, so later edits to a replaced
            ' appearance no longer reach the renderer, and the new object is subscribed only if it
            ' is not Nothing.
            If _DimensionAppearance IsNot Nothing Then RemoveHandler _DimensionAppearance.PropertyChanged, AddressOf DimensionLineAppearanceHandler
            _DimensionAppearance = value
            If _DimensionAppearance IsNot Nothing Then AddHandler _DimensionAppearance.PropertyChanged, AddressOf DimensionLineAppearanceHandler
            UpdateRendererWithDimensionLineAppearanceSettings()
            OnPropertyChanged(PI_DIMENSION_APPEARANCE)
        End Set
    End Property

    Private Sub DimensionLineAppearanceHandler(sender As Object, e As PropertyChangedEventArgs)
        UpdateRendererWithDimensionLineAppearanceSettings(TryCast(_section2d, StopeRenderer2D))
    End Sub
    ''' <summary>
    ''' The optional parameter lets slice style a renderer before it is stored in _section2d; other
    ''' callers omit it and the current renderer is used. All values are read from
    ''' _DimensionAppearance, and the notification is raised only when a renderer actually received
    ''' them.
    ''' </summary>
    Private Sub UpdateRendererWithDimensionLineAppearanceSettings(Optional renderer As StopeRenderer2D = Nothing)
        If renderer Is Nothing Then renderer = TryCast(_section2d, StopeRenderer2D)
        If renderer Is Nothing = False Then
            renderer.DimensionColor = _DimensionAppearance.DimensionColor
            renderer.DimensionEndCapSizes = _DimensionAppearance.DimensionEndCapSizes
            renderer.DimensionFont = _DimensionAppearance.DimensionFont
            renderer.DimensionTextOffset = _DimensionAppearance.DimensionTextOffset
            renderer.DimensionUnits = _DimensionAppearance.DimensionUnits
        End If
        If renderer Is Nothing = False Then
            renderer.DimensionLineDashStyle = _DimensionAppearance.LineDashStyle
            renderer.DimensionLineThickness = _DimensionAppearance.LineThickness
            renderer.DimensionShowArrows = _DimensionAppearance.ShowArrows
            OnPropertyChanged(PI_DIMENSION_APPEARANCE)
        End If
    End Sub
#End Region

    Public Const ELEVATION_PROPERTY_IDENTIFIER As String = "Elevation"
    Private _Elevation As Double

    ''' <summary>
    ''' Read-only: the absolute elevation is derived in AssignElevation from the chosen reference
    ''' point plus the relative offset. It is shown in the scale units and rounded to four places,
    ''' e.g. 100 m with imperial units converts to 328.0839895 and is returned as 328.084.
    ''' </summary>
    Public ReadOnly Property Elevation As Double
        Get
            Return Math.Round(AttemptToConvertToTargetLength(_Elevation), 4)
        End Get
    End Property

    Public Const RELATIVE_ELEVATION_PROPERTY_IDENTIFIER As String = "RelativeElevation"
    Private _relativeElevation As Double
    ''' <summary>
    ''' Held in metres internally; the getter converts to the scale units and the setter converts
    ''' back before comparing, so with imperial units entering 10 stores 3.048.
    ''' </summary>
    Public Property RelativeElevation As Double
        Get
            Return AttemptToConvertToTargetLength(_relativeElevation)
        End Get
        Set(value As Double)
            value = AttemptToConvertToBaseLength(value)
            If _relativeElevation = value Then Exit Property
            _relativeElevation = value

            ' The elevation must be recomputed before slice, because slice places the plane's
            ' origin at _Elevation; reversing these calls would cut at the previous elevation.
            AssignElevation()
            slice()

            OnPropertyChanged(RELATIVE_ELEVATION_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Const AZIMUTH_PROPERTY_IDENTIFIER As String = "Azimuth"
    Private _azimuth As Double
    ''' <summary>
    ''' Kept in degrees exactly as entered, with no unit conversion. A NaN value makes slice derive
    ''' the azimuth from the reference line's first segment and store the result back in this field.
    ''' </summary>
    Public Property Azimuth As Double
        Get
            Return _azimuth
        End Get
        Set(value As Double)
            If _azimuth = value Then Exit Property
            _azimuth = value
            slice()
            OnPropertyChanged(AZIMUTH_PROPERTY_IDENTIFIER)
        End Set
    End Property

    <Browsable(False)>
    Public Property ShowRingIds As Boolean
        Get
            Return _showText
        End Get
        Set(value As Boolean)
            If _showText = value Then Exit Property
            _showText = value
            If value Then
                _ShowRingIdSettings = TableSortOptions.RingNamePositionFilter.BeforeElevation
            Else
                _ShowRingIdSettings = TableSortOptions.RingNamePositionFilter.Hide
            End If
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).ShowRingIdSettings = _ShowRingIdSettings
            If _section2d Is Nothing = False Then _section2d.ShowText = _showText
            OnPropertyChanged(SHOW_RING_ID_SETTINGS_PROPERTY_IDENTIFIER)
            OnPropertyChanged(SHOW_RING_IDS_PROPERTY_IDENTIFIER)
        End Set
    End Property
    Public Const SHOW_RING_IDS_PROPERTY_IDENTIFIER As String = "ShowRingIds"

    Private _ShowRingIdSettings As TableSortOptions.RingNamePositionFilter
    Public Const SHOW_RING_ID_SETTINGS_PROPERTY_IDENTIFIER As String = "ShowRingIdSettings"
    ''' <summary>
    ''' Any choice other than Hide turns text on, keeping _showText consistent with the filter so
    ''' ShowRingIds reports true for every visible position.
    ''' </summary>
    Public Property ShowRingIdSettings As TableSortOptions.RingNamePositionFilter
        Get
            Return _ShowRingIdSettings
        End Get
        Set(value As TableSortOptions.RingNamePositionFilter)
            If _ShowRingIdSettings = value Then Exit Property

            _ShowRingIdSettings = value
            If _ShowRingIdSettings <> TableSortOptions.RingNamePositionFilter.Hide Then
                _showText = True
            Else
                _showText = False
            End If
            If _section2d Is Nothing = False Then _section2d.ShowText = _showText

            If _section2d Is Nothing = False Then
                CType(_section2d, StopeRenderer2D).ShowRingIdSettings = _ShowRingIdSettings
            End If
            OnPropertyChanged(SHOW_RING_ID_SETTINGS_PROPERTY_IDENTIFIER)
            OnPropertyChanged(SHOW_RING_IDS_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' The members pick the base z in AssignElevation: the extents give bottom, top and their
    ''' midpoint, the first and last reference-line points give their own z, and MiddleOfRingset
    ''' asks the ring set for its centroid elevation. Values are saved as Int32, so renumbering them
    ''' would change how saved files load.
    ''' </summary>
    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum ElevationType
        <LocalizableDescription("str_bottom_of_reference_line")>
        BottomOfReferenceLine = 0
        <LocalizableDescription("str_top_of_reference_line")>
        TopOfReferenceLine = 1
        <LocalizableDescription("str_middle_of_reference_line")>
        MiddleOfReferenceLine = 2
        <LocalizableDescription("str_middle_of_ringset")>
        MiddleOfRingset = 3
        <LocalizableDescription("str_first_of_reference_line")>
        FirstOfReferenceLine = 4
        <LocalizableDescription("str_last_of_reference_line")>
        LastOfReferenceLine = 5
    End Enum

    Private _elevationReferencePoint As ElevationType

    ''' <summary>
    ''' Changing the reference point moves the cutting plane, so the elevation is recomputed and the
    ''' view re-sliced, in that order.
    ''' </summary>
    Public Property ElevationReferencePoint As ElevationType
        Get
            Return _elevationReferencePoint
        End Get
        Set(value As ElevationType)
            If value = _elevationReferencePoint Then Exit Property
            _elevationReferencePoint = value
            AssignElevation()
            slice()
            OnPropertyChanged(PI_ELEVATION_REFERENCE_POINT)
        End Set
    End Property
    Public Const PI_ELEVATION_REFERENCE_POINT = "ElevationReferencePoint"

    ''' <summary>
    ''' Like the other hole options below, the value is pushed straight onto the existing renderer
    ''' without a rebuild; slice copies the field when a renderer is next created.
    ''' </summary>
    Public Property ShowHoles As Boolean
        Get
            Return _showHoles
        End Get
        Set(value As Boolean)
            If _showHoles = value Then Exit Property
            _showHoles = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).ShowHoleIntersections = _showHoles
            OnPropertyChanged(SHOW_HOLES_PROPERTY_IDENTIFIER)
        End Set
    End Property
    Public Const SHOW_HOLES_PROPERTY_IDENTIFIER As String = "ShowHoles"
    Private _showHoles As Boolean

    Public Property ShowHoleLabels As Boolean
        Get
            Return _ShowHoleLabels
        End Get
        Set(value As Boolean)
            If _ShowHoleLabels = value Then Exit Property
            _ShowHoleLabels = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).ShowHoleLabels = _ShowHoleLabels
            OnPropertyChanged(SHOW_HOLE_LABELS_PROPERTY_IDENTIFIER)
        End Set
    End Property
    Public Const SHOW_HOLE_LABELS_PROPERTY_IDENTIFIER As String = "ShowHoleLabels"
    Private _ShowHoleLabels As Boolean

    Public Property HoleLabelFont As Font
        Get
            Return _HoleLabelFont
        End Get
        Set(value As Font)
            ' Fonts are compared by reference, so assigning an equal but distinct Font instance
            ' still counts as a change and is pushed to the renderer.
            If _HoleLabelFont Is value Then Exit Property
            _HoleLabelFont = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).HoleLabelFont = _HoleLabelFont
            OnPropertyChanged(HOLE_LABEL_FONT_PROPERTY_IDENTIFIER)
        End Set
    End Property
    Public Const HOLE_LABEL_FONT_PROPERTY_IDENTIFIER As String = "HoleLabelFont"
    Private _HoleLabelFont As Font

    Public Property HoleLabelColor As Color
        Get
            Return _HoleLabelColor
        End Get
        Set(value As Color)
            If _HoleLabelColor = value Then Exit Property
            _HoleLabelColor = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).HoleLabelColor = _HoleLabelColor
            OnPropertyChanged(HOLE_LABEL_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property
    Public Const HOLE_LABEL_COLOR_PROPERTY_IDENTIFIER As String = "HoleLabelColor"
    Private _HoleLabelColor As Color

    Public Property ShowHoleCollars As Boolean
        Get
            Return _ShowHoleCollars
        End Get
        Set(value As Boolean)
            If _ShowHoleCollars = value Then Exit Property
            _ShowHoleCollars = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).ShowHoleCollars = _ShowHoleCollars
            OnPropertyChanged(SHOW_HOLE_COLLARS_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Const SHOW_HOLE_COLLARS_PROPERTY_IDENTIFIER As String = "ShowHoleCollars"
    Private _ShowHoleCollars As Boolean

    Public Property ShowHoleToes As Boolean
        Get
            Return _ShowHoleToes
        End Get
        Set(value As Boolean)
            If _ShowHoleToes = value Then Exit Property
            _ShowHoleToes = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).ShowHoleToes = _ShowHoleToes
            OnPropertyChanged(PI_SHOWHOLETOES)
        End Set
    End Property
    Public Const PI_SHOWHOLETOES = "ShowHoleToes"
    Private _ShowHoleToes As Boolean

    Public Property HoleCollarColor As Color
        Get
            Return _HoleCollarColor
        End Get
        Set(value As Color)
            If _HoleCollarColor = value Then Exit Property
            _HoleCollarColor = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).HoleCollarColor = _HoleCollarColor
            OnPropertyChanged(PI_HOLECOLLARCOLOR)
        End Set
    End Property
    Public Const PI_HOLECOLLARCOLOR = "HoleCollarColor"
    Private _HoleCollarColor As Color

    Public Property HoleToeColor As Color
        Get
            Return _HoleToeColor
        End Get
        Set(value As Color)
            If _HoleToeColor = value Then Exit Property
            _HoleToeColor = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).HoleToeColor = _HoleToeColor
            OnPropertyChanged(PI_HOLETOECOLOR)
        End Set
    End Property
    Public Const PI_HOLETOECOLOR = "HoleToeColor"
    Private _HoleToeColor As Color

#Region "Size & Arrow Settings"
    ''' <summary>
    ''' Pushed onto the current renderer here; slice also sets it in the new renderer's initializer,
    ''' so the value survives every rebuild.
    ''' </summary>
    Public Property MinimumHoleSize As Single
        Get
            Return _minimumHoleSize
        End Get
        Set(value As Single)
            If _minimumHoleSize = value Then Exit Property
            _minimumHoleSize = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).MinimumHoleSize = _minimumHoleSize
            OnPropertyChanged(MINIMUM_HOLE_SIZE_PROPERTY_IDENTIFIER)
        End Set
    End Property
    Public Const MINIMUM_HOLE_SIZE_PROPERTY_IDENTIFIER As String = "MinimumHoleSize"
    Private _minimumHoleSize As Single

    Public Const PI_ARROWHEADSIZE = "ArrowHeadSize"
    Private _arrowHeadSize As Single
    Public Property ArrowHeadSize As Single
        Get
            Return _arrowHeadSize
        End Get
        Set(value As Single)
            If _arrowHeadSize = value Then Exit Property
            _arrowHeadSize = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).ArrowHeadSize = _arrowHeadSize
            OnPropertyChanged(PI_ARROWHEADSIZE)
        End Set
    End Property
#End Region
    ''' <summary>
    ''' Compass options are set on _section2d directly without casting to StopeRenderer2D, because
    ''' ShowCompass, CompassLocation and CompassScale are reached through its declared type.
    ''' </summary>
    Public Property ShowCompass As Boolean
        Get
            Return _showCompass
        End Get
        Set(value As Boolean)
            If _showCompass = value Then Exit Property
            _showCompass = value
            If _section2d Is Nothing = False Then _section2d.ShowCompass = _showCompass
            OnPropertyChanged(SHOW_COMPASS_PROPERTY_IDENTIFIER)
        End Set
    End Property
    Public Const SHOW_COMPASS_PROPERTY_IDENTIFIER As String = "ShowCompass"
    Private _showCompass As Boolean

    Public Property CompassLocation As SectionRenderer2D.CompassLocationChoices
        Get
            Return _CompassLocation
        End Get
        Set(value As SectionRenderer2D.CompassLocationChoices)
            If _CompassLocation = value Then Exit Property
            _CompassLocation = value
            If _section2d Is Nothing = False Then
                _section2d.CompassLocation = _CompassLocation
            End If
            OnPropertyChanged(COMPASS_LOCATION_PROPERTY_IDENTIFIER)
        End Set
    End Property
    Public Const COMPASS_LOCATION_PROPERTY_IDENTIFIER As String = "CompassLocation"
    Private _CompassLocation As SectionRenderer2D.CompassLocationChoices

    Public Property CompassScale As Single
        Get
            Return _compassScale
        End Get
        Set(value As Single)
            If _compassScale = value Then Exit Property
            _compassScale = value
            If _section2d Is Nothing = False Then
                _section2d.CompassScale = _compassScale
            End If
            OnPropertyChanged(COMPASS_SCALE_PROPERTY_IDENTIFIER)
        End Set
    End Property
    Public Const COMPASS_SCALE_PROPERTY_IDENTIFIER As String = "CompassScale"
    Private _compassScale As Single

    Private _explosiveOpacity As Double
    Public Const PI_EXPLOSIVE_OPACITY = "ExplosiveOpacity"
    ''' <summary>
    ''' The 0 to 100 range is enforced after the equality check, e.g. setting 150 stores 100.
    ''' writeToStream applies the same bounds again and also writes 0 for NaN or infinite values.
    ''' </summary>
    Public Property ExplosiveOpacity As Double
        Get
            Return _explosiveOpacity
        End Get
        Set(value As Double)
            If _explosiveOpacity = value Then Exit Property
            _explosiveOpacity = value
            _explosiveOpacity = _explosiveOpacity.Clamp(0, 100)
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).ExplosiveOpacity = _explosiveOpacity
            OnPropertyChanged(PI_EXPLOSIVE_OPACITY)
        End Set
    End Property

    Private _UseExplosiveColors As Boolean
    Public Const PI_USE_EXPLOSIVE_COLORS = "UseExplosiveColors"
    Public Property UseExplosiveColors As Boolean
        Get
            Return _UseExplosiveColors
        End Get
        Set(value As Boolean)
            If _UseExplosiveColors = value Then Exit Property
            _UseExplosiveColors = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).UseExplosiveColorOnHoles = _UseExplosiveColors
            OnPropertyChanged(PI_USE_EXPLOSIVE_COLORS)
        End Set
    End Property

    Private _TimingTextFont As Font
    Public Const PI_TIMING_TEXT_FONT = "TimingTextFont"
    Public Property TimingTextFont As Font
        Get
            Return _TimingTextFont
        End Get
        Set(value As Font)
            ' Equals is called on the current font, which needs an instance; the constructor seeds
            ' this field with the shared default font before any setter can run.
            If _TimingTextFont.Equals(value) Then Exit Property
            _TimingTextFont = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).TimingTextFont = _TimingTextFont
            OnPropertyChanged(PI_TIMING_TEXT_FONT)
        End Set
    End Property

    Private _TimingTextFontColor As Color
    Public Const PI_TIMING_TEXT_FONT_COLOR = "TimingTextFontColor"
    Public Property TimingTextFontColor As Color
        Get
            Return _TimingTextFontColor
        End Get
        Set(value As Color)
            If _TimingTextFontColor.Equals(value) Then Exit Property
            _TimingTextFontColor = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).TimingTextFontColor = _TimingTextFontColor
            OnPropertyChanged(PI_TIMING_TEXT_FONT_COLOR)
        End Set
    End Property

    Private _TimingTextOffset As Point
    Public Const PI_TIMING_TEXT_OFFSET = "TimingTextOffset"
    Public Property TimingTextOffset As Point
        Get
            Return _TimingTextOffset
        End Get
        Set(value As Point)
            If _TimingTextOffset.Equals(value) Then Exit Property
            _TimingTextOffset = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).TimingTextOffset = _TimingTextOffset
            OnPropertyChanged(PI_TIMING_TEXT_OFFSET)
        End Set
    End Property

    Private _ShowDelayType As TableSortOptions.RingDelayTypeFilter
    Public Const PI_SHOW_DELAY_TYPE = "ShowDelayType"
    Public Property ShowDelayType As TableSortOptions.RingDelayTypeFilter
        Get
            Return _ShowDelayType
        End Get
        Set(value As TableSortOptions.RingDelayTypeFilter)
            If value = _ShowDelayType Then Exit Property

            _ShowDelayType = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).ShowDelayType = _ShowDelayType
            OnPropertyChanged(PI_SHOW_DELAY_TYPE)
        End Set
    End Property

    ''' <summary>
    ''' Declared WithEvents, but PropertyChanged is wired by hand in the setter so the handler
    ''' always follows whichever provider is currently assigned.
    ''' </summary>
    Private WithEvents _DelayRoundingProvider As RoundingWithTrailingZeros
    Public Const PI_DELAY_ROUNDING_PROVIDER = "DelayRoundingProvider"
    <Browsable(False)> 'There is a very complex UI to edit and maintain the value that is better left out of the Property grid
    Public Property DelayRoundingProvider As RoundingWithTrailingZeros
        Get
            Return _DelayRoundingProvider
        End Get
        Set(value As RoundingWithTrailingZeros)
            If _DelayRoundingProvider Is value Then Exit Property

            If _DelayRoundingProvider IsNot Nothing Then RemoveHandler _DelayRoundingProvider.PropertyChanged, AddressOf UpdateDelayRounding
            _DelayRoundingProvider = value

            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).DelayRoundingProvider = _DelayRoundingProvider
            If _DelayRoundingProvider IsNot Nothing Then AddHandler _DelayRoundingProvider.PropertyChanged, AddressOf UpdateDelayRounding
            OnPropertyChanged(PI_DELAY_ROUNDING_PROVIDER)
        End Set
    End Property

    Private Sub UpdateDelayRounding(sender As Object, e As PropertyChangedEventArgs)
        ' The renderer receives a new provider built from the three current values rather than the
        ' edited object, and the notification is raised even when there is no renderer.
        If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).DelayRoundingProvider = New RoundingWithTrailingZeros(_DelayRoundingProvider.RoundingOption, _DelayRoundingProvider.RoundTo, _DelayRoundingProvider.ShowTrailingZeros)
        OnPropertyChanged(PI_DELAY_ROUNDING_PROVIDER)
    End Sub

    Private _holeMarkerDisplayType As SettingsEnumerations.HoleMarkerType
    Public Const PI_HOLE_MARKER_DISPLAY_TYPE = "HoleMarkerDisplayType"
    Public Property HoleMarkerDisplayType As SettingsEnumerations.HoleMarkerType
        Get
            Return _holeMarkerDisplayType
        End Get
        Set(value As SettingsEnumerations.HoleMarkerType)
            If value = _holeMarkerDisplayType Then Exit Property
            _holeMarkerDisplayType = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).HoleMarkerDisplayType = _holeMarkerDisplayType
            OnPropertyChanged(PI_HOLE_MARKER_DISPLAY_TYPE)
        End Set
    End Property

#Region "Scale Settings"
    ''' <summary>
    ''' Stored inside DisplaySettings, so the grid is saved as part of the JSON display settings
    ''' rather than as a field of its own.
    ''' </summary>
    Public Const PI_GRID_SETTINGS = "GridSettings"
    <Browsable(False)>
    Public Property GridSettings As GridDisplaySettings
        Get
            Return DisplaySettings.GridSettings
        End Get
        Set(value As GridDisplaySettings)
            DisplaySettings.GridSettings = value
        End Set
    End Property

    Public Const SHOW_GRID_PROPERTY_IDENTIFIER As String = "ShowGrid"
    ''' <summary>
    ''' Writes through to GridSettings and reapplies the scale setup on the current renderer; with
    ''' no renderer SetupScale does nothing and only the setting changes.
    ''' </summary>
    Public Property ShowGrid As Boolean
        Get
            Return GridSettings.ShowGridLines
        End Get
        Set(value As Boolean)
            If GridSettings.ShowGridLines = value Then Exit Property
            GridSettings.ShowGridLines = value

            SetupScale()
            OnPropertyChanged(SHOW_GRID_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Const SCALE_UNITS_PROPERTY_IDENTIFIER As String = "ScaleUnits"
    Private _scaleUnits As UnitType

    ''' <summary>
    ''' Drives both the renderer's scale multiplier in SetupScale and the unit in which Elevation
    ''' and RelativeElevation are shown and entered.
    ''' </summary>
    Public Property ScaleUnits As UnitType
        Get
            Return _scaleUnits
        End Get
        Set(value As UnitType)
            If _scaleUnits = value Then Exit Property
            _scaleUnits = value
            SetupScale()
            OnPropertyChanged(SCALE_UNITS_PROPERTY_IDENTIFIER)
        End Set
    End Property
#End Region

    Public Const PI_ARROWLENGTH = "ArrowLength"
    Private _arrowLength As Single
    Public Property ArrowLength As Single
        Get
            Return _arrowLength
        End Get
        Set(value As Single)
            If _arrowLength = value Then Exit Property
            _arrowLength = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).ArrowLength = _arrowLength
            OnPropertyChanged(PI_ARROWLENGTH)
        End Set
    End Property

#Region "Pivot Options"

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.RingSet
        End Get
    End Property

    Public Const SHOW_PIVOTS_PROPERTY_IDENTIFIER As String = "ShowPivots"

    Private _ShowPivots As Boolean
    Public Property ShowPivots As Boolean
        Get
            Return _ShowPivots
        End Get
        Set(value As Boolean)
            If _ShowPivots = value Then Exit Property
            _ShowPivots = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).ShowPivotPoints = _ShowPivots
            OnPropertyChanged(SHOW_PIVOTS_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Const PI_PIVOTPOINTCOLOR = "PivotPointColor"
    Public Property PivotPointColor As Color
        Get
            Return _PivotPointColor
        End Get
        Set(value As Color)
            If _PivotPointColor = value Then Exit Property

            _PivotPointColor = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).PivotPointColor = _PivotPointColor
            OnPropertyChanged(PI_PIVOTPOINTCOLOR)
        End Set
    End Property
    Private _PivotPointColor As Color

    Public Const SHOW_PIVOT_OFFSET_DISTANCES_PROPERTY_IDENTIFIER As String = "ShowPivotOffsetDistances"

    Private _ShowPivotOffsetDistances As Boolean
    Public Property ShowPivotOffsetDistances As Boolean
        Get
            Return _ShowPivotOffsetDistances
        End Get
        Set(value As Boolean)
            If _ShowPivotOffsetDistances = value Then Exit Property
            _ShowPivotOffsetDistances = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).ShowPivotOffsetDistances = _ShowPivotOffsetDistances
            OnPropertyChanged(SHOW_PIVOT_OFFSET_DISTANCES_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Const PIVOT_FONT_PROPERTY_IDENTIFIER As String = "PivotFont"

    ''' <summary>
    ''' Compared by reference; the renderer receives a copy scaled by the current font scale, built
    ''' by ScaledPivotFont, rather than the assigned font itself.
    ''' </summary>
    Public Property PivotFont As Font
        Get
            Return _PivotFont
        End Get
        Set(value As Font)
            If _PivotFont Is value Then Exit Property
            _PivotFont = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).PivotFont = ScaledPivotFont()
            OnPropertyChanged(PIVOT_FONT_PROPERTY_IDENTIFIER)
        End Set
    End Property
    Private _PivotFont As Font

    Public Const PIVOT_FONT_COLOR_PROPERTY_IDENTIFIER As String = "PivotFontColor"
    Public Property PivotFontColor As Color
        Get
            Return _PivotFontColor
        End Get
        Set(value As Color)
            If _PivotFontColor = value Then Exit Property
            _PivotFontColor = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).PivotFontColor = _PivotFontColor
            OnPropertyChanged(PIVOT_FONT_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property
    Private _PivotFontColor As Color

    Public Const UNITS_PROPERTY_IDENTIFIER As String = "Units"

    ''' <summary>
    ''' Separate from ScaleUnits: this value only drives the renderer's IsMetric flag through
    ''' DisplayMetricValues.
    ''' </summary>
    Public Property Units As UnitType
        Get
            Return _units
        End Get
        Set(value As UnitType)
            If _units = value Then Exit Property
            _units = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).IsMetric = DisplayMetricValues()
            OnPropertyChanged(UNITS_PROPERTY_IDENTIFIER)
        End Set
    End Property
    Private _units As UnitType

    Private _ShowPivotAutomaticNames As Boolean
    Public Const PI_SHOWPIVOTAUTOMATICNAMES = "ShowPivotAutomaticNames"
    Public Property ShowPivotAutomaticNames As Boolean
        Get
            Return _ShowPivotAutomaticNames
        End Get
        Set(value As Boolean)
            If _ShowPivotAutomaticNames = value Then Exit Property
            _ShowPivotAutomaticNames = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).ShowPivotAutomaticNames = _ShowPivotAutomaticNames
            OnPropertyChanged(PI_SHOWPIVOTAUTOMATICNAMES)
        End Set
    End Property

    Private _ShowReversePivotNames As Boolean
    Public Const PI_SHOWREVERSEPIVOTNAMES = "ShowReversePivotNames"
    Public Property ShowReversePivotNames As Boolean
        Get
            Return _ShowReversePivotNames
        End Get
        Set(value As Boolean)
            If _ShowReversePivotNames = value Then Exit Property
            _ShowReversePivotNames = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).ShowReversePivotNames = _ShowReversePivotNames
            OnPropertyChanged(PI_SHOWREVERSEPIVOTNAMES)
        End Set
    End Property

    Private _UseNumericAutomaticPivotNames As Boolean
    Public Const PI_USENUMERICAUTOMATICPIVOTNAMES = "UseNumericAutomaticPivotNames"
    Public Property UseNumericAutomaticPivotNames As Boolean
        Get
            Return _UseNumericAutomaticPivotNames
        End Get
        Set(value As Boolean)
            If _UseNumericAutomaticPivotNames = value Then Exit Property
            _UseNumericAutomaticPivotNames = value
            If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).UseNumericPivotAutomaticNames = _UseNumericAutomaticPivotNames
            OnPropertyChanged(PI_USENUMERICAUTOMATICPIVOTNAMES)
        End Set
    End Property
#End Region

#Region "Ring Width Options"
    Public Const USE_FIXE_RING_WIDTH_PROPERTY_IDENTIFIER As String = "UseFixedRingWidth"
    ''' <summary>
    ''' Maps onto RingMarkerLineSettings.MarkerLineType: true is stored as the enum value 1 and
    ''' false as 0, and the getter reports true only when the type equals Fixed.
    ''' </summary>
    Public Property UseFixedRingWidth As Boolean
        Get
            Return DisplaySettings.RingMarkerLineSettings.MarkerLineType = RingMarkerLineDisplaySettings.FixedRingMarkerWidthType.Fixed
        End Get
        Set(value As Boolean)
            DisplaySettings.RingMarkerLineSettings.MarkerLineType = CType(If(value, 1, 0), RingMarkerLineDisplaySettings.FixedRingMarkerWidthType)
        End Set
    End Property

    Private _FixedRingWidth As Single
    Public Const FIXED_RING_WIDTH_PROPERTY_IDENTIFIER As String = "FixedRingWidth"
    ''' <summary>
    ''' Reads and writes the fixed marker line length held in
    ''' DisplaySettings.RingMarkerLineSettings, so it is saved with the display settings.
    ''' </summary>
    Public Property FixedRingWidth As Single
        Get
            Return DisplaySettings.RingMarkerLineSettings.FixedRingMarkerLineLength
        End Get
        Set(value As Single)
            DisplaySettings.RingMarkerLineSettings.FixedRingMarkerLineLength = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Neighbouring rings and reference-line paths found against the current renderer's plane.
    ''' slice hands the previous reference-line list to each new renderer before
    ''' SetupAdjacentRingsReferenceLines recomputes it for the new plane.
    ''' </summary>
    Private _AdjacentRings As List(Of RingEntity)
    Private _AdjacentReferenceLines As List(Of AegisPath)

    ''' <summary>
    ''' writeToStream looks up the file version for the requested release here, and ReadFromStream
    ''' checks the stream's version against the value found for key 1000. The only file version this
    ''' mapping can yield is 34.
    ''' </summary>
    Private ReadOnly _versionMapping As New Dictionary(Of Integer, Integer) From {{71, 34}} ' maps release version to file version

    ''' <summary>A view with the fonts the ring view's grid labels take; its settings are those of a new view.</summary>
    Public Sub New()
        ' All three fonts start as one shared Font instance; because the hole-label and pivot font
        ' setters compare by reference, assigning that same instance later is treated as no
        ' change.
        _HoleLabelFont = New Font(My.Resources.UI_Strings.font_MS_Shell_Dlg, 10)
        _PivotFont = _HoleLabelFont
        _TimingTextFont = _HoleLabelFont
        InitializeHandlers()
    End Sub

    ''' <summary>The view read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As Stream)
        ' Defaults and handlers are set up by the parameterless constructor first, so fields
        ' absent from an older stream keep those defaults.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>
    ''' Needs both a renderer, for its Plane, and a scenario, for its other ring sets; without
    ''' either nothing is found and the renderer keeps whatever slice gave it.
    ''' </summary>
    Private Sub SetupAdjacentRings()
        If _section2d Is Nothing = False AndAlso _scenario Is Nothing = False Then
            Dim sr As StopeRenderer2D = _section2d
            If sr Is Nothing = False Then
                _AdjacentRings = StopeLayoutControl.FindAdjacentRings(_ringSet, _scenario.RingSets, sr.Plane)
                sr.AdjacentRingSettings = DisplaySettings.AdjacentRingSettings
                sr.AdjacentRings = _AdjacentRings
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes the adjacent-ring tolerance from DisplaySettings to the reference-line search over
    ''' the scenario's ring sets, then hands both the settings and the found paths to the renderer.
    ''' </summary>
    Private Sub SetupAdjacentRingsReferenceLines()
        If _section2d Is Nothing = False AndAlso _scenario Is Nothing = False Then
            Dim renderer As StopeRenderer2D = _section2d
            _AdjacentReferenceLines = StopeLayoutControl.FindAdjacentReferenceLinePaths(_ringSet, _scenario.RingSets, renderer.Plane, Me.DisplaySettings.AdjacentRingSettings.AdjacentRingTolerance)
            renderer.AdjacentRingSettings = DisplaySettings.AdjacentRingSettings
            renderer.AdjacentReferenceLines = _AdjacentReferenceLines
        End If
    End Sub

    ''' <summary>
    ''' The base list is built first, then each entry here is keyed by the identifier string of the
    ''' property it describes; the identifier constants hold the same text as their property names.
    ''' Entries keyed with NameOf on DimensionConditionalVibility and DimensionLinesAppearance
    ''' members describe properties of those nested objects.
    ''' </summary>
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        Dim elevationSettings As New PropertySettings(ELEVATION_PROPERTY_IDENTIFIER)
        elevationSettings.DisplayName = My.Resources.UI_Strings.str_Elevation
        elevationSettings.Category = My.Resources.UI_Strings.str_Plan_View_Item_Properties
        _propertySettingsList.Add(elevationSettings)

        Dim relativeElevationsetting As New PropertySettings(RELATIVE_ELEVATION_PROPERTY_IDENTIFIER)
        relativeElevationsetting.DisplayName = My.Resources.UI_Strings.str_Relative_Elevation_Offset
        relativeElevationsetting.Description = My.Resources.UI_Strings.str_The_relative_elevation_offset_is
        relativeElevationsetting.Category = My.Resources.UI_Strings.str_Plan_View_Item_Properties
        _propertySettingsList.Add(relativeElevationsetting)

        Dim azimuthSettings As New PropertySettings(AZIMUTH_PROPERTY_IDENTIFIER)
        azimuthSettings.DisplayName = My.Resources.UI_Strings.str_Azimuth
        azimuthSettings.Category = My.Resources.UI_Strings.str_Plan_View_Item_Properties
        _propertySettingsList.Add(azimuthSettings)

        Dim showRingNames As New PropertySettings(SHOW_RING_ID_SETTINGS_PROPERTY_IDENTIFIER)
        showRingNames.DisplayName = My.Resources.UI_Strings.str_Show_Ring_Names
        showRingNames.Category = My.Resources.UI_Strings.str_Plan_View_Item_Properties
        _propertySettingsList.Add(showRingNames)

        Dim ShowHoleSetting1 As New PropertySettings(SHOW_HOLES_PROPERTY_IDENTIFIER)
        ShowHoleSetting1.DisplayName = My.Resources.UI_Strings.str_Show_Holes
        ShowHoleSetting1.Description = My.Resources.UI_Strings.str_Display_circles_representing_the3
        ShowHoleSetting1.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(ShowHoleSetting1)

        Dim ShowHoleLabels As New PropertySettings(SHOW_HOLE_LABELS_PROPERTY_IDENTIFIER)
        ShowHoleLabels.DisplayName = My.Resources.UI_Strings.str_Show_Hole_Labels
        ShowHoleLabels.Description = My.Resources.UI_Strings.str_Display_the_name_associated_with_each
        ShowHoleLabels.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(ShowHoleLabels)

        Dim ShowHoleLabelFont As New PropertySettings(HOLE_LABEL_FONT_PROPERTY_IDENTIFIER)
        ShowHoleLabelFont.DisplayName = My.Resources.UI_Strings.str_Hole_Label_Font
        ShowHoleLabelFont.Description = My.Resources.UI_Strings.str_The_font_used_in_displaying_the_hole
        ShowHoleLabelFont.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(ShowHoleLabelFont)

        Dim ShowHoleLabelFontColor As New PropertySettings(HOLE_LABEL_COLOR_PROPERTY_IDENTIFIER)
        ShowHoleLabelFontColor.DisplayName = My.Resources.UI_Strings.str_Hole_Label_Font_Color
        ShowHoleLabelFontColor.Description = My.Resources.UI_Strings.str_The_color_used_to_draw_the_hole_labels
        ShowHoleLabelFontColor.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(ShowHoleLabelFontColor)

        Dim ShowHoleCollars As New PropertySettings(SHOW_HOLE_COLLARS_PROPERTY_IDENTIFIER)
        ShowHoleCollars.DisplayName = My.Resources.UI_Strings.str_Show_Hole_Collars
        ShowHoleCollars.Description = My.Resources.UI_Strings.str_Display_circles_representing_the4
        ShowHoleCollars.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(ShowHoleCollars)

        Dim ShowHoleToes As New PropertySettings(PI_SHOWHOLETOES)
        ShowHoleToes.DisplayName = My.Resources.UI_Strings.str_Show_Hole_Toes
        ShowHoleToes.Description = My.Resources.UI_Strings.str_Display_circles_representing_the5
        ShowHoleToes.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(ShowHoleToes)

        Dim HoleCollarColor As New PropertySettings(PI_HOLECOLLARCOLOR)
        HoleCollarColor.DisplayName = My.Resources.UI_Strings.str_Hole_Collar_Color
        HoleCollarColor.Description = My.Resources.UI_Strings.str_Control_the_color_of_the_hole_collars1
        HoleCollarColor.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(HoleCollarColor)

        Dim HoleToeColor As New PropertySettings(PI_HOLETOECOLOR)
        HoleToeColor.DisplayName = My.Resources.UI_Strings.str_Hole_Toe_Color
        HoleToeColor.Description = My.Resources.UI_Strings.str_Control_the_color_of_the_hole_Toes_as1
        HoleToeColor.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(HoleToeColor)

        Dim minimumHoleSizeSetting As New PropertySettings(MINIMUM_HOLE_SIZE_PROPERTY_IDENTIFIER)
        minimumHoleSizeSetting.DisplayName = My.Resources.UI_Strings.str_Minimum_Hole_Size
        minimumHoleSizeSetting.Description = My.Resources.UI_Strings.str_The_size_to_draw_the_hole_circles_on_the1
        minimumHoleSizeSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(minimumHoleSizeSetting)

        Dim holeMarkerSetting As New PropertySettings(PI_HOLE_MARKER_DISPLAY_TYPE)
        holeMarkerSetting.DisplayName = My.Resources.UI_Strings.str_Hole_Markers
        holeMarkerSetting.Description = My.Resources.UI_Strings.str_Select_whether_to_represent_the_holes
        holeMarkerSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(holeMarkerSetting)

        Dim showCompassSetting As New PropertySettings(SHOW_COMPASS_PROPERTY_IDENTIFIER)
        showCompassSetting.DisplayName = My.Resources.UI_Strings.str_Show_Compass
        showCompassSetting.Category = My.Resources.UI_Strings.str_Compass
        _propertySettingsList.Add(showCompassSetting)

        Dim compassLocationSetting As New PropertySettings(COMPASS_LOCATION_PROPERTY_IDENTIFIER)
        compassLocationSetting.DisplayName = My.Resources.UI_Strings.str_Compass_Location
        compassLocationSetting.Description = My.Resources.UI_Strings.str_Change_the_position_of_the_compass_in
        compassLocationSetting.Category = My.Resources.UI_Strings.str_Compass
        _propertySettingsList.Add(compassLocationSetting)

        Dim compassScaleSetting As New PropertySettings(COMPASS_SCALE_PROPERTY_IDENTIFIER)
        compassScaleSetting.DisplayName = My.Resources.UI_Strings.str_Compass_Scale
        compassScaleSetting.Category = My.Resources.UI_Strings.str_Compass
        _propertySettingsList.Add(compassScaleSetting)

        Dim showGridSetting As New PropertySettings(SHOW_GRID_PROPERTY_IDENTIFIER)
        showGridSetting.DisplayName = My.Resources.UI_Strings.str_Show_Grid
        showGridSetting.Category = My.Resources.UI_Strings.str_Scale1
        _propertySettingsList.Add(showGridSetting)

        Dim scaleUnitsSetting As New PropertySettings(SCALE_UNITS_PROPERTY_IDENTIFIER)
        scaleUnitsSetting.DisplayName = My.Resources.UI_Strings.str_Units1
        scaleUnitsSetting.Description = My.Resources.UI_Strings.str_The_units_used_to_display_various
        scaleUnitsSetting.Category = My.Resources.UI_Strings.str_Plan_View_Item_Properties
        _propertySettingsList.Add(scaleUnitsSetting)

        Dim ShowPivots As New PropertySettings(SHOW_PIVOTS_PROPERTY_IDENTIFIER)
        ShowPivots.DisplayName = My.Resources.UI_Strings.str_Show_Pivots
        ShowPivots.Description = My.Resources.UI_Strings.str_Show_the_hole_pivot_points_on_the_plan
        ShowPivots.Category = My.Resources.UI_Strings.str_Pivots
        _propertySettingsList.Add(ShowPivots)

        Dim ShowDimensionsSetting As New PropertySettings(PI_SHOW_DIMENSIONS)
        ShowDimensionsSetting.DisplayName = My.Resources.UI_Strings.str_Show_Dimension_Lines
        ShowDimensionsSetting.Description = My.Resources.UI_Strings.str_ShowDimensionSettings_Description
        ShowDimensionsSetting.Category = My.Resources.UI_Strings.str_Dimension_Lines
        _propertySettingsList.Add(ShowDimensionsSetting)

        Dim DimensionTypeSetting As New PropertySettings(PI_DIMENSION_SOURCE)
        DimensionTypeSetting.DisplayName = My.Resources.UI_Strings.str_Dimension_Line_Type
        DimensionTypeSetting.Description = My.Resources.UI_Strings.str_DimensionLineType_Description
        DimensionTypeSetting.Category = My.Resources.UI_Strings.str_Dimension_Lines
        _propertySettingsList.Add(DimensionTypeSetting)

        Dim ConditionalVisibilitySetting As New PropertySettings(PI_DIMENSION_CONDITIONAL_VISIBILITY)
        ConditionalVisibilitySetting.DisplayName = My.Resources.UI_Strings.str_Conditional_Visibility
        ConditionalVisibilitySetting.Description = My.Resources.UI_Strings.str_Conditional_Visibility_Description
        ConditionalVisibilitySetting.Category = My.Resources.UI_Strings.str_Dimension_Lines
        _propertySettingsList.Add(ConditionalVisibilitySetting)

        Dim dimensionConfigSetting As New PropertySettings(PI_DIMENSION_APPEARANCE)
        dimensionConfigSetting.DisplayName = My.Resources.UI_Strings.str_Appearance
        dimensionConfigSetting.Description = My.Resources.UI_Strings.str_appearance_description
        dimensionConfigSetting.Category = My.Resources.UI_Strings.str_Dimension_Lines
        _propertySettingsList.Add(dimensionConfigSetting)

        ' These two entries have no category, and their display names embed the current unit name;
        ' UpdatePropertySettingLabelsWithUnit rewrites them once the project's unit is known.
        Dim hideLinesSetting As New PropertySettings(NameOf(DimensionConditionalVibility.DisplayLineMinimumLength))
        hideLinesSetting.DisplayName = String.Format(My.Resources.UI_Strings.str_Hide_Lines_Less_Than_Unit, DimensionConditionalVisibility.DisplayUnitName)
        hideLinesSetting.Description = My.Resources.UI_Strings.str_DisplayMinimumLineLength_Description
        _propertySettingsList.Add(hideLinesSetting)

        Dim hideTextsSetting As New PropertySettings(NameOf(DimensionConditionalVibility.DisplayTextMinimumLength))
        hideTextsSetting.DisplayName = String.Format(My.Resources.UI_Strings.str_Hide_Texts_Less_Than_Unit, DimensionConditionalVisibility.DisplayUnitName)
        hideTextsSetting.Description = My.Resources.UI_Strings.str_DisplayMinimumLineLength_Description
        _propertySettingsList.Add(hideTextsSetting)

        ' Sub-category names are built by joining the dimension-lines label and a second label
        ' with " - ", so related dimension settings group under one heading.
        Dim driftWallsCategory As String = My.Resources.UI_Strings.str_Dimension_Lines & " - " & My.Resources.UI_Strings.str_Drift_Walls

        Dim offsetFromReferenceSetting As New PropertySettings(PI_DIMENSION_REFERENCE_ABSOLUTE_OFFSET)
        offsetFromReferenceSetting.DisplayName = My.Resources.UI_Strings.str_Dimension_Offset_From_Reference
        offsetFromReferenceSetting.Description = My.Resources.UI_Strings.str_DimensionOffsetFromReferenceSettings_Description
        offsetFromReferenceSetting.Category = driftWallsCategory
        _propertySettingsList.Add(offsetFromReferenceSetting)

        Dim offsetDirectionSetting As New PropertySettings(PI_DIMENSION_OFFSET_DIRECTION)
        offsetDirectionSetting.DisplayName = My.Resources.UI_Strings.str_Offset_Direction
        offsetDirectionSetting.Description = My.Resources.UI_Strings.str_DimensionOffsetDirectionSettings_Description
        offsetDirectionSetting.Category = driftWallsCategory
        _propertySettingsList.Add(offsetDirectionSetting)

        Dim holesWithDimensionSetting As New PropertySettings(PI_DIMENSION_HOLES_WITH_DIMENSIONS)
        holesWithDimensionSetting.DisplayName = My.Resources.UI_Strings.str_Holes_With_Dimensions
        holesWithDimensionSetting.Description = My.Resources.UI_Strings.str_DimensionHolesWithDimensionSettings_Description
        holesWithDimensionSetting.Category = driftWallsCategory
        _propertySettingsList.Add(holesWithDimensionSetting)

        ' The reference-line label is title-cased with a space as the word separator before it is
        ' joined into the category name.
        Dim referenceLineCategory As String = My.Resources.UI_Strings.str_Dimension_Lines & " - " & calmeZo.Utilities.Strings.StringExtensions.ToTitleCase(My.Resources.UI_Strings.str_reference_line1, " "c)

        Dim measurementSetting As New PropertySettings(PI_DIMENSION_MEASUREMENT_FROM_REFERENCE_LINE)
        measurementSetting.DisplayName = My.Resources.UI_Strings.str_Measurement
        measurementSetting.Description = My.Resources.UI_Strings.str_DimensionMeasurement_Description
        measurementSetting.Category = referenceLineCategory
        _propertySettingsList.Add(measurementSetting)

        Dim appearanceCategory As String = My.Resources.UI_Strings.str_Dimension_Lines & " - " & My.Resources.UI_Strings.str_Appearance

        Dim showArrowsSetting As New PropertySettings(NameOf(DimensionLinesAppearance.ShowArrows))
        showArrowsSetting.DisplayName = My.Resources.UI_Strings.str_Show_Arrows
        showArrowsSetting.Description = My.Resources.UI_Strings.str_Show_Arrows_Description
        showArrowsSetting.Category = appearanceCategory
        _propertySettingsList.Add(showArrowsSetting)

        Dim lineColorSetting As New PropertySettings(NameOf(DimensionLinesAppearance.DimensionColor))
        lineColorSetting.DisplayName = My.Resources.UI_Strings.str_Line_Color
        lineColorSetting.Description = My.Resources.UI_Strings.str_ShowPivotPointDimensionColorSettings_Description
        lineColorSetting.Category = appearanceCategory
        _propertySettingsList.Add(lineColorSetting)

        Dim dimensionFontSetting As New PropertySettings(NameOf(DimensionLinesAppearance.DimensionFont))
        dimensionFontSetting.DisplayName = My.Resources.UI_Strings.str_Dimension_Font
        dimensionFontSetting.Description = My.Resources.UI_Strings.str_ShowPivotPointDimensionfontSettings_Description
        dimensionFontSetting.Category = appearanceCategory
        _propertySettingsList.Add(dimensionFontSetting)

        Dim endCapSizeSetting As New PropertySettings(NameOf(DimensionLinesAppearance.DimensionEndCapSizes))
        endCapSizeSetting.DisplayName = My.Resources.UI_Strings.str_Size_of_the_End_Cap_Arrows_for_the
        endCapSizeSetting.Description = My.Resources.UI_Strings.str_Endcaparrowsettings_Description
        endCapSizeSetting.Category = appearanceCategory
        _propertySettingsList.Add(endCapSizeSetting)

        Dim textOffsetSetting As New PropertySettings(NameOf(DimensionLinesAppearance.DimensionTextOffset))
        textOffsetSetting.DisplayName = My.Resources.UI_Strings.str_Text_Offset
        textOffsetSetting.Description = My.Resources.UI_Strings.str_DimensionTextOffestsettings_Description
        textOffsetSetting.Category = appearanceCategory
        _propertySettingsList.Add(textOffsetSetting)

        Dim dimensionUnitsSetting As New PropertySettings(NameOf(DimensionLinesAppearance.DimensionUnits))
        dimensionUnitsSetting.DisplayName = My.Resources.UI_Strings.str_Units1
        dimensionUnitsSetting.Description = My.Resources.UI_Strings.str_DimensionUnitsSettings_Description
        dimensionUnitsSetting.Category = appearanceCategory
        _propertySettingsList.Add(dimensionUnitsSetting)

        Dim lineDashStyleSetting As New PropertySettings(NameOf(DimensionLinesAppearance.LineDashStyle))
        lineDashStyleSetting.DisplayName = My.Resources.UI_Strings.str_Line_Dash_Style
        lineDashStyleSetting.Description = My.Resources.UI_Strings.str_The_dash_style_of_the_dimension_line
        lineDashStyleSetting.Category = appearanceCategory
        _propertySettingsList.Add(lineDashStyleSetting)

        Dim lineThicknessSetting As New PropertySettings(NameOf(DimensionLinesAppearance.LineThickness))
        lineThicknessSetting.DisplayName = My.Resources.UI_Strings.str_Line_Thickness
        lineThicknessSetting.Description = My.Resources.UI_Strings.str_The_thickness_of_the_dimension_line
        lineThicknessSetting.Category = appearanceCategory
        _propertySettingsList.Add(lineThicknessSetting)

        Dim ShowRingMarkerLines As New PropertySettings(PI_SHOW_RING_MARKER_LINES)
        ShowRingMarkerLines.DisplayName = My.Resources.UI_Strings.str_Show_Ring_Markers
        ShowRingMarkerLines.Description = My.Resources.UI_Strings.str_Show_Ring_Markers
        ShowRingMarkerLines.Category = My.Resources.UI_Strings.str_Plan_View_Item_Properties
        _propertySettingsList.Add(ShowRingMarkerLines)

        Dim pivotPointColorSetting As New PropertySettings(PI_PIVOTPOINTCOLOR)
        pivotPointColorSetting.DisplayName = My.Resources.UI_Strings.str_Pivot_Point_Color
        pivotPointColorSetting.Description = My.Resources.UI_Strings.str_Control_the_color_of_the_pivot_points
        pivotPointColorSetting.Category = My.Resources.UI_Strings.str_Pivots
        _propertySettingsList.Add(pivotPointColorSetting)

        Dim pivotOffsetDistancesSetting As New PropertySettings(SHOW_PIVOT_OFFSET_DISTANCES_PROPERTY_IDENTIFIER)
        pivotOffsetDistancesSetting.DisplayName = My.Resources.UI_Strings.str_Show_Pivot_Offset_Distances
        pivotOffsetDistancesSetting.Description = My.Resources.UI_Strings.str_Show_the_pivot_offset_distances_on_the
        pivotOffsetDistancesSetting.Category = My.Resources.UI_Strings.str_Pivots
        _propertySettingsList.Add(pivotOffsetDistancesSetting)

        Dim pivotFontSetting As New PropertySettings(PIVOT_FONT_PROPERTY_IDENTIFIER)
        pivotFontSetting.DisplayName = My.Resources.UI_Strings.str_Pivot_Font
        pivotFontSetting.Description = My.Resources.UI_Strings.str_The_font_used_to_display_the_pivot
        pivotFontSetting.Category = My.Resources.UI_Strings.str_Pivots
        _propertySettingsList.Add(pivotFontSetting)

        Dim pivotFontColorSetting As New PropertySettings(PIVOT_FONT_COLOR_PROPERTY_IDENTIFIER)
        pivotFontColorSetting.DisplayName = My.Resources.UI_Strings.str_Pivot_Font_Color
        pivotFontColorSetting.Description = My.Resources.UI_Strings.str_Controls_the_color_of_the_font_used_to
        pivotFontColorSetting.Category = My.Resources.UI_Strings.str_Pivots
        _propertySettingsList.Add(pivotFontColorSetting)

        Dim pivotUnitsSetting As New PropertySettings(UNITS_PROPERTY_IDENTIFIER)
        pivotUnitsSetting.DisplayName = My.Resources.UI_Strings.str_Units1
        pivotUnitsSetting.Description = My.Resources.UI_Strings.str_The_units_used_to_display_the_pivot
        pivotUnitsSetting.Category = My.Resources.UI_Strings.str_Pivots
        _propertySettingsList.Add(pivotUnitsSetting)

        Dim pivotAutomaticNamesSetting As New PropertySettings(PI_SHOWPIVOTAUTOMATICNAMES)
        pivotAutomaticNamesSetting.DisplayName = My.Resources.UI_Strings.str_Show_Pivot_Automatic_Pivot_Names
        pivotAutomaticNamesSetting.Description = My.Resources.UI_Strings.str_Display_automatically_generated
        pivotAutomaticNamesSetting.Category = My.Resources.UI_Strings.str_Pivots
        _propertySettingsList.Add(pivotAutomaticNamesSetting)

        Dim reversePivotNamesSetting As New PropertySettings(PI_SHOWREVERSEPIVOTNAMES)
        reversePivotNamesSetting.DisplayName = calmeZo.GlobalResources.Localizable.Reports.ReportItems.PlanViewItem.str_Reverse_Pivot_Names
        reversePivotNamesSetting.Description = calmeZo.GlobalResources.Localizable.Reports.ReportItems.PlanViewItem.str_Reverse_Pivot_Names_Description
        reversePivotNamesSetting.Category = My.Resources.UI_Strings.str_Pivots
        _propertySettingsList.Add(reversePivotNamesSetting)

        Dim numericPivotNamesSetting As New PropertySettings(PI_USENUMERICAUTOMATICPIVOTNAMES)
        numericPivotNamesSetting.DisplayName = My.Resources.UI_Strings.str_Use_Numeric_Automatic_Pivot_Names
        numericPivotNamesSetting.Description = My.Resources.UI_Strings.str_If_true_will_generate_numeric_names
        numericPivotNamesSetting.Category = My.Resources.UI_Strings.str_Pivots
        _propertySettingsList.Add(numericPivotNamesSetting)

        Dim UseFixedRingWidthDisplaySetting As New PropertySettings(USE_FIXE_RING_WIDTH_PROPERTY_IDENTIFIER)
        UseFixedRingWidthDisplaySetting.DisplayName = My.Resources.UI_Strings.str_Use_Fixed_Ring_Marker_Width
        UseFixedRingWidthDisplaySetting.Description = My.Resources.UI_Strings.str_Forces_the_ring_marker_lines_to_be1
        UseFixedRingWidthDisplaySetting.Category = My.Resources.UI_Strings.str_Plan_View_Item_Properties
        _propertySettingsList.Add(UseFixedRingWidthDisplaySetting)

        Dim FixedRingWidthDislaySetting As New PropertySettings(FIXED_RING_WIDTH_PROPERTY_IDENTIFIER)
        FixedRingWidthDislaySetting.DisplayName = My.Resources.UI_Strings.str_Fixed_Ring_Marker_Width
        FixedRingWidthDislaySetting.Description = My.Resources.UI_Strings.str_The_length_to_draw_the_ring_marker
        FixedRingWidthDislaySetting.Category = My.Resources.UI_Strings.str_Plan_View_Item_Properties
        _propertySettingsList.Add(FixedRingWidthDislaySetting)

        Dim ArrowHeadSizeSetting As New PropertySettings(PI_ARROWHEADSIZE)
        ArrowHeadSizeSetting.DisplayName = My.Resources.UI_Strings.str_Arrow_Head_Size
        ArrowHeadSizeSetting.Description = My.Resources.UI_Strings.str_The_size_of_the_arrows_used_to_indicate
        ArrowHeadSizeSetting.Category = My.Resources.UI_Strings.str_Appearance
        _propertySettingsList.Add(ArrowHeadSizeSetting)

        Dim ArrowLengthSetting As New PropertySettings(PI_ARROWLENGTH)
        ArrowLengthSetting.DisplayName = My.Resources.UI_Strings.str_Arrow_Length
        ArrowLengthSetting.Description = My.Resources.UI_Strings.str_The_length_of_the_arrows_used_to
        ArrowLengthSetting.Category = My.Resources.UI_Strings.str_Appearance
        _propertySettingsList.Add(ArrowLengthSetting)

        Dim useExplosiveColorsSetting As New PropertySettings(PI_USE_EXPLOSIVE_COLORS)
        useExplosiveColorsSetting.DisplayName = My.Resources.UI_Strings.str_Use_Explosive_Coloring_on_Holes
        useExplosiveColorsSetting.Description = My.Resources.UI_Strings.str_Uses_the_color_of_the_explosive_for
        useExplosiveColorsSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(useExplosiveColorsSetting)

        Dim explosiveOpacitySetting As New PropertySettings(PI_EXPLOSIVE_OPACITY)
        explosiveOpacitySetting.DisplayName = My.Resources.UI_Strings.str_Explosive_Opacity
        explosiveOpacitySetting.Description = My.Resources.UI_Strings.str_Set_the_opacity_on_the_explosive_color
        explosiveOpacitySetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(explosiveOpacitySetting)

        Dim timingFontSetting As New PropertySettings(PI_TIMING_TEXT_FONT)
        timingFontSetting.DisplayName = My.Resources.UI_Strings.str_Delay_Timing_Text_Font
        timingFontSetting.Description = My.Resources.UI_Strings.str_Font_used_to_display_the_delay_timings
        timingFontSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(timingFontSetting)

        Dim timingFontColorSetting As New PropertySettings(PI_TIMING_TEXT_FONT_COLOR)
        timingFontColorSetting.DisplayName = My.Resources.UI_Strings.str_Delay_Timing_Font_Color
        timingFontColorSetting.Description = My.Resources.UI_Strings.str_Color_of_the_font_used_to_display_the1
        timingFontColorSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(timingFontColorSetting)

        Dim timingTextOffsetSetting As New PropertySettings(PI_TIMING_TEXT_OFFSET)
        timingTextOffsetSetting.DisplayName = My.Resources.UI_Strings.str_Delay_Timing_Text_Offset_from_Hole
        timingTextOffsetSetting.Description = My.Resources.UI_Strings.str_Offset_distance_for_the_timing_text
        timingTextOffsetSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(timingTextOffsetSetting)

        Dim showDelayTimes As New PropertySettings(PI_SHOW_DELAY_TYPE)
        showDelayTimes.DisplayName = My.Resources.UI_Strings.str_Delay_Timing_Text_Type
        showDelayTimes.Description = My.Resources.UI_Strings.str_Shows_the_delay_timing_text_as_times
        showDelayTimes.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(showDelayTimes)

        Dim ElevationReferencePointSetting As New PropertySettings(PI_ELEVATION_REFERENCE_POINT)
        ElevationReferencePointSetting.DisplayName = My.Resources.UI_Strings.str_Elevation_Reference_Point
        ElevationReferencePointSetting.Description = My.Resources.UI_Strings.str_The_point_to_use_to_determine_the
        ElevationReferencePointSetting.Category = My.Resources.UI_Strings.str_Plan_View_Item_Properties
        _propertySettingsList.Add(ElevationReferencePointSetting)
    End Sub

    ''' <summary>
    ''' Fixed foot-to-metre conversion, e.g. 10 becomes 3.048. Lengths are stored in metres, so this
    ''' turns an imperial entry into the stored value.
    ''' </summary>
    Public Function ConvertToBaseLengthUnit(target_value As Double) As Double
        Return Length.Convert(target_value, Length.Unit.Foot, Length.Unit.Meter)
    End Function

    ''' <summary>
    ''' Fixed metre-to-foot conversion, e.g. 3.048 becomes 10.
    ''' </summary>
    Public Function ConvertToTargetLengthUnit(base_value As Double) As Double
        Return Length.Convert(base_value, Length.Unit.Meter, Length.Unit.Foot)
    End Function

    ''' <summary>
    ''' The first two branches are empty and fall through to the conversion after End If, so the
    ''' length is converted to feet when the scale units follow a non-metric project or are
    ''' Imperial. In every other case, including project units with no project loaded, it is
    ''' returned unchanged.
    ''' </summary>
    Public Function AttemptToConvertToTargetLength(base_length As Double) As Double
        If Not _project Is Nothing AndAlso _scaleUnits = UnitType.Project AndAlso Not _project.Metric Then
        ElseIf _scaleUnits = UnitType.Imperial Then
        Else
            Return base_length
        End If
        Return ConvertToTargetLengthUnit(base_length)
    End Function

    ''' <summary>
    ''' Inverse of AttemptToConvertToTargetLength with the same branch structure: feet become metres
    ''' under the same two conditions, otherwise the value passes through unchanged.
    ''' </summary>
    Public Function AttemptToConvertToBaseLength(target_value As Double) As Double
        If Not _project Is Nothing AndAlso _scaleUnits = UnitType.Project AndAlso Not _project.Metric Then
        ElseIf _scaleUnits = UnitType.Imperial Then
        Else
            Return target_value
        End If
        Return ConvertToBaseLengthUnit(target_value)
    End Function

    ''' <summary>
    ''' The base item's data comes first, then this item's version and fields in the order
    ''' writeToStream writes them. Each field is read only if the stream's version includes it, so
    ''' fields missing from an older stream keep their constructor defaults; several sections
    ''' existed only within a version range and are skipped outside it.
    ''' </summary>
    Public Overrides Sub ReadFromStream(inputStream As Stream)
        MyBase.ReadFromStream(inputStream)
        Dim reader As BinaryReader = New BinaryReader(inputStream)
        Dim version As Integer = reader.ReadInt32
        'Check to make sure the object's own version can be read
        VersionHelpers.CheckVersion(_versionMapping.RetrieveValueFromSparseDictionary(1000), version, Me.GetType.Name)

        ' Fields are assigned directly rather than through properties, so no renderer update or
        ' notification runs for them during loading.
        _relativeElevation = reader.ReadDouble
        _azimuth = reader.ReadDouble
        _showHoles = reader.ReadBoolean
        _showCompass = reader.ReadBoolean
        If version >= 2 Then
            _compassScale = reader.ReadSingle
        End If

        ' Only consulted when an old grid block is loaded below version 24; from version 26 the
        ' grid lives in the JSON display settings.
        Dim showGridLines As Boolean
        If version >= 3 Then
            _minimumHoleSize = reader.ReadSingle
        End If
        If version >= 4 Then
            showGridLines = reader.ReadBoolean
            _scaleUnits = reader.ReadInt32
        End If
        ' Collects dimension appearance values spread across versions 18 to 31. From version 32 it
        ' is replaced by the serialized object, and in every case it is assigned to
        ' DimensionAppearance further down.
        Dim appearance As DimensionLinesAppearance = New DimensionLinesAppearance
        If version >= 5 Then
            _ShowHoleCollars = reader.ReadBoolean
            _ShowHoleToes = reader.ReadBoolean
            _HoleCollarColor = reader.ReadColor
            _HoleToeColor = reader.ReadColor
        End If
        If version >= 6 Then
            _CompassLocation = reader.ReadInt32
        End If
        If version >= 7 Then
            _ShowHoleLabels = reader.ReadBoolean
            _HoleLabelColor = reader.ReadColor
            _HoleLabelFont = reader.ReadFont
        End If
        If version >= 8 Then
            _ShowPivots = reader.ReadBoolean
            _PivotPointColor = reader.ReadColor
            _ShowPivotOffsetDistances = reader.ReadBoolean
            _PivotFont = reader.ReadFont
            _PivotFontColor = reader.ReadColor
        End If
        If version >= 9 Then
            _units = reader.ReadInt32
        End If
        ' Versions 10 to 25 stored the ring width here; the values are assigned through the
        ' properties, so they land in DisplaySettings.RingMarkerLineSettings. Later versions carry
        ' them in the JSON display settings.
        If version >= 10 AndAlso version < 26 Then
            UseFixedRingWidth = reader.ReadBoolean
            FixedRingWidth = reader.ReadSingle
        End If
        If version >= 11 Then
            _ShowPivotAutomaticNames = reader.ReadBoolean
        End If
        If version >= 12 Then
            _UseNumericAutomaticPivotNames = reader.ReadBoolean
        End If
        ' For versions 13 to 29 the adjacent-ring settings are read from the stream itself; other
        ' versions start from defaults here, before any JSON display settings are loaded.
        If version >= 13 AndAlso version < 30 Then
            DisplaySettings.AdjacentRingSettings = New AdjacentRingsReportItemDisplaySettings(inputStream)
        Else
            DisplaySettings.AdjacentRingSettings = New AdjacentRingsReportItemDisplaySettings()
        End If
        If version >= 14 Then
            _arrowHeadSize = reader.ReadSingle
        End If
        If version >= 15 Then
            _arrowLength = reader.ReadSingle
        End If
        ' Versions 16 to 25 store a presence flag before the grid block. Below version 24 the
        ' grid's visibility comes from the flag read at version 4, and both axes are forced
        ' visible.
        If version >= 16 AndAlso version < 26 Then
            If reader.ReadBoolean Then
                Dim loadedGridSettings As GridDisplaySettings = New GridDisplaySettings(inputStream)
                If version < 24 Then
                    loadedGridSettings.ShowGridLines = showGridLines
                    loadedGridSettings.XAxisDisplaySettings.ShowAxis = True
                    loadedGridSettings.YAxisDisplaySettings.ShowAxis = True
                End If
                GridSettings = loadedGridSettings
            End If
        End If

        If version >= 17 Then
            _ShowRingIdSettings = reader.ReadInt32
        End If

        If version >= 18 Then
            ' Set through the property, which also initializes dimensions on a renderer if one
            ' already exists.
            ShowDimensions = reader.ReadBoolean
            If version < 32 Then
                appearance.DimensionFont = reader.ReadFont
                appearance.DimensionColor = reader.ReadColor
                appearance.DimensionEndCapSizes = reader.ReadSingle
            End If
        End If

        If version >= 19 Then
            ' Before version 31 the text offset was stored as a sign flag plus a magnitude, e.g.
            ' true and 2.5 give -2.5; version 31 stores a signed single, and from 32 the offset is
            ' inside the serialized appearance.
            If version < 31 Then
                Dim sign As Boolean = reader.ReadBoolean
                Dim val As Single = reader.ReadSingle
                If sign = True Then
                    val = -val
                End If
                appearance.DimensionTextOffset = val
            ElseIf version = 31 Then
                appearance.DimensionTextOffset = reader.ReadSingle
            End If
        End If

        ' Versions 20 to 28 stored a centre-holes flag, mapped to AutomaticCenter value 1 when
        ' true and 0 when false; from version 29 this flag is no longer read here.
        If version >= 20 AndAlso version < 29 Then
            Dim centerHoles As Boolean = reader.ReadBoolean
            AutomaticCenter = CType(If(centerHoles, 1, 0), AbstractStopeViewItem.CenterOn)
        End If

        If version >= 21 Then
            ' These are set through their properties; TimingTextFont's setter compares against the
            ' font seeded by the constructor, so it has an instance to call Equals on.
            UseExplosiveColors = reader.ReadBoolean
            TimingTextFont = reader.ReadFont
            TimingTextOffset = reader.ReadPoint
            ' Version 21 alone stored a yes/no flag, mapped to TotalDelay or Hide; from version 22
            ' the filter value itself is stored as an Int32.
            If version < 22 Then
                If reader.ReadBoolean Then
                    ShowDelayType = TableSortOptions.RingDelayTypeFilter.TotalDelay
                Else
                    ShowDelayType = TableSortOptions.RingDelayTypeFilter.Hide
                End If
            End If
        End If
        If version >= 22 Then
            ShowDelayType = reader.ReadInt32
        End If
        If version >= 23 AndAlso version < 32 Then
            appearance.DimensionUnits = reader.ReadInt32
        End If
        If version >= 25 Then
            ' Set through the property, so AssignElevation and slice run; both return early until
            ' a ring set is present, so loading alone does not build a renderer.
            ElevationReferencePoint = reader.ReadInt32
        End If
        If version >= 26 Then
            ' From version 26 the display settings arrive as a JSON string, deserialized into a
            ' data package and then converted to PlanViewItemDisplaySettings.
            Dim rSettings As Serialization.PlanViewItemDisplaySettingsDP =
                UUBase.Common.Serialization.JSONHelper.Deserialize(Of Serialization.PlanViewItemDisplaySettingsDP)(reader.ReadString, UUBase.Common.Serialization.JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues())
            Dim settings As PlanViewItemDisplaySettings = Serialization.PlanViewItemDisplaySettingsDP.LoadFromDataPackage(rSettings)
            'Previous version didn't store fixed depths on the wireframes association with this view item - using display settings instead
            If settings.WireframeRenderSettings.ConditionalStyles.Count = 0 Then
                settings.WireframeRenderSettings.ConditionalStyles.AddRange(DisplaySettings.WireframeRenderSettings.ConditionalStyles)
            End If
            DisplaySettings.Load(settings)
        End If
        If version >= 27 Then
            TimingTextFontColor = reader.ReadColor
        End If
        If version >= 28 Then
            ' Read straight into the field, so the 0 to 100 clamp in the setter is not applied
            ' here.
            _explosiveOpacity = reader.ReadDouble
        End If
        ' Base stope-view data is read from the same stream at this point, matching where
        ' writeToStream calls WriteStopeViewItem.
        If version >= 29 Then ReadStopeViewItem(inputStream)
        If version >= 31 Then
            ' The dimension enums are stored as 16-bit values, matching the CShort writes in
            ' writeToStream.
            _DimensionSource = reader.ReadInt16
            _DimensionOffsetDirection = reader.ReadInt16
            _DimensionReferenceAbsoluteOffset = reader.ReadDouble
            _DimensionHolesWithDimension = reader.ReadInt16
            DimensionConditionalVisibility.DisplayLineMinimumLength = reader.ReadDouble
            DimensionConditionalVisibility.DisplayTextMinimumLength = reader.ReadDouble
        Else
            ' Streams older than version 31 carry no thresholds, so both minimum lengths are set
            ' to 0 explicitly.
            DimensionConditionalVisibility.DisplayLineMinimumLength = 0
            DimensionConditionalVisibility.DisplayTextMinimumLength = 0
        End If

        ' A presence flag precedes the serialized appearance; when it is false the locally built
        ' appearance is kept.
        If version >= 32 AndAlso reader.ReadBoolean Then
            appearance = DimensionLinesAppearance.Deserialize(reader.ReadString)
        End If
        ' Assigning through the property subscribes the change handler and pushes the values to
        ' any renderer.
        DimensionAppearance = appearance
        If version >= 33 Then
            _DimensionMeasureFromReferenceLine = reader.ReadInt16
            _holeMarkerDisplayType = reader.ReadInt16
        End If
        ' Version 34 added only this flag, and writeToStream writes it under the same version
        ' condition.
        If version >= 34 Then _ShowReversePivotNames = reader.ReadBoolean
    End Sub

    ''' <summary>
    ''' Always writes the full current layout: unlike ReadFromStream there are no version gates
    ''' except on the last field, so the mapped version must be one whose reader expects every field
    ''' written here. A lookup failure for the requested release becomes
    ''' VersionToWriteNotSupportedException.
    ''' </summary>
    Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        Dim version As Integer
        Try
            version = _versionMapping.RetrieveValueFromSparseDictionary(saveAsReleaseVersion)
        Catch ex As Exception
            Throw New VersionToWriteNotSupportedException(Me)
        End Try

        Dim writer As BinaryWriter = New BinaryWriter(outputStream)
        'Write the version number for this object
        writer.Write(version)
        writer.Write(_relativeElevation)
        writer.Write(_azimuth)
        writer.Write(_showHoles)
        writer.Write(_showCompass)
        writer.Write(_compassScale)
        writer.Write(_minimumHoleSize)
        ' Fills the slot read as the version 4 grid-lines flag; readers only use that flag when
        ' loading streams below version 24.
        writer.Write(False)
        writer.Write(CInt(_scaleUnits))
        writer.Write(_ShowHoleCollars)
        writer.Write(_ShowHoleToes)
        writer.Write(_HoleCollarColor)
        writer.Write(_HoleToeColor)
        writer.Write(CInt(_CompassLocation))
        writer.Write(_ShowHoleLabels)
        writer.Write(_HoleLabelColor)
        writer.Write(_HoleLabelFont)
        writer.Write(_ShowPivots)
        writer.Write(_PivotPointColor)
        writer.Write(_ShowPivotOffsetDistances)
        writer.Write(_PivotFont)
        writer.Write(_PivotFontColor)
        writer.Write(CInt(_units))
        writer.Write(_ShowPivotAutomaticNames)
        writer.Write(_UseNumericAutomaticPivotNames)
        writer.Write(_arrowHeadSize)
        writer.Write(_arrowLength)
        writer.Write(CInt(_ShowRingIdSettings))
        writer.Write(_ShowDimensions)
        writer.Write(_UseExplosiveColors)
        writer.Write(_TimingTextFont)
        writer.Write(_TimingTextOffset)
        writer.Write(CInt(ShowDelayType))
        writer.Write(CInt(_elevationReferencePoint))

        ' Display settings go out as one JSON string built from a data package, the counterpart of
        ' the version 26 read.
        Dim settings As Serialization.PlanViewItemDisplaySettingsDP = Serialization.PlanViewItemDisplaySettingsDP.GetDataPackage(DisplaySettings)
        Dim json As String = UUBase.Common.Serialization.JSONHelper.Serialize(settings, UUBase.Common.Serialization.JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues())
        writer.Write(json)
        writer.Write(TimingTextFontColor)
        ' Non-finite or negative opacity is written as 0 and values over 100 as 100, e.g. -5
        ' writes 0 and 250 writes 100.
        If (Double.IsNaN(_explosiveOpacity) OrElse Double.IsPositiveInfinity(_explosiveOpacity) OrElse Double.IsNegativeInfinity(_explosiveOpacity) OrElse _explosiveOpacity < 0) Then
            writer.Write(0.0)
        ElseIf _explosiveOpacity > 100 Then
            writer.Write(100.0)
        Else
            writer.Write(_explosiveOpacity)
        End If
        ' Written between the opacity and the dimension fields, the same position ReadFromStream
        ' reads it from.
        WriteStopeViewItem(outputStream, saveAsReleaseVersion)
        writer.Write(CShort(_DimensionSource))
        writer.Write(CShort(_DimensionOffsetDirection))
        writer.Write(_DimensionReferenceAbsoluteOffset)
        writer.Write(CShort(_DimensionHolesWithDimension))
        writer.Write(DimensionConditionalVisibility.DisplayLineMinimumLength)
        writer.Write(DimensionConditionalVisibility.DisplayTextMinimumLength)
        ' A presence flag, so a reader can tell whether an appearance string follows.
        writer.Write(_DimensionAppearance IsNot Nothing)
        If _DimensionAppearance IsNot Nothing Then
            writer.Write(_DimensionAppearance.Serialize)
        End If
        writer.Write(CShort(_DimensionMeasureFromReferenceLine))
        writer.Write(CShort(_holeMarkerDisplayType))
        If version >= 34 Then writer.Write(_ShowReversePivotNames)
        ' The writer is flushed but not disposed, leaving outputStream open for whatever is
        ' written after this item.
        writer.Flush()
    End Sub

    Private Sub InitializeHandlers()
        AttachMeshDisplaySettingsHandler()
    End Sub

    ''' <summary>
    ''' Metric by default; project units take the project's flag and Imperial forces feet, so the
    ''' multiplier is 1 or about 3.28084. The overlay grid is always the plan grid, and nothing
    ''' happens without a renderer.
    ''' </summary>
    Private Sub SetupScale()
        If _section2d Is Nothing = False Then
            Dim isMetric As Boolean = True
            If _project Is Nothing = False And _scaleUnits = UnitType.Project Then
                isMetric = _project.Metric
            End If
            If _scaleUnits = UnitType.Imperial Then
                isMetric = False
            End If
            _section2d.ScaleMultipler = If(isMetric, 1, Length.Convert(1, Length.Unit.Meter, Length.Unit.Foot))

            Dim sr As StopeRenderer2D = _section2d
            _section2d.OverlayGrid = SectionRenderer2D.GridOverlyType.PlanGrid
        End If
    End Sub

    ''' <summary>
    ''' Extents must be found before the elevation is assigned, and the elevation before slicing.
    ''' Without a ring set the renderer is dropped. The unit labels are refreshed in both cases.
    ''' </summary>
    Protected Overrides Sub ContextChanged()
        MyBase.ContextChanged()
        If _ringSet Is Nothing = False Then
            FindElevationExtents()
            AssignElevation()
            slice()
        Else
            _section2d = Nothing
        End If
        UpdatePropertySettingLabelsWithUnit()
    End Sub

    ''' <summary>
    ''' Runs until the conditional-visibility object has its unit. The unit comes from the ring
    ''' set's project, and each call that gets past the first check reformats the two threshold
    ''' labels with the current unit name.
    ''' </summary>
    Private Sub UpdatePropertySettingLabelsWithUnit()
        If DimensionConditionalVisibility.HasSetUnit Then Exit Sub
        Dim ringSetProject As Project = _ringSet?.Scenario?.Project
        If ringSetProject Is Nothing = False Then
            DimensionConditionalVisibility.setUnit(_ringSet.Scenario.Project.Metric)
        End If
        Dim hideLinesSetting As PropertySettings = GetPropertySettingsInList(NameOf(DimensionConditionalVibility.DisplayLineMinimumLength))
        If hideLinesSetting Is Nothing = False Then hideLinesSetting.DisplayName = String.Format(My.Resources.UI_Strings.str_Hide_Lines_Less_Than_Unit, DimensionConditionalVisibility.DisplayUnitName)
        Dim hideTextsSetting As PropertySettings = GetPropertySettingsInList(NameOf(DimensionConditionalVibility.DisplayTextMinimumLength))
        If hideTextsSetting Is Nothing = False Then hideTextsSetting.DisplayName = String.Format(My.Resources.UI_Strings.str_Hide_Texts_Less_Than_Unit, DimensionConditionalVisibility.DisplayUnitName)
    End Sub

    ''' <summary>
    ''' Imperial gives false and a value of 0 gives true; otherwise the project's Metric flag
    ''' decides, with true when there is no project.
    ''' </summary>
    Private Function DisplayMetricValues() As Boolean
        If _units = UnitType.Imperial Then
            Return False
        ElseIf _units = 0 Then
            Return True
        ElseIf _project Is Nothing = False Then
            Return _project.Metric
        End If
        Return True
    End Function

    ''' <summary>
    ''' Rebuilds the renderer from scratch on every call; nothing is reused from the previous one
    ''' except the adjacent reference-line list, which is recomputed at the end.
    ''' </summary>
    Private Sub slice()
        If _ringSet Is Nothing OrElse _ringSet.ReferenceLine Is Nothing Then Exit Sub

        Dim xdir, ydir As Double
        ' A NaN azimuth is replaced by one derived from the first reference-line segment, e.g.
        ' direction (1, 0) gives atan2(-1, -0) = -90 degrees, plus 180 = 90. The result lies
        ' between 0 and 360 and is stored in the field, so later slices reuse it.
        If Double.IsNaN(_azimuth) Then
            Dim direction = _ringSet.ReferenceLine.getSegmentAt(0).Direction
            _azimuth = Math.Atan2(-direction.x, -direction.y) / Math.PI * 180 + 180 'degrees
            OnPropertyChanged(AZIMUTH_PROPERTY_IDENTIFIER)
            OnPropertyChanged(ELEVATION_PROPERTY_IDENTIFIER)
        End If

        ' Both vectors are unit length with zero z, and perpendicular because their dot product
        ' ydir·xdir − xdir·ydir is 0. At azimuth 90, xdir is 1 and ydir 0, so normal is (1, 0, 0)
        ' and planeXDir is (0, -1, 0).
        xdir = Math.Sin(_azimuth / 180 * Math.PI)
        ydir = Math.Cos(_azimuth / 180 * Math.PI)

        Dim normal As Vector3 = New Vector3(xdir, ydir, 0)
        Dim planeXDir As Vector3 = New Vector3(ydir, -xdir, 0)
        If _ringSet Is Nothing OrElse _ringSet.ReferenceLine Is Nothing Then Exit Sub
        ' The origin takes x and y from the first reference-line point and z from the computed
        ' elevation, so changing the elevation only raises or lowers the plane.
        Dim origin As Point3 = _ringSet.ReferenceLine.points(0)
        origin = New Point3(origin.x, origin.y, _Elevation)
        Dim plane As CoordinatePlane3 = New CoordinatePlane3(origin, planeXDir, normal)
        ' MinimumHoleSize is set in the initializer and the remaining options are copied one by
        ' one, so the new renderer reflects the stored fields at the moment of the call.
        Dim renderer As StopeRenderer2D = New StopeRenderer2D(plane, _ringSet.RingEntities) With {.MinimumHoleSize = _minimumHoleSize}
        renderer.ShowCompass = _showCompass
        renderer.CompassScale = _compassScale
        renderer.CompassLocation = _CompassLocation
        renderer.ReferenceLine = _ringSet.ReferenceLine
        renderer.ReferenceLinesUsedToCalculateCenter = {_ringSet.ReferenceLine}.ToList
        renderer.ShowHoleIntersections = _showHoles
        renderer.ShowHoleLabels = _ShowHoleLabels
        renderer.HoleLabelColor = _HoleLabelColor
        renderer.HoleLabelFont = _HoleLabelFont
        renderer.ShowHoleCollars = _ShowHoleCollars
        renderer.HoleCollarColor = _HoleCollarColor
        renderer.ShowHoleToes = _ShowHoleToes
        renderer.HoleToeColor = _HoleToeColor
        renderer.ShowPivotPoints = _ShowPivots
        renderer.PivotPointColor = _PivotPointColor
        renderer.ShowPivotOffsetDistances = _ShowPivotOffsetDistances
        renderer.PivotFont = _PivotFont
        renderer.PivotFontColor = _PivotFontColor

        renderer.ShowPivotAutomaticNames = _ShowPivotAutomaticNames
        renderer.ShowReversePivotNames = _ShowReversePivotNames
        renderer.UseNumericPivotAutomaticNames = _UseNumericAutomaticPivotNames
        ' IsMetric follows Units through DisplayMetricValues, independently of the scale units
        ' used for the grid multiplier.
        renderer.IsMetric = DisplayMetricValues()
        renderer.ArrowHeadSize = _arrowHeadSize
        renderer.ArrowLength = _arrowLength
        renderer.SlotOutlineType = StopeRenderer2D.DrillOutlineType.Plan

        renderer.ShowRingIdSettings = _ShowRingIdSettings
        renderer.AdjacentRingSettings = DisplaySettings.AdjacentRingSettings
        renderer.AdjacentReferenceLines = _AdjacentReferenceLines
        renderer.ShowDimensions = _ShowDimensions
        renderer.HoleMarkerDisplayType = _holeMarkerDisplayType
        ' Null-conditional: without report settings the renderer receives Nothing for its
        ' explosive icon settings.
        renderer.ExplosiveIconSettings = _reportSettings?.ExplosiveIconSettings

        ' Dimensions are initialized only when shown; the ShowDimensions setter performs the same
        ' setup when they are turned on later.
        If _ShowDimensions Then
            renderer.InitializeDimension(_DimensionSource, DimensionElevationOffset(_DimensionReferenceAbsoluteOffset, _DimensionOffsetDirection), _DimensionHolesWithDimension, _DimensionMeasureFromReferenceLine)
            renderer.DimensionCalculator.UpdateResult()
        End If
        ' The new renderer is passed in because _section2d still holds the previous one at this
        ' point.
        UpdateRendererWithDimensionLineAppearanceSettings(renderer)

        renderer.DimensionLineMinimumLength = DimensionConditionalVisibility.DisplayLineMinimumLength
        renderer.DimensionTextMinimumLength = DimensionConditionalVisibility.DisplayTextMinimumLength
        renderer.UseExplosiveColorOnHoles = UseExplosiveColors
        renderer.ExplosiveOpacity = ExplosiveOpacity
        renderer.TimingTextFont = TimingTextFont
        renderer.TimingTextOffset = TimingTextOffset
        renderer.TimingTextFontColor = TimingTextFontColor
        renderer.UsePathReportStyle = UsePathReportStyle
        renderer.ShowDelayType = ShowDelayType
        ' _section2d must hold the new renderer before SetupAdjacentRings, SetupScale and
        ' SetupAdjacentRingsReferenceLines, which all read it rather than taking a parameter.
        _section2d = renderer
        renderer.RendererDisplaySettings = SettingsCoordinator.GetRendererDisplaySettings()
        renderer.SetupRings()
        SetupAdjacentRings()
        SetupScale()
        Setup2DView()
        SetupAdjacentRingsReferenceLines()
    End Sub

    ''' <summary>
    ''' Down negates the magnitude; Up, and any other value, keeps it positive.
    ''' </summary>
    Private Function DimensionElevationOffset(absoluteOffset As Double, direction As eDimensionOffsetDirection) As Double
        Select Case direction
            Case eDimensionOffsetDirection.Down
                Return -absoluteOffset
            Case Else
                Return absoluteOffset
        End Select
    End Function

    ''' <summary>
    ''' Scans every reference-line point for its z; with no points the tuple stays (+∞, -∞).
    ''' </summary>
    Private Sub FindElevationExtents()
        If _ringSet Is Nothing Then Exit Sub
        Dim min, max As Double
        min = Double.PositiveInfinity
        max = Double.NegativeInfinity

        For Each point In _ringSet.ReferenceLine.points
            min = Math.Min(min, point.z)
            max = Math.Max(max, point.z)
        Next
        _elevationExtents = New Tuple(Of Double, Double)(min, max)
    End Sub

    ''' <summary>
    ''' Elevation is the base z chosen by the reference point plus the relative offset, e.g. extents
    ''' 100 to 130 with MiddleOfReferenceLine give 115, and a relative offset of 5 makes 120.
    ''' Without extents or a ring set _Elevation keeps its previous value.
    ''' </summary>
    Private Sub AssignElevation()
        Dim baseElevation As Double
        If Not _elevationExtents Is Nothing AndAlso Not _ringSet Is Nothing Then
            Select Case _elevationReferencePoint
                Case ElevationType.BottomOfReferenceLine
                    baseElevation = _elevationExtents.Item1
                Case ElevationType.TopOfReferenceLine
                    baseElevation = _elevationExtents.Item2
                Case ElevationType.FirstOfReferenceLine
                    baseElevation = _ringSet.ReferenceLine.FirstPoint.z
                Case ElevationType.LastOfReferenceLine
                    baseElevation = _ringSet.ReferenceLine.LastPoint.z
                Case ElevationType.MiddleOfReferenceLine
                    baseElevation = (_elevationExtents.Item2 - _elevationExtents.Item1) / 2 + _elevationExtents.Item1
                Case ElevationType.MiddleOfRingset
                    baseElevation = _ringSet.GetElevationOfCentroid
            End Select
            _Elevation = baseElevation + _relativeElevation
        End If
    End Sub

    ''' <summary>
    ''' Builds a new font with the size multiplied by _fontScale, e.g. size 10 at scale 1.5 becomes
    ''' 15, keeping family, style, unit and GDI settings.
    ''' </summary>
    Private Function ScaledHoleLabelFont() As Font
        Return New Font(HoleLabelFont.FontFamily, HoleLabelFont.Size * _fontScale, HoleLabelFont.Style, HoleLabelFont.Unit, HoleLabelFont.GdiCharSet, HoleLabelFont.GdiVerticalFont)
    End Function

    Private Function ScaledPivotFont() As Font
        Return New Font(PivotFont.FontFamily, PivotFont.Size * _fontScale, PivotFont.Style, PivotFont.Unit, PivotFont.GdiCharSet, PivotFont.GdiVerticalFont)
    End Function

    ''' <summary>
    ''' The base call runs first; the scaled hole-label and pivot fonts are then rebuilt from
    ''' _fontScale and pushed to the renderer if one exists.
    ''' </summary>
    Public Overrides Sub ScaleFont(factor As Single)
        MyBase.ScaleFont(factor)
        If Not _section2d Is Nothing Then
            CType(_section2d, StopeRenderer2D).HoleLabelFont = ScaledHoleLabelFont()
        End If
        If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).PivotFont = ScaledPivotFont()
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Plan_View
        End Get
    End Property

    ''' <summary>
    ''' Created on first read; it holds the ring-marker, grid, adjacent-ring and render settings
    ''' used throughout this item, and ReadFromStream loads it from JSON for version 26 onward.
    ''' </summary>
    <Browsable(False)>
    Public Property DisplaySettings As PlanViewItemDisplaySettings
        Get
            If _DisplaySettings Is Nothing Then _DisplaySettings = New PlanViewItemDisplaySettings
            Return _DisplaySettings
        End Get
        Set(value As PlanViewItemDisplaySettings)
            If _DisplaySettings Is value Then Exit Property
            _DisplaySettings = value
            OnPropertyChanged(PI_DISPLAY_SETTINGS)
        End Set
    End Property
    Private _DisplaySettings As PlanViewItemDisplaySettings
    Public Const PI_DISPLAY_SETTINGS = "DisplaySettings"

#Region "Renderer Coordinator"
    Private _SettingsCoordinator As PlanViewItemRendererCoordinator
    ''' <summary>
    ''' Built on first use with this item, and its two events are subscribed once: a general
    ''' invalidation raises change notifications, and a ring-marker invalidation re-runs SetupRings
    ''' on the current renderer.
    ''' </summary>
    Private ReadOnly Property SettingsCoordinator As PlanViewItemRendererCoordinator
        Get
            If _SettingsCoordinator Is Nothing Then
                _SettingsCoordinator = New PlanViewItemRendererCoordinator(Me)
                AddHandler _SettingsCoordinator.RendererInvalidated, AddressOf InvalidateRenderer
                AddHandler _SettingsCoordinator.RendererRingMarkersInvalidated, AddressOf SetupRings
            End If
            Return _SettingsCoordinator
        End Get
    End Property
    ''' <summary>
    ''' Explicit interface implementation that exposes the same lazily built coordinator.
    ''' </summary>
    Private ReadOnly Property Coordinator As ICoordinateRendererSettings Implements IContainSettingsCoordinator.Coordinator
        Get
            Return SettingsCoordinator
        End Get
    End Property

    <Browsable(False)>
    Public ReadOnly Property AssociatedRingset As RingSet
        Get
            Return _ringSet
        End Get
    End Property

    ''' <summary>
    ''' Announces the display settings and the three ring-marker properties that read through them,
    ''' so bound editors refresh.
    ''' </summary>
    Private Sub InvalidateRenderer(propName As String)
        OnPropertyChanged(PI_DISPLAY_SETTINGS)
        OnPropertyChanged(FIXED_RING_WIDTH_PROPERTY_IDENTIFIER)
        OnPropertyChanged(USE_FIXE_RING_WIDTH_PROPERTY_IDENTIFIER)
        OnPropertyChanged(PI_SHOW_RING_MARKER_LINES)
    End Sub

    Private Sub SetupRings(sender As Object)
        If _section2d Is Nothing = False Then CType(_section2d, StopeRenderer2D).SetupRings()
    End Sub

    ''' <summary>
    ''' Explosive icon changes on the report settings are reported through the same notifications as
    ''' a coordinator invalidation.
    ''' </summary>
    Private Sub OnExplosiveIconsChanged() Handles _reportSettings.ExplosiveIconsChanged
        InvalidateRenderer(NameOf(SettingsEnumerations.HoleMarkerType.ExplosiveIcons))
    End Sub

    ''' <summary>
    ''' The wireframe, polyline and point render settings the base class asks for all come from
    ''' DisplaySettings, so they are saved with the JSON display settings.
    ''' </summary>
    Protected Overrides ReadOnly Property WireframeRenderSettings As WireframeRenderSettings
        Get
            Return DisplaySettings.WireframeRenderSettings
        End Get
    End Property

    Protected Overrides ReadOnly Property PolylineRenderSettings As Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings
        Get
            Return DisplaySettings.PolylineRenderSettings
        End Get
    End Property

    Protected Overrides ReadOnly Property PointRenderSettings As Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings
        Get
            Return DisplaySettings.AnnotatedPointDisplaySettings
        End Get
    End Property
#End Region
End Class
