' Projects a set of drill rings and their holes onto one cutting plane and paints them with GDI+
' as a 2D section view. Assigning the rings, or any setting that changes geometry, calls
' SetupRings. SetupRings clears the cached lists and walks each ring through SetupRing and
' SetupItems, building marker segments, hole collar, toe and plane-crossing points, slot outlines,
' pivot points, pivot names and ring id labels in plane coordinates. Render reads those lists on
' every frame and maps them to screen through the inherited matrix and viewport, painting its
' layers in a fixed order. Adjacent rings and their reference lines live in separate lists that
' their own setters rebuild, and these setters rely on SetupRings having already filled the
' current marker segments.
Imports System.ComponentModel
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports Aegis.Reporting
Imports DevExpress.XtraSplashScreen
Imports calmeZo.Aegis.UI.Rendering
Imports calmeZo.GlobalResources.Properties
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports Serilog
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Core
Imports UUBase.Common.Sorting
Imports UUBase.Common.Names
Imports UUBase.Common.Math.Units
Imports UUBase.SVG
Imports System.Math
Imports Point = System.Drawing.Point
Imports UUBase.Common.Math
Imports Aegis.SettingsEnumerations
Imports Aegis.UI
Imports UU_CAD.CadUtil

''' <summary>
'''     Renders a scenario in 2d.
''' </summary>
Partial Public Class StopeRenderer2D
    Inherits SectionRenderer2D
#Region "Fields"
    ''' <summary>
    '''     Is a list of the line segments representing all of the ring markers finished.
    ''' </summary>
    Private _segments As List(Of Tuple(Of LineSegmentF, RingStatus))

    ''' <summary>
    '''     Will be the axis aligned bounding box containing all of the ring markers.
    ''' </summary>
    Private _segmentsBounds As AxisAlignedBoundingBoxF

    ''' <summary>
    '''     Will contain the intersections of the plane of this renderer with the selected holes, together with the hole radius.
    ''' </summary>
    Private _holeIntersectionsToSelect As List(Of Tuple(Of PointF, Single))

    ''' <summary>
    '''     Will contain the list of line segments representing the holes, together with their holes.
    ''' </summary>
    Private _holeLinesToSelect As List(Of Tuple(Of LineSegmentF, Hole))

    ''' <summary>
    '''     Will contain a list of the paths representing all of the slot outlines.
    ''' </summary>
    Private _slotOutlines As List(Of PathF)

    ''' <summary>
    '''     Will contain the points of the reference line in 2d.
    ''' </summary>
    Private _referenceLinePoints As List(Of PointF)

    Private _pivotMarkers As List(Of LineSegmentF)

    ''' <summary>
    '''     Will contain a list of all of the pivot points as points to be rendered.
    ''' </summary>
    Private _pivotPoints As List(Of PointF)

    ''' <summary>
    '''     The list of points in world coordinates of the pivot points of rings that can be quickly referenced.
    ''' </summary>
    Private _pivotPoints3 As List(Of Point3)

    ''' <summary>
    '''     The pivot points of the slots in 2d.
    ''' </summary>
    Private _slotPivots As List(Of PointF)

    ''' <summary>
    '''     The pivot points of the slots in world coordinates.
    ''' </summary>
    Private _slotPivots3 As List(Of Point3)

    ''' <summary>
    '''     A set of points and names that is used to assign names. A combination of two points always is unique, because you
    '''     don't try to assign a name twice to the same spot.
    ''' </summary>
    Private _namesInOrder As Dictionary(Of PointF, String)

    ''' <summary>
    '''     The hole intersections whose labels are drawn.
    ''' </summary>
    Private _holeIntersectionsToRender As List(Of HoleContainer)

    ''' <summary>
    '''     The overlay that represents how much of the wall will be blasted.
    ''' </summary>
    Private _burdenCircleOverlay As BurdenCircleOverlay

    ''' <summary>
    ''' Cached center of _segmentsBounds. RingMarkersCenterPoint fills it lazily, and SetupRings
    ''' clears it so it always follows the current markers.
    ''' </summary>
    Private _ringCenter As PointF?

    ''' <summary>
    ''' Cached centroid of the reference lines used for centering. It is cleared by SetupRings and
    ''' by assigning ReferenceLinesUsedToCalculateCenter.
    ''' </summary>
    Private _referenceCenter As PointF?

    ''' <summary>
    ''' Marker segment under the pointer, looked up in _segments through HotRing. Render highlights
    ''' it separately from the selected one.
    ''' </summary>
    Protected _hotSegment As LineSegmentF

    ''' <summary>
    ''' Marker segment of the selected ring. Besides being highlighted, it decides which ring gets
    ''' the drill box, the edited-ring icon and the burden overlay's focus.
    ''' </summary>
    Protected _selectedSegment As LineSegmentF

    ''' <summary>
    ''' Every point where a ring hole or slot hole crosses the view plane, together with the charge
    ''' found there. SelectedHoles filters this list to rebuild _holeIntersectionsToSelect.
    ''' </summary>
    Protected _holeIntersections As List(Of HoleContainer)

    ''' <summary>
    ''' Collar of each hole as a 2D point, paired with the charge nearest the collar so the marker
    ''' can show whether it is loaded.
    ''' </summary>
    Protected _holeCollars As List(Of HoleContainer)

    ''' <summary>
    ''' Toe of each hole as a 2D point, paired with the charge nearest the toe. Render draws it only
    ''' when ShowHoleToes is set.
    ''' </summary>
    Protected _holeToes As List(Of HoleContainer)

    ''' <summary>
    ''' Points where adjacent rings' holes cross the view plane. They are built with no charge, so
    ''' each one counts as unloaded.
    ''' </summary>
    Protected _adjacentHoleIntersections As List(Of HoleContainer)

#End Region ' Fields

#Region "Constructors"
    ''' <summary>
    '''     A renderer of the rings in the section of the plane.
    ''' </summary>
    Public Sub New(plane As CoordinatePlane3, rings As IEnumerable(Of RingEntity))
        ' The base constructor stores the plane as _plane, which every To2d projection and every
        ' ring-plane intersection in SetupRings depends on.
        MyBase.New(plane)
        ' These lists must exist before Rings is assigned below. The Rings setter runs SetupRings,
        ' which clears _holeIntersectionsToSelect in place rather than replacing it, and would
        ' fail on Nothing.
        _holeIntersectionsToSelect = New List(Of Tuple(Of PointF, Single))()
        _referenceLinesUsedToCalculateCenter = New List(Of AegisPath)()
        _segments = New List(Of Tuple(Of LineSegmentF, RingStatus))()
        ' This goes through the setter. A non-null sequence triggers SetupRings. With Nothing the
        ' setter sees no change, so lists such as _holeIntersections stay unset until rings are
        ' assigned.
        Me.Rings = rings
    End Sub
#End Region ' Constructors

