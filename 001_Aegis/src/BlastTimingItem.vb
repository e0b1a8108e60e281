' Draws a report table of blast timing, with one row per ring of a ring set, or of a blast that
' has a single ring set. Each hole gets a stack of cells: detonator count, hole ID, delay in
' milliseconds and, optionally, pyrotechnic delay numbers; void and unblasted holes are drawn as
' symbols instead. Data flows from the ring entities through fillHoleInformation, which totals
' each hole's charges, into populate, which builds the per-ring HoleTiming arrays and the longest
' text length. Measure turns those into cell, legend and table sizes, and Draw paints them from
' _internalLocation. Every notification raised through the OnPropertyChanged override repopulates,
' while repositioning happens only when _layoutChanged is set, the ring set changes or best fit
' has not yet run. Settings persist as one serialized string written after the base item's data.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry
Imports UUBase.Extensions

Partial Public Class BlastTimingItem
    Inherits ReportItemWithContext
    Implements IDrawsStringItem

#Region "Member Variables"
    ''' <summary>
    ''' One HoleTiming array per ring row, built by populate: the holes run in reverse of the ring's
    ''' order, with slot holes spliced in. Rings dropped by OnlyPartOfBlastWithoutSpace get no
    ''' entry. OnlyPartOfBlastWithSpace keeps the entry, and Draw leaves that row blank.
    ''' </summary>
    Private _rings As List(Of HoleTiming())

    ''' <summary>
    ''' Per-hole totals taken from the charges, filled by fillHoleInformation. Holes without charges
    ''' have no key and become void timings. The dictionary stays Nothing outside RingSet and Blast
    ''' contexts, and Measure and Draw then stop early.
    ''' </summary>
    Private _holeInformation As Dictionary(Of Hole, HoleInformation)

    ''' <summary>
    ''' Ring Ids, added by populate in step with _rings, so entry i names row i.
    ''' </summary>
    Private _ringNameHeaders As List(Of String)

    ''' <summary>
    ''' Character count of the longest timing text: detonator count, hole ID, joined delays or delay
    ''' numbers. populate resets it to 0, getHoleTimingInfo raises it, and measureTable turns it
    ''' into the cell width.
    ''' </summary>
    Private _maxTextLength As Integer

    ''' <summary>
    ''' Largest left and largest right hole counts over all rings, from getMaxHoleLayout. The table
    ''' has LeftCount + RightCount + 1 columns, and each ring is shifted right by the gap between
    ''' its own left count and this LeftCount.
    ''' </summary>
    Private _maxLayouts As HoleLayout

    ''' <summary>
    ''' Width of the widest ring name in RingNameHeaderFont, measured by measureTable.
    ''' </summary>
    Private _ringNameHeaderWidth As Single

    ''' <summary>
    ''' 1 when ring name headers are shown, else 0. It is used as a multiplier, so the header column
    ''' and its padding drop out of every x position when the headers are hidden.
    ''' </summary>
    Private _ringNameHeaderColumns As Integer

    ''' <summary>
    ''' Height of one text line in Font; each hole's block stacks several of these.
    ''' </summary>
    Private _rowHeight As Single

    Private _cellWidth As Single

    ''' <summary>
    ''' _rowHeight times the number of rows a hole shows (2 to 5).
    ''' </summary>
    Private _cellHeight As Single

    ''' <summary>
    ''' Horizontal distance between the left edges of neighbouring columns: _cellWidth plus
    ''' HorizontalCellPadding.
    ''' </summary>
    Private _cellStepWidth As Single

    ''' <summary>
    ''' Vertical distance between ring rows: _cellHeight plus VerticalCellPadding.
    ''' </summary>
    Private _cellStepHeight As Single

    ''' <summary>
    ''' Diameter of the void-hole circle, set by measureHoleCircle.
    ''' </summary>
    Private _voidHoleDiameter As Single

    ''' <summary>
    ''' Shift of the circle inside its cell, set so the circle is centred along whichever axis has
    ''' room to spare.
    ''' </summary>
    Private _circleOffsetX As Single

    Private _circleOffsetY As Single

    ''' <summary>
    ''' Distance from the top of a row's cells to its ring marker line: half the cell height.
    ''' </summary>
    Private _ringMarkerOffset As Single

    ''' <summary>
    ''' Height reserved for a legend above or below the table; 0 for side positions or when the
    ''' legend is hidden.
    ''' </summary>
    Private _legendVerticalSpace As Single

    ''' <summary>
    ''' Width reserved for a legend beside the table; 0 for top and bottom positions or when the
    ''' legend is hidden.
    ''' </summary>
    Private _legendHorizontalSpace As Single

    ''' <summary>
    ''' Ring rows times _cellStepHeight, plus one VerticalCellPadding above and one below.
    ''' </summary>
    Private _tableHeight As Single

    Private _tableWidth As Single

    ''' <summary>
    ''' Height of a legend row and width of a legend sample cell, both measured in LegendFont.
    ''' </summary>
    Private _legendRowHeight As Single

    Private _legendCellWidth As Single

    ''' <summary>
    ''' Width of the "Number of Detonators" label plus four sample-cell widths.
    ''' </summary>
    Private _legendWidth As Single

    ''' <summary>
    ''' 15 legend rows when the void and unblasted samples are shown (AllHoles), 11 otherwise.
    ''' </summary>
    Private _legendHeight As Single

    ''' <summary>
    ''' Rings in display order, from updateRingList, which never leaves it Nothing. Draw indexes it
    ''' with the row index, so it lines up with _rings only when populate skips no ring.
    ''' </summary>
    Private _ringEntities As List(Of RingEntity)

    ''' <summary>
    ''' Set by the constructor or by ReadFromStream. fillHoleInformation and populate do their work
    ''' only for RingSet and Blast.
    ''' </summary>
    Private _context As IReportItem.ItemContext
#End Region

#Region "Constructors"
    Public Sub New()
        ' Argument 0 selects the Ring context.
        Me.New(0)
    End Sub

    ''' <summary>The item for a ring set (1), a blast (2) or a ring (any other value), as BlastTimingItemDP.LoadFromDataPackage numbers them.</summary>
    Public Sub New(item As Integer)
        MyBase.New()
        _context = If(item = 1, IReportItem.ItemContext.RingSet, If(item = 2, IReportItem.ItemContext.Blast, IReportItem.ItemContext.Ring))
        ' The lists start empty so populate and measureTable can enumerate them before any ring
        ' set is assigned.
        _rings = New List(Of HoleTiming())()
        _ringNameHeaders = New List(Of String)()
        _ringEntities = New List(Of RingEntity)()
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As Stream)
        ' The integer constructor runs first so the lists exist; ReadFromStream then replaces
        ' _context and every setting.
        Me.New(0)
        ReadFromStream(inputStream)
    End Sub
#End Region

