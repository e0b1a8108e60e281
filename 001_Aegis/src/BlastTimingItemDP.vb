Option Strict On
Option Explicit On
Option Infer Off

Imports System.Drawing.Drawing2D
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Converters
Imports UU.AeData
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities
Imports calmeZo.Utilities.Enumerations

''' <summary>
''' Blast timing data package
''' </summary>
Public Class BlastTimingItemDP
    ''' <summary>
    ''' Gets or sets the context of the report item.
    ''' </summary>
    Public Property Context As IReportItem.ItemContext

    ''' <summary>
    ''' Specifies whether the reference line should be shown
    ''' </summary>
    Public Property ShowReferenceLine As Boolean
    ''' <summary>
    ''' Gets or sets the color of the reference line.
    ''' </summary>
    Public Property ReferenceLineColor As Color
    ''' <summary>
    ''' Gets or sets the width of the reference line.
    ''' </summary>
    ''' <remarks>The width is in pixels.</remarks>
    ''' <value>Provide the width in pixels.</value>
    Public Property ReferenceLineWidth As Integer
    ''' <summary>
    ''' Gets or sets the style of the reference line.
    ''' </summary>
    Public Property ReferenceLineStyle As DashStyle
    ''' <summary>
    ''' Gets or sets whether the internal border should be displayed.
    ''' </summary>
    ''' <value><c>True</c> to show the internal border; otherwise <c>False</c> (default)</value>
    ''' <remarks>This defines the border between 2 cells.</remarks>
    Public Property ShowInternalBorder As Boolean
    ''' <summary>
    ''' Gets or sets the border color.
    ''' </summary>
    ''' <remarks>This is the border color between adjacent cells</remarks>
    Public Property InternalBorderColor As Color
    ''' <summary>
    ''' Gets or sets the border line width.
    ''' </summary>
    ''' <remarks>This is the width of the border between 2 cells.</remarks>
    Public Property InternalBorderLineWidth As Integer
    ''' <summary>
    ''' Gets or sets the internal border line style.
    ''' </summary>
    Public Property InternalBorderLineStyle As DashStyle
    ''' <summary>
    ''' Specifies whether the number of detonators should be displayed.
    ''' </summary>
    Public Property ShowNumberOfDetonators As Boolean
    ''' <summary>
    ''' Specifies whether the delay numbers should be displayed.
    ''' </summary>
    Public Property ShowDelayNumbers As Boolean

    ''' <summary>
    ''' Specifies whether the cells that have no value should be shown.
    ''' </summary>
    Public Property ShowEmptyCells As Boolean

    ''' <summary>
    ''' Gets or sets the width of gridlines which defines the area between cells.
    ''' </summary>
    ''' <remarks>The gridlines are transparent color. This defines the area between the cells.</remarks>
    Public Property GridlineWidth As Integer
    ''' <summary>
    ''' Gets or sets the color of the gridlines.
    ''' </summary>
    ''' <remarks>These are the the lines (area) between the cells</remarks>
    Public Property GridlineColor As Color
    ''' <summary>
    ''' Gets or sets the color of alternate rows.
    ''' </summary>
    ''' <remarks>This is the alternating background color of every other row.</remarks>
    Public Property AlernatingRowColor As Color
    ''' <summary>
    ''' Gets or sets the color of alternate slot row.
    ''' </summary>
    ''' <remarks>This is the background color of the slot row.</remarks>
    Public Property AlternatingSlotRowColor As Color
    ''' <summary>
    ''' Gets or sets the background color of void holes.
    ''' </summary>
    Public Property VoidHoleColor As Color
    ''' <summary>
    ''' Gets or sets which holes to display.
    ''' </summary>
    Public Property DisplayHoles As Integer
    ''' <summary>
    ''' Gets or sets the horizontal cell padding.
    ''' </summary>
    Public Property HorizontalCellPadding As Single
    ''' <summary>
    ''' Gets or sets the vertical cell padding.
    ''' </summary>
    Public Property VerticalCellPadding As Single
    ''' <summary>
    ''' Gets or sets the size of the report item.
    ''' </summary>
    ''' <remarks>
    ''' The default measurement is in pixels. The value assigned must be integer values.
    ''' </remarks>
    Public Property Size As Size

    ''' <summary>
    ''' Show ring name as column headers
    ''' </summary>
    Public Property ShowRingNameHeaders As Boolean
    ''' <summary>
    ''' Gets or sets the color for the ring markers lines.
    ''' </summary>
    Public Property RingMarkerLineColor As Color
    ''' <summary>
    ''' Gets or sets the line width for the ring markers lines.
    ''' </summary>
    ''' <value>Provide the width in pixels.</value>
    Public Property RingMarkerLineWidth As Integer
    ''' <summary>
    ''' Gets or sets the line style for the ring markers lines.
    ''' </summary>
    Public Property RingMarkerLineStyle As DashStyle
    ''' <summary>
    ''' Gets or sets whether the ring markers should be shown.
    ''' </summary>
    Public Property ShowRingMarkerLines As Boolean
    ''' <summary>
    ''' Gets or sets whether the explosive color should be used for filling the cells.
    ''' </summary>
    Public Property UseExplosiveColor As Boolean
    ''' <summary>
    ''' Gets or sets which rings to display.
    ''' </summary>
    Public Property DisplayRings As Integer
    ''' <summary>
    ''' Gets or sets the font.
    ''' </summary>
    Public Property Font As Font
    ''' <summary>
    ''' Gets or sets the ring name headers font.
    ''' </summary>
    Public Property RingNameHeaderFont As Font

    ''' <summary>
    ''' Specifies whether the legend should be shown.
    ''' </summary>
    ''' <value>Boolean</value>
    ''' <remarks>This is the explosive legend.</remarks>
    Public Property ShowLegend As Boolean
    ''' <summary>
    ''' Gets or sets the font of legend items.
    ''' </summary>
    ''' <remarks>The font must be a Font object.
    ''' This is only limited to legend items. E.g display the explosive name.</remarks>
    Public Property LegendFont As Font
    ''' <summary>
    ''' Gets or sets the position of the legend.
    ''' </summary>
    ''' <remarks>The value is the LegendLocation option.</remarks>
    Public Property LegendPosition As BlastTimingItem.LegendLocation
    ''' <summary>
    ''' Gets or sets the spacing between blast properties or items within the Legend.
    ''' </summary>
    Public Property LegendPadding As Integer
    ''' <summary>
    ''' Gets or sets the internal location relative to the parent object (Design Section).
    ''' </summary>
    Public Property InternalLocation As PointF
    ''' <summary>
    ''' Gets or sets the location relative to the report.
    ''' </summary>
    ''' <remarks>The default measurement is in pixels. The value assigned must be integer values.</remarks>
    Public Property Location As Point
    ''' <summary>
    ''' Gets or sets whether the report item should use the best fit.
    ''' </summary>
    ''' <remarks>Fit to page.</remarks>
    Public Property BestFit As Boolean

    ''' <summary>
    ''' Gets or sets the sort order.
    ''' </summary>
    ''' <remarks>Either ascending or descending. Order always start at 1.</remarks>
    <JsonConverter(GetType(StringEnumConverter))>
    Public Property SortOrder As calmeZo.Aegis.Base.Enumerations.SortOrder

    ''' <summary>
    ''' Gets or sets the sort rings by.
    ''' </summary>
    ''' <remarks>Either by ring index or seq no. It makes more sense t sort by design.</remarks>
    <JsonConverter(GetType(StringEnumConverter))>
    Public Property SortRings As calmeZo.Aegis.Base.Enumerations.SortRingsBy

    ''' <summary>
    ''' Gets or sets the display and calculation basis for the hole.
    ''' </summary>
    ''' <remarks>The default option is to display the hole center.</remarks>
    <JsonConverter(GetType(StringEnumConverter))>
    Public Property CenterHole As calmeZo.Aegis.Base.Enumerations.CenterHolesOn

    ''' <summary>
    ''' Gets the data package from the report item.
    ''' </summary>
    ''' <param name="item">Report item</param>
    ''' <returns>Data package</returns>
    Public Shared Function GetDataPackage(item As BlastTimingItem) As BlastTimingItemDP
        ' The item must not be Nothing. The first member access raises a
        ' NullReferenceException before any package is built.
        Dim dp As New BlastTimingItemDP
        ' Every setting copied here must also be restored in LoadFromDataPackage. A setting
        ' handled in one direction only is lost when an item is saved and rebuilt. Context and
        ' Location are the only values taken from the item itself that are not in a fixed
        ' order with the loader, so keep both lists in step when adding a setting.
        With dp
            .Context = item.Context
            .ShowReferenceLine = item.ShowReferenceLine
            .ReferenceLineColor = item.ReferenceLineColor
            .ReferenceLineWidth = item.ReferenceLineWidth
            .ReferenceLineStyle = item.ReferenceLineStyle
            .ShowInternalBorder = item.ShowInternalBorder
            .InternalBorderColor = item.InternalBorderColor
            .InternalBorderLineWidth = item.InternalBorderLineWidth
            .InternalBorderLineStyle = item.InternalBorderLineStyle
            .ShowNumberOfDetonators = item.ShowNumberOfDetonators
            .ShowDelayNumbers = item.ShowDelayNumbers
            .GridlineWidth = item.GridlineWidth
            .GridlineColor = item.GridlineColor
            ' The package property names are the JSON keys, so renaming one, including this
            ' spelling, stops values saved under the old name from being read back.
            .AlernatingRowColor = item.AlernatingRowColor
            .AlternatingSlotRowColor = item.AlternatingSlotRowColor
            .VoidHoleColor = item.VoidHoleColor
            ' Stored as a plain number so the JSON holds an integer. LoadFromDataPackage turns
            ' it back into the enum only when it is a defined member. Convert.ToInt32 raises
            ' an OverflowException for an underlying value outside the Int32 range.
            .DisplayHoles = Convert.ToInt32(item.DisplayHoles)
            .HorizontalCellPadding = item.HorizontalCellPadding
            .VerticalCellPadding = item.VerticalCellPadding
            .Size = item.Size
            .ShowRingNameHeaders = item.ShowRingNameHeaders
            .RingMarkerLineColor = item.RingMarkerLineColor
            .RingMarkerLineWidth = item.RingMarkerLineWidth
            .RingMarkerLineStyle = item.RingMarkerLineStyle
            .ShowRingMarkerLines = item.ShowRingMarkerLines
            ' Stored as a number for the same reason as DisplayHoles. It is checked against
            ' RingDisplayOptions when loaded.
            .DisplayRings = Convert.ToInt32(item.DisplayRings)
            .Font = item.Font
            .RingNameHeaderFont = item.RingNameHeaderFont
            .ShowLegend = item.ShowLegend
            .LegendFont = item.LegendFont
            .LegendPosition = item.LegendPosition
            .LegendPadding = item.LegendPadding
            .InternalLocation = item.InternalLocation
            .Location = item.Location
            .BestFit = item.BestFit
            .UseExplosiveColor = item.UseExplosiveColor
            ' The package name ShowEmptyCells differs from the item name ShowEmptyCell. The
            ' package name is the one written to JSON.
            .ShowEmptyCells = item.ShowEmptyCell
            .SortOrder = item.SortOrder
            .SortRings = item.SortRingsBy
            .CenterHole = item.CenterHole
        End With
        Return dp
    End Function

    ''' <summary>
    ''' Loads the data package.
    ''' </summary>
    ''' <param name="input">Input data package</param>
    ''' <returns>A report item</returns>
    Public Shared Function LoadFromDataPackage(input As BlastTimingItemDP) As BlastTimingItem
        ' A missing package gives no item, so callers must check the result for Nothing before
        ' using it.
        If input Is Nothing Then Return Nothing
        Dim item As Integer
        ' Context decides the constructor argument: Ring gives 0, RingSet gives 1 and Blast
        ' gives 2. Any other context also gives 0, so it loads the same as a Ring item.
        If input.Context = IReportItem.ItemContext.Ring Then
            item = 0
        ElseIf input.Context = IReportItem.ItemContext.RingSet Then
            item = 1
        ElseIf input.Context = IReportItem.ItemContext.Blast Then
            item = 2
        Else
            item = 0
        End If
        ' Context reaches the new item only through this constructor argument. The block below
        ' does not assign it again.
        Dim result As New BlastTimingItem(item)
        ' Enum-typed settings held directly in the package (LegendPosition, SortOrder,
        ' SortRings, CenterHole) are assigned without the IsDefined check used for
        ' DisplayHoles and DisplayRings.
        With result
            .ShowReferenceLine = input.ShowReferenceLine
            .ReferenceLineColor = input.ReferenceLineColor
            .ReferenceLineWidth = input.ReferenceLineWidth
            .ReferenceLineStyle = input.ReferenceLineStyle
            .ShowInternalBorder = input.ShowInternalBorder
            .InternalBorderColor = input.InternalBorderColor
            .InternalBorderLineWidth = input.InternalBorderLineWidth
            .InternalBorderLineStyle = input.InternalBorderLineStyle
            .ShowNumberOfDetonators = input.ShowNumberOfDetonators
            .ShowDelayNumbers = input.ShowDelayNumbers
            .GridlineWidth = input.GridlineWidth
            .GridlineColor = input.GridlineColor
            .AlernatingRowColor = input.AlernatingRowColor
            .AlternatingSlotRowColor = input.AlternatingSlotRowColor
            .VoidHoleColor = input.VoidHoleColor
            ' The number is applied only when it matches a named member of HoleDisplayOptions.
            ' Any other value, such as one edited by hand in the stored JSON, is skipped and
            ' the item keeps the value its constructor set. Enum.IsDefined does not recognise
            ' flag combinations. If the members are 1 and 2 and no member equals 3, a stored 3
            ' is ignored. IsDefined raises an ArgumentException if the enum's underlying type
            ' is not Integer, so that type must stay Int32.
            If [Enum].IsDefined(GetType(BlastTimingItem.HoleDisplayOptions), input.DisplayHoles) Then
                .DisplayHoles = CType(input.DisplayHoles, BlastTimingItem.HoleDisplayOptions)
            End If
            .HorizontalCellPadding = input.HorizontalCellPadding
            .VerticalCellPadding = input.VerticalCellPadding
            .Size = input.Size
            .ShowRingNameHeaders = input.ShowRingNameHeaders
            .RingMarkerLineColor = input.RingMarkerLineColor
            .RingMarkerLineWidth = input.RingMarkerLineWidth
            .RingMarkerLineStyle = input.RingMarkerLineStyle
            .ShowRingMarkerLines = input.ShowRingMarkerLines
            ' Same rule as DisplayHoles. A value that is not a named member of
            ' RingDisplayOptions leaves the constructor's value in place, and the underlying
            ' type must stay Int32.
            If [Enum].IsDefined(GetType(BlastTimingItem.RingDisplayOptions), input.DisplayRings) Then
                .DisplayRings = CType(input.DisplayRings, BlastTimingItem.RingDisplayOptions)
            End If
            .Font = input.Font
            .RingNameHeaderFont = input.RingNameHeaderFont
            .ShowLegend = input.ShowLegend
            .LegendFont = input.LegendFont
            .LegendPosition = input.LegendPosition
            .LegendPadding = input.LegendPadding
            .InternalLocation = input.InternalLocation
            .Location = input.Location
            .BestFit = input.BestFit
            .UseExplosiveColor = input.UseExplosiveColor
            .ShowEmptyCell = input.ShowEmptyCells
            .SortOrder = input.SortOrder
            .SortRingsBy = input.SortRings
            .CenterHole = input.CenterHole

            ' Kept after every assignment so all loaded settings are in place before it runs.
            ' A setting added below this call would be set only after it.
            .UpdateAfterLoad()
        End With
        Return result
    End Function

    ''' <summary>
    ''' Gets the report item acceptable type name
    ''' </summary>
    ''' <returns>List of names. Name is the same as the control type name.</returns>
    Public Shared Function GetAcceptableTypeNames() As String()
        ' Each name must match the control type name of a saved item for that item to be
        ' recognised as a blast timing item.
        Return {"ReportItemBlastTiming1", "ReportItemBlastTiming2", "ReportItemBlastTiming3"}
    End Function
End Class