#Region "Properties"
    ''' <summary>
    '''     This point represents the center and basis of the rotation, scaling, and dimensioning for the ring
    '''     markers. It is the center of the bounding box of the ring markers.
    ''' </summary>
    Public ReadOnly Property RingMarkersCenterPoint As PointF
        Get
            ' The center is computed once from the marker bounds and cached. The bounds are
            ' Nothing when no ring produced a marker (no rings, or every ring plane parallel to
            ' the view); PointF.Empty is then returned and nothing is cached.
            If _ringCenter Is Nothing And _segmentsBounds IsNot Nothing Then
                _ringCenter = _segmentsBounds.ComputeCenter()
            End If

            If Not _ringCenter.HasValue Then
                Return PointF.Empty
            End If

            Return _ringCenter.Value
        End Get
    End Property

    ''' <summary>
    ''' Centroid of all points of the paths in ReferenceLinesUsedToCalculateCenter, projected into
    ''' plane coordinates. It is PointF.Empty while that list is empty.
    ''' </summary>
    Public ReadOnly Property CenterOfReferenceLines As PointF
        Get
            ' Only assigning a new list, or running SetupRings, clears this cache. Adding paths to
            ' the current list in place leaves the earlier centroid in use.
            If _referenceCenter Is Nothing Then
                If _referenceLinesUsedToCalculateCenter.Count > 0 Then
                    ' The points of all paths are pooled, so a path with more vertices weighs
                    ' more. A 4-point path and a 2-point path give the mean of 6 points, not the
                    ' mean of the two path centers.
                    Dim pivotsToConsiderForCenter As IEnumerable(Of Point3) = _referenceLinesUsedToCalculateCenter.SelectMany(Function(path) path.points)
                    _referenceCenter = To2d(pivotsToConsiderForCenter.Centroid())
                End If
            End If
            If Not _referenceCenter.HasValue Then
                Return PointF.Empty
            End If

            Return _referenceCenter.Value
        End Get
    End Property

    ''' <summary>
    '''     Gets or sets the line color of all of the edited rings.
    ''' </summary>
    Public Property EditedRingLineColor As Color

    ''' <summary>
    '''     Gets or sets the line color of all of the unedited rings.
    ''' </summary>
    Public Property UneditedRingLineColor As Color

    ''' <summary>
    '''     Gets or sets the line color of all of the surveyed rings.
    ''' </summary>
    Public Property SurveyedRingLineColor As Color

    ''' <summary>
    '''     Gets or sets the line color of the slot.
    ''' </summary>
    Public Property SlotOutlineLineColor As Color

    ''' <summary>
    '''     Gets or sets whether to show the holes that are drilled
    ''' </summary>
    Public Property ShowHoles As Boolean

    ''' <summary>
    '''     Gets or sets the minimum radius of a drawn hole marker.
    ''' </summary>
    Public Property MinimumHoleSize As Single

    ''' <summary>
    '''     Gets or sets the color of the sliced holes.
    ''' </summary>
    Public Property SlicedHoleColor As Color

    ''' <summary>
    '''     Gets or sets whether to show the hole labels(ids)
    ''' </summary>
    Public Property ShowHoleLabels As Boolean

    ''' <summary>
    '''     Gets or sets the font used to show the labels
    ''' </summary>
    Public Property HoleLabelFont As Font

    ''' <summary>
    '''     Gets or sets the color used to display the label font.
    ''' </summary>
    Public Property HoleLabelColor As Color

    ''' <summary>
    '''     Gets or sets whether to show the pivoting points.
    ''' </summary>
    Public Property ShowPivotPoints As Boolean

    ''' <summary>
    '''     Gets or sets the color of all of the pivot points.
    ''' </summary>
    Public Property PivotPointColor As Color

    ''' <summary>
    '''     Gets or sets whether to show pivot offset distances
    ''' </summary>
    Public Property ShowPivotOffsetDistances As Boolean

    ''' <summary>
    '''     Gets or sets the font used to display the pivot offset distances
    ''' </summary>
    Public Property PivotFont As Font

    ''' <summary>
    '''     Gets or sets the color used to display the pivot offset distances
    ''' </summary>
    Public Property PivotFontColor As Color

    ''' <summary>
    '''     Gets or sets whether the system is metric. This will be used to determine the offset distances.
    ''' </summary>
    Public Property IsMetric As Boolean

    ''' <summary>
    '''     Gets or sets whether automatic names will be shows along the pivot points.
    ''' </summary>
    Public Property ShowPivotAutomaticNames As Boolean

    ''' <summary>
    ''' Backing field that SetupRing passes straight into SequentialNamingConvention to reverse the
    ''' naming order.
    ''' </summary>
    Private _showPivotAutomaticNamesReversed As Boolean

    ''' <summary>
    '''     Gets or sets whether you want reverse pivot names where the name changes and the point stays the same, or if you want
    '''     the point to change to order the list.
    ''' </summary>
    Public Property ShowReversePivotNames As Boolean
        Get
            Return _showPivotAutomaticNamesReversed
        End Get
        Set
            ' A rebuild happens only on a real change, because SetupRings discards and recomputes
            ' every cached list and pivot name.
            If _showPivotAutomaticNamesReversed <> value Then
                _showPivotAutomaticNamesReversed = value
                SetupRings()
            End If
        End Set
    End Property

    ''' <summary>
    '''     Gets or sets the font used to display the dimension measurement
    ''' </summary>
    Public Property DimensionFont As Font

    ''' <summary>
    '''     Gets or sets the color of the dimension
    ''' </summary>
    Public Property DimensionColor As Color

    ''' <summary>
    '''     Gets or sets the size of the end caps on dimension
    ''' </summary>
    Public Property DimensionEndCapSizes As Single

    ''' <summary>
    ''' The dimension styling values from here on are copied into a fresh DimensionReportItem2 by
    ''' RenderDimension on every frame, so changing them needs no rebuild.
    ''' </summary>
    Public Property DimensionUnits As UnitType

    Public Property DimensionTextOffset As Single

    Public Property DimensionLineDashStyle As Drawing2D.DashStyle

    Public Property DimensionLineThickness As Single

    ''' <summary>
    '''     Toggles whether to show arrows on dimensions
    ''' </summary>
    Public Property DimensionShowArrows As Boolean

    ''' <summary>
    '''     Gets or sets the size of the arrow head
    ''' </summary>
    Public Property ArrowHeadSize As Single

    ''' <summary>
    '''     Gets or sets length of Dimension arrows
    ''' </summary>
    Public Property ArrowLength As Single

    ''' <summary>
    '''     Gets or sets whether to color holes using their explosive color or the default hole color.
    ''' </summary>
    Public Property UseExplosiveColorOnHoles As Boolean

    ''' <summary>
    '''     The opacity of the explosive color. (0-100)
    ''' </summary>
    Public Property ExplosiveOpacity As Double

    ''' <summary>
    '''     Gets or sets whether you want to show the burden.
    ''' </summary>
    Public Property ShowBurden As BurdenMarkerDisplay

    ''' <summary>
    '''     Will actually set the burden in feet.
    ''' </summary>
    Public Property Burden As Double

    ''' <summary>
    '''     Gets or sets the font used to show the timing
    ''' </summary>
    Public Property TimingTextFont As Font

    ''' <summary>
    '''     This point will show the location of where the text will placed compared to the hole.
    ''' </summary>
    Public Property TimingTextOffset As Point

    ''' <summary>
    '''     This enum determines what type of timing is shown and what format the timing takes.
    ''' </summary>
    Public Property ShowDelayType As TableSortOptions.RingDelayTypeFilter

    ''' <summary>
    '''     This variable is used to determine how to render holes.
    ''' </summary>
    Public Property HoleMarkerDisplayType As HoleMarkerType

    ''' <summary>
    '''     This object is used to round the delay numbers as well as to choose which string is displayed.
    ''' </summary>
    Public Property DelayRoundingProvider As RoundingWithTrailingZeros

    ''' <summary>
    '''     This color will be use to draw the timings.
    ''' </summary>
    Public Property TimingTextFontColor As Color

    ''' <summary>
    ''' The section is seen from the other side. The view that makes the renderer mirrors the plane's
    ''' axes itself; this tells the renderer so.
    ''' </summary>
    Public Property ReflectView As Boolean

    ''' <summary>
    ''' Backing field read through SlotOutlineType in SetupRing. Plan picks ComputeSlotOutline,
    ''' LongSection picks ComputeDrillOutlineLongitudinal, and None adds no slot outline.
    ''' </summary>
    Private _slotOutlineType As DrillOutlineType

    ''' <summary>
    '''     The type of outline of slot to be displayed.
    ''' </summary>
    Public Property SlotOutlineType As DrillOutlineType
        Get
            Return _slotOutlineType
        End Get
        Set
            ' Slot outlines are built in SetupRings, not in Render, so a change must trigger a
            ' rebuild before it shows.
            If _slotOutlineType <> Value Then
                _slotOutlineType = Value
                SetupRings()
            End If
        End Set
    End Property

    ''' <summary>
    '''     The type of drill outline to be displayed.
    ''' </summary>
    Public Property ShowDrill As DrillOutlineType

    ''' <summary>
    '''     Gets or sets the color of the drill's outline.
    ''' </summary>
    Public Property DrillOutlineColor As Color

    ''' <summary>
    '''     Gets or sets the length of the drill in feet.
    ''' </summary>
    Public Property DrillLength As Single

    ''' <summary>
    '''     Gets or sets the width of the drill in feet.
    ''' </summary>
    Public Property DrillWidth As Single

    ''' <summary>
    '''     Gets or sets the height of the drill in feet.
    ''' </summary>
    Public Property DrillHeight As Single

    ''' <summary>
    '''     Gets or sets the distance of the drill from the pivot plane in feet.
    ''' </summary>
    Public Property DrillPivotPlaneDistance As Single

    ''' <summary>
    ''' Read in SetupItems when ring id labels are added to the inherited _text list. Labels are
    ''' placed only during setup, so a change rebuilds.
    ''' </summary>
    Private _showRingIdSettings As TableSortOptions.RingNamePositionFilter

    ''' <summary>
    '''     Gets or sets where to display the ring id.
    ''' </summary>
    Public Property ShowRingIdSettings As TableSortOptions.RingNamePositionFilter
        Get
            Return _showRingIdSettings
        End Get
        Set
            ' Unchanged values skip the rebuild, which would otherwise redo every ring's geometry
            ' for nothing.
            If Value <> _showRingIdSettings Then
                _showRingIdSettings = Value
                SetupRings()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Passed to SequentialNamingConvention to choose numeric pivot names. Names are stored in
    ''' _namesInOrder during setup, hence the rebuild on change.
    ''' </summary>
    Private _useNumericPivotAutomaticNames As Boolean

    ''' <summary>
    '''     Gets or sets what type of automatic names to show for the pivot name.
    ''' </summary>
    Public Property UseNumericPivotAutomaticNames As Boolean
        Get
            Return _useNumericPivotAutomaticNames
        End Get
        Set
            If _useNumericPivotAutomaticNames <> value Then
                _useNumericPivotAutomaticNames = value
                SetupRings()
            End If
        End Set
    End Property

    ''' <summary>
    '''     Gets the current selected segment
    ''' </summary>
    Public ReadOnly Property SelectedSegment As LineSegmentF
        Get
            Return _selectedSegment
        End Get
    End Property

    ''' <summary>
    '''     Gets or sets the value determining whether to show the holes being intersected by the rings.
    ''' </summary>
    Public Property ShowHoleIntersections As Boolean

    ''' <summary>
    '''     Gets or sets the value determining whether to show the collars of the holes.
    ''' </summary>
    Public Property ShowHoleCollars As Boolean

    ''' <summary>
    '''     Gets or sets the color of the collars.
    ''' </summary>
    Public Property HoleCollarColor As Color

    ''' <summary>
    '''     Gets or sets whether the toes of the hole will be drawn.
    ''' </summary>
    Public Property ShowHoleToes As Boolean

    ''' <summary>
    '''     Gets or sets the color of the toes of the holes.
    ''' </summary>
    Public Property HoleToeColor As Color

    Private _rings As IEnumerable(Of RingEntity)

    ''' <summary>
    '''     Gets or sets the rings to be rendered.
    ''' </summary>
    Public Property Rings As IEnumerable(Of RingEntity)
        Get
            Return _rings
        End Get
        Set
            ' The comparison is by reference. Mutating the same collection in place does not
            ' rebuild; call SetupRings or assign a new sequence.
            If _rings IsNot Value Then
                _rings = Value
                SetupRings()
            End If
        End Set
    End Property


    ''' <summary>
    ''' the explosive icons mapping file
    ''' </summary>
    Public Property ExplosiveIconSettings As IconMappingSettings

    ''' <summary>
    ''' Created by InitializeDimension. It stays Nothing until that method is called with at least
    ''' one ring, and Render skips dimensions while it is Nothing.
    ''' </summary>
    Private _dimensionCalculator As PlanViewDimension

    ''' <summary>
    '''     Gets the dimension calculator used for this rendering.
    ''' </summary>
    Public ReadOnly Property DimensionCalculator As PlanViewDimension
        Get
            Return _dimensionCalculator
        End Get
    End Property

    ''' <summary>
    ''' the calculator used to get the  dimension
    ''' </summary>
    ''' <param name="linesource"></param>
    ''' <param name="offset"></param>
    ''' <param name="withDimension"></param>
    ''' <param name="measureRefereceLine"></param>
    Public Sub InitializeDimension(linesource As PlanViewDimension.eDimensionSource, offset As Double, withDimension As PlanViewDimension.eHolesWithDimension, measureRefereceLine As PlanViewDimension.eDimensionMeasurementFromReferenceLine)
        ' Without rings no calculator is made, and any calculator from an earlier call is left in
        ' place.
        If _rings Is Nothing Then
            Return
        End If

        If _rings.Count <= 0 Then
            Return
        End If

        ' The calculator is bound to the rings current at this call. Assigning new Rings later
        ' does not rebuild it.
        _dimensionCalculator = New PlanViewDimension(_rings)
        _dimensionCalculator.Source = linesource
        _dimensionCalculator.DimensionElevationOffset = offset
        _dimensionCalculator.WithDimension = withDimension
        _dimensionCalculator.MeasurementFromReferenceLine = measureRefereceLine
    End Sub

    ''' <summary>
    ''' Render draws dimensions only when this flag is set, a calculator exists and the calculator
    ''' reports HasDimension.
    ''' </summary>
    Private _showDimensions As Boolean

    Public WriteOnly Property ShowDimensions As Boolean
        Set
            If _showDimensions <> Value Then
                _showDimensions = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Passed to RenderDimension as the text threshold. A dimension whose 3D length reaches this
    ''' value, within 1e-5, shows its measurement.
    ''' </summary>
    Private _dimensionTextMinimumLength As Double

    ''' <summary>
    '''     minimum length to show measurement
    ''' </summary>
    ''' <returns></returns>
    Public WriteOnly Property DimensionTextMinimumLength As Double
        Set
            If _dimensionTextMinimumLength <> Value Then
                _dimensionTextMinimumLength = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Passed to RenderDimension as the line threshold, compared the same way as the text
    ''' threshold.
    ''' </summary>
    Private _dimensionLineMinimumLength As Double

    ''' <summary>
    '''     minimum length to draw lines
    ''' </summary>
    ''' <returns></returns>
    Public WriteOnly Property DimensionLineMinimumLength As Double
        Set
            If _dimensionLineMinimumLength <> Value Then
                _dimensionLineMinimumLength = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' SetupRings projects this path's points into _referenceLinePoints. Pivot offset distances are
    ''' measured from the same path, and its report style can supply the drawing pen.
    ''' </summary>
    Private _referenceLine As AegisPath

    ''' <summary>
    '''     Gets or sets the reference line.
    ''' </summary>
    Public Property ReferenceLine As AegisPath
        Get
            Return _referenceLine
        End Get
        Set
            If _referenceLine IsNot Value Then
                _referenceLine = Value
                SetupRings()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Paths pooled by CenterOfReferenceLines. It starts as an empty list created in the
    ''' constructor.
    ''' </summary>
    Private _referenceLinesUsedToCalculateCenter As List(Of AegisPath)

    ''' <summary>
    '''     Gets or sets the list of reference lines used to calculate the center of the section.
    ''' </summary>
    Public Property ReferenceLinesUsedToCalculateCenter As List(Of AegisPath)
        Get
            Return _referenceLinesUsedToCalculateCenter
        End Get
        Set
            _referenceLinesUsedToCalculateCenter = Value
            ' Clearing the cache makes the next read recompute the centroid from the new list.
            _referenceCenter = Nothing
        End Set
    End Property

    ''' <summary>
    '''     Gets or sets the selected ring.
    ''' </summary>
    Public Property SelectedRing As RingEntity
        Get
            ' Returns Nothing when the selected segment's tag is not a RingEntity.
            Return TryCast(_selectedSegment.Tag, RingEntity)
        End Get
        Set
            ' The matching marker segment is stored instead of the ring. A ring without a marker
            ' in _segments (not among Rings, or its plane parallel to the view) maps to the null
            ' segment.
            _selectedSegment = RingToSegment(Value)
        End Set
    End Property

    Private _selectedHoles As IList(Of Hole)

    ''' <summary>
    '''     Gets or sets the selected holes.
    ''' </summary>
    Public Property SelectedHoles As IList(Of Hole)
        Get
            Return _selectedHoles
        End Get
        Set
            ' The selection list is rebuilt from the existing crossings, so SetupRings must
            ' already have run. Each crossing of a selected hole adds one entry, so a hole that
            ' crosses the plane twice is highlighted twice.
            _selectedHoles = Value
            _holeIntersectionsToSelect.Clear()
            For Each hic In _holeIntersections
                ' Assigning Nothing only empties the highlight list.
                If _selectedHoles IsNot Nothing AndAlso _selectedHoles.Contains(hic.Hole) Then
                    _holeIntersectionsToSelect.Add(New Tuple(Of PointF, Single)(hic.Point, CSng(hic.Hole.Radius)))
                End If
            Next
        End Set
    End Property

    ''' <summary>
    '''     Gets or sets the hot ring.
    ''' </summary>
    Public Property HotRing As RingEntity
        Get
            Return TryCast(_hotSegment.Tag, RingEntity)
        End Get
        Set
            ' Same lookup as SelectedRing. Render highlights the hot segment separately unless it
            ' is also the selected one.
            _hotSegment = RingToSegment(Value)
        End Set
    End Property

    ''' <summary>
    ''' Linear search comparing each segment's tag to the ring by reference. It returns
    ''' LineSegmentF.NullSegment when no segment carries that ring; HighlightSegments and the
    ''' drill-box code treat that as nothing to draw.
    ''' </summary>
    Private Function RingToSegment(ring As Object) As LineSegmentF
        For Each segmentTuple In _segments
            Dim seg = segmentTuple.Item1
            If seg.Tag Is ring Then
                Return segmentTuple.Item1
            End If
        Next
        Return LineSegmentF.NullSegment
    End Function

    ''' <summary>
    ''' Passed to the burden overlay's Update on each Render together with the burden and the
    ''' selected segment.
    ''' </summary>
    Public Property DraggingRing As Boolean