#Region "Properties"
    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return _context
        End Get
    End Property

    Private Function isAscendingSortOrder() As Boolean
        ' Gives both sort helpers in updateRingList the chosen direction.
        Return _sortOrder = Enumerations.SortOrder.Ascending
    End Function

    ''' <summary>
    ''' The base setter stores the value in _blast, and the single ring set is then taken from it;
    ''' updateRingSet itself acts only in Blast context.
    ''' </summary>
    Public Overrides WriteOnly Property Blast As Blast
        Set(value As Blast)
            MyBase.Blast = value
            If _blast IsNot Nothing Then
                updateRingSet()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds _ringEntities from _ringSet in the chosen order. A missing ring set yields an empty
    ''' list. A SortRingsBy value that matches neither branch keeps the previous list.
    ''' </summary>
    Private Sub updateRingList()
        If _sortRingsBy = Enumerations.SortRingsBy.RingName Then
            _ringEntities = If(_ringSet Is Nothing, Nothing, RingsetExtensions.GetListOfRingsSortedByName(_ringSet, isAscendingSortOrder()))
        ElseIf _sortRingsBy = Enumerations.SortRingsBy.DistanceFromStartOfReferenceLine Then
            _ringEntities = If(_ringSet Is Nothing, Nothing, RingsetExtensions.GetListOfRingsSortedByLocation(_ringSet, isAscendingSortOrder()))
        End If
        If _ringEntities Is Nothing Then _ringEntities = New List(Of RingEntity)()
    End Sub

    ''' <summary>
    ''' Adopts the blast's ring set only when there is exactly one. With more, _ringSet keeps its
    ''' previous value and populate sets the message saying the view cannot display the blast. It
    ''' repopulates whenever both guards pass.
    ''' </summary>
    Private Sub updateRingSet()
        If _blast Is Nothing Then Return
        If Context <> IReportItem.ItemContext.Blast Then Return
        If _blast.Ringsets IsNot Nothing AndAlso _blast.Ringsets.Count <> 0 Then
            If _blast.Ringsets.Count <= 1 Then _ringSet = _blast.Ringsets(0)
        End If
        populate()
    End Sub

    Private _sortOrder As Enumerations.SortOrder
    <TypeConverter(GetType(calmeZo.Utilities.Enumerations.LocalizedEnumerationTypeConverter(Of Enumerations.SortOrder)))>
    Public Property SortOrder As Enumerations.SortOrder
        Get
            Return _sortOrder
        End Get
        Set(value As Enumerations.SortOrder)
            ' Compared through Value rather than through the enumeration wrapper itself.
            If value.Value = _sortOrder.Value Then Return
            _sortOrder = value
            ' Ring order depends on this setting, so ContextChanged re-sorts and repopulates
            ' before listeners hear of the change.
            ContextChanged()
            OnPropertyChanged(PiSortOrder)
        End Set
    End Property
    Public Const PiSortOrder As String = NameOf(SortOrder)

    Private _sortRingsBy As Enumerations.SortRingsBy
    <TypeConverter(GetType(calmeZo.Utilities.Enumerations.LocalizedEnumerationTypeConverter(Of Enumerations.SortRingsBy)))>
    Public Property SortRingsBy As Enumerations.SortRingsBy
        Get
            Return _sortRingsBy
        End Get
        Set(value As Enumerations.SortRingsBy)
            If value = _sortRingsBy Then Return
            _sortRingsBy = value
            ' Switching between name order and location order re-sorts the ring list inside
            ' ContextChanged.
            ContextChanged()
            OnPropertyChanged(PiSortRingBy)
        End Set
    End Property
    Public Const PiSortRingBy As String = NameOf(SortRingsBy)

    Private _centerHole As Enumerations.CenterHolesOn
    <TypeConverter(GetType(calmeZo.Utilities.Enumerations.LocalizedEnumerationTypeConverter(Of Enumerations.CenterHolesOn)))>
    Public Property CenterHole As Enumerations.CenterHolesOn
        Get
            Return _centerHole
        End Get
        Set(value As Enumerations.CenterHolesOn)
            If value = _centerHole Then Return
            _centerHole = value
            ' Centring changes every ring's HoleLayout, so the context is rebuilt before the
            ' notification.
            ContextChanged()
            OnPropertyChanged(PiCenterHole)
        End Set
    End Property
    Public Const PiCenterHole As String = NameOf(CenterHole)

    Private _showReferenceLine As Boolean
    <DefaultValue(True)>
    Public Property ShowReferenceLine As Boolean
        Get
            Return _showReferenceLine
        End Get
        Set(value As Boolean)
            ' Style setters like this one return on an equal value and otherwise notify. The
            ' OnPropertyChanged override repopulates on every notification, so even purely visual
            ' changes rebuild the timing rows.
            If _showReferenceLine = value Then Return
            _showReferenceLine = value
            OnPropertyChanged(PI_SHOW_REFERENCE_LINE)
        End Set
    End Property
    Public Const PI_SHOW_REFERENCE_LINE As String = NameOf(ShowReferenceLine)

    Private _referenceLineColor As Color
    Public Property ReferenceLineColor As Color
        Get
            Return _referenceLineColor
        End Get
        Set(value As Color)
            If _referenceLineColor = value Then Return
            _referenceLineColor = value
            OnPropertyChanged(PI_REFERENCE_LINE_COLOR)
        End Set
    End Property
    Public Const PI_REFERENCE_LINE_COLOR As String = NameOf(ReferenceLineColor)

    Private _referenceLineWidth As Integer
    Public Property ReferenceLineWidth As Integer
        Get
            Return _referenceLineWidth
        End Get
        Set(value As Integer)
            If _referenceLineWidth = value Then Return
            _referenceLineWidth = value
            OnPropertyChanged(PI_REFERENCE_LINE_Width)
        End Set
    End Property
    Public Const PI_REFERENCE_LINE_Width As String = NameOf(ReferenceLineWidth)

    Private _referenceLineStyle As DashStyle
    Public Property ReferenceLineStyle As DashStyle
        Get
            Return _referenceLineStyle
        End Get
        Set(value As DashStyle)
            If _referenceLineStyle = value Then Return
            _referenceLineStyle = value
            OnPropertyChanged(PI_REFERENCE_LINE_STYLE)
        End Set
    End Property
    Public Const PI_REFERENCE_LINE_STYLE As String = NameOf(ReferenceLineStyle)

    Private _showInternalBorder As Boolean
    <DefaultValue(True)>
    Public Property ShowInternalBorder As Boolean
        Get
            Return _showInternalBorder
        End Get
        Set(value As Boolean)
            If _showInternalBorder = value Then Return
            _showInternalBorder = value
            OnPropertyChanged(PI_SHOW_INTERNAL_BORDER)
        End Set
    End Property
    Public Const PI_SHOW_INTERNAL_BORDER As String = NameOf(ShowInternalBorder)

    Private _internalBorderColor As Color
    Public Property InternalBorderColor As Color
        Get
            Return _internalBorderColor
        End Get
        Set(value As Color)
            If _internalBorderColor = value Then Return
            _internalBorderColor = value
            OnPropertyChanged(PI_INTERNAL_BORDER_COLOR)
        End Set
    End Property
    Public Const PI_INTERNAL_BORDER_COLOR As String = NameOf(InternalBorderColor)

    Private _internalBorderLineWidth As Integer
    Public Property InternalBorderLineWidth As Integer
        Get
            Return _internalBorderLineWidth
        End Get
        Set(value As Integer)
            If _internalBorderLineWidth = value Then Return
            _internalBorderLineWidth = value
            OnPropertyChanged(PI_INTERNAL_BORDER_LINE_WIDTH)
        End Set
    End Property
    Public Const PI_INTERNAL_BORDER_LINE_WIDTH As String = NameOf(InternalBorderLineWidth)

    Private _internalBorderLineStyle As DashStyle
    Public Property InternalBorderLineStyle As DashStyle
        Get
            Return _internalBorderLineStyle
        End Get
        Set(value As DashStyle)
            If _internalBorderLineStyle = value Then Return
            _internalBorderLineStyle = value
            OnPropertyChanged(PI_INTERNAL_BORDER_LINE_STYLE)
        End Set
    End Property
    Public Const PI_INTERNAL_BORDER_LINE_STYLE As String = NameOf(InternalBorderLineStyle)

    Private _showNumberOfDetonators As Boolean
    Public Property ShowNumberOfDetonators As Boolean
        Get
            Return _showNumberOfDetonators
        End Get
        Set(value As Boolean)
            If _showNumberOfDetonators = value Then Return
            _showNumberOfDetonators = value
            OnPropertyChanged(PI_SHOW_NUMBER_OF_DETONATORS)
        End Set
    End Property
    Public Const PI_SHOW_NUMBER_OF_DETONATORS As String = NameOf(ShowNumberOfDetonators)

    Private _showEmptyCell As Boolean
    Public Property ShowEmptyCell As Boolean
        Get
            Return _showEmptyCell
        End Get
        Set(value As Boolean)
            If value = _showEmptyCell Then Return
            _showEmptyCell = value
            OnPropertyChanged(PI_SHOW_EMPTY_CELL)
        End Set
    End Property
    Public Const PI_SHOW_EMPTY_CELL As String = NameOf(ShowEmptyCell)

    Private _showDelayNumbers As Boolean
    Public Property ShowDelayNumbers As Boolean
        Get
            Return _showDelayNumbers
        End Get
        Set(value As Boolean)
            If _showDelayNumbers = value Then Return
            _showDelayNumbers = value
            OnPropertyChanged(PI_SHOW_DELAY_NUMBERS)
        End Set
    End Property
    Public Const PI_SHOW_DELAY_NUMBERS As String = NameOf(ShowDelayNumbers)

    Private _gridlineWidth As Integer
    Public Property GridlineWidth As Integer
        Get
            Return _gridlineWidth
        End Get
        Set(value As Integer)
            If _gridlineWidth = value Then Return
            _gridlineWidth = value
            OnPropertyChanged(PI_GRID_LINE_WIDTH)
        End Set
    End Property
    Public Const PI_GRID_LINE_WIDTH As String = NameOf(GridlineWidth)

    Private _gridlineColor As Color
    Public Property GridlineColor As Color
        Get
            Return _gridlineColor
        End Get
        Set(value As Color)
            If _gridlineColor = value Then Return
            _gridlineColor = value
            OnPropertyChanged(PI_GRID_LINE_COLOR)
        End Set
    End Property
    Public Const PI_GRID_LINE_COLOR As String = NameOf(GridlineColor)

    Private _alternativeRowColor As Color
    Public Property AlernatingRowColor As Color
        Get
            Return _alternativeRowColor
        End Get
        Set(value As Color)
            If _alternativeRowColor = value Then Return
            _alternativeRowColor = value
            OnPropertyChanged(PI_ALTERNATING_ROW_COLOR)
        End Set
    End Property
    Public Const PI_ALTERNATING_ROW_COLOR As String = NameOf(AlernatingRowColor)

    Private _alternativeSlotRowColor As Color
    Public Property AlternatingSlotRowColor As Color
        Get
            Return _alternativeSlotRowColor
        End Get
        Set(value As Color)
            If _alternativeSlotRowColor = value Then Return
            _alternativeSlotRowColor = value
            OnPropertyChanged(PI_ALTERNATING_SLOT_ROW_COLOR)
        End Set
    End Property
    Public Const PI_ALTERNATING_SLOT_ROW_COLOR As String = NameOf(AlternatingSlotRowColor)

    Private _voidHoleColor As Color
    Public Property VoidHoleColor As Color
        Get
            Return _voidHoleColor
        End Get
        Set(value As Color)
            If _voidHoleColor = value Then Return
            _voidHoleColor = value
            OnPropertyChanged(PI_VOID_HOLE_COLOR)
        End Set
    End Property
    Public Const PI_VOID_HOLE_COLOR As String = NameOf(VoidHoleColor)

    Private _useExplosiveColor As Boolean
    Public Property UseExplosiveColor As Boolean
        Get
            Return _useExplosiveColor
        End Get
        Set(value As Boolean)
            ' There is no equality check here, so assigning the same value still notifies and
            ' repopulates.
            _useExplosiveColor = value
            OnPropertyChanged(PI_USE_EXPLOSIVE_COLOR)
        End Set
    End Property
    Public Const PI_USE_EXPLOSIVE_COLOR As String = NameOf(UseExplosiveColor)

    Public Enum HoleDisplayOptions As Integer
        <LocalizableDescription("str_All_Holes")>
        AllHoles = 0
        <LocalizableDescription("str_Only_Holes_Part_of_a_Blast")>
        AllHolesPartOfABlast = 1
    End Enum

    Private _displayHoles As HoleDisplayOptions
    Public Property DisplayHoles As HoleDisplayOptions
        Get
            Return _displayHoles
        End Get
        Set(value As HoleDisplayOptions)
            If _displayHoles = value Then Return
            _displayHoles = value
            ' The legend's row count (15 or 11) depends on this option. The layout is therefore
            ' flagged for repositioning on the next Measure and best fit is rerun; populate runs
            ' here and again through the notification.
            _layoutChanged = True
            _bestFitDone = False
            populate()
            OnPropertyChanged(PI_DISPLAY_HOLES)
        End Set
    End Property
    Public Const PI_DISPLAY_HOLES As String = NameOf(DisplayHoles)

    Private _horizontalCellPadding As Single
    <DefaultValue(10)>
    Public Property HorizontalCellPadding As Single
        Get
            Return _horizontalCellPadding
        End Get
        Set(value As Single)
            If _horizontalCellPadding = value Then Return
            _horizontalCellPadding = value
            ' With BestFit on, the next fitToSize overwrites the padding anyway. Otherwise the
            ' table is repositioned at once from the last measured sizes, without remeasuring.
            _bestFitDone = False
            OnPropertyChanged(PI_HORIZONTAL_CELL_PADDING)
            If BestFit Then Return
            resizeLegendAccordingToItsPosition(LegendPosition)
        End Set
    End Property
    Public Const PI_HORIZONTAL_CELL_PADDING As String = NameOf(HorizontalCellPadding)

    Private _verticalCellPadding As Single
    <DefaultValue(10)>
    Public Property VerticalCellPadding As Single
        Get
            Return _verticalCellPadding
        End Get
        Set(value As Single)
            If _verticalCellPadding = value Then Return
            _verticalCellPadding = value
            _bestFitDone = False
            OnPropertyChanged(PI_VERTICAL_CELL_PADDING)
            If BestFit Then Return
            resizeLegendAccordingToItsPosition(LegendPosition)
        End Set
    End Property
    Public Const PI_VERTICAL_CELL_PADDING As String = NameOf(VerticalCellPadding)

    Private _font As System.Drawing.Font
    Public Property Font As System.Drawing.Font
        Get
            Return _font
        End Get
        Set(value As System.Drawing.Font)
            ' Compared by reference, so a new Font object with identical settings still counts as
            ' a change.
            If value Is _font Then Return
            _font = value
            _bestFitDone = False
            OnPropertyChanged(PI_FONT)
            If BestFit Then Return
            resizeLegendAccordingToItsPosition(LegendPosition)
        End Set
    End Property
    Public Const PI_FONT As String = NameOf(Font)

    Public Overrides Property Size As System.Drawing.Size
        Get
            Return MyBase.Size
        End Get
        Set(value As System.Drawing.Size)
            MyBase.Size = value
            ' A new size invalidates best fit. Without best fit, the table is recentred in the new
            ' bounds straight away.
            _bestFitDone = False
            OnPropertyChanged(NameOf(Size))
            If BestFit Then Return
            resizeLegendAccordingToItsPosition(LegendPosition)
        End Set
    End Property

    Private _showRingHeaders As Boolean
    <DefaultValue(True)>
    Public Property ShowRingNameHeaders As Boolean
        Get
            Return _showRingHeaders
        End Get
        Set(value As Boolean)
            If _showRingHeaders = value Then Return
            _showRingHeaders = value
            OnPropertyChanged(PI_SHOW_RING_NAME_HEADERS)
        End Set
    End Property
    Public Const PI_SHOW_RING_NAME_HEADERS As String = NameOf(ShowRingNameHeaders)

    Private _ringNameHeaderFont As System.Drawing.Font
    Public Property RingNameHeaderFont As System.Drawing.Font
        Get
            Return _ringNameHeaderFont
        End Get
        Set(value As System.Drawing.Font)
            If value Is _ringNameHeaderFont Then Return
            _ringNameHeaderFont = value
            ' The header width feeds _tableWidth, so best fit is flagged to rerun; no
            ' repositioning happens here.
            _bestFitDone = False
            OnPropertyChanged(PI_RING_NAME_HEADER_FONT)
        End Set
    End Property
    Public Const PI_RING_NAME_HEADER_FONT As String = NameOf(RingNameHeaderFont)

    Private _ringMarkerLineColor As Color
    Public Property RingMarkerLineColor As Color
        Get
            Return _ringMarkerLineColor
        End Get
        Set(value As Color)
            If _ringMarkerLineColor = value Then Return
            _ringMarkerLineColor = value
            OnPropertyChanged(PI_RING_MARKER_LINE_COLOR)
        End Set
    End Property
    Public Const PI_RING_MARKER_LINE_COLOR As String = NameOf(RingMarkerLineColor)

    Private _ringMarkerLineWidth As Integer
    Public Property RingMarkerLineWidth As Integer
        Get
            Return _ringMarkerLineWidth
        End Get
        Set(value As Integer)
            If _ringMarkerLineWidth = value Then Return
            _ringMarkerLineWidth = value
            OnPropertyChanged(PI_RING_MARKER_LINE_WIDTH)
        End Set
    End Property
    Public Const PI_RING_MARKER_LINE_WIDTH As String = NameOf(RingMarkerLineWidth)

    Private _ringMarkerLineStyle As DashStyle
    Public Property RingMarkerLineStyle As DashStyle
        Get
            Return _ringMarkerLineStyle
        End Get
        Set(value As DashStyle)
            If _ringMarkerLineStyle = value Then Return
            _ringMarkerLineStyle = value
            OnPropertyChanged(PI_RING_MARKER_LINE_STYLE)
        End Set
    End Property
    Public Const PI_RING_MARKER_LINE_STYLE As String = NameOf(RingMarkerLineStyle)

    Private _showRingMarkerLines As Boolean
    <DefaultValue(True)>
    Public Property ShowRingMarkerLines As Boolean
        Get
            Return _showRingMarkerLines
        End Get
        Set(value As Boolean)
            If _showRingMarkerLines = value Then Return
            _showRingMarkerLines = value
            OnPropertyChanged(PI_SHOW_RING_MARKER_LINES)
        End Set
    End Property
    Public Const PI_SHOW_RING_MARKER_LINES As String = NameOf(ShowRingMarkerLines)

    ''' <summary>
    ''' Chooses which rings get rows. The two "part of a blast" options differ in whether an
    ''' excluded ring still takes up a row.
    ''' </summary>
    Public Enum RingDisplayOptions As Integer
        <LocalizableDescription("str_All_Rings")>
        AllRings = 0
        <LocalizableDescription("str_Only_Rings_That_Are_Part_of_a_Blast_Leave_Space")>
        OnlyPartOfBlastWithSpace = 1
        <LocalizableDescription("str_Only_Rings_That_Are_Part_of_a_Blast_Dont_Leave_Space")>
        OnlyPartOfBlastWithoutSpace = 2
    End Enum

    Private _displayRings As RingDisplayOptions
    Public Property DisplayRings As RingDisplayOptions
        Get
            Return _displayRings
        End Get
        Set(value As RingDisplayOptions)
            If value = _displayRings Then Return
            _displayRings = value
            ' Skipped rings change the row count, so best fit and the layout are both flagged
            ' before repopulating.
            _bestFitDone = False
            _layoutChanged = True
            populate()
            OnPropertyChanged(PI_DISPLAY_RINGS)
        End Set
    End Property
    Public Const PI_DISPLAY_RINGS As String = NameOf(DisplayRings)

    ''' <summary>
    ''' Top-left corner of the table inside the item. Both resizeLegendAccordingToItsPosition
    ''' overloads set it, and every drawn cell, line and header is positioned from it.
    ''' </summary>
    Private _internalLocation As PointF
    <Browsable(False)>
    Public Property InternalLocation As PointF
        Get
            Return _internalLocation
        End Get
        Set(value As PointF)
            If value = _internalLocation Then Return
            _internalLocation = value
            OnPropertyChanged(PI_INTERNAL_LOCATION)
        End Set
    End Property
    Public Const PI_INTERNAL_LOCATION As String = NameOf(InternalLocation)

    Private _bestFit As Boolean
    <DefaultValue(True)>
    Public Property BestFit As Boolean
        Get
            Return _bestFit
        End Get
        Set(value As Boolean)
            If value = _bestFit Then Return
            _bestFit = value
            ' Only clears the done flag; the fit itself runs from Measure.
            _bestFitDone = False
            OnPropertyChanged(PI_BEST_FIT)
        End Set
    End Property
    Public Const PI_BEST_FIT As String = NameOf(BestFit)

    Private _showLegend As Boolean
    <DefaultValue(True)>
    Public Property ShowLegend As Boolean
        Get
            Return _showLegend
        End Get
        Set(value As Boolean)
            If _showLegend = value Then Return
            _showLegend = value
            ' Hiding or showing the legend changes the space left for the table, so best fit is
            ' rerun.
            _bestFitDone = False
            OnPropertyChanged(PI_SHOW_LEGEND)
            If BestFit Then Return
            resizeLegendAccordingToItsPosition(LegendPosition)
        End Set
    End Property
    Public Const PI_SHOW_LEGEND As String = NameOf(ShowLegend)

    Private _legendFont As System.Drawing.Font
    Public Property LegendFont As System.Drawing.Font
        Get
            Return _legendFont
        End Get
        Set(value As System.Drawing.Font)
            If _legendFont Is value Then Return
            _legendFont = value
            OnPropertyChanged(PI_LEGEND_FONT)
        End Set
    End Property
    Public Const PI_LEGEND_FONT As String = NameOf(LegendFont)

    ''' <summary>
    ''' Values index a 3×3 grid, which drawLegend reads as row = value / 3 rounded down and column =
    ''' value Mod 3. The value 4, the centre, has no member. Example: BottomCenter (7) gives row 2,
    ''' column 1.
    ''' </summary>
    Public Enum LegendLocation As Integer
        <LocalizableDescription("str_Top_Left")>
        TopLeft = 0
        <LocalizableDescription("str_Top_Center")>
        TopCenter = 1
        <LocalizableDescription("str_Top_Right")>
        TopRight = 2
        <LocalizableDescription("str_Center Left")>
        CenterLeft = 3
        <LocalizableDescription("str_Center_Right")>
        CenterRight = 5
        <LocalizableDescription("str_Bottom_Left")>
        BottomLeft = 6
        <LocalizableDescription("str_Bottom_Center")>
        BottomCenter = 7
        <LocalizableDescription("str_Bottom_Right")>
        BottomRight = 8
    End Enum

    Private _legendLocation As LegendLocation
    Public Property LegendPosition As LegendLocation
        Get
            Return _legendLocation
        End Get
        Set(value As LegendLocation)
            If _legendLocation = value Then Return
            _legendLocation = value
            _bestFitDone = False
            OnPropertyChanged(PI_LEGEND_POSITION)
            If Not BestFit Then
                ' Uses the new value directly, which the field already holds.
                resizeLegendAccordingToItsPosition(value)
            End If
        End Set
    End Property
    Public Const PI_LEGEND_POSITION As String = NameOf(LegendPosition)

    Private _legendPadding As Integer
    Public Property LegendPadding As Integer
        Get
            Return _legendPadding
        End Get
        Set(value As Integer)
            If _legendPadding = value Then Return
            _legendPadding = value
            _bestFitDone = False
            OnPropertyChanged(PI_LEGEND_PADDING)
            If BestFit Then Return
            resizeLegendAccordingToItsPosition(LegendPosition)
        End Set
    End Property
    Public Const PI_LEGEND_PADDING As String = NameOf(LegendPadding)

    Public Overrides Property Location As Point
        Get
            Return MyBase.Location
        End Get
        Set(value As Point)
            ' Moving the item invalidates best fit. Without best fit, _internalLocation follows
            ' the new location at once.
            _bestFitDone = False
            MyBase.Location = value
            If BestFit Then Return
            resizeLegendAccordingToItsPosition(LegendPosition)
        End Set
    End Property

    ''' <summary>
    ''' Set by Measure to the ring set it last laid out; a different _ringSet forces a reposition.
    ''' </summary>
    <Browsable(False)>
    Public Property PrevRingSet As RingSet
        Get
            Return _prevRingSet
        End Get
        Set(value As RingSet)
            _prevRingSet = value
        End Set
    End Property
#End Region

#Region "Member Variables"
    ''' <summary>
    ''' Set only by populate, in Blast context. Draw shows it in place of the table unless it is the
    ''' empty string.
    ''' </summary>
    Private _errorMessage As String
    Private _prevRingSet As RingSet
    ''' <summary>
    ''' True once fitToSize has settled on a font and padding. Changes to size, fonts, padding,
    ''' legend, rings, holes or context clear it.
    ''' </summary>
    Private _bestFitDone As Boolean
    Public Const PI_CONTEXT_CHANGED As String = NameOf(ContextChanged)
    ''' <summary>
    ''' Asks the next Measure to recompute _internalLocation even when the ring set is unchanged.
    ''' </summary>
    Private _layoutChanged As Boolean
    ''' <summary>
    ''' Factor stored by ScaleFont and read only by ScaledFont.
    ''' </summary>
    Private _fontScale As Single
#End Region

#Region "Property Settings"
    ''' <summary>
    ''' Registers the display name, description and category shown for each editable property.
    ''' Categories group the grid into stope, borders, hole cells, layout, ring and legend sections.
    ''' </summary>
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()
        Dim setting As DevComponents.DotNetBar.PropertySettings

        ' Each entry is keyed by the property's name string; the PI_ constants come from NameOf,
        ' so they follow renames.
        setting = New DevComponents.DotNetBar.PropertySettings(PI_SHOW_REFERENCE_LINE)
        setting.DisplayName = My.Resources.UI_Strings.str_Show_Reference_Line
        setting.Description = My.Resources.UI_Strings.str_Display_reference_line_in_the_table
        setting.Category = My.Resources.UI_Strings.str_Stope
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_REFERENCE_LINE_COLOR)
        setting.DisplayName = My.Resources.UI_Strings.str_Reference_Line_Color
        setting.Description = My.Resources.UI_Strings.str_Color_of_the_reference_line
        setting.Category = My.Resources.UI_Strings.str_Stope
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_REFERENCE_LINE_Width)
        setting.DisplayName = My.Resources.UI_Strings.str_Reference_Line_Width
        setting.Description = My.Resources.UI_Strings.str_Width_of_the_reference_line
        setting.Category = My.Resources.UI_Strings.str_Stope
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_REFERENCE_LINE_STYLE)
        setting.DisplayName = My.Resources.UI_Strings.str_Reference_Line_Style
        setting.Description = My.Resources.UI_Strings.str_Style_of_the_reference_line
        setting.Category = My.Resources.UI_Strings.str_Stope
        _propertySettingsList.Add(setting)

        ' These two name base-class properties by literal string, so they must match the base
        ' property names exactly.
        setting = New DevComponents.DotNetBar.PropertySettings("BorderColor")
        setting.DisplayName = My.Resources.UI_Strings.str_Border_Color
        setting.Description = My.Resources.UI_Strings.str_The_color_of_the_report_item_border
        setting.Category = My.Resources.UI_Strings.str_Borders
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings("BorderWidth")
        setting.DisplayName = My.Resources.UI_Strings.str_Border_Width
        setting.Description = My.Resources.UI_Strings.str_The_width_of_the_report_item_border
        setting.Category = My.Resources.UI_Strings.str_Borders
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_SHOW_INTERNAL_BORDER)
        setting.DisplayName = My.Resources.UI_Strings.str_Show_Internal_Border
        setting.Description = My.Resources.UI_Strings.str_Displays_border_encompasing_the
        setting.Category = My.Resources.UI_Strings.str_Borders
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_INTERNAL_BORDER_COLOR)
        setting.DisplayName = My.Resources.UI_Strings.str_Internal_Border_Color
        setting.Description = My.Resources.UI_Strings.str_Sets_the_color_of_the_internal_border
        setting.Category = My.Resources.UI_Strings.str_Borders
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_INTERNAL_BORDER_LINE_WIDTH)
        setting.DisplayName = My.Resources.UI_Strings.str_Internal_Border_Line_Width
        setting.Description = My.Resources.UI_Strings.str_Sets_line_width_for_the_internal
        setting.Category = My.Resources.UI_Strings.str_Borders
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_INTERNAL_BORDER_LINE_STYLE)
        setting.DisplayName = My.Resources.UI_Strings.str_Internal_Border_Line_Style
        setting.Description = My.Resources.UI_Strings.str_Sets_line_stle_for_the_internal_border
        setting.Category = My.Resources.UI_Strings.str_Borders
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_GRID_LINE_WIDTH)
        setting.DisplayName = My.Resources.UI_Strings.str_Grid_Line_Width
        setting.Description = My.Resources.UI_Strings.str_Width_of_the_table_grid_lines
        setting.Category = My.Resources.UI_Strings.str_Hole_Cells
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_GRID_LINE_COLOR)
        setting.DisplayName = My.Resources.UI_Strings.str_Grid_Line_Color
        setting.Description = My.Resources.UI_Strings.str_Color_of_the_table_grid_lines
        setting.Category = My.Resources.UI_Strings.str_Hole_Cells
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_USE_EXPLOSIVE_COLOR)
        setting.DisplayName = My.Resources.UI_Strings.str_Use_Explosive_Color_for_Hole_Cells
        setting.Description = My.Resources.UI_Strings.str_Sets_all_hole_cells_background_color
        setting.Category = My.Resources.UI_Strings.str_Hole_Cells
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_ALTERNATING_ROW_COLOR)
        setting.DisplayName = My.Resources.UI_Strings.str_Alternating_Row_Coloring_for_Hole
        setting.Description = My.Resources.UI_Strings.str_Sets_the_alternate_row_coloring_for
        setting.Category = My.Resources.UI_Strings.str_Hole_Cells
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_SHOW_DELAY_NUMBERS)
        setting.DisplayName = My.Resources.UI_Strings.str_Show_Delay_Period_Number
        setting.Description = My.Resources.UI_Strings.str_Each_hole_will_show_row_for_the_delay
        setting.Category = My.Resources.UI_Strings.str_Hole_Cells
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_SHOW_EMPTY_CELL)
        setting.DisplayName = My.Resources.UI_Strings.str_Display_Empty_Cell
        setting.Description = My.Resources.UI_Strings.str_Each_hole_table_will_show_an_empty_cell
        setting.Category = My.Resources.UI_Strings.str_Hole_Cells
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_SHOW_NUMBER_OF_DETONATORS)
        setting.DisplayName = My.Resources.UI_Strings.str_Show_the_Number_of_Detonators
        setting.Description = My.Resources.UI_Strings.str_Each_hole_will_show_row_for_the_number
        setting.Category = My.Resources.UI_Strings.str_Hole_Cells
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_ALTERNATING_SLOT_ROW_COLOR)
        setting.DisplayName = My.Resources.UI_Strings.str_Alternating_Row_Coloring_for_Slot
        setting.Description = My.Resources.UI_Strings.str_Sets_the_alternate_row_coloring_for1
        setting.Category = My.Resources.UI_Strings.str_Hole_Cells
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_VOID_HOLE_COLOR)
        setting.DisplayName = My.Resources.UI_Strings.str_Void_Hole_Color
        setting.Description = My.Resources.UI_Strings.str_Color_of_the_void_empty_holes
        setting.Category = My.Resources.UI_Strings.str_Hole_Cells
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(NameOf(Size))
        setting.DisplayName = My.Resources.UI_Strings.str_Size
        setting.Description = My.Resources.UI_Strings.str_Size_of_the_view
        setting.Category = My.Resources.UI_Strings.str_Layout
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_HORIZONTAL_CELL_PADDING)
        setting.DisplayName = My.Resources.UI_Strings.str_Cell_Padding_Horizontal
        setting.Description = My.Resources.UI_Strings.str_Space_between_hole_cells
        setting.Category = My.Resources.UI_Strings.str_Layout
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_VERTICAL_CELL_PADDING)
        setting.DisplayName = My.Resources.UI_Strings.str_Cell_Padding_Vertical
        setting.Description = My.Resources.UI_Strings.str_Space_between_hole_cells_vertically
        setting.Category = My.Resources.UI_Strings.str_Layout
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_BEST_FIT)
        setting.DisplayName = My.Resources.UI_Strings.str_Best_Fit
        setting.Description = My.Resources.UI_Strings.str_Autfits_the_font_and_padding
        setting.Category = My.Resources.UI_Strings.str_Layout
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_FONT)
        setting.DisplayName = My.Resources.UI_Strings.str_Font
        setting.Description = My.Resources.UI_Strings.str_Font_used_for_table_text
        setting.Category = My.Resources.UI_Strings.str_Hole_Cells
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_RING_NAME_HEADER_FONT)
        setting.DisplayName = My.Resources.UI_Strings.str_Ring_Name_Header_Font
        setting.Description = My.Resources.UI_Strings.str_Font_used_for_the_ring_name_headers
        setting.Category = My.Resources.UI_Strings.str_Ring
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_SHOW_RING_MARKER_LINES)
        setting.DisplayName = My.Resources.UI_Strings.str_Show_Ring_Markers
        setting.Description = My.Resources.UI_Strings.str_Displays_lines_linking_all_holes
        setting.Category = My.Resources.UI_Strings.str_Ring
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_RING_MARKER_LINE_COLOR)
        setting.DisplayName = My.Resources.UI_Strings.str_Ring_Marker_Line_Color
        setting.Description = My.Resources.UI_Strings.str_sets_the_color_of_the_ring_marker_lines
        setting.Category = My.Resources.UI_Strings.str_Ring
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_RING_MARKER_LINE_WIDTH)
        setting.DisplayName = My.Resources.UI_Strings.str_Ring_Marker_Line_Width
        setting.Description = My.Resources.UI_Strings.str_Sets_line_width_for_the_ring_marker
        setting.Category = My.Resources.UI_Strings.str_Ring
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_RING_MARKER_LINE_STYLE)
        setting.DisplayName = My.Resources.UI_Strings.str_Ring_Marker_Line_Style
        setting.Description = My.Resources.UI_Strings.str_Sets_line_style_for_ring_marker_lines
        setting.Category = My.Resources.UI_Strings.str_Ring
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_SHOW_RING_NAME_HEADERS)
        setting.DisplayName = My.Resources.UI_Strings.str_Show_Ring_Headers
        setting.Description = My.Resources.UI_Strings.str_Displays_the_ring_name_at_the_start_of
        setting.Category = My.Resources.UI_Strings.str_Ring
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PiSortOrder)
        setting.DisplayName = calmeZo.GlobalResources.Localizable.Common.str_Sort_Order
        setting.Description = calmeZo.GlobalResources.Localizable.Common.str_Sort_Order_Description
        setting.Category = My.Resources.UI_Strings.str_Ring
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PiSortRingBy)
        setting.DisplayName = calmeZo.GlobalResources.Localizable.Common.str_Sort_Rings_By
        setting.Description = calmeZo.GlobalResources.Localizable.Common.str_Sort_Rings_By_Description
        setting.Category = My.Resources.UI_Strings.str_Ring
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PiCenterHole)
        setting.DisplayName = calmeZo.GlobalResources.Localizable.Common.str_Center_Hole
        setting.Description = calmeZo.GlobalResources.Localizable.Common.str_Center_Hole_Description
        setting.Category = My.Resources.UI_Strings.str_Ring
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_SHOW_LEGEND)
        setting.DisplayName = My.Resources.UI_Strings.str_Show_Legend
        setting.Description = My.Resources.UI_Strings.str_Displays_legend_for_the_view
        setting.Category = My.Resources.UI_Strings.str_Legend
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_LEGEND_FONT)
        setting.DisplayName = My.Resources.UI_Strings.str_Legend_Font
        setting.Description = My.Resources.UI_Strings.str_Font_used_for_legend_text
        setting.Category = My.Resources.UI_Strings.str_Legend
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_LEGEND_POSITION)
        setting.DisplayName = My.Resources.UI_Strings.str_Legend_Position
        setting.Description = My.Resources.UI_Strings.str_Relative_position_used_to_Draw_Legend
        setting.Category = My.Resources.UI_Strings.str_Legend
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_LEGEND_PADDING)
        setting.DisplayName = My.Resources.UI_Strings.str_Legend_Padding
        setting.Description = My.Resources.UI_Strings.str_Padding_from_the_outer_border_used_to
        setting.Category = My.Resources.UI_Strings.str_Legend
        _propertySettingsList.Add(setting)

        ' DisplayRings and DisplayHoles share the "Visibility" display name and are told apart
        ' only by their Ring and Hole Cells categories.
        setting = New DevComponents.DotNetBar.PropertySettings(PI_DISPLAY_RINGS)
        setting.DisplayName = My.Resources.UI_Strings.str_Visibility
        setting.Description = My.Resources.UI_Strings.str_Which_rings_to_display
        setting.Category = My.Resources.UI_Strings.str_Ring
        _propertySettingsList.Add(setting)

        setting = New DevComponents.DotNetBar.PropertySettings(PI_DISPLAY_HOLES)
        setting.DisplayName = My.Resources.UI_Strings.str_Visibility
        setting.Description = My.Resources.UI_Strings.str_Which_holes_to_display
        setting.Category = My.Resources.UI_Strings.str_Hole_Cells
        _propertySettingsList.Add(setting)
    End Sub
#End Region

#Region "Timing Functions"
    ''' <summary>
    ''' Rebuilds the per-hole totals for every ring in _ringEntities. It does nothing in Ring
    ''' context, which leaves _holeInformation Nothing.
    ''' </summary>
    Private Sub fillHoleInformation()
        If Context <> IReportItem.ItemContext.RingSet AndAlso Context <> IReportItem.ItemContext.Blast Then Return
        If _ringEntities Is Nothing Then Return
        _holeInformation = New Dictionary(Of Hole, HoleInformation)()
        For Each ring As RingEntity In _ringEntities
            fillHoleInformationByHoleList(ring.Ring.Holes.ToList())
            ' Slot holes are totalled as well, because populate splices them into their ring's
            ' row.
            If ring.Ring.Slot IsNot Nothing Then
                fillHoleInformationByHoleList(ring.Ring.Slot.Holes.ToList())
            End If
        Next
    End Sub

    ''' <summary>
    ''' Totals each charged hole's detonators and collects its distinct delay times and delay
    ''' numbers. Holes without charges are left out, which makes them void in getHoleTimingInfo.
    ''' </summary>
    Private Sub fillHoleInformationByHoleList(holeList As List(Of Hole))
        For Each holeItem As Hole In holeList
            If holeItem.Charges IsNot Nothing AndAlso holeItem.Charges.Count > 0 Then
                ' The HashSets collapse repeats: two primers both at 0.025 s give a single "25"
                ' entry, while the detonator counts of their charges are still summed.
                Dim delayTimes As New HashSet(Of String)()
                Dim detonatorCount As Integer = 0
                Dim delayNumbers As New HashSet(Of String)()
                For Each holeCharge As Charge In holeItem.Charges
                    ' In Blast context only charges that belong to this blast count. OrElse keeps
                    ' _blast from being read in RingSet context.
                    If Context <> IReportItem.ItemContext.Blast OrElse holeCharge.BlastId = _blast.Index Then
                        detonatorCount += holeCharge.detonatorCount
                        For Each primer As PrimingPoint In holeCharge.primingPoints
                            ' PrimeTime is in seconds and is converted to milliseconds, then
                            ' rounded to the nearest one as text; a NaN time adds an empty-string
                            ' entry.
                            Dim milliseconds As Double = UUBase.Common.Math.Units.Time.Convert(primer.PrimeTime, UUBase.Common.Math.Units.Time.unit.Second, UUBase.Common.Math.Units.Time.unit.Millisecond)
                            delayTimes.Add(If(Double.IsNaN(milliseconds), String.Empty, UUBase.Common.Math.Rounding.GetRoundingToNearestOne().RoundToString(milliseconds)))
                            Dim delayNumber As Double = primer.Detonator.GetDelayNumberFromDelayTime(milliseconds)
                            ' Delay numbers come only from pyrotechnic detonators, and only when
                            ' the lookup from the delay time gives a number.
                            If primer.Detonator.IsPyrotechnic AndAlso Not Double.IsNaN(delayNumber) Then
                                delayNumbers.Add(delayNumber.ToString())
                            End If
                        Next
                    End If
                Next
                ' Indexer assignment means a hole met twice keeps the later totals. In Blast
                ' context a hole whose charges all belong to other blasts still gets an entry,
                ' with count 0 and empty lists, so it is not treated as void.
                _holeInformation(holeItem) = New HoleInformation(detonatorCount, delayTimes.ToList(), delayNumbers.ToList())
            End If
        Next
    End Sub

    ''' <summary>
    ''' Turns one hole's totals into the strings for its cell block and widens _maxTextLength to fit
    ''' them. It returns Nothing when no totals have been built, and a void timing with no texts for
    ''' a hole that has no entry.
    ''' </summary>
    Private Function getHoleTimingInfo(holeItem As Hole, ring As RingEntity, isSlot As Boolean) As HoleTiming
        If _holeInformation Is Nothing Then Return Nothing
        If Not _holeInformation.ContainsKey(holeItem) Then
            Return New HoleTiming(ring, holeItem, isSlot)
        End If
        Dim info As HoleInformation = _holeInformation(holeItem)
        Dim numberOfDetonators As String = String.Empty
        If ShowNumberOfDetonators Then
            numberOfDetonators = info.DetonatorCount.ToString()
            _maxTextLength = Math.Max(_maxTextLength, numberOfDetonators.Length)
        End If
        Dim holeId As String = holeItem.Id
        _maxTextLength = Math.Max(_maxTextLength, holeId.Length)
        ' Several delays share one string, separated by line feeds, and the whole joined length
        ' counts: "25" and "50" give a string of length 5.
        Dim delayTimes As String = String.Join(vbLf, info.DelayTimes)
        _maxTextLength = Math.Max(_maxTextLength, delayTimes.Length)
        Dim delayNumbers As String = String.Empty
        If ShowDelayNumbers Then
            ' With delay numbers shown, a hole that has none gets the literal "No Delay Number",
            ' whose 15 characters then set the minimum cell width.
            delayNumbers = If(info.DelayNumbers IsNot Nothing AndAlso info.DelayNumbers.Count > 0, String.Join(vbLf, info.DelayNumbers), "No Delay Number")
            _maxTextLength = Math.Max(_maxTextLength, delayNumbers.Length)
        End If
        ' The texts reflect the Show settings at the time populate runs. Those setters notify, and
        ' the notification repopulates, so the texts stay in step.
        Return New HoleTiming(numberOfDetonators, holeId, delayTimes, delayNumbers, ring, holeItem, isSlot)
    End Function

    ''' <summary>
    ''' Counts a ring's holes on each side of its reference point by the sign that getSideOfPlane
    ''' gives for each collar. A zero or undefined result counts as left.
    ''' </summary>
    Private Function getHoleLayoutFromReferencePoint(holeTimings As HoleTiming()) As HoleLayout
        Dim leftCount As Integer = 0
        Dim rightCount As Integer = 0
        For Each timing As HoleTiming In holeTimings
            Dim ring As RingEntity = timing.Ring
            ' The vector runs from the collar to the reference point, not the other way round;
            ' reversing it would swap the two sides.
            Dim referenceToHole As New Vector3(ring.ReferencePoint.x - timing.Hole.Collar.x, ring.ReferencePoint.y - timing.Hole.Collar.y, ring.ReferencePoint.z - timing.Hole.Collar.z)
            Dim upVector As Vector3 = Vector3.Up
            Dim facingVector As Vector3 = ring.getPlane().GetFacingVector()
            Dim side As Double = getSideOfPlane(facingVector, referenceToHole, upVector)
            If side <= 0.0 Then
                leftCount += 1
            ElseIf side > 0.0 Then
                rightCount += 1
            End If
        Next
        Return New HoleLayout(leftCount, rightCount)
    End Function

    ''' <summary>
    ''' Rebuilds _rings, _ringNameHeaders and _maxTextLength from _ringEntities, refreshing the hole
    ''' totals first. In Blast context it also chooses the error message: no blast, no rings in the
    ''' first ring set, more than one ring set, or empty for a single ring set. It runs on every
    ''' notification, so it must not raise notifications itself.
    ''' </summary>
    Protected Overridable Sub populate()
        If Context = IReportItem.ItemContext.Blast Then
            If _blast Is Nothing Then
                _errorMessage = My.Resources.UI_Strings.str_There_is_no_Blast_to_display
            ElseIf _blast.Ringsets Is Nothing OrElse _blast.Ringsets.Count = 0 OrElse _blast.Ringsets(0).RingEntities Is Nothing OrElse _blast.Ringsets(0).RingCount = 0 Then
                _errorMessage = My.Resources.UI_Strings.str_There_are_no_Rings_in_the_Blast_to
            ElseIf _blast.Ringsets.Count <= 1 Then
                _errorMessage = String.Empty
            Else
                _errorMessage = My.Resources.UI_Strings.str_The_Plan_View_Timing_cannot_display
            End If
        End If

        fillHoleInformation()
        ' Only Nothing stops it here; the constructor and updateRingList always leave a list.
        If _ringEntities Is Nothing Then Return
        _rings = New List(Of HoleTiming())()
        _maxTextLength = 0
        ' Ring context stops here with no rows, and fillHoleInformation has left _holeInformation
        ' unset.
        If Context <> IReportItem.ItemContext.RingSet AndAlso Context <> IReportItem.ItemContext.Blast Then Return
        _ringNameHeaders = New List(Of String)()
        For Each ring As RingEntity In _ringEntities
            ' The without-space option drops the ring entirely. The with-space option is handled
            ' in Draw, which keeps the row but leaves it empty.
            If Context = IReportItem.ItemContext.RingSet AndAlso DisplayRings = RingDisplayOptions.OnlyPartOfBlastWithoutSpace AndAlso Not RingEntityAccessors.RingAssociatedWithBlast(ring) Then Continue For
            ' In Blast context a ring counts only if it is associated with this blast's index, not
            ' with any blast.
            If Context = IReportItem.ItemContext.Blast AndAlso _blast IsNot Nothing AndAlso DisplayRings = RingDisplayOptions.OnlyPartOfBlastWithoutSpace AndAlso Not RingEntityAccessors.RingAssociatedWithBlast(ring, _blast.Index) Then Continue For

            _ringNameHeaders.Add(ring.Id)
            Dim holeTimings As New List(Of HoleTiming)()
            For Each holeItem As Hole In ring.Ring.Holes
                Dim timing As HoleTiming = getHoleTimingInfo(holeItem, ring, False)
                holeTimings.Add(timing)
            Next
            ' Each row reads in the reverse of the ring's hole order.
            holeTimings.Reverse()

            If ring.Ring.Slot IsNot Nothing Then
                Dim timingsWithSlot As New List(Of HoleTiming)()
                ' Slot.Index counts from the start of the unreversed ring. With 5 holes (0 to 4),
                ' reversed to 4,3,2,1,0, and Slot.Index 2, positions 0 to 2 (holes 4,3,2) come
                ' first, then the slot holes in their own order, then positions 3 to 4 (holes
                ' 1,0). Index 0 puts the slot holes at the end of the row.
                Dim lastIndexBeforeSlot As Integer = holeTimings.Count - 1 - ring.Ring.Slot.Index
                If lastIndexBeforeSlot >= 0 AndAlso lastIndexBeforeSlot < holeTimings.Count Then
                    For index As Integer = 0 To lastIndexBeforeSlot
                        timingsWithSlot.Add(holeTimings(index))
                    Next
                End If
                For Each slotHole As Hole In ring.Ring.Slot.Holes
                    Dim slotTiming As HoleTiming = getHoleTimingInfo(slotHole, ring, True)
                    timingsWithSlot.Add(slotTiming)
                Next
                Dim firstIndexAfterSlot As Integer = holeTimings.Count - ring.Ring.Slot.Index
                Dim lastIndex As Integer = holeTimings.Count - 1
                ' Each copy runs only when its index range lies inside holeTimings.
                If firstIndexAfterSlot >= 0 AndAlso firstIndexAfterSlot <= lastIndex AndAlso lastIndex < holeTimings.Count Then
                    For index As Integer = firstIndexAfterSlot To lastIndex
                        timingsWithSlot.Add(holeTimings(index))
                    Next
                End If
                holeTimings = timingsWithSlot
            End If
            _rings.Add(holeTimings.ToArray())
        Next
    End Sub

    ''' <summary>
    ''' Returns the sign of the scalar triple product (normal × referenceToHole) · up as 1, -1 or 0.
    ''' A NaN product fails both tests and gives 0.
    ''' </summary>
    Private Function getSideOfPlane(normalVector As Vector3, referenceToHole As Vector3, upVector As Vector3) As Double
        Dim dotProduct As Double = Vector3.dotProduct(Vector3.cross(normalVector, referenceToHole), upVector)
        If dotProduct > 0.0 Then
            Return 1.0
        End If
        If dotProduct < 0.0 Then
            Return -1.0
        End If
        Return 0.0
    End Function

    ''' <summary>The hole whose priming point has the lowest delay; Nothing when no priming point has a delay.</summary>
    Private Shared Function GetHoleWithLowestDelay(holes As List(Of Hole)) As Hole
        Dim lowest As Hole = Nothing
        ' Starting at positive infinity lets any real delay win. Strict less-than keeps the first
        ' hole on ties.
        Dim lowestDelay As Double = Double.PositiveInfinity
        For Each h In holes
            If h Is Nothing Then Continue For
            For Each p In h.GetPrimingPoints()
                If Not Double.IsNaN(p.Delay) AndAlso p.Delay < lowestDelay Then
                    lowestDelay = p.Delay
                    lowest = h
                End If
            Next
        Next
        Return lowest
    End Function

    ''' <summary>
    ''' Splits a ring's holes into left and right counts around its centre: the reference point, or
    ''' else the lowest-delay hole, which counts on the left. Example: 7 holes with the lowest delay
    ''' at index 2 give 3 left and 4 right. With no delay anywhere it falls back to the reference
    ''' point.
    ''' </summary>
    Private Function getHoleLayout(holeTimings As HoleTiming()) As HoleLayout
        If _centerHole = Enumerations.CenterHolesOn.ReferenceLine Then
            Return getHoleLayoutFromReferencePoint(holeTimings)
        End If
        Dim holes As List(Of Hole) = holeTimings.Select(Function(rl) rl.Hole).ToList()
        Dim lowestDelayHole As Hole = GetHoleWithLowestDelay(holes)
        If lowestDelayHole Is Nothing Then
            Return getHoleLayoutFromReferencePoint(holeTimings)
        End If
        Dim centerIndex As Integer = holes.IndexOf(lowestDelayHole)
        Return New HoleLayout(centerIndex + 1, holes.Count - centerIndex - 1)
    End Function

    ''' <summary>
    ''' Takes each side's maximum separately. Ring A with 3 left and 2 right and ring B with 1 left
    ''' and 4 right give 3 and 4, a table of 8 columns, and ring B is drawn shifted 2 columns right.
    ''' </summary>
    Private Function getMaxHoleLayout() As HoleLayout
        Dim maxLeft As Integer = 0
        Dim maxRight As Integer = 0
        For Each ringTimings As HoleTiming() In _rings
            Dim layout As HoleLayout = getHoleLayout(ringTimings)
            maxLeft = Math.Max(layout.LeftCount, maxLeft)
            maxRight = Math.Max(layout.RightCount, maxRight)
        Next
        Return New HoleLayout(maxLeft, maxRight)
    End Function
#End Region

#Region "Layout"
    ''' <summary>
    ''' Repositions the table inside the item from the last measured sizes, for setters that have no
    ''' Graphics. The legend block, padding included, takes space on one axis; the table is centred
    ''' in the rest and moved past the legend when the legend is on top or at the left. Example:
    ''' height 600, table 400, legend 100 and padding 10 give a 520 block with 40 to spare above and
    ''' below; a top legend puts the table at Y + 160, a bottom one at Y + 40.
    ''' </summary>
    Private Sub resizeLegendAccordingToItsPosition(position As LegendLocation)
        Dim itemLocation As Point
        ' Top and bottom positions stack the legend and table vertically; the rest place them side
        ' by side.
        If position = LegendLocation.BottomCenter OrElse position = LegendLocation.BottomRight OrElse position = LegendLocation.BottomLeft OrElse position = LegendLocation.TopCenter OrElse position = LegendLocation.TopRight OrElse position = LegendLocation.TopLeft Then
            Dim totalHeight As Single = _tableHeight + 2 * _legendPadding + _legendHeight
            itemLocation = Location
            Dim horizontalPosition As Single = itemLocation.X
            ' Only a table narrower than the item is centred; a wider one starts at the item's
            ' left edge.
            If _size.Width > _tableWidth Then
                horizontalPosition += (_size.Width - _tableWidth) / 2.0F
            End If
            Dim legendOffset As Single = 0.0F
            If position = LegendLocation.TopCenter OrElse position = LegendLocation.TopRight OrElse position = LegendLocation.TopLeft Then
                legendOffset = _legendHeight + 2 * _legendPadding
            Else
                legendOffset = 0.0F
            End If
            Dim verticalPadding As Single = (_size.Height - totalHeight) / 2.0F
            itemLocation = Location
            _internalLocation = New PointF(horizontalPosition, itemLocation.Y + verticalPadding + legendOffset)
            ' Also updates the reserved legend space to match the new position.
            _legendHorizontalSpace = 0.0F
            _legendVerticalSpace = _legendHeight + 2 * _legendPadding
        Else
            Dim totalWidth As Single = _tableWidth + 2 * _legendPadding + _legendWidth
            itemLocation = Location
            Dim verticalPosition As Single = itemLocation.Y
            If _size.Height > _tableHeight Then
                verticalPosition += (_size.Height - _tableHeight) / 2.0F
            End If
            Dim legendOffset As Single = 0.0F
            If position = LegendLocation.CenterLeft Then
                legendOffset = _legendWidth + 2 * _legendPadding
            Else
                legendOffset = 0.0F
            End If
            _legendHorizontalSpace = _legendWidth + 2 * _legendPadding
            _legendVerticalSpace = 0.0F
            Dim horizontalPadding As Single = (_size.Width - totalWidth) / 2.0F
            itemLocation = Location
            _internalLocation = New PointF(itemLocation.X + horizontalPadding + legendOffset, verticalPosition)
        End If
        OnPropertyChanged(NameOf(Size))
        OnPropertyChanged(PI_INTERNAL_LOCATION)
    End Sub

    ''' <summary>
    ''' Places the table the same way as the overload above, but remeasures first and counts the
    ''' legend only when ShowLegend is on. Measure and fitToSize use this overload.
    ''' </summary>
    Private Sub resizeLegendAccordingToItsPosition(g As Graphics, position As LegendLocation)
        measureLegend(g)
        measureTable(g)
        measureHoleCircle()
        Dim itemLocation As Point
        If position = LegendLocation.BottomCenter OrElse position = LegendLocation.BottomRight OrElse position = LegendLocation.BottomLeft OrElse position = LegendLocation.TopCenter OrElse position = LegendLocation.TopRight OrElse position = LegendLocation.TopLeft Then
            Dim totalHeight As Single = _tableHeight + If(ShowLegend, 2 * _legendPadding + _legendHeight, 0.0F)
            itemLocation = Location
            Dim horizontalPosition As Single = itemLocation.X
            If _size.Width > _tableWidth Then
                horizontalPosition += (_size.Width - _tableWidth) / 2.0F
            End If
            Dim legendOffset As Single = 0.0F
            If (position = LegendLocation.TopCenter OrElse position = LegendLocation.TopRight OrElse position = LegendLocation.TopLeft) AndAlso ShowLegend Then
                legendOffset = _legendHeight + 2 * _legendPadding
            Else
                legendOffset = 0.0F
            End If
            Dim verticalPadding As Single = (_size.Height - totalHeight) / 2.0F
            itemLocation = Location
            _internalLocation = New PointF(horizontalPosition, itemLocation.Y + verticalPadding + legendOffset)
        Else
            Dim totalWidth As Single = _tableWidth + If(ShowLegend, 2 * _legendPadding + _legendWidth, 0.0F)
            itemLocation = Location
            Dim verticalPosition As Single = itemLocation.Y
            If _size.Height > _tableHeight Then
                verticalPosition += (_size.Height - _tableHeight) / 2.0F
            End If
            Dim legendOffset As Single = 0.0F
            If position = LegendLocation.CenterLeft AndAlso ShowLegend Then
                legendOffset = _legendWidth + 2 * _legendPadding
            Else
                legendOffset = 0.0F
            End If
            Dim horizontalPadding As Single = (_size.Width - totalWidth) / 2.0F
            itemLocation = Location
            _internalLocation = New PointF(itemLocation.X + horizontalPadding + legendOffset, verticalPosition)
        End If
        OnPropertyChanged(NameOf(Size))
        OnPropertyChanged(PI_INTERNAL_LOCATION)
    End Sub

    ''' <summary>
    ''' Records which way fitToSize last moved the font. Once the font has shrunk it may not grow
    ''' again in the same call, which stops the loop from swinging back and forth.
    ''' </summary>
    Private Enum FontSizeChange As Integer
        None = 0
        Increased = 1
        Decreased = 2
    End Enum

    ''' <summary>
    ''' Remeasures with the current font and solves for the paddings that would make table plus
    ''' legend exactly fill the item. It moves the font one point at a time until those paddings lie
    ''' between 0 and 30, or it resizes the item. Nothing happens once _bestFitDone is set or when
    ''' there are no rows.
    ''' </summary>
    Private Sub fitToSize(g As Graphics)
        If _bestFitDone Then Return
        If _rings Is Nothing OrElse _rings.Count = 0 Then Return
        Dim fontChange As FontSizeChange = FontSizeChange.None
        Dim horizontalPadding As Single
        Dim verticalPadding As Single
        Do
            measureLegend(g)
            measureTable(g)
            measureHoleCircle()
            ' This equals (W - legend width - header width - n × cellWidth) / (n + 1) for n =
            ' LeftCount + RightCount + 1 columns: the leftover width shared over n + 1 gaps.
            ' Example: W 800, header 60, 9 columns of 50 and no legend give (800 - 60 - 450) / 10
            ' = 29.
            horizontalPadding = (_size.Width - _legendHorizontalSpace - _ringNameHeaderColumns * _ringNameHeaderWidth + _cellWidth) / (_maxLayouts.LeftCount + _maxLayouts.RightCount + 1 + 1) - _cellWidth
            ' Likewise (H - legend height - rings × cellHeight) / (rings + 2), which matches the
            ' rings + 2 paddings in _tableHeight. Example: H 600 and 4 rings of height 60 give 60.
            verticalPadding = (_size.Height - _legendVerticalSpace + 2.0F * _cellHeight) / (_rings.Count + 2) - _cellHeight
            ' Sizes the item would need with no padding between cells, used when shrinking the
            ' font cannot make the table fit.
            Dim fittedWidth As Integer = CInt((_maxLayouts.LeftCount + _maxLayouts.RightCount + 1) * _cellWidth + _ringNameHeaderColumns * (HorizontalCellPadding + _ringNameHeaderWidth) + _legendHorizontalSpace)
            Dim fittedHeight As Integer = CInt(_rings.Count * _cellHeight + _legendVerticalSpace)

            If horizontalPadding < 0.0F OrElse verticalPadding < 0.0F Then
                ' Shrinks one point per pass while the font is above 5 points; at 5 or below,
                ' control falls through to resizing the item.
                If _font.Size > 5.0F Then
                    _font = New System.Drawing.Font(_font.FontFamily, _font.Size - 1.0F, _font.Style)
                    OnPropertyChanged(PI_FONT)
                    fontChange = FontSizeChange.Decreased
                    Continue Do
                End If
            End If
            ' The font can go no smaller, so the item takes the fitted size on each axis that
            ' overflows and that axis's padding becomes 0.
            If horizontalPadding < 0.0F AndAlso verticalPadding < 0.0F Then
                _size = New System.Drawing.Size(fittedWidth, fittedHeight)
                horizontalPadding = 0.0F
                verticalPadding = 0.0F
                _bestFitDone = True
                Exit Do
            End If
            If horizontalPadding < 0.0F Then
                _size = New System.Drawing.Size(fittedWidth, _size.Height)
                horizontalPadding = 0.0F
                _bestFitDone = True
                Exit Do
            End If
            If verticalPadding < 0.0F Then
                _size = New System.Drawing.Size(_size.Width, fittedHeight)
                verticalPadding = 0.0F
                _bestFitDone = True
                Exit Do
            End If
            ' Grows the font while either padding exceeds 30, unless it has already shrunk during
            ' this call.
            If (horizontalPadding > 30.0F OrElse verticalPadding > 30.0F) AndAlso fontChange <> FontSizeChange.Decreased Then
                _font = New System.Drawing.Font(_font.FontFamily, _font.Size + 1.0F, _font.Style)
                OnPropertyChanged(PI_FONT)
                fontChange = FontSizeChange.Increased
                Continue Do
            End If
            _bestFitDone = True
            Exit Do
        Loop
        ' The fields are written directly rather than through the properties, so _bestFitDone
        ' stays set and no extra repositioning runs. The notifications that follow each repopulate
        ' through the override.
        _horizontalCellPadding = horizontalPadding
        _verticalCellPadding = verticalPadding
        OnPropertyChanged(PI_HORIZONTAL_CELL_PADDING)
        OnPropertyChanged(PI_VERTICAL_CELL_PADDING)
        OnPropertyChanged(NameOf(Size))
        resizeLegendAccordingToItsPosition(g, LegendPosition)
    End Sub

    Private Sub measureLegend(g As Graphics)
        ' A hidden legend zeroes every legend metric, so the layout formulas drop it without
        ' further checks.
        If Not ShowLegend Then
            _legendRowHeight = 0.0F
            _legendCellWidth = 0.0F
            _legendWidth = 0.0F
            _legendHeight = 0.0F
            _legendHorizontalSpace = 0.0F
            _legendVerticalSpace = 0.0F
            Return
        End If
        ' The row height comes from a fixed sample string in LegendFont, not from the legend's own
        ' labels.
        _legendRowHeight = g.MeasureString("XXXXXXXXXXXXXXXXXXXX", LegendFont).Height
        _legendCellWidth = Convert.ToSingle(g.MeasureString(New String("T"c, 4), LegendFont).Width)
        _legendWidth = g.MeasureString(My.Resources.UI_Strings.str_Number_of_Detonators, LegendFont).Width + 4.0F * _legendCellWidth
        ' 15 rows hold samples at rows 1, 3, 5 and 7 and cell rows 9 to 13 when AllHoles is
        ' chosen; 11 rows hold rows 1, 3 and 5 to 9 otherwise.
        _legendHeight = _legendRowHeight * If(DisplayHoles = HoleDisplayOptions.AllHoles, 15, 11)
        If LegendPosition = LegendLocation.BottomCenter OrElse LegendPosition = LegendLocation.BottomRight OrElse LegendPosition = LegendLocation.BottomLeft OrElse LegendPosition = LegendLocation.TopCenter OrElse LegendPosition = LegendLocation.TopRight OrElse LegendPosition = LegendLocation.TopLeft Then
            _legendHorizontalSpace = 0.0F
            _legendVerticalSpace = _legendHeight + 2 * _legendPadding
        Else
            _legendHorizontalSpace = _legendWidth + 2 * _legendPadding
            _legendVerticalSpace = 0.0F
        End If
    End Sub

    ''' <summary>
    ''' Measures the header column, cell size, steps and total table size from the current rows,
    ''' fonts and paddings, and refreshes _maxLayouts.
    ''' </summary>
    Private Sub measureTable(g As Graphics)
        _ringNameHeaderWidth = 0.0F
        For Each ringNameHeader As String In _ringNameHeaders
            Dim textSize As SizeF = g.MeasureString(ringNameHeader, RingNameHeaderFont)
            _ringNameHeaderWidth = Math.Max(Convert.ToSingle(textSize.Width), _ringNameHeaderWidth)
        Next
        _ringNameHeaderColumns = If(ShowRingNameHeaders, 1, 0)
        ' The cell width is that of _maxTextLength "T" characters in Font, whatever text a cell
        ' actually holds.
        _cellWidth = Convert.ToSingle(g.MeasureString(New String("T"c, _maxTextLength), Font).Width)
        ' The hole ID and delay rows are always present; detonator count, empty cell and delay
        ' number add one row each, so all three together give 5.
        Dim rowCount As Integer = 2
        If ShowDelayNumbers Then
            rowCount += 1
        End If
        If ShowEmptyCell Then
            rowCount += 1
        End If
        If ShowNumberOfDetonators Then
            rowCount += 1
        End If
        _rowHeight = g.MeasureString("XXXXXXXXXXXXXXXXXXXX", Font).Height
        _cellHeight = _rowHeight * rowCount
        _cellStepWidth = _cellWidth + HorizontalCellPadding
        _cellStepHeight = _cellHeight + VerticalCellPadding
        ' Example: 4 rings, cell height 60 and padding 10 give 4 × 70 + 20 = 300.
        _tableHeight = _rings.Count * _cellStepHeight + 2.0F * VerticalCellPadding
        _maxLayouts = getMaxHoleLayout()
        ' Example: 3 left + 4 right + 1 = 8 columns at step 60, plus a header 50 wide and padding
        ' 10, give 540.
        _tableWidth = (_maxLayouts.LeftCount + _maxLayouts.RightCount + 1) * _cellStepWidth + _ringNameHeaderColumns * (HorizontalCellPadding + _ringNameHeaderWidth)
    End Sub

    ''' <summary>
    ''' The diameter is the smaller step minus its own padding, so it equals _cellHeight when the
    ''' vertical step is no larger than the horizontal one, and _cellWidth otherwise. The circle is
    ''' then centred along the other axis. Example: cells 80 × 40 with paddings of 10 give steps 90
    ''' and 50, diameter 40 and a horizontal offset of 20.
    ''' </summary>
    Private Sub measureHoleCircle()
        _voidHoleDiameter = Math.Min(_cellStepWidth, _cellStepHeight)
        If _voidHoleDiameter = _cellStepHeight Then
            _voidHoleDiameter -= VerticalCellPadding
        Else
            _voidHoleDiameter -= HorizontalCellPadding
        End If
        If _cellStepWidth < _cellStepHeight Then
            _circleOffsetY = Convert.ToSingle((_cellHeight - _voidHoleDiameter) / 2.0F)
            _ringMarkerOffset = Convert.ToSingle(_cellHeight / 2.0F)
            _circleOffsetX = 0.0F
        Else
            _circleOffsetX = Convert.ToSingle((_cellWidth - _voidHoleDiameter) / 2.0F)
            _circleOffsetY = 0.0F
            _ringMarkerOffset = Convert.ToSingle(_cellHeight / 2.0F)
        End If
    End Sub
#End Region

#Region "Drawing"
    Private Sub drawInternalBorder(g As Graphics)
        ' Outlines the whole _tableWidth × _tableHeight area, so it also encloses the header
        ' column and the outer padding.
        Using internalBorderPen As New Pen(InternalBorderColor, InternalBorderLineWidth)
            internalBorderPen.DashStyle = InternalBorderLineStyle
            GraphicsExtensions.DrawSafeRectangle(g, internalBorderPen, _internalLocation.X, _internalLocation.Y, _tableWidth, _tableHeight)
        End Using
    End Sub

    ''' <summary>
    ''' Places the legend by its position's grid row and column: LegendPadding from the near edge,
    ''' or centred on the item's middle. Example: row 2 puts the top at Y + height - padding -
    ''' legend height. The box is outlined in the gridline colour before the rows are drawn.
    ''' </summary>
    Private Sub drawLegend(g As Graphics)
        Dim legendTop As Single = _internalLocation.Y
        Dim legendLeft As Single = _internalLocation.X
        Dim column As Integer = CInt(LegendPosition) Mod 3
        Dim row As Integer = CInt(Math.Floor(CInt(LegendPosition) / 3.0))
        Dim itemLocation As Point
        If row = 0 Then
            itemLocation = Location
            legendTop = itemLocation.Y + LegendPadding
        ElseIf row = 1 Then
            itemLocation = Location
            legendTop = itemLocation.Y + CSng(_size.Height / 2.0) - _legendHeight / 2.0F
        ElseIf row = 2 Then
            itemLocation = Location
            legendTop = (itemLocation.Y + _size.Height - LegendPadding) - _legendHeight
        End If
        If column = 0 Then
            itemLocation = Location
            legendLeft = itemLocation.X + LegendPadding
        ElseIf column = 1 Then
            itemLocation = Location
            legendLeft = itemLocation.X + CSng(_size.Width / 2.0) - _legendWidth / 2.0F
        ElseIf column = 2 Then
            itemLocation = Location
            legendLeft = (itemLocation.X + _size.Width) - _legendWidth - LegendPadding
        End If
        Using legendPen As New Pen(GridlineColor)
            GraphicsExtensions.DrawSafeRectangle(g, legendPen, legendLeft, legendTop, _legendWidth, _legendHeight)
        End Using
        drawLegendRows(g, legendLeft, legendTop)
    End Sub

    ''' <summary>
    ''' Sample rows sit on odd rows 1, 3, 5 and 7 with blank rows between them; the cell-row samples
    ''' follow on consecutive rows. Their colours alternate the same way as in drawHoleCells, so the
    ''' key matches the table.
    ''' </summary>
    Private Sub drawLegendRows(g As Graphics, legendLeft As Single, legendTop As Single)
        drawLegendRow(g, legendLeft, legendTop, 1, AlernatingRowColor, "1", My.Resources.UI_Strings.str_Loaded_Holes)
        drawLegendRow(g, legendLeft, legendTop, 3, AlternatingSlotRowColor, "2", My.Resources.UI_Strings.str_Loaded_Slot_Holes)
        If DisplayHoles = HoleDisplayOptions.AllHoles Then
            drawLegendVoidHoleRow(g, legendLeft, legendTop, 5)
        End If
        If DisplayHoles = HoleDisplayOptions.AllHoles Then
            drawLegendUnblastedHoleRow(g, legendLeft, legendTop, 7)
        End If
        Dim firstCellRow As Integer = If(DisplayHoles = HoleDisplayOptions.AllHoles, 9, 5)
        If ShowNumberOfDetonators Then
            drawLegendRow(g, legendLeft, legendTop, firstCellRow, AlernatingRowColor, "2", My.Resources.UI_Strings.str_Number_of_Detonators)
        End If
        ' When the detonator row takes the row colour, every following row flips, so the hole ID
        ' row turns white.
        drawLegendRow(g, legendLeft, legendTop, firstCellRow + 1, If(ShowNumberOfDetonators, Color.White, AlernatingRowColor), "H1", My.Resources.UI_Strings.str_Hole_ID1)
        drawLegendRow(g, legendLeft, legendTop, firstCellRow + 2, If(ShowNumberOfDetonators, AlernatingRowColor, Color.White), "25", My.Resources.UI_Strings.str_Delay1)
        If ShowEmptyCell Then
            drawLegendRow(g, legendLeft, legendTop, firstCellRow + 3, If(ShowNumberOfDetonators, Color.White, AlernatingRowColor), "", My.Resources.UI_Strings.str_Nothing1)
        End If
        If ShowDelayNumbers Then
            drawLegendRow(g, legendLeft, legendTop, firstCellRow + If(ShowEmptyCell, 4, 3), If(ShowNumberOfDetonators, If(ShowEmptyCell, AlernatingRowColor, Color.White), If(ShowEmptyCell, Color.White, AlernatingRowColor)), "3", My.Resources.UI_Strings.str_Delay_Number1)
        End If
    End Sub

    Private Sub drawLegendVoidHoleRow(g As Graphics, legendLeft As Single, legendTop As Single, row As Integer)
        ' Example: row height 14 and cell width 30 give diameter 14 and offset 16, so the circle
        ' spans x = left + 39 to left + 53.
        Dim diameter As Single = Math.Min(_legendRowHeight, _legendCellWidth)
        Dim offset As Single = 0.0F
        If diameter <> _legendCellWidth Then
            offset = _legendCellWidth - diameter
        Else
            offset = _legendRowHeight - diameter
        End If
        ' Empty text draws the circle alone.
        drawVoidHoleSymbol(g, legendLeft + _legendCellWidth + offset - diameter / 2.0F, legendTop + _legendRowHeight * row, "", diameter, LegendFont)
        g.DrawString(My.Resources.UI_Strings.str_Void_Hole_Empty, LegendFont, Brushes.Black, legendLeft + 3.0F * _legendCellWidth, legendTop + _legendRowHeight * row)
    End Sub

    Private Sub drawLegendUnblastedHoleRow(g As Graphics, legendLeft As Single, legendTop As Single, row As Integer)
        Dim diameter As Single = Math.Min(_legendRowHeight, _legendCellWidth)
        Dim offset As Single = 0.0F
        If diameter <> _legendCellWidth Then
            offset = _legendCellWidth - diameter
        Else
            offset = _legendRowHeight - diameter
        End If
        drawUnblastedHoleSymbol(g, legendLeft + _legendCellWidth + offset - diameter / 2.0F, legendTop + _legendRowHeight * row, 0)
        g.DrawString(My.Resources.UI_Strings.str_Unblasted_Hole, LegendFont, Brushes.Black, legendLeft + 3.0F * _legendCellWidth, legendTop + _legendRowHeight * row)
    End Sub

    Private Sub drawLegendRow(g As Graphics, legendLeft As Single, legendTop As Single, row As Integer, backColor As Color, cellText As String, description As String)
        ' The sample cell starts one cell width in, and the description starts at three cell
        ' widths, leaving a cell-wide gap.
        drawCell(g, legendLeft + _legendCellWidth, legendTop + _legendRowHeight * row, _legendCellWidth, _legendRowHeight, cellText, backColor, LegendFont)
        g.DrawString(description, LegendFont, Brushes.Black, legendLeft + 3.0F * _legendCellWidth, legendTop + _legendRowHeight * row)
    End Sub

    ''' <summary>
    ''' Draws one hole's stacked cells in column holeIndex + offset of row ringIndex. Backgrounds
    ''' alternate from the top between the row colour (slot or loaded) and white. When
    ''' UseExplosiveColor is on and the first charge has an explosive, that explosive's colour fills
    ''' every cell instead.
    ''' </summary>
    Private Sub drawHoleCells(g As Graphics, holeIndex As Integer, ringIndex As Integer, offset As Integer)
        Dim timing As HoleTiming = _rings(ringIndex)(holeIndex)
        Dim explosiveColor As Color = Color.Empty
        If timing.Hole.Charges IsNot Nothing AndAlso timing.Hole.Charges.Count > 0 AndAlso timing.Hole.Charges(0).Explosive IsNot Nothing AndAlso UseExplosiveColor Then
            explosiveColor = timing.Hole.Charges(0).Explosive.Color
        End If
        Dim rowColor As Color = If(timing.IsSlot, AlternatingSlotRowColor, AlernatingRowColor)
        ' X is the table's left edge plus padding, plus column × step, plus the header block; Y is
        ' the row × step below the top padding.
        Dim cellLocation As New PointF(_internalLocation.X + HorizontalCellPadding + (holeIndex + offset) * _cellStepWidth + _ringNameHeaderColumns * (_ringNameHeaderWidth + HorizontalCellPadding), _internalLocation.Y + ringIndex * _cellStepHeight + VerticalCellPadding)
        If ShowNumberOfDetonators Then
            drawCell(g, cellLocation.X, cellLocation.Y, timing.NumberOfDetonators, If(explosiveColor.Equals(Color.Empty), rowColor, explosiveColor))
        End If
        ' Cells are stacked at the floored row height while each cell is _rowHeight tall, so
        ' neighbouring cells can overlap by less than a pixel.
        Dim rowHeight As Single = CSng(Math.Floor(_rowHeight))
        Dim top As Single = If(ShowNumberOfDetonators, cellLocation.Y + rowHeight, cellLocation.Y)
        drawCell(g, cellLocation.X, top, timing.HoleID, If(explosiveColor = Color.Empty, If(ShowNumberOfDetonators, Color.White, rowColor), explosiveColor))
        drawCell(g, cellLocation.X, top + rowHeight, timing.Delay, If(explosiveColor = Color.Empty, If(ShowNumberOfDetonators, rowColor, Color.White), explosiveColor))
        If ShowEmptyCell Then
            drawCell(g, cellLocation.X, top + 2.0F * rowHeight, String.Empty, If(explosiveColor = Color.Empty, If(ShowNumberOfDetonators, Color.White, rowColor), explosiveColor))
        End If
        If ShowDelayNumbers Then
            drawCell(g, cellLocation.X, top + If(ShowEmptyCell, 3, 2) * rowHeight, timing.DelayNumber, If(explosiveColor = Color.Empty, If(ShowNumberOfDetonators, If(ShowEmptyCell, rowColor, Color.White), If(ShowEmptyCell, Color.White, rowColor)), explosiveColor))
        End If
    End Sub

    Private Sub drawCell(g As Graphics, cellLeft As Single, cellTop As Single, text As String, backColor As Color)
        ' Uses the table's cell width, row height and Font.
        drawCell(g, cellLeft, cellTop, _cellWidth, _rowHeight, text, backColor, Font)
    End Sub

    ''' <summary>
    ''' Fills the cell, outlines it, then draws the text centred horizontally and aligned to the
    ''' top. This order keeps the outline and text above the fill.
    ''' </summary>
    Private Sub drawCell(g As Graphics, cellLeft As Single, cellTop As Single, cellWidth As Single, cellHeight As Single, text As String, backColor As Color, textFont As System.Drawing.Font)
        Using backBrush As New SolidBrush(backColor)
            g.FillRectangle(backBrush, cellLeft, cellTop, cellWidth, cellHeight)
        End Using
        Using gridPen As New Pen(GridlineColor, GridlineWidth)
            GraphicsExtensions.DrawSafeRectangle(g, gridPen, cellLeft, cellTop, cellWidth, cellHeight)
        End Using
        Dim textSize As SizeF = g.MeasureString(text, textFont)
        g.DrawString(text, textFont, Brushes.Black, cellLeft + (cellWidth - textSize.Width) / 2.0F, cellTop)
    End Sub

    Private Sub drawVoidHole(g As Graphics, holeIndex As Integer, ringIndex As Integer, offset As Integer, holeId As String)
        ' Same column and row arithmetic as drawHoleCells, plus the circle offsets from
        ' measureHoleCircle.
        Dim circleLeft As Single = HorizontalCellPadding + _internalLocation.X + _cellStepWidth * (holeIndex + offset) + _circleOffsetX + _ringNameHeaderColumns * (HorizontalCellPadding + _ringNameHeaderWidth)
        Dim circleTop As Single = _internalLocation.Y + _cellStepHeight * ringIndex + _circleOffsetY + VerticalCellPadding
        drawVoidHoleSymbol(g, circleLeft, circleTop, holeId, _voidHoleDiameter, Font)
    End Sub

    Private Sub drawVoidHoleSymbol(g As Graphics, circleLeft As Single, circleTop As Single, text As String, diameter As Single, textFont As System.Drawing.Font)
        Using voidHolePen As New Pen(VoidHoleColor)
            GraphicsExtensions.DrawSafeEllipse(g, voidHolePen, circleLeft, circleTop, diameter, diameter)
        End Using
        ' The text is centred in the circle using its measured size.
        Dim textSize As SizeF = g.MeasureString(text, Font)
        g.DrawString(text, textFont, Brushes.Black, circleLeft + diameter / 2.0F - textSize.Width / 2.0F, circleTop + diameter / 2.0F - textSize.Height / 2.0F)
    End Sub

    Private Sub drawUnblastedHole(g As Graphics, holeIndex As Single, ringIndex As Single, offset As Integer, Optional diameter As Integer = 5)
        ' A dot of the given diameter (5 from Draw), centred horizontally within _cellWidth and
        ' vertically within _cellStepHeight minus the padding, which is _cellHeight.
        Dim dotLeft As Single = HorizontalCellPadding + _internalLocation.X + _cellStepWidth * (holeIndex + offset) + (_cellWidth - diameter) / 2.0F + _ringNameHeaderColumns * (HorizontalCellPadding + _ringNameHeaderWidth)
        Dim dotTop As Single = _internalLocation.Y + _cellStepHeight * ringIndex + VerticalCellPadding + (_cellStepHeight - VerticalCellPadding - diameter) / 2.0F
        g.FillEllipse(Brushes.Black, dotLeft, dotTop, diameter, diameter)
    End Sub

    Private Sub drawUnblastedHoleSymbol(g As Graphics, dotLeft As Single, dotTop As Single, reserved As Integer)
        ' Legend sample: a 5-pixel dot whose top-left corner is the given point.
        Dim diameter As Integer = 5
        g.FillEllipse(Brushes.Black, dotLeft, dotTop, diameter, diameter)
    End Sub

    Private Sub drawRingMarkerLine(g As Graphics, ringIndex As Integer)
        ' The line spans the full table width, header column included, at the vertical middle of
        ' the row's cells.
        Dim startX As Single = _internalLocation.X
        Dim endX As Single = _internalLocation.X + _tableWidth
        Dim lineY As Single = _internalLocation.Y + _cellStepHeight * ringIndex + _ringMarkerOffset + VerticalCellPadding
        Using ringMarkerLinePen As New Pen(RingMarkerLineColor, RingMarkerLineWidth)
            ringMarkerLinePen.DashStyle = RingMarkerLineStyle
            GraphicsExtensions.DrawSafeLine(g, ringMarkerLinePen, startX, lineY, endX, lineY)
        End Using
    End Sub

    Private Sub drawRingNameHeader(g As Graphics, ringIndex As Integer)
        Dim textSize As SizeF = g.MeasureString(_ringNameHeaders(ringIndex), RingNameHeaderFont)
        Dim halfHeight As Single = Convert.ToSingle(textSize.Height / 2.0F)
        ' Half the text height is subtracted twice, so the bottom of the text rests on the ring
        ' marker line and the name sits just above it.
        g.DrawString(_ringNameHeaders(ringIndex), RingNameHeaderFont, Brushes.Black, HorizontalCellPadding + _internalLocation.X, _internalLocation.Y + _cellStepHeight * ringIndex + _ringMarkerOffset - halfHeight + VerticalCellPadding - textSize.Height / 2.0F)
    End Sub

    Private Sub drawReferenceLine(g As Graphics)
        Using referenceLinePen As New Pen(ReferenceLineColor, ReferenceLineWidth)
            referenceLinePen.DashStyle = ReferenceLineStyle
            ' The line runs through the middle of column LeftCount - 1, the last left-hand column:
            ' with step 60, cell 50, padding 10, LeftCount 3 and no header it lies at X + 155.
            ' Under lowest-delay centring that column holds each ring's lowest-delay hole.
            Dim horizontalPosition As Single = _internalLocation.X + _maxLayouts.LeftCount * _cellStepWidth - _cellWidth / 2.0F + _ringNameHeaderColumns * (HorizontalCellPadding + _ringNameHeaderWidth)
            GraphicsExtensions.DrawSafeLine(g, referenceLinePen, horizontalPosition, _internalLocation.Y, horizontalPosition, _internalLocation.Y + _tableHeight)
        End Using
    End Sub