#End Region

    ''' <summary>
    ''' Gathers the holes that a ring contributes: its own holes followed by its slot's holes. They
    ''' go into a new list, so callers never alter the ring's collections. A missing ring, inner
    ''' ring or hole list gives an empty list.
    ''' </summary>
    Private Function GetItems(ring As RingEntity) As List(Of Hole)
        If ring Is Nothing OrElse ring.Ring Is Nothing OrElse ring.Ring.Holes Is Nothing Then
            Return New List(Of Hole)
        End If
        Dim allholes As New List(Of Hole)(ring.Ring.Holes)
        If ring.Ring.Slot IsNot Nothing Then
            allholes.AddRange(ring.Ring.Slot.Holes)
        End If

        Return allholes
    End Function


    ''' <summary>
    ''' Builds the slot outline as seen in the view plane. Returns Nothing when there is no slot
    ''' boundary or no plane, when no slot hole crosses the plane, or when the slot is turned too
    ''' far from the plane.
    ''' </summary>
    Private Function ComputeSlotOutline(ring As RingEntity, drillPlane As CoordinatePlane3) As PathF
        If ring IsNot Nothing AndAlso ring.Ring IsNot Nothing AndAlso ring.Ring.Slot IsNot Nothing AndAlso ring.Ring.Slot.Boundary IsNot Nothing Then
            If drillPlane Is Nothing Then
                Return Nothing
            End If
            Dim slot = ring.Ring.Slot
            ' Boundary points are 2D in the slot's own frame. The inverse XZ transform lifts each
            ' into world space, taking the 2D Y as the slot's Z and fixing Y at 0.
            Dim slotTransform = slot.Coordinates.getInverseXZTransform()
            Dim outlinePoints = New List(Of PointF)()

            Dim drillerLine = New Line(drillPlane, slot.Coordinates)

            For Each p In slot.Boundary.Points
                Dim p3 = (New Point3(p.X, 0.0, p.Y)).transform(slotTransform)
                ' Each corner is pushed along the slot normal until it meets the view plane. The
                ' outline is therefore the boundary projected along the slot's axis, not straight
                ' onto the view.
                Dim L = New Line(p3, slot.Coordinates.normal)
                outlinePoints.Add(To2d(Intersections.LineIntersectionPoint(drillPlane, L)))
            Next

            ' The outline is kept only if at least one slot hole actually crosses the view plane;
            ' the first crossing found ends the search.
            Dim foundIntersection = False
            For Each hole In slot.Holes
                Dim points = Intersections.PolylineIntersectionPoints(drillPlane, hole.Polyline)
                If points.Count > 0 Then
                    foundIntersection = True
                    Exit For
                End If
            Next

            ' For unit normals, a cosine above 0.5 keeps slots whose normal is within 60 degrees
            ' of the plane normal. At 70 degrees the cosine is about 0.34 and the outline is
            ' dropped; projection along the normal stretches the outline by 1/cos.
            If foundIntersection AndAlso Abs(slot.Coordinates.normal.dotProduct(drillPlane.normal)) > 0.5 Then
                Return New PathF(outlinePoints)
            End If

            Return Nothing
        End If

        Return Nothing
    End Function


    ''' <summary>
    ''' Draws the slot seen side-on: a rectangle as long as the shortest slot hole and as tall as
    ''' the boundary's Y extent, anchored at the first hole's collar. Returns Nothing when there is
    ''' no slot boundary, no plane or no slot holes.
    ''' </summary>
    Private Function ComputeDrillOutlineLongitudinal(ring As RingEntity, drillPlane As CoordinatePlane3) As PathF
        If ring IsNot Nothing AndAlso ring.Ring IsNot Nothing AndAlso ring.Ring.Slot IsNot Nothing AndAlso ring.Ring.Slot.Boundary IsNot Nothing Then
            If drillPlane Is Nothing Then
                Return Nothing
            End If
            Dim slot = ring.Ring.Slot
            If slot.Holes Is Nothing OrElse slot.Holes.Count = 0 Then
                Return Nothing
            End If
            ' The shortest slot hole sets the rectangle's length.
            Dim shortestLength As Double = Double.MaxValue
            For Each hole In slot.Holes
                shortestLength = Min(shortestLength, hole.length)
            Next

            Dim minY As Double = Double.MaxValue
            Dim maxY As Double = Double.MinValue
            Dim minX As Double = Double.MaxValue
            Dim maxX As Double = Double.MinValue
            For Each pt In slot.Boundary.Points
                minX = Min(minX, pt.X)
                maxX = Max(maxX, pt.X)
                minY = Min(minY, pt.Y)
                maxY = Max(maxY, pt.Y)
            Next
            ' Extents in the slot frame. The Y range becomes the rectangle's height, and the X
            ' range decides how close the view plane must be to show the slot.
            Dim height = maxY - minY
            Dim xExtent = maxX - minX

            ' if we are too far from the slot, then don't draw it.
            If drillPlane.distanceTo(ring.ReferencePoint) > xExtent / 2.0 Then
                ' For example, with a boundary 4 units wide in X, a view plane more than 2 units
                ' from the ring's reference point shows no slot.
                Return Nothing
            Else
                Dim firstHole = slot.Holes.First()
                ' This vector points from toe to collar, so subtracting it walks from the collar
                ' toward the toe.
                Dim direction = (firstHole.Collar - firstHole.Toe).norm()
                ' Vector3.Up crossed with the plane normal gives a horizontal unit vector. The
                ' collar corner moves half the height along it, so the rectangle straddles the
                ' collar.
                Dim up = Vector3.Up.crossProduct(drillPlane.normal).norm()
                Dim collar = firstHole.Collar + 1 / 2.0 * height * up
                Dim b1 = collar - shortestLength * direction
                Dim b2 = b1 - height * up
                ' The corners collar, b1, b2 and b2 plus the length walk round the rectangle in
                ' order; the outline drawing closes it as a polygon.
                Return New PathF(New PointF() {To2d(collar), To2d(b1), To2d(b2), To2d(b2 + shortestLength * direction)})
            End If
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Adds one ring's holes to the shared lists and, when the ring plane cuts the view plane,
    ''' builds the ring's marker segment, status, bounds and id label. The bound arguments arrive
    ''' set to the projection of the ring's reference point on pivotLine, and are widened only
    ''' inside this method.
    ''' </summary>
    Private Sub SetupItems(drillPlane As CoordinatePlane3, ring As RingEntity, items As List(Of Hole), pivotLine As Line, projectionComponentLowerBound As Double, projectionComponentUpperBound As Double)
        ' Fixed mode gives every marker the same length, centred on the reference point. Otherwise
        ' the marker spans all hole collars and toes projected onto the pivot line.
        Dim threeDRingMarkerLine As Boolean = RendererDisplaySettings.RingMarkerLineSettings.MarkerLineType = RingMarkerLineDisplaySettings.FixedRingMarkerWidthType.Fixed
        Dim fixedThreeDMarkerLineLength As Single = RendererDisplaySettings.RingMarkerLineSettings.FixedRingMarkerLineLength

        For Each hole In items
            ' Collar and toe markers are kept for every hole, whether or not it crosses the view
            ' plane.
            _holeCollars.Add(New HoleContainer(hole, To2d(hole.Collar), hole.GetChargeClosestToCollar()))
            _holeToes.Add(New HoleContainer(hole, To2d(hole.Toe), hole.GetChargeClosestToToe()))

            If pivotLine IsNot Nothing Then
                ' A projection component is a signed position along pivotLine. The minimum and
                ' maximum over all collars and toes give the marker's extent.
                Dim proj1 As Double = pivotLine.getProjectionComponentOf(hole.Collar)
                Dim proj2 As Double = pivotLine.getProjectionComponentOf(hole.Toe)

                If Not threeDRingMarkerLine Then
                    projectionComponentLowerBound = Min(projectionComponentLowerBound, Min(proj1, proj2))

                    projectionComponentUpperBound = Max(projectionComponentUpperBound, Max(proj1, proj2))
                End If
            End If

            ' A hole's polyline can cross the plane several times. Each crossing gets its own
            ' container, with the charge at that point.
            Dim p = Intersections.PolylineIntersectionPoints(drillPlane, hole.Polyline)
            For Each point As Point3 In p
                Dim holeAtIntersection As Charge = hole.GetChargeAtPoint(point, False)
                Dim ppp = To2d(point)
                For Each charge In hole.Charges
                    If Plane3.testPoint(charge.collar, drillPlane) Xor Plane3.testPoint(charge.toe, _plane) Then
                        Exit For
                    End If
                Next

                ' The same crossings go into two lists: _holeIntersections feeds markers and
                ' selection, and _holeIntersectionsToRender feeds labels.
                _holeIntersections.Add(New HoleContainer(hole, ppp, holeAtIntersection))
                _holeIntersectionsToRender.Add(New HoleContainer(hole, ppp, holeAtIntersection))
                If _selectedHoles IsNot Nothing AndAlso _selectedHoles.Contains(hole) Then
                    _holeIntersectionsToSelect.Add(New Tuple(Of PointF, Single)(ppp, CSng(hole.Radius)))
                End If
            Next

            ' The whole hole line in plane coordinates. It widens the inherited extents _xMin to
            ' _yMax and is kept so holes can be drawn as thick lines.
            Dim segment = New LineSegmentF(To2d(hole.Collar), To2d(hole.Toe))
            _xMin = Min(_xMin, Min(segment.P1.X, segment.P2.X))
            _xMax = Max(_xMax, Max(segment.P1.X, segment.P2.X))
            _yMin = Min(_yMin, Min(segment.P1.Y, segment.P2.Y))
            _yMax = Max(_yMax, Max(segment.P1.Y, segment.P2.Y))
            _holeLinesToSelect.Add(New Tuple(Of LineSegmentF, Hole)(segment, hole))
        Next

        If pivotLine IsNot Nothing Then
            If Not threeDRingMarkerLine Then

                ' Spans under one unit are widened so the marker stays visible. The lower bound is
                ' computed from the already raised upper bound, so bounds 0 and 0 become upper 1
                ' and lower -0.5.
                If (projectionComponentUpperBound - projectionComponentLowerBound) < 1.0 Then
                    projectionComponentUpperBound = 0.5 * (projectionComponentLowerBound + projectionComponentUpperBound + 2)
                    projectionComponentLowerBound = 0.5 * (projectionComponentLowerBound + projectionComponentUpperBound - 2)
                End If

            Else
                ' On entry the bounds still equal the reference point's projection, because fixed
                ' mode skips the hole loop. For example, a projection of 10 with a fixed length of
                ' 6 gives bounds 7 and 13.
                Dim projectionComponentCenter As Double = 0.5 * (projectionComponentLowerBound + projectionComponentUpperBound)
                Dim projectionComponentHalfLength As Single = fixedThreeDMarkerLineLength / 2.0F
                projectionComponentUpperBound = projectionComponentCenter + projectionComponentHalfLength
                projectionComponentLowerBound = projectionComponentCenter - projectionComponentHalfLength
            End If

            Dim p1 As Point3 = pivotLine.getPointAt(projectionComponentUpperBound)
            Dim p2 As Point3 = pivotLine.getPointAt(projectionComponentLowerBound)
            ' The segment's P1 is the lower end and P2 the upper end, while p1 and p2 above hold
            ' the upper and lower 3D points respectively. The label placement below depends on
            ' this.
            Dim s = New LineSegmentF(To2d(pivotLine.getPointAt(projectionComponentLowerBound)), To2d(pivotLine.getPointAt(projectionComponentUpperBound)))
            s.Tag = ring
            ' Surveyed outranks Edited: a ring edited by hand that also has surveyed holes is
            ' styled as surveyed.
            Dim state As RingStatus = RingStatus.Automatic
            If ring.EditState <> RingEntity.EditStates.Unedited Then
                state = RingStatus.Edited
            End If
            If ring.ContainsSurveyedHoles Then
                state = RingStatus.Surveyed
            End If
            _segments.Add(New Tuple(Of LineSegmentF, RingStatus)(s, state))

            ' The bounds grow over every ring's marker ends, and RingMarkersCenterPoint takes
            ' their center.
            If _segmentsBounds Is Nothing Then
                _segmentsBounds = New AxisAlignedBoundingBoxF()
            End If
            _segmentsBounds.Update(s.P1)
            _segmentsBounds.Update(s.P2)


            If (ShowRingIdSettings <> TableSortOptions.RingNamePositionFilter.NotShown) Then
                ' Turns off the inherited transparent text background whenever ring ids are shown.
                Me.TextBackgroundTransparent = False

                Dim textPosition As Point3 = New Point3(0, 0, 0)
                ' Left places the id one unit beyond the lower end, Right one unit beyond the
                ' upper end, and Center at the midpoint.
                If (ShowRingIdSettings = TableSortOptions.RingNamePositionFilter.Left) Then
                    textPosition = p2 + (p2 - p1).norm()
                ElseIf (ShowRingIdSettings = TableSortOptions.RingNamePositionFilter.Right) Then
                    textPosition = p1 + (p1 - p2).norm()
                ElseIf (ShowRingIdSettings = TableSortOptions.RingNamePositionFilter.Center) Then
                    textPosition = New Point3((p1.x + p2.x) / 2.0, (p1.y + p2.y) / 2.0, (p1.z + p2.z) / 2.0)
                Else
                    ' Any other setting alternates by the ring's index in its ring set. Even
                    ' indices go past the upper end and odd ones past the lower end, so
                    ' neighbouring labels fall on opposite sides.
                    If (ring.RingSet.RingEntities.IndexOf(ring) Mod 2 = 0) Then
                        textPosition = p1 + (p1 - p2).norm()
                    Else
                        textPosition = p2 + (p2 - p1).norm()
                    End If
                End If

                ' Only the position and text are stored here; the inherited _text list is what
                ' gets drawn.
                _text.Add(New Tuple(Of PointF, String)(To2d(textPosition), ring.Id))
            End If

        End If
    End Sub

    ''' <summary>
    ''' Handles one ring during SetupRings: marker and holes through SetupItems, then pivot points
    ''' and names, then the slot outline and slot pivots. A ring with no inner ring or plane
    ''' contributes nothing at all.
    ''' </summary>
    Private Sub SetupRing(ring As RingEntity, ByRef pivotLines As Dictionary(Of RingEntity, Line))
        If ring.Ring Is Nothing OrElse ring.Ring.plane Is Nothing Then
            Return
        End If

        Dim pivotLine As Line = Nothing
        ' A ring plane parallel to the view has no line of intersection. Such a ring gets no
        ' marker, but its holes, pivots and slot are still added.
        If Not ring.Ring.plane.IsParallelTo(_plane) Then
            pivotLine = New Line(_plane, ring.Ring.plane)
        End If

        Dim projectionComponentLowerBound, projectionComponentUpperBound As Double

        ' The bounds start as an empty interval so that the first Min and Max calls take real
        ' values.
        projectionComponentLowerBound = Double.PositiveInfinity
        projectionComponentUpperBound = Double.NegativeInfinity

        If pivotLine IsNot Nothing Then
            projectionComponentLowerBound = pivotLine.getProjectionComponentOf(ring.ReferencePoint)
            projectionComponentUpperBound = projectionComponentLowerBound
            ' The pivot line is recorded per ring in the caller's dictionary.
            pivotLines(ring) = pivotLine
        End If
        Dim items As List(Of Hole) = GetItems(ring)

        SetupItems(_plane, ring, items, pivotLine, projectionComponentLowerBound, projectionComponentUpperBound)

        ' A new naming sequence per ring, so each ring's pivots are named from the start. The
        ' sequence counts up to the ring's pivot count and can be reversed or numeric.
        Dim automaticNaming As New SequentialNamingConvention(String.Empty, String.Empty, UseNumericPivotAutomaticNames, 1, 1, _showPivotAutomaticNamesReversed, SequentialNamingConvention.RingNamingOriginPosition.Left, RingEntityCalculations.GetPivotCount(ring))
        Dim sortedPivotPoints As List(Of Point3) = RingEntityAccessors.GetSortedPivotPoints(ring, False, False)
        ' The 3D pivots are kept in the same sorted order as the 2D ones, so Render can measure
        ' offsets and look up names from them.
        _pivotPoints3.AddRange(sortedPivotPoints)

        For Each pivotPoint In sortedPivotPoints
            Dim ppp As PointF = To2d(pivotPoint)
            _pivotPoints.Add(ppp)
            ' Names are keyed by exact 2D position. A pivot landing on a point an earlier ring
            ' already named keeps that first name, and GetNextName is not called for it, so the
            ' next pivot takes the name this one would have had.
            If Not _namesInOrder.ContainsKey(ppp) Then
                _namesInOrder(ppp) = automaticNaming.GetNextName()
            End If
        Next

        If ring.Ring.Slot Is Nothing Then
            Return
        End If

        Dim slotPath As PathF = Nothing
        ' Plan and LongSection choose between the projected outline and the side-on rectangle;
        ' None leaves slotPath as Nothing.
        If SlotOutlineType = DrillOutlineType.Plan Then
            slotPath = ComputeSlotOutline(ring, _plane)
        ElseIf SlotOutlineType = DrillOutlineType.LongSection Then
            slotPath = ComputeDrillOutlineLongitudinal(ring, _plane)
        End If

        If slotPath IsNot Nothing Then
            _slotOutlines.Add(slotPath)
        End If

        ' Slot pivots are kept both in 2D for drawing and in 3D.
        For Each pt In ring.Ring.Slot.PivotPoints
            Me._slotPivots.Add(To2d(pt))
            Me._slotPivots3.Add(pt)
        Next
    End Sub

    ''' <summary>
    '''     Rebuilds all of the geometry that is rendered for the rings.
    ''' </summary>
    Public Sub SetupRings()
        ' Every list is replaced or cleared first, so geometry from the previous rings is dropped
        ' before the new rings are walked.
        _segments = New List(Of Tuple(Of LineSegmentF, RingStatus))()
        _holeIntersections = New List(Of HoleContainer)()
        _holeIntersectionsToRender = New List(Of HoleContainer)()
        _holeCollars = New List(Of HoleContainer)()
        _holeToes = New List(Of HoleContainer)()
        _pivotPoints = New List(Of PointF)()
        _pivotPoints3 = New List(Of Point3)()
        _slotPivots = New List(Of PointF)()
        _slotPivots3 = New List(Of Point3)()
        _namesInOrder = New Dictionary(Of PointF, String)()
        _text.Clear()
        ' Cleared in place because the constructor creates it once. SetupItems refills it from
        ' _selectedHoles as holes are walked, so the selection survives a rebuild.
        _holeIntersectionsToSelect.Clear()
        _holeLinesToSelect = New List(Of Tuple(Of LineSegmentF, Hole))()
        _slotOutlines = New List(Of PathF)()

        ' Caches derived from the old geometry are dropped; both centers are recomputed lazily on
        ' their next read.
        _ringCenter = Nothing
        _segmentsBounds = Nothing
        _referenceCenter = Nothing
        _burdenCircleOverlay = Nothing

        _referenceLinePoints = New List(Of PointF)()
        ' The reference line is projected only here, so changing its points in place needs another
        ' SetupRings.
        If _referenceLine IsNot Nothing Then
            For Each pt In _referenceLine.points
                _referenceLinePoints.Add(To2d(pt))
            Next
        End If

        If _rings Is Nothing Then
            Return
        End If

        Dim pivotLines As New Dictionary(Of RingEntity, Line)()
        ' Each ring is fetched by position, so the sequence must be able to enumerate more than
        ' once. SetupRing dereferences each ring immediately, so the sequence must not contain
        ' Nothing.
        For i As Integer = 0 To _rings.Count() - 1
            SetupRing(_rings.ElementAtOrDefault(i), pivotLines)
        Next

        ' The overlay is built from the finished marker lines, after every ring has been set up.
        _burdenCircleOverlay = New BurdenCircleOverlay(ReturnLines(_segments))
        _burdenCircleOverlay.DisplaySettings = RendererDisplaySettings.BurdenCircleOverlayDisplaySettings
    End Sub

    ''' <summary>
    '''     Gets the ring whose marker is nearest to the given screen coordinates.
    ''' </summary>
    Public Function GetRingNearest(x As Integer, y As Integer) As RingEntity
        ' The mouse position is converted into plane coordinates so that distances compare in
        ' model units.
        Dim modelPoint As PointF = screenTo2DModel(x, y)
        Dim closestDistance As Single = Single.PositiveInfinity
        Dim closestSegment As LineSegmentF = LineSegmentF.NullSegment
        For Each segmentTuple In _segments
            Dim distance As Single = segmentTuple.Item1.distanceTo(modelPoint)
            If distance < closestDistance Then
                ' The running minimum always moves, but a segment is recorded only within 1 model
                ' unit. Distances 1.5 then 0.8 pick the second ring; distances 0.4 then 2 pick the
                ' first; if the nearest marker is beyond 1, Nothing is returned.
                If distance < 1.0 Then
                    closestSegment = segmentTuple.Item1
                End If
                closestDistance = distance
            End If
        Next
        Return TryCast(closestSegment.Tag, RingEntity)
    End Function

    ''' <summary>
    ''' Draws every container with one shared pen; a missing graphics, a missing matrix or an empty
    ''' list draws nothing.
    ''' </summary>
    Private Sub DrawHoleMarkers(g As Graphics, m As Drawing2D.Matrix, holes As List(Of HoleContainer), markerColor As Color)
        If g IsNot Nothing AndAlso m IsNot Nothing AndAlso holes IsNot Nothing AndAlso holes.Count <> 0 Then
            Using markerPen As New Pen(markerColor)
                For Each holecontainer In holes
                    DrawHoleMarker(g, holecontainer, markerPen, m)
                Next
            End Using
        End If
    End Sub

    Private Sub DrawHoleMarker(g As Graphics, holecontainer As HoleContainer, markerPen As Pen, m As Drawing2D.Matrix)
        Dim coords = New PointF() {holecontainer.Point}
        Dim markedHole As Hole = holecontainer.Hole
        ' The radius goes through TransformVectors, which ignores translation, and its X becomes
        ' the on-screen radius with MinimumHoleSize as a floor. For example, radius 0.05 at 40
        ' screen units per model unit is 2, raised to 3 when MinimumHoleSize is 3.
        Dim xCoords = New PointF() {New PointF(CSng(holecontainer.Hole.Radius), CSng(holecontainer.Hole.Radius))}
        m.TransformPoints(coords)
        m.TransformVectors(xCoords)
        Dim radius As Single = CSng(Max(MinimumHoleSize, xCoords(0).X))
        DrawHoleSymbol(g, markerPen, holecontainer, coords(0), radius)
        ' The timing text is built for every hole but drawn only when a delay type is chosen, at
        ' TimingTextOffset from the marker center.
        Dim timings As String = markedHole.GetTimingsString(DelayRoundingProvider, ShowDelayType)
        If ShowDelayType <> TableSortOptions.RingDelayTypeFilter.NotShown Then
            Using timingBrush As New SolidBrush(TimingTextFontColor)
                g.DrawString(timings, TimingTextFont, timingBrush, coords(0).X + TimingTextOffset.X, coords(0).Y + TimingTextOffset.Y)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Chooses filled or outlined, circle or icon, for one hole. It fills in the first explosive
    ''' colour found among its charges when UseExplosiveColorOnHoles is on and such a colour exists;
    ''' otherwise it outlines with the pen.
    ''' </summary>
    Private Sub DrawHoleSymbol(g As Graphics, markerPen As Pen, holecontainer As HoleContainer, center As PointF, radius As Single)
        Dim explosiveColor As Color = Nothing
        Dim markedHole As Hole = holecontainer.Hole
        Dim diameter As Single = radius * 2
        For Each holeCharge In markedHole.Charges
            If holeCharge.Explosive IsNot Nothing Then
                ' Comparing a Color with Nothing tests for the default Color, so the first charge
                ' with an explosive sets the colour and later charges are ignored.
                If explosiveColor = Nothing Then
                    explosiveColor = holeCharge.Explosive.Color
                End If
            End If
        Next

        ' The icon follows the charge at the drawn point, while the colour follows the first
        ' explosive in the hole, so the two can come from different charges.
        Dim holeIcon As SVGStamp = holecontainer.GetHoleIcon(ExplosiveIconSettings)
        If UseExplosiveColorOnHoles AndAlso explosiveColor <> Nothing Then
            ' Opacity is a 0 to 100 percentage, clamped and mapped to alpha: 40 gives 102. At
            ' exactly 100 the explosive colour's own alpha is kept.
            If ExplosiveOpacity <> 100.0 Then
                explosiveColor = Color.FromArgb(CInt(255.0 * (UUBase.Extensions.DoubleExtensions.Clamp(ExplosiveOpacity, 0.0, 100.0) / 100.0)), explosiveColor)
            End If

            If HoleMarkerDisplayType = HoleMarkerType.Circles Then
                FillHoleMarker(g, explosiveColor, center.X, center.Y, radius)
            ElseIf HoleMarkerDisplayType = HoleMarkerType.ExplosiveIcons AndAlso holeIcon IsNot Nothing Then
                holeIcon.Draw(g, center, explosiveColor, diameter)
            End If
        Else
            If HoleMarkerDisplayType = HoleMarkerType.Circles Then
                DrawRingMarker(g, markerPen, center.X, center.Y, radius)
            ElseIf HoleMarkerDisplayType = HoleMarkerType.ExplosiveIcons AndAlso holeIcon IsNot Nothing Then
                holeIcon.Draw(g, center, markerPen.Color, diameter)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Redraw portion of slicing rings
    ''' </summary>
    ''' <param name="g"></param>
    Private Sub SurveyedSlicedHoles(g As Graphics, m As Drawing2D.Matrix, holes As List(Of HoleContainer))
        ' Draws the plane crossings. A loaded crossing, one with a charge, is filled in
        ' SlicedHoleColor; an empty one is outlined; in icon mode the icon is tinted with the same
        ' colour.
        If g Is Nothing OrElse m Is Nothing OrElse holes Is Nothing OrElse holes.Count = 0 Then
            Return
        End If

        Using surveyedBrush As New SolidBrush(SlicedHoleColor)
            Using surveyedPen = New Pen(SlicedHoleColor)

                For Each holecontainer In holes
                    Dim segPoint = New PointF() {holecontainer.Point}
                    Dim xPoint = New PointF() {New PointF(CSng(holecontainer.Hole.Radius), CSng(holecontainer.Hole.Radius))}
                    m.TransformPoints(segPoint)
                    m.TransformVectors(xPoint)

                    ' Same screen radius rule as DrawHoleMarker: the transformed radius, floored
                    ' at MinimumHoleSize.
                    Dim radius = CSng(Max(MinimumHoleSize, xPoint(0).X))

                    Dim diameter = radius * 2

                    Dim holeIcon As SVGStamp = holecontainer.GetHoleIcon(ExplosiveIconSettings)
                    If holecontainer.Loaded Then
                        If HoleMarkerDisplayType = HoleMarkerType.Circles Then
                            g.FillEllipse(surveyedBrush, segPoint(0).X - radius, segPoint(0).Y - radius, 2 * radius, 2 * radius)
                        ElseIf HoleMarkerDisplayType = HoleMarkerType.ExplosiveIcons AndAlso holeIcon IsNot Nothing Then
                            holeIcon.Draw(g, segPoint(0), surveyedBrush.Color, diameter)
                        End If
                    Else
                        If HoleMarkerDisplayType = HoleMarkerType.Circles Then
                            DrawRingMarker(g, surveyedPen, segPoint(0).X, segPoint(0).Y, radius)
                        ElseIf HoleMarkerDisplayType = HoleMarkerType.ExplosiveIcons AndAlso holeIcon IsNot Nothing Then
                            holeIcon.Draw(g, segPoint(0), surveyedPen.Color, diameter)
                        End If
                    End If
                Next
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Draws the reference lines for this view manager.
    ''' </summary>
    ''' <param name="g"></param>
    Private Sub DrawReferenceLines(g As Graphics, m As Drawing2D.Matrix)
        If g Is Nothing OrElse m Is Nothing Then
            Return
        End If
        Dim referencePen As Pen
        ' With UsePathReportStyle the pen comes from the reference line's own report style;
        ' otherwise the renderer-wide colour, thickness and dash style apply.
        If UsePathReportStyle Then
            referencePen = New Pen(ReferenceLine.ReportStyle.Color, ReferenceLine.ReportStyle.Thickness)
            referencePen.DashStyle = ReferenceLine.ReportStyle.DashStyle
        Else
            referencePen = New Pen(ReferenceLineColor, ReferenceLineThickness)
            referencePen.DashStyle = ReferenceLineStyle
        End If
        Using (referencePen)
            ' The points are copied into an array so TransformPoints converts them without
            ' touching the cached model points. Graphics.DrawLines expects at least two points.
            Dim coords = _referenceLinePoints.ToArray()
            m.TransformPoints(coords)
            g.DrawLines(referencePen, coords)
        End Using
    End Sub

    ''' <summary>
    ''' Draws the holes as lines with the width of the hole.
    ''' </summary>
    ''' <param name="g"></param>
    Private Sub RenderDrillOutlines(g As Graphics, m As Drawing2D.Matrix)
        ' Draws each hole as a dark grey line as wide as its diameter, in model units. The model
        ' matrix is multiplied onto the graphics transform, and the saved transform is restored
        ' afterwards.
        Dim transform As Drawing2D.Matrix
        If g Is Nothing OrElse m Is Nothing Then
            Return
        End If

        transform = g.Transform
        g.MultiplyTransform(m)

        For Each holecontainer In _holeLinesToSelect
            Dim drillPen As Pen = New Pen(Color.DarkGray, CSng(2 * holecontainer.Item2.Radius))

            Using drillPen
                g.DrawSafeLine(drillPen, holecontainer.Item1.P1, holecontainer.Item1.P2)
            End Using
        Next
        g.Transform = transform
    End Sub

    Private Sub SurveyedSlotOutlines(g As Graphics, m As Drawing2D.Matrix, slotOutlines As List(Of PathF), outlineColor As Color)
        If g Is Nothing OrElse m Is Nothing OrElse slotOutlines Is Nothing OrElse slotOutlines.Count = 0 Then
            Return
        End If

        ' Outlines each slot polygon in screen space with a one-pixel pen. The loop reads
        ' _slotOutlines, which is the list Render passes in.
        Using surveyedPen As Pen = New Pen(outlineColor)

            For Each pathF In _slotOutlines
                Dim outline = pathF.Points.ToArray()
                ' The points are copied so that transforming them leaves the stored outline
                ' unchanged.
                m.TransformPoints(outline)

                g.DrawSafePolygon(surveyedPen, outline)
            Next
        End Using
    End Sub

    Private Sub AlphaSlicedHoles(g As Graphics, m As Drawing2D.Matrix, holes As List(Of Tuple(Of PointF, Single)), scale As Single)
        If g IsNot Nothing AndAlso m IsNot Nothing AndAlso holes IsNot Nothing AndAlso holes.Count <> 0 Then
            For Each c In holes
                Dim coords = New PointF() {c.Item1}
                m.TransformPoints(coords)
                ' The size is the larger of the hole's diameter on screen and min(5, half the
                ' scale). Scale 20 with radius 0.05 gives max(5, 2) = 5; scale 4 with radius 0.5
                ' gives max(2, 4) = 4.
                BasicObjectDrawer.HighlightPoint(g, coords(0), False, True, True, CSng(Max(Min(5.0, 0.5 * scale), CDbl(2.0F * c.Item2 * scale))))
            Next
        End If
    End Sub

    Private Sub HighlightSegments(g As Graphics, viewport As Viewport2D, hotSegment As LineSegmentF, selectedSegment As LineSegmentF, focused As Boolean)
        ' When the hot and selected segments are the same, a single highlight carries both flags.
        ' Otherwise each non-null segment gets its own highlight, hot first. The width is the view
        ' scale capped at 10.
        If hotSegment = selectedSegment And Not hotSegment.IsNull Then
            BasicObjectDrawer.highlightSegment(g, viewport.TransformSegmentToScreen(hotSegment), True, True, focused, Min(10.0F, viewport.Scale))
            Return
        End If

        If Not hotSegment.IsNull Then
            BasicObjectDrawer.highlightSegment(g, viewport.TransformSegmentToScreen(hotSegment), True, False, focused, Min(10.0F, viewport.Scale))
        End If

        If selectedSegment.IsNull Then
            Return
        End If

        BasicObjectDrawer.highlightSegment(g, viewport.TransformSegmentToScreen(selectedSegment), False, True, focused, Min(10.0F, viewport.Scale))
    End Sub

    Private Sub DrawSegments(g As Graphics, m As Drawing2D.Matrix, segments As List(Of Tuple(Of LineSegmentF, RingStatus)), settings As RingMarkerLineDisplaySettings)
        Dim lineColor As Color
        Dim lineStyle As Drawing2D.DashStyle
        Dim lineThickness As Single
        ' Each marker's style comes either from one default style for all markers or from its ring
        ' status: Edited, Surveyed, or anything else as Automatic.
        For Each segmentTuple In segments
            Dim segment As LineSegmentF = segmentTuple.Item1
            If settings.StyleRingMarker = RingMarkerLineDisplaySettings.StyleRingMarkers.DefaultOption Then
                lineColor = settings.DefaultRingStyle.Color
                lineStyle = settings.DefaultRingStyle.DashStyle
                lineThickness = settings.DefaultRingStyle.Thickness
            ElseIf settings.StyleRingMarker = RingMarkerLineDisplaySettings.StyleRingMarkers.RingStatus Then
                Select Case segmentTuple.Item2
                    Case RingStatus.Edited
                        lineColor = settings.EditedRingStyle.Color
                        lineStyle = settings.EditedRingStyle.DashStyle
                        lineThickness = settings.EditedRingStyle.Thickness
                    Case RingStatus.Surveyed
                        lineColor = settings.SurveyedRingStyle.Color
                        lineStyle = settings.SurveyedRingStyle.DashStyle
                        lineThickness = settings.SurveyedRingStyle.Thickness
                    Case Else
                        lineColor = settings.AutomaticRingStyle.Color
                        lineStyle = settings.AutomaticRingStyle.DashStyle
                        lineThickness = settings.AutomaticRingStyle.Thickness
                End Select
            End If

            DrawRingMarkerLine(g, m, segment, lineColor, lineStyle, lineThickness)
            ' The edited icon is drawn only on the selected marker, and only if its status is
            ' Edited. A Surveyed ring gets no icon even if it was edited.
            If segmentTuple.Item1 = _selectedSegment AndAlso segmentTuple.Item2 = RingStatus.Edited Then
                DrawEditedRingIcon(g, m, segment)
            End If
        Next
    End Sub

    Private Sub DrawEditedRingIcon(g As Graphics, m As Drawing2D.Matrix, segment As LineSegmentF)
        ' The tools bitmap is centred on the marker's midpoint at its native pixel size, so it
        ' does not scale with zoom.
        Dim icon As Bitmap = My.Resources.tools_16x16
        Dim coords = New PointF() {New PointF((segment.P1.X + segment.P2.X) / 2.0F, (segment.P1.Y + segment.P2.Y) / 2.0F)}
        m.TransformPoints(coords)
        g.DrawImage(icon, New RectangleF(New PointF(CSng(coords(0).X - icon.Width / 2.0), CSng(coords(0).Y - icon.Height / 2.0)), icon.Size))
    End Sub

    ''' <summary>
    ''' Draws adjacent rings' markers and, unless report settings hide them, their ids. The label
    ''' position repeats SetupItems' extent rules, but only ring.Ring.Holes count here, not slot
    ''' holes.
    ''' </summary>
    Private Sub DrawRingMarkerLines(g As Graphics, m As Drawing2D.Matrix, lines As List(Of LineSegmentF), lineColor As Color, Optional lineStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid, Optional lineThickness As Single = 1.0F)
        If g Is Nothing OrElse m Is Nothing OrElse lines Is Nothing OrElse lines.Count = 0 Then
            Return
        End If

        For Each segment In lines
            DrawRingMarkerLine(g, m, segment, lineColor, lineStyle, lineThickness)

            Dim reportItemSettings = TryCast(AdjacentRingSettings, AdjacentRingsReportItemDisplaySettings)
            ' Having no report-item settings at all still draws labels. Their position then falls
            ' to the alternating rule, because every other position test needs those settings.
            If reportItemSettings Is Nothing OrElse (reportItemSettings IsNot Nothing AndAlso reportItemSettings.ShowAdjacentRingId) Then
                ' Every adjacent segment carries its ring as its tag, set in
                ' ComputePlanViewAdjacentHoles.
                Dim ring = CType(segment.Tag, RingEntity)
                If ring.Ring IsNot Nothing AndAlso ring.Ring.plane IsNot Nothing Then
                    Dim drillLine As Line = Nothing
                    If Not ring.Ring.plane.IsParallelTo(_plane) Then
                        drillLine = New Line(_plane, ring.Ring.plane)
                    End If

                    Dim projectionLowBound As Double = Double.PositiveInfinity
                    Dim projectionUpBound As Double = Double.NegativeInfinity

                    If drillLine IsNot Nothing Then
                        projectionLowBound = drillLine.getProjectionComponentOf(ring.ReferencePoint)
                        projectionUpBound = projectionLowBound

                        Dim threeDRingMarkerLine As Boolean = RendererDisplaySettings.RingMarkerLineSettings.MarkerLineType = RingMarkerLineDisplaySettings.FixedRingMarkerWidthType.Fixed
                        Dim fixedThreeDMarkerLineLength As Single = RendererDisplaySettings.RingMarkerLineSettings.FixedRingMarkerLineLength

                        If Not threeDRingMarkerLine Then
                            For Each hole In ring.Ring.Holes
                                Dim proj1 As Double = drillLine.getProjectionComponentOf(hole.Collar)
                                Dim proj2 As Double = drillLine.getProjectionComponentOf(hole.Toe)

                                projectionLowBound = Min(projectionLowBound, Min(proj1, proj2))
                                projectionUpBound = Max(projectionUpBound, Max(proj1, proj2))
                            Next

                            ' Same widening rule as in SetupItems: spans under one unit are
                            ' stretched, with the lower bound computed from the already raised
                            ' upper bound.
                            If (projectionUpBound - projectionLowBound) < 1.0 Then
                                projectionUpBound = 0.5 * (projectionLowBound + projectionUpBound + 2)
                                projectionLowBound = 0.5 * (projectionLowBound + projectionUpBound - 2)
                            End If
                        Else
                            Dim projectionComponentCenter As Double = 0.5 * (projectionLowBound + projectionUpBound)
                            Dim projectionComponentHalfLength As Single = fixedThreeDMarkerLineLength / 2.0F
                            projectionUpBound = projectionComponentCenter + projectionComponentHalfLength
                            projectionLowBound = projectionComponentCenter - projectionComponentHalfLength
                        End If

                        Dim p1 As Point3 = drillLine.getPointAt(projectionUpBound)
                        Dim p2 As Point3 = drillLine.getPointAt(projectionLowBound)
                        Dim textPosition As Point3 = New Point3(0, 0, 0)
                        If reportItemSettings IsNot Nothing AndAlso reportItemSettings.PositionAdjacentRingId = AdjacentRingsReportItemDisplaySettings.RingIdPosition.Left Then
                            textPosition = p2 + (p2 - p1).norm()
                        ElseIf reportItemSettings IsNot Nothing AndAlso reportItemSettings.PositionAdjacentRingId = AdjacentRingsReportItemDisplaySettings.RingIdPosition.Right Then
                            textPosition = p1 + (p1 - p2).norm()
                        ElseIf reportItemSettings IsNot Nothing AndAlso reportItemSettings.PositionAdjacentRingId = AdjacentRingsReportItemDisplaySettings.RingIdPosition.Center Then
                            textPosition = New Point3((p1.x + p2.x) / 2.0, (p1.y + p2.y) / 2.0, (p1.z + p2.z) / 2.0)
                        Else
                            If ring.RingSet.RingEntities.IndexOf(ring) Mod 2 = 0 Then
                                textPosition = p1 + (p1 - p2).norm()
                            Else
                                textPosition = p2 + (p2 - p1).norm()
                            End If
                        End If

                        Dim coords = New PointF() {To2d(textPosition)}
                        ' The renderer's own matrix is used here rather than m; Render passes that
                        ' same matrix in.
                        _matrix.TransformPoints(coords)
                        Dim textCenter As PointF = coords(0)
                        ' Measured with the inherited Font so the text, and the white box behind
                        ' centred ids, sit centred on the point.
                        Dim ssize As SizeF = g.MeasureString(ring.Id, Font)
                        Dim textBrush As New SolidBrush(lineColor)
                        If reportItemSettings IsNot Nothing AndAlso reportItemSettings.PositionAdjacentRingId = AdjacentRingsReportItemDisplaySettings.RingIdPosition.Center Then
                            Using backgroundBrush As New SolidBrush(Color.White)
                                g.FillRectangle(backgroundBrush, New RectangleF(New PointF(textCenter.X - ssize.Width / 2.0F, textCenter.Y - ssize.Height / 2.0F), ssize))
                            End Using
                        End If
                        g.DrawString(ring.Id, Font, textBrush, New PointF(textCenter.X - ssize.Width / 2.0F, textCenter.Y - ssize.Height / 2.0F))
                        textBrush.Dispose()
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Draws a marker line plus two ticks with arrow caps, each 5% in from an end and pointing
    ''' perpendicular. The offset is built in model space, so ArrowLength is in model units. From
    ''' (0,0) to (10,0) the ticks start at (0.5,0) and (9.5,0).
    ''' </summary>
    Private Sub DrawRingMarkerLine(g As Graphics, m As Drawing2D.Matrix, segment As LineSegmentF, lineColor As Color, lineStyle As Drawing2D.DashStyle, lineThickness As Single)
        Using linePen As New Pen(lineColor) With {.DashStyle = lineStyle, .Width = lineThickness}
            ' The ticks use a one-pixel pen whatever the marker thickness is, but they share its
            ' dash style.
            Using arrowPen As New Pen(lineColor, 1.0F) With {.DashStyle = lineStyle}
                Dim markerLength As Single = ArrowLength
                Dim direction As VectorF = segment.Vector()
                direction = direction.Norm()
                Dim offset As VectorF = markerLength * direction.Perp()

                Dim endMarker As PointF = segment.P2 - 0.05 * segment.Vector()
                Dim startMarker As PointF = segment.P1 + 0.05 * segment.Vector()

                Dim points = New PointF(6) {}
                points(0) = segment.P1
                points(1) = segment.P2
                points(2) = endMarker
                points(3) = endMarker + offset
                points(4) = startMarker
                points(5) = startMarker + offset
                points(6) = segment.P1 - 2.0F * segment.Vector().Norm()

                ' All the points transform together, so the ticks keep their place along the line
                ' in screen space.
                m.TransformPoints(points)
                g.DrawSafeLine(linePen, points(0), points(1))
                g.DrawSafeLine(arrowPen, points(2), points(3))
                g.DrawSafeLine(arrowPen, points(4), points(5))
                GDIHelper.AddArrowCap(g, arrowPen.Color, points(2), points(3), ArrowHeadSize, 1.0F, True)
                GDIHelper.AddArrowCap(g, arrowPen.Color, points(4), points(5), ArrowHeadSize, 1.0F, True)
            End Using
        End Using
    End Sub

    Private Sub DrawAdjacencentRingsReferenceLine(g As Graphics, m As Drawing2D.Matrix, lines As List(Of LineSegmentF), path As AegisPath, lineColor As Color, Optional lineStyle As Drawing2D.DashStyle = Drawing2D.DashStyle.Solid, Optional lineThickness As Single = 1.0F)
        If g Is Nothing OrElse m Is Nothing OrElse lines Is Nothing OrElse lines.Count = 0 Then
            Return
        End If

        ' Adjacent reference lines are drawn only with report-item settings.
        ' UsePathReportLineStyle swaps the passed style for the path's own report style.
        Dim reportItemSettings = TryCast(AdjacentRingSettings, AdjacentRingsReportItemDisplaySettings)
        If reportItemSettings Is Nothing Then
            Return
        End If

        Dim referencePen As Pen
        If Not reportItemSettings.UsePathReportLineStyle Then
            referencePen = New Pen(lineColor, lineThickness)
            referencePen.DashStyle = lineStyle
        Else
            referencePen = New Pen(path.ReportStyle.Color, path.ReportStyle.Thickness)
            referencePen.DashStyle = path.ReportStyle.DashStyle
        End If

        Using referencePen
            For Each segment In lines
                DrawLineSegment(g, m, segment, referencePen)
            Next
        End Using
    End Sub

    Private Sub DrawLineSegment(g As Graphics, m As Drawing2D.Matrix, segment As LineSegmentF, linePen As Pen)
        Dim coords = New PointF() {segment.P1, segment.P2}
        m.TransformPoints(coords)
        g.DrawSafeLine(linePen, coords(0), coords(1))
    End Sub

    ''' <summary>
    ''' Each hole id is centred horizontally over its point. The text's top sits at the point minus
    ''' the Y of the on-screen radius vector, so labels stay just off the marker at any zoom.
    ''' </summary>
    Private Sub DrawLabels(g As Graphics, m As Drawing2D.Matrix, holes As List(Of HoleContainer), font As Font, textColor As Color)
        If g Is Nothing OrElse m Is Nothing Then
            Return
        End If

        Using brush As New SolidBrush(textColor)
            For Each holecontainer In holes
                Dim coords = New PointF() {holecontainer.Point}
                Dim xCoords = New PointF() {New PointF(CSng(holecontainer.Hole.Radius), CSng(holecontainer.Hole.Radius))}
                m.TransformPoints(coords)
                m.TransformVectors(xCoords)
                Dim text As String = holecontainer.Hole.Id
                Dim ssize As SizeF = g.MeasureString(text, font)
                Dim corner = New Point(CInt(coords(0).X - ssize.Width / 2.0F), CInt(coords(0).Y - xCoords(0).Y))
                g.DrawString(text, font, brush, CSng(corner.X), CSng(corner.Y))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A cross whose arms reach size screen units from the center in each direction.
    ''' </summary>
    Private Sub DrawPivotPoint(g As Graphics, pivotPen As Pen, x As Single, y As Single, size As Single)
        If g Is Nothing OrElse pivotPen Is Nothing Then
            Return
        End If

        g.DrawSafeLine(pivotPen, x - size, y, x + size, y)
        g.DrawSafeLine(pivotPen, x, y - size, x, y + size)
    End Sub

    Private Sub DrawRingMarker(g As Graphics, markerPen As Pen, x As Single, y As Single, radius As Single)
        If g Is Nothing OrElse markerPen Is Nothing Then
            Return
        End If

        Dim diameter As Single = 2 * radius
        g.DrawSafeEllipse(markerPen, x - radius, y - radius, diameter, diameter)
    End Sub

    Private Sub FillHoleMarker(g As Graphics, fillColor As Color, x As Single, y As Single, radius As Single)
        If g Is Nothing Then
            Return
        End If

        ' The default Color means no colour was found, so nothing is filled.
        If fillColor = Nothing Then
            Return
        End If

        Dim diameter As Single = 2 * radius
        Using fillBrush As New SolidBrush(fillColor)
            g.FillEllipse(fillBrush, x - radius, y - radius, diameter, diameter)
        End Using
    End Sub

    ''' <summary>
    ''' Render passes ring pivots as pivots, drawn as a cross and circle of radius pivotThickness,
    ''' and slot pivots as pivotPoints, drawn with radius pivotOffset. A zero-width pen draws one
    ''' pixel wide at any zoom.
    ''' </summary>
    Private Sub SurveyedPivots(g As Graphics, m As Drawing2D.Matrix, pivots As List(Of PointF), pivotPoints As List(Of PointF), outlineColor As Color, pivotThickness As Single, pivotOffset As Single)
        If g Is Nothing OrElse m Is Nothing Then
            Return
        End If

        Using surveyedPen As Pen = New Pen(outlineColor, 0)

            If pivotPoints IsNot Nothing AndAlso pivotPoints.Count > 0 Then
                ' Converted to an array so all points transform in one call without changing the
                ' stored list.
                Dim pts As PointF() = pivotPoints.ToArray()
                m.TransformPoints(pts)
                For Each pivot In pts
                    DrawPivotPoint(g, surveyedPen, pivot.X, pivot.Y, pivotOffset)
                    DrawRingMarker(g, surveyedPen, pivot.X, pivot.Y, pivotOffset)
                Next
            End If

            If pivots IsNot Nothing AndAlso pivots.Count > 0 Then
                For Each pivot In pivots
                    Dim coords = {pivot}
                    m.TransformPoints(coords)
                    Dim cp As PointF = coords(0)
                    DrawPivotPoint(g, surveyedPen, cp.X, cp.Y, pivotThickness)
                    DrawRingMarker(g, surveyedPen, cp.X, cp.Y, pivotThickness)
                Next
            End If

        End Using
    End Sub

    ''' <summary>
    ''' Draws the distances of the pivot points from the path.
    ''' </summary>
    ''' <param name="g"></param>
    ''' <param name="m"></param>
    ''' <param name="path"></param>
    Private Sub SurveyedPivotPointOutline(g As Graphics, m As Drawing2D.Matrix, path As PiecewiseLinearPath3, points As List(Of Point3), font As Font, outlineColor As Color, pivotOffset As Single)
        If g Is Nothing OrElse m Is Nothing OrElse path Is Nothing OrElse points Is Nothing OrElse points.Count = 0 Then
            Return
        End If

        ' Both the path and each pivot are projected onto the view plane first, so the distance is
        ' measured within the section rather than in 3D.
        Dim projectedPoints = New List(Of Point3)()
        For Each pt In path.points
            projectedPoints.Add(_plane.project(pt))
        Next

        Dim polyline = New PiecewiseLinearPath3(projectedPoints)

        Using brush = New SolidBrush(outlineColor)
            For Each point As Point3 In points
                Dim ptProj = _plane.project(point)
                Dim distance As Double = polyline.DistanceTo(ptProj)
                If Not IsMetric Then
                    ' Non-metric models are in feet and shown in inches: 0.75 ft becomes 9 inches
                    ' before rounding to the nearest tenth.
                    distance = Length.Convert(distance, Length.Unit.LengthFeet, Length.Unit.LengthInches)
                End If
                Dim text As String = Rounding.GetRoundingToNearestTenth().RoundToString(distance)

                Dim coords = New PointF() {To2d(point)}
                m.TransformPoints(coords)
                ' The text's top-left corner sits pivotOffset screen units right of and below the
                ' pivot.
                Dim corner = New Point(CInt(coords(0).X + pivotOffset), CInt(coords(0).Y + pivotOffset))

                g.DrawString(text, font, brush, CSng(corner.X), CSng(corner.Y))
            Next
        End Using
    End Sub

    Private Sub SurveyedNameOutline(g As Graphics, m As Drawing2D.Matrix, path As PiecewiseLinearPath3, points As List(Of Point3), names As Dictionary(Of PointF, String), font As Font, outlineColor As Color, pivotOffset As Single)
        If g Is Nothing OrElse m Is Nothing OrElse path Is Nothing OrElse points Is Nothing OrElse points.Count = 0 OrElse names Is Nothing OrElse names.Count = 0 Then
            Return
        End If

        Using brush = New SolidBrush(outlineColor)
            For Each point As Point3 In points
                ' The 2D key is computed the same way as in SetupRing, so the float lookup into
                ' the names matches exactly; a pivot with no entry draws an empty string.
                Dim plane2d = To2d(point)

                Dim coords = New PointF() {plane2d}
                m.TransformPoints(coords)
                Dim text As String = String.Empty
                If _namesInOrder.ContainsKey(plane2d) Then
                    text = _namesInOrder(plane2d)
                End If
                Dim ssize = g.MeasureString(text, font)
                ' The text is centred horizontally pivotOffset left of the point, with its bottom
                ' edge pivotOffset above it.
                Dim corner = New Point(CInt(coords(0).X - pivotOffset - ssize.Width / 2.0F), CInt(coords(0).Y - pivotOffset - ssize.Height))
                g.DrawString(text, font, brush, CSng(corner.X), CSng(corner.Y))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Computes the outline of the drill placed at the pivot of the ring.
    ''' </summary>
    ''' <param name="ring"></param>
    ''' <param name="pivot"></param>
    ''' <param name="length"></param>
    ''' <param name="height"></param>
    ''' <returns></returns>
    Private Function ComputeDrillOutline(ring As RingEntity, pivot As Point3, length As Single, height As Single) As PointF()
        ' Returns the four corners of the drill box in plane coordinates, or Nothing when the
        ' pivot or ring is missing. ring.Ring must be set, because its plane normal orients the
        ' box.
        If pivot Is Nothing Then
            Return Nothing
        End If

        If ring Is Nothing Then
            Return Nothing
        End If

        ' A horizontal unit vector across the ring plane. The box is height wide along it and
        ' length deep along the ring normal.
        Dim up As Vector3 = Vector3.Up.crossProduct(ring.Ring.plane.normal).norm()
        ' The collar corner is the pivot stepped back DrillPivotPlaneDistance against the normal
        ' and half the height sideways, so the box is centred on the pivot across its width. The
        ' corners collar, toe, b1 and point run round the box in order.
        Dim collar As Point3 = pivot - DrillPivotPlaneDistance * ring.Ring.plane.normal + 0.5 * height * up
        Dim toe As Point3 = collar + length * ring.Ring.plane.normal
        Dim b1 As Point3 = toe - height * up
        Dim point As Point3 = b1 - length * ring.Ring.plane.normal
        Return New PointF() {To2d(collar), To2d(toe), To2d(b1), To2d(point)}
    End Function


    Private Sub RenderDrillOutlines(g As Graphics, m As Drawing2D.Matrix, segment As LineSegmentF, length As Single, height As Single)
        If g Is Nothing OrElse m Is Nothing OrElse segment.IsNull Then
            Return
        End If

        ' The ring comes from the selected marker's tag, and its reference point is the default
        ' drill position.
        Dim item As RingEntity = TryCast(segment.Tag, RingEntity)
        Dim pivot As Point3 = item.ReferencePoint

        If item.SelectedHole IsNot Nothing Then
            If item.SelectedHole.Surveyed IsNot Nothing Then
                ' drill outlines for surveyed items are not supported
                Return
            End If

            Dim hole = item.SelectedHole
            ' The selected hole's own pivot wins; FindPivot's approximation is used only when the
            ' hole has none.
            Dim approxPivot = RingEntityAccessors.FindPivot(item, hole)
            If hole.PivotPoint IsNot Nothing Then
                pivot = hole.PivotPoint
            End If

            If hole.PivotPoint Is Nothing AndAlso approxPivot IsNot Nothing Then
                pivot = approxPivot
            End If
        End If
        Dim pts = ComputeDrillOutline(item, pivot, length, height)
        If pts IsNot Nothing Then
            m.TransformPoints(pts)
            DrawPath(g, pts)
        End If
    End Sub

    Private Function ComputeOrientationBoxLongitudinal(segment As LineSegmentF, length As Single, height As Single) As PointF()
        Dim ring = TryCast(segment.Tag, RingEntity)

        ' up is horizontal across the view plane, and j = normal × up is the second direction in
        ' the view plane, so the box lies in the section.
        Dim up As Vector3 = Vector3.Up.crossProduct(Plane.normal).norm()
        Dim j As Vector3 = Plane.normal.crossProduct(up).norm()

        ' The box is anchored at the midpoint of the first and last points of the ring's placement
        ' boundary.
        Dim path = ring.PivotingRegion.PlacementBoundary().points
        Dim pathbounds As Tuple(Of Point3, Point3) = New Tuple(Of Point3, Point3)(path.First(), path.Last())
        ' The anchor is offset DrillPivotPlaneDistance along the ring normal and height along j.
        ' The box then walks length along up and height back along j.
        Dim collarBoundary = Point3.midpoint(pathbounds.Item1, pathbounds.Item2) + DrillPivotPlaneDistance * ring.Ring.plane.normal + height * j
        Dim origin = collarBoundary + length * up
        Dim collar = origin - height * j
        Dim toe = collar - length * up

        Dim points = {To2d(collarBoundary), To2d(origin), To2d(collar), To2d(toe)}

        Return points
    End Function

    ''' <summary>
    ''' Define the long section drill outline
    ''' </summary>
    ''' <param name="g"></param>
    Private Sub RenderDrillOutlinesLongitudinal(g As Graphics, m As Drawing2D.Matrix, segment As LineSegmentF, length As Single, height As Single)
        If g Is Nothing OrElse m Is Nothing Then
            Return
        End If

        ' A null selected segment means no ring is selected, so no box is drawn.
        If segment.IsNull Then
            Return
        End If

        Dim points = ComputeOrientationBoxLongitudinal(segment, length, height)
        m.TransformPoints(points)

        DrawPath(g, points)
    End Sub

    ''' <summary>
    ''' Closes the four corners into a loop and strokes it dashed in DrillOutlineColor with a
    ''' one-pixel pen; the array must hold at least four points.
    ''' </summary>
    Private Sub DrawPath(g As Graphics, path As PointF())
        Dim segments = New Drawing2D.GraphicsPath()

        Using (segments)
            segments.AddLine(path(0), path(1))
            segments.AddLine(path(1), path(2))
            segments.AddLine(path(2), path(3))
            segments.AddLine(path(3), path(0))

            Using drillPen As New Pen(DrillOutlineColor, 0) With {
                    .DashStyle = Drawing2D.DashStyle.Dash
                }
                g.DrawPath(drillPen, segments)
            End Using

        End Using
    End Sub

    ''' <summary>
    ''' Draws circles of radius Burden around both ends of each marker in model coordinates,
    ''' restoring the graphics transform afterwards. Nothing is drawn when Burden is zero or less.
    ''' </summary>
    Private Sub RenderBurdenCircles(g As Graphics, m As Drawing2D.Matrix, burdenMarkers As List(Of Tuple(Of LineSegmentF, RingStatus)))
        If g Is Nothing OrElse m Is Nothing OrElse burdenMarkers Is Nothing OrElse burdenMarkers.Count = 0 OrElse Burden <= 0.0 Then
            Return
        End If

        Dim currentView = g.Transform
        If m IsNot Nothing Then
            g.MultiplyTransform(m)
        End If

        Dim rad = Convert.ToSingle(Burden)

        ' The pen width 0.025 is in model units, because the model matrix has been applied to the
        ' graphics.
        Using pen As New Pen(Brushes.Green, 0.025F)
            For Each segmentTuple In burdenMarkers

                Dim segment = segmentTuple.Item1
                If segment.IsNull Then
                    Continue For
                End If

                g.DrawSafeEllipse(pen, segment.P1.X - rad, segment.P1.Y - rad, 2 * rad, 2 * rad)
                g.DrawSafeEllipse(pen, segment.P2.X - rad, segment.P2.Y - rad, 2 * rad, 2 * rad)
            Next
        End Using

        g.Transform = currentView
    End Sub

    ''' <summary>
    '''     Renders the selected scenario
    ''' </summary>
    ''' <param name="g">The graphics object on which all rendering should occur.</param>
    ''' <para name="focused">True if the view is focused. False if not.</para>
    Public Overrides Sub Render(g As Graphics, focused As Boolean)

        ' Layers paint over one another in call order: highlights, hole highlights and hole lines,
        ' slot outlines, adjacent rings, markers, collars, toes, crossings, labels, reference
        ' line, pivots, dimensions, drill box, burden overlay, then scale and grid.
        HighlightSegments(g, _viewport, _hotSegment, _selectedSegment, focused)

        If ShowHoleIntersections Then
            AlphaSlicedHoles(g, _matrix, _holeIntersectionsToSelect, _viewport.Scale)
        End If

        If ShowHoles Then
            RenderDrillOutlines(g, _matrix)
        End If

        SurveyedSlotOutlines(g, _matrix, _slotOutlines, SlotOutlineLineColor)

        ' AdjacentRingSettings has no default and is read without a null check, so it must be
        ' assigned before the first Render.
        If AdjacentRingSettings.ShowAdjacentRings Then
            Dim reportItemSettings = TryCast(AdjacentRingSettings, AdjacentRingsReportItemDisplaySettings)
            If reportItemSettings IsNot Nothing AndAlso reportItemSettings.ShowAdjacentReferenceLine AndAlso _adjacentRingsReferenceLinesPivotPoints IsNot Nothing Then
                ' Segment lists and paths are paired by index. ComputePlaceViewAdjacentPivotPoints
                ' fills both lists together, so the indices match.
                For index = 0 To _adjacentRingsReferenceLinesPivotPoints.Count - 1
                    DrawAdjacencentRingsReferenceLine(g, _matrix, _adjacentRingsReferenceLinesPivotPoints(index), _adjacentRingsReferences(index), reportItemSettings.AdjacentRingReferenceLineStyle.Color, reportItemSettings.AdjacentRingReferenceLineStyle.DashStyle, reportItemSettings.AdjacentRingReferenceLineStyle.Thickness)
                Next

            End If
            ' The settings' thickness is used only with report-item settings; plain settings draw
            ' the adjacent markers one pixel wide.
            DrawRingMarkerLines(g, _matrix, _projectedAdjacentLines, _adjacentRingSettings.AdjacentRingsHoleStyle.Color, _adjacentRingSettings.AdjacentRingsHoleStyle.DashStyle, If(reportItemSettings Is Nothing, 1.0F, _adjacentRingSettings.AdjacentRingsHoleStyle.Thickness))
            If AdjacentRingSettings.ShowAdjacentRingHoles AndAlso _adjacentHoleIntersections IsNot Nothing AndAlso _adjacentHoleIntersections.Count > 0 Then
                DrawHoleMarkers(g, _matrix, _adjacentHoleIntersections, _adjacentRingSettings.AdjacentRingsHoleStyle.Color)
            End If
        End If

        If RendererDisplaySettings.RingMarkerLineSettings.ShowRingMarkerLines Then
            DrawSegments(g, _matrix, _segments, RendererDisplaySettings.RingMarkerLineSettings)
        End If

        If ShowHoleCollars Then
            DrawHoleMarkers(g, _matrix, _holeCollars, HoleCollarColor)
            If ShowHoleLabels Then
                DrawLabels(g, _matrix, _holeCollars, HoleLabelFont, HoleLabelColor)
            End If
        End If

        If ShowHoleToes Then
            DrawHoleMarkers(g, _matrix, _holeToes, HoleToeColor)
            If ShowHoleLabels Then
                DrawLabels(g, _matrix, _holeToes, HoleLabelFont, HoleLabelColor)
            End If
        End If

        If ShowHoleIntersections Then
            ' Markers use every crossing, while labels use _holeIntersectionsToRender, which
            ' SetupItems fills with the same entries.
            SurveyedSlicedHoles(g, _matrix, _holeIntersections)
            If ShowHoleLabels Then
                DrawLabels(g, _matrix, _holeIntersectionsToRender, HoleLabelFont, HoleLabelColor)
            End If
        End If

        If _adjacentHoleIntersections IsNot Nothing AndAlso AdjacentRingSettings.ShowAdjacentRings Then
            Dim reportItemSettings = TryCast(AdjacentRingSettings, AdjacentRingsReportItemDisplaySettings)
            If reportItemSettings IsNot Nothing AndAlso reportItemSettings.ShowAdjacentRingHoleLabels Then
                DrawLabels(g, _matrix, _adjacentHoleIntersections, reportItemSettings.AdjacentRingHoleLabelStyle.TextFont, reportItemSettings.AdjacentRingHoleLabelStyle.TextColor)
            End If
        End If

        If ShowReferenceLine AndAlso ReferenceLine IsNot Nothing Then
            DrawReferenceLines(g, _matrix)
        End If

        ' draw pivot points
        If ShowPivotPoints Then
            ' Ring pivots are drawn with size 5 and slot pivots with size 3.
            SurveyedPivots(g, _matrix, _pivotPoints, _slotPivots, PivotPointColor, 5, 3)
            If ShowPivotOffsetDistances Then
                SurveyedPivotPointOutline(g, _matrix, _referenceLine, _pivotPoints3, PivotFont, PivotFontColor, 5)
            End If

            If ShowPivotAutomaticNames Then
                SurveyedNameOutline(g, _matrix, _referenceLine, _pivotPoints3, _namesInOrder, PivotFont, PivotFontColor, 5)
            End If
        End If

        If _showDimensions AndAlso _dimensionCalculator IsNot Nothing AndAlso _dimensionCalculator.HasDimension Then
            For Each ring As RingEntity In _dimensionCalculator.Results.Keys

                Dim plane3DResults As List(Of LineSegment) = DimensionCalculator.Results(ring)
                ' Rings parallel to the view have no section line, so their dimensions are
                ' skipped.
                If plane3DResults.Count <> 0 AndAlso Not ring.Ring.plane.IsParallelTo(_plane) Then

                    Dim textResults As List(Of LineSegment) = Nothing
                    ' Separate text segments are used only for cumulative
                    ' collar-and-reference-line dimensions. They are indexed in step with the line
                    ' results.
                    If _dimensionCalculator.Source = PlanViewDimension.eDimensionSource.HoleCollarAndReferenceLine AndAlso _dimensionCalculator.MeasurementFromReferenceLine = PlanViewDimension.eDimensionMeasurementFromReferenceLine.Cumulative Then
                        textResults = DimensionCalculator.ResultsForText(ring)
                    End If

                    Dim ringLine As New Line(_plane, ring.Ring.plane)
                    ' The unit system comes from the project of the first rendered ring.
                    Dim isMetricProject As Boolean = Rings.ElementAtOrDefault(0).RingSet.Scenario.Project.Metric

                    For index = 0 To plane3DResults.Count - 1
                        Dim segment As LineSegment = plane3DResults(index)
                        ' Every segment is turned to run along the ring line's direction, so
                        ' dimension ends and text offsets face the same way on every ring.
                        If Vector3.dotProduct(ringLine.Direction, segment.Direction) < 0 Then
                            segment = New LineSegment(segment.SecondPoint, segment.Point)
                        End If

                        Dim userCoordinate As Point3() = Nothing
                        If textResults IsNot Nothing Then
                            Dim textSegment As LineSegment = textResults(index)
                            If Vector3.dotProduct(ringLine.Direction, textSegment.Direction) < 0 Then
                                userCoordinate = New Point3() {textSegment.SecondPoint, textSegment.Point}
                            Else
                                userCoordinate = New Point3() {textSegment.Point, textSegment.SecondPoint}
                            End If
                        End If

                        Me.RenderDimension(g, _matrix, segment, DimensionUnits, isMetricProject, _dimensionLineMinimumLength, _dimensionTextMinimumLength, userCoordinate)
                    Next
                End If
            Next
        End If

        If ShowDrill = DrillOutlineType.Plan Then
            ' The drill box is drawn for the selected ring only. Plan uses DrillWidth across the
            ' box and LongSection uses DrillHeight.
            RenderDrillOutlines(g, _matrix, _selectedSegment, DrillLength, DrillWidth)
        ElseIf ShowDrill = DrillOutlineType.LongSection Then
            RenderDrillOutlinesLongitudinal(g, _matrix, _selectedSegment, DrillLength, DrillHeight)
        End If

        If _burdenCircleOverlay IsNot Nothing Then
            ' Settings and selection state are pushed into the overlay every frame, so settings
            ' changes apply without rebuilding it.
            _burdenCircleOverlay.DisplaySettings = RendererDisplaySettings.BurdenCircleOverlayDisplaySettings
            _burdenCircleOverlay.Update(Burden, SelectedSegment, DraggingRing)
            _burdenCircleOverlay.Draw(g, _viewport.GetRenderingViewport())
        End If

        If ShowScale Then
            ShowScaleOverlay(g)
        End If

        If RendererDisplaySettings.GridOverlayToDisplay = GridType.Elevation AndAlso OverlayGrid = GridOverlyType.ElevationGrid Then
            ShowScaleOverlay(g)
        End If

        ' Grid lines are drawn only when they are enabled and the overlay grid is the plan grid.
        If RendererDisplaySettings.GridSettings.ShowGridLines AndAlso OverlayGrid = GridOverlyType.PlanGrid Then
            ShowGridOverlay(g, RendererDisplaySettings.GridSettings)
        End If
    End Sub


    Private Sub RenderDimension(g As Graphics, m As Drawing2D.Matrix, segment As LineSegment, units As UnitType, isMetric As Boolean, lineMinimumLength As Double, textMinimumLength As Double, userCoordinate As Point3())

        ' Converts the 3D dimension to screen points and configures a fresh dimension item, which
        ' then draws itself clipped to the screen bounds widened by the margins.
        Dim start = To2d(segment.Point)
        Dim ends = To2d(segment.SecondPoint)

        Dim dimsPoints As PointF() = New PointF() {start, ends}
        m.TransformPoints(dimsPoints)

        Dim drawingLine = New DimensionReportItem2
        drawingLine.Points.Clear()
        drawingLine.Points.Add(dimsPoints(0))
        drawingLine.Points.Add(dimsPoints(1))

        ' Imperial when asked for directly, or when Project is chosen in a non-metric project;
        ' otherwise the item keeps its default units.
        If (units = UnitType.Imperial) Then
            drawingLine.Units = UnitType.Imperial
        ElseIf units = UnitType.Project AndAlso Not isMetric Then
            drawingLine.Units = UnitType.Imperial
        End If

        drawingLine.LineStyle.Color = DimensionColor
        drawingLine.LineStyle.DashStyle = DimensionLineDashStyle
        drawingLine.LineStyle.Thickness = DimensionLineThickness
        drawingLine.StartArrowSize = DimensionEndCapSizes
        drawingLine.EndArrowSize = DimensionEndCapSizes
        drawingLine.StartArrow = DimensionShowArrows
        drawingLine.EndArrow = DimensionShowArrows
        drawingLine.Font = DimensionFont
        drawingLine.Scale = DesiredScale
        drawingLine.TextOffset = DimensionTextOffset

        If userCoordinate IsNot Nothing Then

            Dim points As PointF() = New PointF() {To2d(userCoordinate(0)), To2d(userCoordinate(1))}

            m.TransformPoints(points)

            ' The offset is the screen distance between the midpoints of the text segment and the
            ' measured segment. It is negated when the text segment's first end is closer to the
            ' dimension's first end than the second end is to the second; midpoints 12 apart with
            ' end gaps 5 and 9 give -12.
            Dim distanceBetweenSegment As PointF = New PointF((points(0).X + points(1).X) / 2.0F, (points(0).Y + points(1).Y) / 2.0F)
            Dim distanceBetweendims As PointF = New PointF((dimsPoints(0).X + dimsPoints(1).X) / 2.0F, (dimsPoints(0).Y + dimsPoints(1).Y) / 2.0F)
            Dim LineToDimensionVector As VectorF = VectorF.FromDifferenceOf(distanceBetweenSegment, distanceBetweendims)
            Dim lineToDimensionDistance As Single = LineToDimensionVector.Length()

            Dim PointToDimensionVector As VectorF = VectorF.FromDifferenceOf(points(0), dimsPoints(0))
            Dim distanceSegment1ToDimension As Single = PointToDimensionVector.Length()
            PointToDimensionVector = VectorF.FromDifferenceOf(points(1), dimsPoints(1))
            ' calculate the distance between the line and the dim if exist
            If distanceSegment1ToDimension < PointToDimensionVector.Length() Then
                lineToDimensionDistance = -lineToDimensionDistance
            End If

            drawingLine.OffsetAlongWithLine = lineToDimensionDistance

        End If

        ' Line and text each show once the 3D length reaches its minimum, counting values within
        ' 1e-5 as equal, so a length of 2.0 passes a minimum of 2.0 despite rounding.
        drawingLine.SetDrawCondition(segment.Length > lineMinimumLength OrElse calmeZo.Utilities.Extensions.DoubleExtensions.EffectivelyEquals(segment.Length, lineMinimumLength, 0.00001), segment.Length > textMinimumLength OrElse calmeZo.Utilities.Extensions.DoubleExtensions.EffectivelyEquals(segment.Length, textMinimumLength, 0.00001))

        Dim bounds As RectangleF = Viewport.ScreenBounds
        ' The clip rectangle is the viewport's screen bounds grown by each margin on its own side.
        Dim roi As Rectangle = New Rectangle(Convert.ToInt32(bounds.Left - LeftMargin), Convert.ToInt32(bounds.Top - TopMargin), Convert.ToInt32(bounds.Width + LeftMargin + RightMargin), Convert.ToInt32(bounds.Height + TopMargin + BottomMargin))
        drawingLine.DrawInClip(g, roi)

    End Sub

    ''' <summary>
    ''' Strips the status from each tuple. A missing collection gives an empty list.
    ''' </summary>
    Private Function ReturnLines(collection As List(Of Tuple(Of LineSegmentF, RingStatus))) As List(Of LineSegmentF)
        Dim lines = New List(Of LineSegmentF)()
        If collection Is Nothing Then
            Return lines
        End If

        For Each tuple In collection
            lines.Add(tuple.Item1)
        Next
        Return lines
    End Function

    Private _rendererDisplaySettings As StopeRendererDisplaySettings

    ''' <summary>
    '''     Will contain the settings used to display this rendering.
    ''' </summary>
    Public Property RendererDisplaySettings As StopeRendererDisplaySettings
        Get
            ' The first read creates default settings through the setter, which also runs
            ' SetupRings.
            If _rendererDisplaySettings Is Nothing Then
                Me.RendererDisplaySettings = New StopeRendererDisplaySettings()
            End If
            Return _rendererDisplaySettings
        End Get
        Set
            If _rendererDisplaySettings IsNot Value Then
                _rendererDisplaySettings = Value
                ' The marker length mode and the burden overlay settings are read during setup,
                ' hence the rebuild.
                SetupRings()
            End If
        End Set
    End Property

    Private _adjacentRingSettings As AdjacentRingsDisplaySettings

    ''' <summary>
    '''     Gets or sets all the displaysettings that are applicable to AdjacentSegments
    ''' </summary>
    Public Property AdjacentRingSettings As AdjacentRingsDisplaySettings
        Get
            Return _adjacentRingSettings
        End Get
        Set
            ' No rebuild: adjacent geometry is computed when AdjacentRings is assigned, and these
            ' settings are read only while drawing.
            If _adjacentRingSettings IsNot Value Then
                _adjacentRingSettings = Value
            End If
        End Set
    End Property

    Private _adjacentRings As List(Of RingEntity)

    ''' <summary>
    ''' Marker segments of adjacent rings, each tagged with its ring, leaving out any that lie along
    ''' a current ring's marker.
    ''' </summary>
    Private _projectedAdjacentLines As List(Of LineSegmentF)

    ''' <summary>
    ''' Adjacent reference paths, kept index-aligned with the segment lists below.
    ''' </summary>
    Private _adjacentRingsReferences As List(Of AegisPath)

    Private _adjacentReferenceLines As List(Of AegisPath)

    ''' <summary>
    ''' One list of consecutive line segments for each adjacent reference path.
    ''' </summary>
    Private _adjacentRingsReferenceLinesPivotPoints As List(Of List(Of LineSegmentF))

    ''' <summary>
    '''     Gets or sets the adjacent segments
    ''' </summary>
    Public Property AdjacentRings As List(Of RingEntity)
        Get
            Return _adjacentRings
        End Get
        Set
            ' Assign this after SetupRings has built the current markers, since duplicates are
            ' removed against them. Reference paths need these rings, so assign
            ' AdjacentReferenceLines afterwards.
            If Not _adjacentRings Is Value Then
                _adjacentRings = Value

                ComputePlanViewAdjacentHoles()
                ComputePlanViewAdjacentHoleIntersections()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Crossing points of adjacent rings' own holes, not slot holes, with the view plane; rings
    ''' parallel to the plane are skipped. No charge is passed, so each container is unloaded and
    ''' gets the empty icon mapping.
    ''' </summary>
    Private Sub ComputePlanViewAdjacentHoleIntersections()

        If _adjacentRings Is Nothing Then
            Return
        End If

        _adjacentHoleIntersections = New List(Of HoleContainer)()

        For Each ring In _adjacentRings
            If ring.Ring Is Nothing Then
                Continue For
            End If
            Dim drillLine As Line = Nothing
            If Not ring.Ring.plane.IsParallelTo(_plane) Then
                drillLine = New Line(_plane, ring.Ring.plane)
            End If
            If drillLine Is Nothing Then
                Continue For
            End If

            For Each hole In ring.Ring.Holes
                Dim points = Intersections.PolylineIntersectionPoints(_plane, hole.Polyline)
                For Each point As Point3 In points
                    _adjacentHoleIntersections.Add(New HoleContainer(hole, To2d(point), Nothing))
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Builds a marker segment for each adjacent ring the same way SetupItems does for the current
    ''' rings, but from ring.Ring.Holes only. The list stays Nothing when no adjacent rings are set.
    ''' </summary>
    Private Sub ComputePlanViewAdjacentHoles()
        _projectedAdjacentLines = Nothing

        If _adjacentRings Is Nothing Then
            Return
        End If

        If _adjacentRings.Count <= 0 Then
            Return
        End If
        Dim drillLine As Line

        Dim projectionLowBound, projectionUpBound As Double

        _projectedAdjacentLines = New List(Of LineSegmentF)()

        For Each ring In _adjacentRings

            If ring.Ring Is Nothing Then
                Continue For
            End If

            drillLine = Nothing

            If Not ring.Ring.plane.IsParallelTo(_plane) Then
                drillLine = New Line(_plane, ring.Ring.plane)
            End If

            If drillLine Is Nothing Then
                Continue For
            End If

            projectionLowBound = drillLine.getProjectionComponentOf(ring.ReferencePoint)
            projectionUpBound = projectionLowBound

            Dim threeDRingMarkerLine As Boolean = RendererDisplaySettings.RingMarkerLineSettings.MarkerLineType = RingMarkerLineDisplaySettings.FixedRingMarkerWidthType.Fixed
            Dim fixedThreeDMarkerLineLength As Single = RendererDisplaySettings.RingMarkerLineSettings.FixedRingMarkerLineLength

            If Not (threeDRingMarkerLine) Then

                For Each hole In ring.Ring.Holes
                    Dim proj1 As Double = drillLine.getProjectionComponentOf(hole.Collar)
                    Dim proj2 As Double = drillLine.getProjectionComponentOf(hole.Toe)

                    projectionLowBound = Min(projectionLowBound, Min(proj1, proj2))
                    projectionUpBound = Max(projectionUpBound, Max(proj1, proj2))
                Next

                If (projectionUpBound - projectionLowBound) < 1.0 Then
                    ' Same widening of short spans as SetupItems: the lower bound is derived from
                    ' the raised upper bound.
                    projectionUpBound = 0.5 * (projectionLowBound + projectionUpBound + 2)
                    projectionLowBound = 0.5 * (projectionLowBound + projectionUpBound - 2)
                End If

            Else

                Dim projectionComponentCenter As Double = 0.5 * (projectionLowBound + projectionUpBound)
                Dim projectionComponentHalfLength As Single = fixedThreeDMarkerLineLength / 2.0F
                projectionUpBound = projectionComponentCenter + projectionComponentHalfLength
                projectionLowBound = projectionComponentCenter - projectionComponentHalfLength

            End If

            Dim seg = New LineSegmentF(To2d(drillLine.getPointAt(projectionLowBound)), To2d(drillLine.getPointAt(projectionUpBound)))
            seg.Tag = ring
            ' Drops adjacent markers that lie along a current ring's marker, so a ring present in
            ' both sets is not drawn twice.
            If Not IsPartOf(seg, _segments) Then
                _projectedAdjacentLines.Add(seg)
            End If

        Next

    End Sub

    ''' <summary>
    ''' Test whether a line is part of a set of current segments.
    ''' </summary>
    ''' <param name="line"></param>
    ''' <param name="l"></param>
    ''' <returns></returns>
    Private Function IsPartOf(line As LineSegmentF, l As List(Of Tuple(Of LineSegmentF, RingStatus))) As Boolean
        ' A null segment or an empty set of segments counts as not contained.
        If line.IsNull OrElse l Is Nothing OrElse l.Count = 0 Then
            Return False
        End If

        For Each seg In l

            If IsOn(line, seg.Item1) Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Function IsPartOf(line As LineSegmentF, l As List(Of LineSegmentF)) As Boolean
        If line.IsNull Then
            ' Unlike the tuple overload, a null segment throws here instead of returning False.
            Throw New ArgumentNullException("line")
        End If
        If l Is Nothing OrElse l.Count = 0 Then
            Return False
        End If

        For Each seg In l

            If IsOn(line, seg) Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' True when l1 lies within l2. They must be parallel (|cos| within 1e-4 of 1), both ends of l1
    ''' must lie within 1e-4 of l2's line, and both ends must project inside l2's length. With l2
    ''' from (0,0) to (10,0), (2,0)-(8,0) is on it, but (8,0)-(12,0) is not.
    ''' </summary>
    Private Function IsOn(l1 As LineSegmentF, l2 As LineSegmentF) As Boolean
        ' assume we are already in projected space
        Dim p11 As New Point2(l1.P1.X, l1.P1.Y)
        Dim p12 As New Point2(l1.P2.X, l1.P2.Y)
        Dim p21 As New Point2(l2.P1.X, l2.P1.Y)
        Dim p22 As New Point2(l2.P2.X, l2.P2.Y)
        Dim l1direction As Vector2 = (p12 - p11).norm()
        Dim l2direction As Vector2 = (p22 - p21).norm()
        Dim dot As Double = l1direction.dotProduct(l2direction)
        ' Antiparallel segments also pass, because the test uses the absolute dot product.
        If Not (1 - Abs(dot) <= 10 ^ -4) Then
            Return False
        End If
        ' it does not overlap with l2 if there is a translation
        Dim translationDistance As Double = Point2.DistancePointToLine2D(p11, p21, p22)
        ' NaN, for example from a zero-length l2, is treated as not on the line.
        If Double.IsNaN(translationDistance) OrElse Abs(translationDistance) > 10 ^ -4 Then
            Return False
        End If
        Dim endDistance As Double = Point2.DistancePointToLine2D(p12, p21, p22)
        If Double.IsNaN(endDistance) OrElse Abs(endDistance) > 10 ^ -4 Then
            Return False
        End If
        Dim l1start = New Vector2(p11)
        Dim l2start = New Vector2(p21)
        Dim l1StartProjection As Double = l1start.dotProduct(l2direction) - l2start.dotProduct(l2direction)

        ' Projections within 1e-4 of either end are snapped onto it, so endpoints that match up to
        ' rounding still count as inside.
        If Abs(l1StartProjection) <= 10 ^ -4 Then
            l1StartProjection = 0
        End If
        If Abs(l1StartProjection - l2.Length) <= 10 ^ -4 Then
            l1StartProjection = l2.Length
        End If
        Dim l1EndProjection As Double = New Vector2(p12).dotProduct(l2direction) - l2start.dotProduct(l2direction)

        If Abs(l1EndProjection) <= 10 ^ -4 Then
            l1EndProjection = 0
        End If

        If Abs(l1EndProjection - l2.Length) <= 10 ^ -4 Then
            l1EndProjection = l2.Length
        End If

        ' both ends of l1 must project into the interior of l2
        If Not (l1StartProjection >= 0) OrElse Not (l1StartProjection <= l2.Length) Then
            Return False
        End If
        If l1EndProjection >= 0 AndAlso l1EndProjection <= l2.Length Then
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' The adjacent reference lines
    ''' </summary>
    Public Property AdjacentReferenceLines As List(Of AegisPath)
        Get
            Return _adjacentReferenceLines
        End Get
        Set
            If Not _adjacentReferenceLines Is Value Then
                _adjacentReferenceLines = Value
                ComputePlaceViewAdjacentPivotPoints()
            End If
        End Set
    End Property


    ''' <summary>
    ''' Splits each non-null adjacent reference path into consecutive segments in plane coordinates,
    ''' n points giving n-1 segments. Each path and its segments are appended together so Render can
    ''' pair them by index. Nothing is built without adjacent rings.
    ''' </summary>
    Private Sub ComputePlaceViewAdjacentPivotPoints()

        _adjacentRingsReferenceLinesPivotPoints = Nothing

        If _adjacentRings Is Nothing OrElse _adjacentRings.Count <= 0 Then
            Return
        End If

        If _adjacentReferenceLines Is Nothing Then
            Return
        End If

        _adjacentRingsReferenceLinesPivotPoints = New List(Of List(Of LineSegmentF))()
        _adjacentRingsReferences = New List(Of AegisPath)()

        Dim i, lastLine As Integer
        Dim referenceLines As List(Of LineSegmentF)
        For Each path In _adjacentReferenceLines

            If path Is Nothing Then
                Continue For
            End If
            referenceLines = New List(Of LineSegmentF)()
            ' A path with fewer than two points gives an empty segment list, because the loop's
            ' upper bound goes negative.
            lastLine = path.PointCount - 2
            For i = 0 To lastLine
                referenceLines.Add(New LineSegmentF(To2d(path.points.ElementAt(i)), To2d(path.points.ElementAt(i + 1))))
            Next

            _adjacentRingsReferenceLinesPivotPoints.Add(referenceLines)
            _adjacentRingsReferences.Add(path)
        Next
    End Sub

    ''' <summary>
    '''     A hole together with the point where it is drawn.
    ''' </summary>
    Protected Partial Class HoleContainer

        ''' <summary>A hole's point in the view; it is loaded there when a charge is given.</summary>
        Public Sub New(hole As Hole, point As PointF, charge_at_intersection As Charge)
            Me.Hole = hole
            Me.Point = point
            Me.ChargeAtIntersection = charge_at_intersection
            ' Loaded depends only on whether a charge was passed. Collars and toes pass the
            ' nearest charge, and adjacent crossings pass none.
            Me.Loaded = charge_at_intersection IsNot Nothing
        End Sub

        Public Property Hole As Hole

        Public Property Point As PointF

        Public Property Loaded As Boolean

        Public Property ChargeAtIntersection As Charge

        ''' <summary>
        ''' Returns the icon for the explosive of the charge at this point. It is Nothing without a
        ''' hole or settings, and the empty mapping's icon when there is no charge or explosive.
        ''' </summary>
        Public Function GetHoleIcon(ExplosiveIconSettings As IconMappingSettings) As SVGStamp
            If Hole Is Nothing Then
                Return Nothing
            End If

            If ExplosiveIconSettings Is Nothing Then
                Return Nothing
            End If

            Dim intersectionCharge As Charge = ChargeAtIntersection
            If intersectionCharge Is Nothing OrElse intersectionCharge.Explosive Is Nothing Then
                ' A hole with no charge, or no explosive, at the drawn point gets the empty icon
                ' mapping rather than Nothing.
                Return ExplosiveIconSettings.EmptyIconMapping.Icon
            End If

            Dim explosiveId As String = intersectionCharge.Explosive.ID
            Return ExplosiveIconSettings.GetIcon(explosiveId)
        End Function

    End Class

    Public Enum BurdenMarkerDisplay
        None = 0
        Plan = 1
        LongSection = 2
    End Enum

    ''' <summary>
    ''' Used by SlotOutlineType and ShowDrill. None draws nothing, Plan the projected slot outline
    ''' or drill box, and LongSection the side-on rectangle or box.
    ''' </summary>
    Public Enum DrillOutlineType
        None = 0
        Plan = 1
        LongSection = 2
    End Enum

End Class

''' <summary>
''' How a ring's marker line is styled: a ring the generator drilled, a ring edited by hand, or a
''' ring with surveyed holes.
''' </summary>
Public Enum RingStatus
    ''' <summary>
    ''' SetupItems gives this status to unedited rings without surveyed holes, and DrawSegments uses
    ''' the automatic style for it and for any other status value.
    ''' </summary>
    Automatic
    Edited
    Surveyed
End Enum