#End Region

#Region "Overrides"
    ''' <summary>
    ''' Needs a ring set, and builds the hole totals on demand when they are missing. It remeasures
    ''' every call, repositions the table only when flagged or when the ring set has changed, then
    ''' best-fits. Negative paddings also call fitToSize with BestFit off, though fitToSize does
    ''' nothing once _bestFitDone is set.
    ''' </summary>
    Public Overrides Sub Measure(g As Graphics)
        If _ringSet Is Nothing Then Return
        If _holeInformation Is Nothing Then
            populate()
        End If
        If _holeInformation Is Nothing Then Return
        measureLegend(g)
        measureTable(g)
        measureHoleCircle()
        If _layoutChanged OrElse PrevRingSet IsNot _ringSet Then
            _layoutChanged = False
            PrevRingSet = _ringSet
            resizeLegendAccordingToItsPosition(g, LegendPosition)
        End If
        If BestFit Then
            fitToSize(g)
        End If
        If VerticalCellPadding < 0.0F OrElse HorizontalCellPadding < 0.0F Then
            fitToSize(g)
        End If
    End Sub

    Public Overrides Sub Draw(g As Graphics)
        ' Any _errorMessage other than the empty string replaces the whole table with the message
        ' in a 14-point version of Font.
        If Not String.Equals(_errorMessage, String.Empty) Then
            Using errorFont As New System.Drawing.Font(Font.FontFamily, 14.0F, Font.Style)
                ReportExtensions.DrawErrorWithMessage(Me, _errorMessage, errorFont, g)
            End Using
            Return
        End If
        MyBase.Draw(g)
        ' Measures on every draw, so the layout follows changes made since the last paint.
        Measure(g)
        If _holeInformation Is Nothing Then
            populate()
            Measure(g)
        End If
        If _holeInformation Is Nothing Then Return
        ' The clip keeps all drawing inside the item's bounds; both later exits reset it.
        g.SetClip(New Rectangle(Location.X, Location.Y, _size.Width, _size.Height))
        If ShowLegend Then
            drawLegend(g)
        End If
        If _rings Is Nothing OrElse _rings.Count = 0 Then
            g.ResetClip()
            Return
        End If
        If ShowReferenceLine Then
            drawReferenceLine(g)
        End If
        If ShowInternalBorder Then
            drawInternalBorder(g)
        End If
        For ringIndex As Integer = 0 To _rings.Count - 1
            ' With-space option: the row keeps its place in _rings and is skipped here, leaving a
            ' blank band.
            If Context = IReportItem.ItemContext.RingSet AndAlso DisplayRings = RingDisplayOptions.OnlyPartOfBlastWithSpace AndAlso Not RingEntityAccessors.RingAssociatedWithBlast(_ringEntities(ringIndex)) Then Continue For
            If Context = IReportItem.ItemContext.Blast AndAlso _blast IsNot Nothing AndAlso DisplayRings = RingDisplayOptions.OnlyPartOfBlastWithSpace AndAlso Not RingEntityAccessors.RingAssociatedWithBlast(_ringEntities(ringIndex), _blast.Index) Then Continue For

            ' Rings with fewer left-hand holes are pushed right so every centre lands in the same
            ' column; a ring with LeftCount 1 under a maximum of 3 starts two columns in.
            Dim offset As Integer = _maxLayouts.LeftCount - getHoleLayout(_rings(ringIndex)).LeftCount
            If ShowRingMarkerLines Then
                drawRingMarkerLine(g, ringIndex)
            End If
            If ShowRingNameHeaders Then
                drawRingNameHeader(g, ringIndex)
            End If
            For holeIndex As Integer = 0 To _rings(ringIndex).Count() - 1
                Dim timing As HoleTiming = _rings(ringIndex)(holeIndex)
                If timing Is Nothing Then Continue For
                ' Checks run in order: hidden when only blast holes are wanted; a dot for a
                ' non-void hole outside every blast, or outside this blast in Blast context; a
                ' circle for a void hole; otherwise the full cells.
                If Context = IReportItem.ItemContext.RingSet AndAlso DisplayHoles = HoleDisplayOptions.AllHolesPartOfABlast AndAlso Not HoleExtensions.isInBlast(timing.Hole) Then Continue For
                If Context = IReportItem.ItemContext.Blast AndAlso _blast IsNot Nothing AndAlso DisplayHoles = HoleDisplayOptions.AllHolesPartOfABlast AndAlso Not timing.Hole.isInBlast(_blast.Index, True) Then Continue For
                If Not HoleExtensions.isInBlast(timing.Hole) AndAlso DisplayHoles = HoleDisplayOptions.AllHoles AndAlso Not timing.IsVoid Then
                    drawUnblastedHole(g, holeIndex, ringIndex, offset, 5)
                    Continue For
                End If
                If Context = IReportItem.ItemContext.Blast AndAlso _blast IsNot Nothing AndAlso Not timing.Hole.isInBlast(_blast.Index, True) AndAlso DisplayHoles = HoleDisplayOptions.AllHoles AndAlso Not timing.IsVoid Then
                    drawUnblastedHole(g, holeIndex, ringIndex, offset, 5)
                    Continue For
                End If
                If timing.IsVoid Then
                    drawVoidHole(g, holeIndex, ringIndex, offset, timing.Hole.Id)
                    Continue For
                End If
                drawHoleCells(g, holeIndex, ringIndex, offset)
            Next
        Next
        g.ResetClip()
    End Sub

    ''' <summary>
    ''' Re-sorts the rings, re-reads the blast's ring set, repopulates and clears best fit, then
    ''' announces the change under PI_CONTEXT_CHANGED.
    ''' </summary>
    Protected Overrides Sub ContextChanged()
        MyBase.ContextChanged()
        updateRingList()
        updateRingSet()
        populate()
        _bestFitDone = False
        OnPropertyChanged(PI_CONTEXT_CHANGED)
    End Sub

    Protected Overrides Sub OnPropertyChanged(propertyName As String)
        ' Every notification rebuilds the rows, including the ones fitToSize raises on each pass.
        ' populate raises none itself, which keeps this from recursing.
        MyBase.OnPropertyChanged(propertyName)
        populate()
    End Sub

    ''' <summary>
    ''' Reads in the order writeToStream writes: the base data first, then one length-prefixed
    ''' string holding all settings. Values are copied into the fields, bypassing the setters, so
    ''' nothing repopulates or repositions per field. The BinaryReader is not disposed, since
    ''' disposing it would close inputStream.
    ''' </summary>
    Public Overrides Sub ReadFromStream(inputStream As Stream)
        MyBase.ReadFromStream(inputStream)
        Dim serializationData As BlastTimingItem = BlastTimingItemSerialization.Deserialize(New BinaryReader(inputStream).ReadString())
        _context = serializationData.Context
        _showReferenceLine = serializationData.ShowReferenceLine
        _referenceLineColor = serializationData.ReferenceLineColor
        _referenceLineWidth = serializationData.ReferenceLineWidth
        _referenceLineStyle = serializationData.ReferenceLineStyle
        _showInternalBorder = serializationData.ShowInternalBorder
        _internalBorderColor = serializationData.InternalBorderColor
        _internalBorderLineWidth = serializationData.InternalBorderLineWidth
        _internalBorderLineStyle = serializationData.InternalBorderLineStyle
        _showNumberOfDetonators = serializationData.ShowNumberOfDetonators
        _showDelayNumbers = serializationData.ShowDelayNumbers
        _gridlineWidth = serializationData.GridlineWidth
        _gridlineColor = serializationData.GridlineColor
        _alternativeRowColor = serializationData.AlernatingRowColor
        _alternativeSlotRowColor = serializationData.AlternatingSlotRowColor
        _voidHoleColor = serializationData.VoidHoleColor
        _displayHoles = serializationData.DisplayHoles
        _horizontalCellPadding = serializationData.HorizontalCellPadding
        _verticalCellPadding = serializationData.VerticalCellPadding
        _size = serializationData.Size
        _showRingHeaders = serializationData.ShowRingNameHeaders
        _ringMarkerLineColor = serializationData.RingMarkerLineColor
        _ringMarkerLineWidth = serializationData.RingMarkerLineWidth
        _ringMarkerLineStyle = serializationData.RingMarkerLineStyle
        _displayRings = serializationData.DisplayRings
        _showRingMarkerLines = serializationData.ShowRingMarkerLines
        _displayRings = serializationData.DisplayRings
        _font = serializationData.Font
        _ringNameHeaderFont = serializationData.RingNameHeaderFont
        _showLegend = serializationData.ShowLegend
        _legendFont = serializationData.LegendFont
        _legendLocation = serializationData.LegendPosition
        _legendPadding = serializationData.LegendPadding
        _internalLocation = serializationData.InternalLocation
        _location = serializationData.Location
        _bestFit = serializationData.BestFit
        _useExplosiveColor = serializationData.UseExplosiveColor
        _showEmptyCell = serializationData.ShowEmptyCell
        _sortOrder = serializationData.SortOrder
        _sortRingsBy = serializationData.SortRingsBy
        _centerHole = serializationData.CenterHole
        ' Flags layout and best fit once, after all fields are set.
        UpdateAfterLoad()
    End Sub

    ''' <summary>
    ''' The Size notification repopulates through the override, and the flags make the next Measure
    ''' reposition and refit.
    ''' </summary>
    Public Sub UpdateAfterLoad()
        _layoutChanged = True
        _bestFitDone = False
        OnPropertyChanged(NameOf(Size))
    End Sub

    ''' <summary>
    ''' BinaryWriter.Write(String) writes a length prefix, which ReadString relies on when loading.
    ''' The writer is not disposed, since disposing it would close outputStream.
    ''' </summary>
    Public Overrides Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        Dim serializationString As String = BlastTimingItemSerialization.Serialize(Me)
        Dim writer As New BinaryWriter(outputStream)
        writer.Write(serializationString)
    End Sub
#End Region

#Region "Font Scaling"
    Private Function ScaledFont() As System.Drawing.Font
        ' A copy of Font scaled by the factor last given to ScaleFont, keeping unit, character set
        ' and vertical setting.
        Return New System.Drawing.Font(Font.FontFamily, Font.Size * _fontScale, Font.Style, Font.Unit, Font.GdiCharSet, Font.GdiVerticalFont)
    End Function

    Public Sub ScaleFont(factor As Single) Implements IDrawsStringItem.ScaleFont
        _fontScale = factor
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Plan_View_Timing_Table
        End Get
    End Property
#End Region

#Region "Nested Types"
    ''' <summary>
    ''' Totals for one hole, built by fillHoleInformationByHoleList: summed detonators, distinct
    ''' rounded delay times and distinct delay numbers, in HashSet enumeration order.
    ''' </summary>
    Private Class HoleInformation
        Public Property DetonatorCount As Integer

        Public Property DelayTimes As List(Of String)

        Public Property DelayNumbers As List(Of String)

        Public Sub New(count As Integer, times As List(Of String), numbers As List(Of String))
            DetonatorCount = count
            DelayTimes = times
            DelayNumbers = numbers
        End Sub
    End Class

    Partial Private Class HoleTiming
        ''' <summary>
        ''' Display strings for one hole's cell block, together with the hole, its ring, and whether
        ''' it is a slot hole or a void one.
        ''' </summary>
        Public Property NumberOfDetonators As String

        Public Property HoleID As String

        Public Property Delay As String

        Public Property DelayNumber As String

        Public Property Ring As RingEntity

        Public Property Hole As Hole

        Public Property IsSlot As Boolean

        Public Property IsVoid As Boolean

        ''' <summary>A hole with no charges: drawn as a void hole, with no timing text.</summary>
        Public Sub New(ring As RingEntity, hole As Hole, isSlot As Boolean)
            Me.Ring = ring
            Me.Hole = hole
            Me.IsSlot = isSlot
            Me.HoleID = If(hole Is Nothing, String.Empty, hole.Id)
            Me.IsVoid = True
        End Sub

        ''' <summary>
        ''' Charged hole: all texts are supplied and IsVoid stays False.
        ''' </summary>
        Public Sub New(numberOfDetonators As String, holeId As String, delay As String, delayNumber As String, ring As RingEntity, hole As Hole, isSlot As Boolean)
            Me.NumberOfDetonators = numberOfDetonators
            Me.HoleID = holeId
            Me.Delay = delay
            Me.DelayNumber = delayNumber
            Me.Ring = ring
            Me.Hole = hole
            Me.IsSlot = isSlot
        End Sub
    End Class

    Partial Private Class HoleLayout
        ''' <summary>
        ''' Holes left and right of a ring's centre; Draw aligns rings on the largest LeftCount.
        ''' </summary>
        Public Property LeftCount As Integer

        Public Property RightCount As Integer

        Public Sub New(leftCount As Integer, rightCount As Integer)
            Me.LeftCount = leftCount
            Me.RightCount = rightCount
        End Sub
    End Class
#End Region

End Class
