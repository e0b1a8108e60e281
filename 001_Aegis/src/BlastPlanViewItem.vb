' Draws a horizontal plan slice through a blast's ring sets as a report item. When the context,
' the relative elevation or the azimuth changes, FindElevationExtents, AssignElevation and slice
' run in that order. They build a new StopeRenderer2D on a plane through the first ring set's
' reference line and copy the item's display fields into it. Each display property keeps its own
' backing field and pushes a new value straight into the renderer when one exists, so settings
' outlive each rebuild. Lengths are held in meters and shown in feet when the units resolve to
' imperial. ReadFromStream and writeToStream share one versioned binary layout that ends with a
' JSON block of display settings.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Aegis.CrossThreadDelegate
Imports System.IO
Imports System.Drawing.Drawing2D
Imports Aegis.Settings
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Serialization.Binary
Imports calmeZo.Utilities.Serialization
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Extensions
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Common.ObjectStyles
Imports UUBase.Common.Serialization
Imports UUBase.Common.Sorting

Public Class BlastPlanViewItem
    Inherits AbstractStopeViewItem
    Implements IStreamable, IContainSettingsCoordinator

#Region "Properties"

#Region "Displayed in layout propertygrid"
#Region "Viewport"
    ''' <summary>The elevation of the section slice</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Elevation As Double
        Get
            ' The stored absolute height (meters) is converted to the display units and rounded to
            ' four places. For example, 105 m with imperial units shows as 344.4882, because 105 /
            ' 0.3048 = 344.48819. The property is read-only because the height is always derived
            ' by AssignElevation from the lowest reference-line point plus the relative offset.
            Return Math.Round(AttemptToConvertToTargetLength(_elevation), 4)
        End Get
    End Property
    ''' <summary>
    ''' Offset of the slice above the lowest point of the first ring set's reference line. The
    ''' backing field is in meters and the getter converts it to display units, so the value shown
    ''' changes when Units changes even though the field does not.
    ''' </summary>
    Public Property RelativeElevation As Double
        Get
            Return AttemptToConvertToTargetLength(_relativeElevation)
        End Get
        Set(ByVal value As Double)
            ' The entered value is in display units and is converted to meters before the
            ' comparison, so the change test is made in base units. In imperial mode, entering 10
            ' stores 3.048 and reading it back gives 10 again.
            Dim newValue As Double = AttemptToConvertToBaseLength(value)
            If newValue <> _relativeElevation Then
                _relativeElevation = newValue
                ' AssignElevation must run before slice, because slice takes the plane's height
                ' from _elevation; in the other order the renderer would be rebuilt at the
                ' previous height.
                AssignElevation()
                slice()
                OnPropertyChanged(NameOf(RelativeElevation))
            End If
        End Set
    End Property
    ''' <summary>The compass angle in degrees azimuth of the top of the section plane</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Azimuth As Double
        Get
            Return _azimuth
        End Get
        Set(ByVal value As Double)
            ' Any change rebuilds the whole renderer through slice, since the section plane's
            ' orientation comes from this angle. Assigning NaN makes slice replace it with an
            ' angle taken from the first ring set's reference direction, and slice then raises the
            ' notification for that derived value.
            If _azimuth <> value Then
                _azimuth = value
                slice()
                OnPropertyChanged(NameOf(Azimuth))
            End If
        End Set
    End Property
    ''' <summary>Whether the text is shown in the plan view</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowRingIds As Boolean
        Get
            Return _showText
        End Get
        Set(ByVal value As Boolean)
            ' This setter pushes ShowText to the renderer when one exists; slice does not set
            ' ShowText on the renderers it builds.
            If _showText <> value Then
                _showText = value
                ' _section2d stays Nothing until slice has run for a blast with at least one ring
                ' set, so every push to the renderer is guarded. This setter and the three compass
                ' setters use SectionRenderer2D members directly, without a cast.
                If _section2d IsNot Nothing Then
                    _section2d.ShowText = _showText
                End If
                OnPropertyChanged(NameOf(ShowRingIds))
            End If

        End Set
    End Property
    ''' <summary>The arrow head size of the ring start and end of holes, if ring lines are drawn with varying thicknesses.
    ''' This value will be ignored if the ring show lines settings is not set to variable thickness</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ArrowHeadSize As Single
        Get
            Return _arrowHeadSize
        End Get
        Set(ByVal value As Single)
            ' Same pattern as most display properties here: compare, store the field, push to the
            ' current renderer if any, then raise PropertyChanged. slice also copies the field
            ' into every renderer it builds, so a value set before any renderer exists still takes
            ' effect later.
            If _arrowHeadSize <> value Then
                _arrowHeadSize = value
                If _section2d IsNot Nothing Then
                    ' The cast relies on _section2d holding a StopeRenderer2D, which is the only
                    ' renderer type slice creates.
                    CType(_section2d, StopeRenderer2D).ArrowHeadSize = _arrowHeadSize
                End If
                OnPropertyChanged(NameOf(ArrowHeadSize))
            End If
        End Set
    End Property
    ''' <summary>The length of the arrow used to indicate the direction of a ring</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ArrowLength As Single
        Get
            Return _arrowLength
        End Get
        Set(ByVal value As Single)
            ' Unlike Azimuth, a change here only updates the existing renderer and does not
            ' rebuild the slice. Single values are compared exactly, so any difference at all
            ' counts as a change.
            If _arrowLength <> value Then
                _arrowLength = value
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).ArrowLength = _arrowLength
                End If
                OnPropertyChanged(NameOf(ArrowLength))
            End If
        End Set
    End Property
    ''' <summary>The ring marker for start and end of hole not used in rendering.  This property is deprecated and no longer serialized</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UseFixedRingWidth As Boolean
        Get
            ' No backing field: the value lives in DisplaySettings.RingMarkerLineSettings. Reading
            ' gives true only for Fixed, and writing maps true to Fixed and false to
            ' VariableLineThickness. Neither accessor raises PropertyChanged.
            Return DisplaySettings.RingMarkerLineSettings.MarkerLineType = RingMarkerLineDisplaySettings.FixedRingMarkerWidthType.Fixed
        End Get
        Set(ByVal value As Boolean)
            DisplaySettings.RingMarkerLineSettings.MarkerLineType = If(value, RingMarkerLineDisplaySettings.FixedRingMarkerWidthType.Fixed, RingMarkerLineDisplaySettings.FixedRingMarkerWidthType.VariableLineThickness)
        End Set
    End Property
    ''' <summary>The length of the ring marker for start and end of hole drawn.  This property is deprecated and no longer serialized</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FixedRingWidth As Single
        Get
            ' Also stored only in the ring-marker settings. ReadFromStream sets it through this
            ' property for stream versions below 4, and writeToStream never writes it as a
            ' separate field; it travels inside the display-settings JSON.
            Return DisplaySettings.RingMarkerLineSettings.FixedRingMarkerLineLength
        End Get
        Set(ByVal value As Single)
            DisplaySettings.RingMarkerLineSettings.FixedRingMarkerLineLength = value
        End Set
    End Property
    ''' <summary>Whether to show approximate hole intersections.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowHoles As Boolean
        Get
            Return _showHoles
        End Get
        Set(ByVal value As Boolean)
            ' The renderer calls this flag ShowHoleIntersections. It is written to the stream
            ' right after the azimuth, as the third field of this class's block.
            If _showHoles <> value Then
                _showHoles = value
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).ShowHoleIntersections = _showHoles
                End If
                OnPropertyChanged(NameOf(ShowHoles))
            End If
        End Set
    End Property
    ''' <summary>Whether to show hole name labels in the 2D view renderer.  If ShowHoleIntesections and ShowCharges are true, then,
    ''' only the charges on the plane, which intersections shown, will have labels.  If ShowHoleIntesections is false and ShowHoles is true, then only 
    ''' the hole intersections will have labels.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowHoleLabels As Boolean
        Get
            Return _ShowHoleLabels
        End Get
        Set(ByVal value As Boolean)
            ' ShowHoleLabels, HoleLabelFont and HoleLabelColor are three separate renderer
            ' settings. Each is pushed on its own, so changing the font does not turn labels on.
            If _ShowHoleLabels <> value Then
                _ShowHoleLabels = value
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).ShowHoleLabels = _ShowHoleLabels
                End If
                OnPropertyChanged(NameOf(ShowHoleLabels))
            End If

        End Set
    End Property
    ''' <summary>The font used to draw the hole labels</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HoleLabelFont As Font
        Get
            Return _HoleLabelFont
        End Get
        Set(ByVal value As Font)
            ' Fonts are compared by reference here, so assigning a new Font with the same family
            ' and size still counts as a change and raises PropertyChanged.
            If _HoleLabelFont IsNot value Then
                _HoleLabelFont = value
                If _section2d IsNot Nothing Then
                    ' The renderer gets the font at its unscaled size here; only ScaleFont hands
                    ' the renderer a copy sized by _fontScale.
                    CType(_section2d, StopeRenderer2D).HoleLabelFont = _HoleLabelFont
                End If
                OnPropertyChanged(NameOf(HoleLabelFont))
            End If
        End Set
    End Property
    ''' <summary>The color of the HoleLabels</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HoleLabelColor As Color
        Get
            Return _HoleLabelColor
        End Get
        Set(ByVal value As Color)
            ' System.Drawing.Color equality also compares whether a color is named, so a named
            ' color and the same ARGB built with FromArgb count as different and still trigger the
            ' push.
            If _HoleLabelColor <> value Then
                _HoleLabelColor = value
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).HoleLabelColor = _HoleLabelColor
                End If
                OnPropertyChanged(NameOf(HoleLabelColor))
            End If
        End Set
    End Property
    Public Property ShowHoleCollars As Boolean
        Get
            Return _ShowHoleCollars
        End Get
        Set(ByVal value As Boolean)

            ' Collar and toe markers are separate from ShowHoles. Each has its own flag and color
            ' that the renderer receives individually, so collars can show without hole
            ' intersections.
            If value <> _ShowHoleCollars Then
                _ShowHoleCollars = value
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).ShowHoleCollars = _ShowHoleCollars
                End If
                OnPropertyChanged(NameOf(ShowHoleCollars))
            End If
        End Set
    End Property
    ''' <summary>Whether to show toes</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowHoleToes As Boolean
        Get
            Return _ShowHoleToes
        End Get
        Set(ByVal value As Boolean)
            ' Written to the stream directly after ShowHoleCollars. ReadFromStream reads the pair
            ' in the same order, so swapping them in one method and not the other would swap the
            ' saved values.
            If _ShowHoleToes <> value Then
                _ShowHoleToes = value
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).ShowHoleToes = _ShowHoleToes
                End If
                OnPropertyChanged(NameOf(ShowHoleToes))
            End If
        End Set
    End Property

    ''' <summary>The color to use to draw the hole collars, if used</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HoleCollarColor As Color
        Get
            Return _HoleCollarColor
        End Get
        Set(ByVal value As Color)
            ' Both marker colors are written with the writer's Color overload and read back with
            ' ReadColor, in collar-then-toe order.
            If _HoleCollarColor <> value Then
                _HoleCollarColor = value
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).HoleCollarColor = _HoleCollarColor
                End If
                OnPropertyChanged(NameOf(HoleCollarColor))
            End If
        End Set
    End Property
    ''' <summary>The color to use to draw the hole toe</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property HoleToeColor As Color
        Get
            Return _HoleToeColor
        End Get
        Set(ByVal value As Color)
            ' Only the renderer property changes; the slice is not rebuilt.
            If _HoleToeColor <> value Then
                _HoleToeColor = value
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).HoleToeColor = _HoleToeColor
                End If
                OnPropertyChanged(NameOf(HoleToeColor))
            End If
        End Set
    End Property

    ''' <summary>The radius to draw the circle calculated around the estimated center of the hole and the hole on the 2D view slice.
    ''' This value is a value in screen pixels. The actual size drawn can be varied as the user zooms in the view pane.</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MinimumHoleSize As Single
        Get
            Return _minimumHoleSize
        End Get
        Set(ByVal value As Single)
            ' The value is in screen pixels, per the field comment. slice sets it first on each
            ' new renderer, before the other display flags.
            If _minimumHoleSize <> value Then
                _minimumHoleSize = value
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).MinimumHoleSize = _minimumHoleSize
                End If
                OnPropertyChanged(NameOf(MinimumHoleSize))
            End If
        End Set
    End Property

    Public Property ExplosiveOpacity As Double
        Get
            Return _explosiveOpacity
        End Get
        Set(value As Double)
            ' The change test uses the raw input and the clamp to 0–100 runs afterwards. Setting
            ' 150 stores 100 and pushes 100 to the renderer. writeToStream applies the same range
            ' again when saving.
            If _explosiveOpacity <> value Then
                _explosiveOpacity = value
                _explosiveOpacity = UUBase.Extensions.DoubleExtensions.Clamp(_explosiveOpacity, 0, 100)
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).ExplosiveOpacity = _explosiveOpacity
                End If
                OnPropertyChanged(NameOf(ExplosiveOpacity))
            End If
        End Set
    End Property
    ''' <summary>Whether to use the explosive color associated with each hole as the hole color. </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UseExplosiveColors As Boolean
        Get
            Return _UseExplosiveColors
        End Get
        Set(ByVal value As Boolean)
            ' The renderer calls this flag UseExplosiveColorOnHoles.
            If _UseExplosiveColors <> value Then
                _UseExplosiveColors = value
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).UseExplosiveColorOnHoles = _UseExplosiveColors
                End If
                OnPropertyChanged(NameOf(UseExplosiveColors))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Whether to show the compass
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowCompass As Boolean
        Get
            Return _showCompass
        End Get
        Set(ByVal value As Boolean)
            ' The field initializer makes the compass visible on a new item until a stream or the
            ' user changes it.
            If _showCompass <> value Then
                _showCompass = value
                If _section2d IsNot Nothing Then
                    _section2d.ShowCompass = _showCompass
                End If
                OnPropertyChanged(NameOf(ShowCompass))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Controls the location of the compass in the view
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CompassLocation As SectionRenderer2D.CompassLocationChoices
        Get
            Return _CompassLocation
        End Get
        Set(ByVal value As SectionRenderer2D.CompassLocationChoices)
            ' Saved as its integer value and read back with an implicit conversion from Int32, so
            ' the enum's numeric values must stay stable for saved reports to reload with the same
            ' location.
            If _CompassLocation <> value Then
                _CompassLocation = value
                If _section2d IsNot Nothing Then
                    _section2d.CompassLocation = _CompassLocation
                End If
                OnPropertyChanged(NameOf(CompassLocation))
            End If
        End Set
    End Property
    ''' <summary>
    ''' The scale of the compass to apply to the default compass size
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CompassScale As Single
        Get
            Return _compassScale
        End Get
        Set(ByVal value As Single)
            ' Written as a Single right after ShowCompass and read back in that position.
            If _compassScale <> value Then
                _compassScale = value
                If _section2d IsNot Nothing Then
                    _section2d.CompassScale = _compassScale
                End If
                OnPropertyChanged(NameOf(CompassScale))
            End If
        End Set
    End Property
#End Region

#Region "Cad"
    ''' <summary>Whether to draw grid settings on the sections</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowGrid As Boolean
        Get
            ' Lives in DisplaySettings.GridSettings rather than in a field, so it is saved inside
            ' the JSON settings block instead of among the binary fields.
            Return DisplaySettings.GridSettings.ShowGridLines
        End Get
        Set(ByVal value As Boolean)
            If DisplaySettings.GridSettings.ShowGridLines <> value Then
                DisplaySettings.GridSettings.ShowGridLines = value
                ' SetupScale reapplies the plan grid overlay and the scale multiplier to the
                ' renderer; it does nothing while no renderer exists.
                SetupScale()
                OnPropertyChanged(NameOf(ShowGrid))
            End If
        End Set
    End Property
#End Region
#End Region
#Region "Displayed in Settings Object"
    ''' <summary>Whether to draw mesh slice drawn with the report item style as defined in the report item or
    ''' with the global settings as defined in the 2D renderer view provider for a mesh</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False),
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Overrides Property UsePathReportStyle As Boolean
        Get
            ' Overridden only to hide the inherited property from the property grid and from
            ' designer serialization; reading and writing still go to the base implementation.
            Return MyBase.UsePathReportStyle
        End Get
        Set(ByVal value As Boolean)
            MyBase.UsePathReportStyle = value
        End Set
    End Property

    Public Property Units As UnitType
        Get
            Return _units
        End Get
        Set(ByVal value As UnitType)
            ' Units affects both the renderer's metric flag and its scale multiplier, so both are
            ' refreshed here. The slice is not rebuilt, because a change of units does not move
            ' the plane.
            If _units <> value Then
                _units = value
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).IsMetric = DisplayMetricValues()
                End If
                SetupScale()
                OnPropertyChanged(NameOf(Units))
            End If
        End Set
    End Property
    ''' <summary>The font used to draw timing text for handpack holes and holes that don't use explosive colors in delay timing mode</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TimingTextFont As Drawing.Font
        Get
            Return _TimingTextFont
        End Get
        Set(value As Drawing.Font)
            ' Unlike HoleLabelFont, this setter compares with Font.Equals, so an equivalent Font
            ' instance is not treated as a change and raises no notification.
            If Not _TimingTextFont.Equals(value) Then
                _TimingTextFont = value
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).TimingTextFont = _TimingTextFont
                End If
                OnPropertyChanged(NameOf(TimingTextFont))
            End If
        End Set
    End Property
    ''' <summary>The offset for where to draw the timing text from the relative ring reference plane for handpack holes and holes that don't use explosive colors in delay timings mode</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property TimingTextOffset As Point
        Get
            Return _TimingTextOffset
        End Get
        Set(value As Point)
            ' Point is compared by value, so only a different X or Y counts as a change.
            If _TimingTextOffset <> value Then
                _TimingTextOffset = value
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).TimingTextOffset = _TimingTextOffset
                End If
                OnPropertyChanged(NameOf(TimingTextOffset))
            End If
        End Set
    End Property
    ''' <summary>Displays the Delay for Holes on the slice</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowDelayType As TableSortOptions.RingDelayTypeFilter
        Get
            Return _ShowDelayType
        End Get
        Set(ByVal value As TableSortOptions.RingDelayTypeFilter)
            ' Saved as an Int32 and restored with an implicit conversion from the read integer.
            If value <> _ShowDelayType Then
                _ShowDelayType = value
                If _section2d IsNot Nothing Then
                    CType(_section2d, StopeRenderer2D).ShowDelayType = _ShowDelayType
                End If
                OnPropertyChanged(NameOf(ShowDelayType))
            End If
        End Set
    End Property
    <Browsable(False)>
    Public Property DelayRoundingProvider As RoundingWithTrailingZeros
        Get
            Return _DelayRoundingProvider
        End Get
        Set(ByVal value As RoundingWithTrailingZeros)
            If _DelayRoundingProvider IsNot value Then
                ' The PropertyChanged handler is moved from the old provider to the new one. Only
                ' the current provider's edits reach UpdateDelayRounding, and a replaced provider
                ' stops notifying this item.
                If _DelayRoundingProvider IsNot Nothing Then
                    RemoveHandler _DelayRoundingProvider.PropertyChanged, AddressOf UpdateDelayRounding
                End If
                _DelayRoundingProvider = value
                If _section2d IsNot Nothing Then
                    ' On assignment the renderer receives the provider instance itself, whereas
                    ' UpdateDelayRounding later gives it a freshly built copy.
                    CType(_section2d, StopeRenderer2D).DelayRoundingProvider = _DelayRoundingProvider
                End If
                If _DelayRoundingProvider IsNot Nothing Then
                    AddHandler _DelayRoundingProvider.PropertyChanged, AddressOf UpdateDelayRounding
                End If
                OnPropertyChanged(NameOf(DelayRoundingProvider))
            End If
        End Set
    End Property
    ''' <summary>
    ''' writeToStream does not save this field, so after loading it stays Nothing until a provider
    ''' is assigned, and slice passes that Nothing on to new renderers.
    ''' </summary>
    Private WithEvents _DelayRoundingProvider As RoundingWithTrailingZeros

    ''' <summary>
    ''' Runs when any property of the current provider changes. It refreshes the renderer and
    ''' re-raises the change as a DelayRoundingProvider notification for listeners on this item.
    ''' </summary>
    Private Sub UpdateDelayRounding(sender As Object, e As PropertyChangedEventArgs)
        If _section2d IsNot Nothing Then
            ' The renderer receives a new RoundingWithTrailingZeros built from the provider's
            ' current rounding option, round-to value and trailing-zero flag, rather than the
            ' shared instance. Every later edit arrives through this handler again and is copied
            ' afresh.
            CType(_section2d, StopeRenderer2D).DelayRoundingProvider = New RoundingWithTrailingZeros(_DelayRoundingProvider.RoundingOption, _DelayRoundingProvider.RoundTo, _DelayRoundingProvider.ShowTrailingZeros)
        End If
        OnPropertyChanged(NameOf(DelayRoundingProvider))
    End Sub
#End Region


    Protected _SparseSectionResolution As Double = 2
    ''' <summary>
    ''' Degrees clockwise from north of the direction that is "up" on the slice plane. NaN makes
    ''' slice derive the angle from the first ring set.
    ''' </summary>
    Protected _azimuth As Double
    Protected _arrowHeadSize As Single
    Protected _arrowLength As Single
    Protected _showHoles As Boolean = False
    Protected _showCompass As Boolean = True
    Protected _compassScale As Single
    Protected _units As UnitType
    ''' <summary>
    ''' Lowest and highest z of the first ring set's reference line, in meters. It is Nothing until
    ''' FindElevationExtents finds ring sets and is left unchanged when a later call finds none.
    ''' </summary>
    Protected _elevationExtents As Tuple(Of Double, Double)
    ''' <summary>
    ''' Absolute slice height in meters. AssignElevation sets it to the lowest extent plus
    ''' _relativeElevation, and slice uses it as the plane's z.
    ''' </summary>
    Private _elevation As Double
    ''' <summary>
    ''' Offset in meters above the lowest extent; it is the first field written by writeToStream.
    ''' </summary>
    Private _relativeElevation As Double
    Protected _ShowHoleLabels As Boolean
    Protected _HoleLabelFont As Font
    Protected _HoleLabelColor As Color
    Protected _ShowHoleCollars As Boolean
    Protected _ShowHoleToes As Boolean
    Protected _HoleCollarColor As Color
    Protected _HoleToeColor As Color
    Protected _CompassLocation As SectionRenderer2D.CompassLocationChoices
    Protected _minimumHoleSize As Single   ' The minimum hole dimension to draw on the screen - in pixels
    Protected _explosiveOpacity As Double
    ''' <summary>
    ''' Replaced wholesale by slice and set to Nothing when the context has no blast. Every setter
    ''' that pushes to it checks it first.
    ''' </summary>
    Protected _section2d As SectionRenderer2D
    Protected _UseExplosiveColors As Boolean
    Protected _TimingTextFont As Drawing.Font
    Protected _TimingTextOffset As Point
    Protected _ShowDelayType As TableSortOptions.RingDelayTypeFilter
#End Region

    ''' <summary>A view with the fonts the ring view's grid labels take; its settings are those of a new view.</summary>
    Public Sub New()
        ' The font family name comes from a UI string resource, at 10 points.
        _HoleLabelFont = New Drawing.Font(My.Resources.UI_Strings.font_MS_Shell_Dlg, 10)
        ' The timing font starts as the same Font instance as the hole label font, not a copy,
        ' until either property is assigned a different object.
        _TimingTextFont = _HoleLabelFont
    End Sub

    ''' <summary>The view read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Me.New() runs first, so any field that an older stream version lacks keeps the
        ' constructor default.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    Public Overrides Sub ReadFromStream(inputStream As IO.Stream) Implements IStreamable.Read
        ' The base part is read first. This class's block follows only when the base version read
        ' there is 10 or more; otherwise no field below is read and the defaults remain.
        MyBase.ReadFromStream(inputStream)
        If _streamed_base_version >= 10 Then
            ' The reader is not disposed, so the underlying stream stays open for
            ' ReadStopeViewItem and for the caller.
            Dim reader As New IO.BinaryReader(inputStream)
            Dim srVersion As Integer = reader.ReadInt32()
            ' 6 is the layout version that writeToStream writes; it is passed to CheckVersion
            ' together with the stored number and the type name.
            VersionHelpers.CheckVersion(6, srVersion, Me.GetType.Name)
            ' Each later If block adds the fields its layout version introduced, so a version-N
            ' stream is read by every block whose threshold is N or less, in stream order.
            If srVersion >= 1 Then
                _relativeElevation = reader.ReadDouble()
                _azimuth = reader.ReadDouble()
                _showHoles = reader.ReadBoolean()
                _showCompass = reader.ReadBoolean()
                _compassScale = reader.ReadSingle()
                _minimumHoleSize = reader.ReadSingle()
                ' Read only to keep the stream aligned. Its value is used solely as the grid-line
                ' flag for version 1 and 2 streams below, and writeToStream writes False in its
                ' place.
                Dim reprojectwhenCentered As Boolean = reader.ReadBoolean()
                _ShowHoleCollars = reader.ReadBoolean()
                _ShowHoleToes = reader.ReadBoolean()
                _HoleCollarColor = reader.ReadColor()
                _HoleToeColor = reader.ReadColor()
                _CompassLocation = reader.ReadInt32()
                _ShowHoleLabels = reader.ReadBoolean()
                _HoleLabelColor = reader.ReadColor()
                _HoleLabelFont = reader.ReadFont()
                ' The units are stored as Int32 and cast back to UnitType.
                _units = CType(reader.ReadInt32(), UnitType)
                ' Versions 1 to 3 stored the ring-marker width choice as binary fields here. From
                ' version 4 they are part of the display-settings JSON, so old values are routed
                ' through the properties into DisplaySettings.
                If srVersion < 4 Then
                    UseFixedRingWidth = reader.ReadBoolean()
                    FixedRingWidth = reader.ReadSingle()
                End If
                _arrowHeadSize = reader.ReadSingle()
                _arrowLength = reader.ReadSingle()
                If srVersion < 4 Then
                    ' A leading Boolean says whether a grid-settings block follows in the stream;
                    ' when it is false, the grid settings keep the defaults from DisplaySettings.
                    If reader.ReadBoolean() Then
                        Dim gds As New GridDisplaySettings(inputStream)
                        ' For version 1 and 2 streams, grid-line visibility comes from the flag
                        ' read earlier and both axes are switched on, overriding what the grid
                        ' block itself held.
                        If srVersion < 3 Then
                            gds.ShowGridLines = reprojectwhenCentered
                            gds.XAxisDisplaySettings.ShowAxis = True
                            gds.YAxisDisplaySettings.ShowAxis = True
                        End If
                        DisplaySettings.GridSettings = gds
                    End If
                End If
            End If
            If srVersion >= 2 Then
                ' From version 2 these values go through the property setters, so each one raises
                ' PropertyChanged and is pushed to a renderer if one already exists.
                Me.UseExplosiveColors = reader.ReadBoolean()
                Me.TimingTextFont = reader.ReadFont()
                Me.TimingTextOffset = reader.ReadPoint()
                Me.ShowDelayType = reader.ReadInt32
            End If
            If srVersion >= 4 Then
                ' read display settings
                Dim bpDisplaySettings = Serialization.BlastPlanViewItemDisplaySettingsDP.LoadFromDataPackage(JSONHelper.Deserialize(Of Serialization.BlastPlanViewItemDisplaySettingsDP)(reader.ReadString(), JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues()))
                ' If the saved settings have no conditional wireframe styles, the styles of the
                ' current object are copied in before Load runs.
                If bpDisplaySettings.WireframeRenderSettings.ConditionalStyles.Count = 0 Then
                    bpDisplaySettings.WireframeRenderSettings.ConditionalStyles.AddRange(Me.DisplaySettings.WireframeRenderSettings.ConditionalStyles)
                End If
                DisplaySettings.Load(bpDisplaySettings)
            End If
            If srVersion >= 5 Then
                ' Read as stored. The setter's clamp is not applied here, but writeToStream limits
                ' the value to 0–100 when saving.
                _explosiveOpacity = reader.ReadDouble()
            End If
            If srVersion >= 6 Then
                ' Version 6 appends the stope-view block at the very end, after the opacity.
                ReadStopeViewItem(inputStream)
            End If
        End If
    End Sub

    Public Overrides Sub writeToStream(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements IStreamable.Write
        ' The base writes first, mirroring the read order in ReadFromStream.
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        Dim writer As New IO.BinaryWriter(outputStream)
        ' Always the newest layout number. The fields below must match the version 6 path of
        ' ReadFromStream field for field, without the pre-4 blocks, or every later field would be
        ' read out of alignment.
        writer.Write(6)
        writer.Write(_relativeElevation)
        writer.Write(_azimuth)
        writer.Write(_showHoles)
        writer.Write(_showCompass)
        writer.Write(_compassScale)
        writer.Write(_minimumHoleSize)
        ' Placeholder for the flag that ReadFromStream reads as reprojectwhenCentered.
        writer.Write(False)
        writer.Write(_ShowHoleCollars)
        writer.Write(_ShowHoleToes)
        writer.Write(_HoleCollarColor)
        writer.Write(_HoleToeColor)
        writer.Write(CInt(_CompassLocation))
        writer.Write(_ShowHoleLabels)
        writer.Write(_HoleLabelColor)
        writer.Write(_HoleLabelFont)
        writer.Write(CInt(_units))
        writer.Write(_arrowHeadSize)
        writer.Write(_arrowLength)
        writer.Write(_UseExplosiveColors)
        writer.Write(_TimingTextFont)
        writer.Write(_TimingTextOffset)
        ' Each enum goes out as Int32 through CInt, which ReadFromStream converts back.
        writer.Write(CInt(ShowDelayType))
        ' The whole DisplaySettings object becomes a data package and is written as a single JSON
        ' string. BinaryWriter.Write(String) prefixes the length, which is what ReadString on load
        ' expects.
        Dim displaySettingsJson As String = JSONHelper.Serialize(Serialization.BlastPlanViewItemDisplaySettingsDP.GetDataPackage(Me.DisplaySettings), JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues)
        writer.Write(displaySettingsJson)
        ' Non-finite or negative opacity is saved as 0 and values above 100 as 100; for example -3
        ' saves as 0, 150 as 100, and 42.5 unchanged.
        If Double.IsNaN(_explosiveOpacity) OrElse Double.IsPositiveInfinity(_explosiveOpacity) OrElse Double.IsNegativeInfinity(_explosiveOpacity) OrElse _explosiveOpacity < 0 Then
            writer.Write(0.0)
        ElseIf _explosiveOpacity > 100 Then
            writer.Write(100.0)
        Else
            writer.Write(_explosiveOpacity)
        End If
        ' Written after the opacity to match the version 6 read order.
        Me.WriteStopeViewItem(outputStream, saveAsReleaseVersion)
        ' Flushed but not disposed, so the output stream stays open for the caller.
        writer.Flush()
    End Sub

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.Blast
        End Get
    End Property

    Protected Overrides Sub ContextChanged()
        MyBase.ContextChanged()
        ' Without a blast the renderer is dropped, so the guarded setters stop pushing. The
        ' elevation fields keep their last values.
        If _blast Is Nothing Then
            _section2d = Nothing
        Else
            ' Order matters: the extents feed AssignElevation, and the resulting _elevation sets
            ' the plane height used by slice.
            FindElevationExtents()
            AssignElevation()
            slice()
        End If
    End Sub

    Public Overrides Sub ScaleFont(factor As Single)
        MyBase.ScaleFont(factor)
        If _section2d IsNot Nothing Then
            ' Only the renderer's copy is scaled. The size is the unscaled HoleLabelFont size
            ' times _fontScale, with family, style, unit and GDI settings kept; a 10 pt font with
            ' _fontScale 1.5 gives 15 pt. The timing text font is not rescaled here.
            CType(_section2d, StopeRenderer2D).HoleLabelFont = New Drawing.Font(HoleLabelFont.FontFamily, HoleLabelFont.Size * _fontScale, HoleLabelFont.Style, HoleLabelFont.Unit, HoleLabelFont.GdiCharSet, HoleLabelFont.GdiVerticalFont)
        End If
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Blast_Plan_View
        End Get
    End Property

#Region "Settings"
    <Browsable(False)>
    Public ReadOnly Property DisplaySettings As BlastPlanViewItemDisplaySettings
        Get
            ' Built on first access, so getters such as ShowGrid or UseFixedRingWidth create it
            ' too. The grid defaults are: both axes shown with automatic step sizes; minor lines
            ' black at alpha 64 and major lines black at alpha 128, both 1-pixel solid; 10 pt
            ' labels with a rounding step of 1.0 applied.
            If _DisplaySettings Is Nothing Then
                Dim gds As New GridDisplaySettings
                gds.XAxisDisplaySettings.AutomaticStepSize = True
                gds.YAxisDisplaySettings.AutomaticStepSize = True
                gds.XAxisDisplaySettings.ShowAxis = True
                gds.YAxisDisplaySettings.ShowAxis = True
                gds.XAxisDisplaySettings.MinorLineStyle = New LineStyle2(Color.FromArgb(64, Color.Black), 1.0F, DashStyle.Solid)
                gds.XAxisDisplaySettings.MajorLineStyle = New LineStyle2(Color.FromArgb(128, Color.Black), 1.0F, DashStyle.Solid)
                gds.YAxisDisplaySettings.MinorLineStyle = New LineStyle2(Color.FromArgb(64, Color.Black), 1.0F, DashStyle.Solid)
                gds.YAxisDisplaySettings.MajorLineStyle = New LineStyle2(Color.FromArgb(128, Color.Black), 1.0F, DashStyle.Solid)
                gds.XAxisDisplaySettings.LabelTextStyle = New TextStyle With {.TextFont = New Drawing.Font("", 10.0F)}
                gds.YAxisDisplaySettings.LabelTextStyle = New TextStyle With {.TextFont = New Drawing.Font("", 10.0F)}
                gds.XAxisDisplaySettings.LabelRounding = 1.0
                gds.YAxisDisplaySettings.LabelRounding = 1.0
                gds.XAxisDisplaySettings.ApplyRounding = True
                gds.YAxisDisplaySettings.ApplyRounding = True
                ' Only the grid settings are customised; every other part keeps the defaults of a
                ' new BlastPlanViewItemDisplaySettings.
                Dim bpViewDisplaySettings As New BlastPlanViewItemDisplaySettings
                bpViewDisplaySettings.GridSettings = gds
                _DisplaySettings = bpViewDisplaySettings
            End If
            Return _DisplaySettings
        End Get
    End Property
    Private _DisplaySettings As BlastPlanViewItemDisplaySettings

    Private ReadOnly Property SettingsCoordinator As BlastPlanViewItemRendererCoordinator
        Get
            If _SettingsCoordinator Is Nothing Then
                ' Handlers are attached once, when the coordinator is created. A general
                ' invalidation is reported as a DisplaySettings property change, and a ring-marker
                ' invalidation reruns SetupRings on the current renderer.
                _SettingsCoordinator = New BlastPlanViewItemRendererCoordinator(Me)
                AddHandler _SettingsCoordinator.RendererInvalidated, AddressOf InvalidateRenderer
                AddHandler _SettingsCoordinator.RendererRingMarkersInvalidated, AddressOf SetupRings
            End If
            Return _SettingsCoordinator
        End Get
    End Property
    Private _SettingsCoordinator As BlastPlanViewItemRendererCoordinator

    ''' <summary>
    ''' Exposes the same lazily built coordinator through the interface, so outside callers and
    ''' slice work with one instance.
    ''' </summary>
    Private ReadOnly Property Coordinator As ICoordinateRendererSettings Implements IContainSettingsCoordinator.Coordinator
        Get
            Return SettingsCoordinator
        End Get
    End Property

    ''' <summary>The actual ringset selected on the table, if it exists</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <Browsable(False)>
    Public ReadOnly Property AssociatedRingset As RingSet
        Get
            Return _ringSet
        End Get
    End Property
    ''' <summary>
    ''' Turns a coordinator invalidation into a PropertyChanged for DisplaySettings; the renderer is
    ''' not rebuilt here.
    ''' </summary>
    Private Sub InvalidateRenderer(ByVal sender As Object)
        OnPropertyChanged(NameOf(DisplaySettings))
    End Sub
    Private Sub SetupRings(ByVal sender As Object)
        ' Ignored until slice has built a renderer; slice also calls SetupRings itself after
        ' assigning the renderer's display settings.
        If _section2d Is Nothing Then Exit Sub
        CType(_section2d, StopeRenderer2D).SetupRings()
    End Sub

    ''' <summary>
    ''' The base class's wireframe, polyline and point settings all resolve to parts of
    ''' DisplaySettings, creating it on first use.
    ''' </summary>
    Protected Overrides ReadOnly Property WireframeRenderSettings As WireframeRenderSettings
        Get
            Return DisplaySettings.WireframeRenderSettings
        End Get
    End Property

    Protected Overrides ReadOnly Property PolylineRenderSettings As Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings.PolylineRenderSettings
        Get
            Return Me.DisplaySettings.PolylineRenderSettings
        End Get
    End Property

    Protected Overrides ReadOnly Property PointRenderSettings As Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings.AnnotatedPointDisplaySettings
        Get
            Return Me.DisplaySettings.AnnotatedPointDisplaySettings
        End Get
    End Property


#End Region

#Region "Functions"
#Region "Property Settings List"
    ''' <summary>
    ''' Fills _propertySettingsList in a fixed order: border, rectangle, CAD-view, then plan-view
    ''' entries. Each PropertySettings is keyed by a property name and carries display name,
    ''' description, category and visibility for the property grid.
    ''' </summary>
    Protected Overrides Sub buildPropertySettingsList()
        BorderReportItemPropertySettings()
        RectangleItemPropertySettings()
        CadViewItemPropertySettings()
        PlanViewPropertySettings()
    End Sub

    Private Sub CadViewItemPropertySettings()
        ' Block model
        Dim blockModelIdSetting As New PropertySettings("BlockModelId")
        ' Entries with Visible set to False carry only a name and a category and no display text.
        blockModelIdSetting.Category = My.Resources.UI_Strings.str_Block_Model
        blockModelIdSetting.Visible = False
        _propertySettingsList.Add(blockModelIdSetting)

        Dim drawingNumberSetting As New PropertySettings("DrawingNumber")
        drawingNumberSetting.Category = My.Resources.UI_Strings.str_Block_Model
        drawingNumberSetting.Visible = False
        _propertySettingsList.Add(drawingNumberSetting)

        Dim legendVisibleSetting As New PropertySettings(NameOf(Legend.Visible))
        legendVisibleSetting.Category = My.Resources.UI_Strings.str_Block_Model
        legendVisibleSetting.Visible = False
        _propertySettingsList.Add(legendVisibleSetting)

        Dim hiddenProjectionPointSetting As New PropertySettings("ProjectionPoint")
        hiddenProjectionPointSetting.Category = My.Resources.UI_Strings.str_Block_Model
        hiddenProjectionPointSetting.Visible = False
        _propertySettingsList.Add(hiddenProjectionPointSetting)

        Dim blockModelSliceSetting As New PropertySettings("BlockModelSlice")
        blockModelSliceSetting.DisplayName = My.Resources.UI_Strings.str_Show_Block_Model_Slice
        blockModelSliceSetting.Description = ""
        blockModelSliceSetting.Category = My.Resources.UI_Strings.str_Block_Model
        _propertySettingsList.Add(blockModelSliceSetting)

        Dim scaleSetting As New PropertySettings("DrawingScale")
        scaleSetting.DisplayName = My.Resources.UI_Strings.str_Drawing_Scale1
        scaleSetting.Description = ""
        scaleSetting.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(scaleSetting)

        Dim showScaleRatioSetting As New PropertySettings("ShowScale")
        showScaleRatioSetting.DisplayName = My.Resources.UI_Strings.str_Show_Scale_Ratio
        showScaleRatioSetting.Description = ""
        showScaleRatioSetting.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(showScaleRatioSetting)

        Dim legendSetting As New PropertySettings(NameOf(CadViewItem.Legend))
        legendSetting.DisplayName = My.Resources.UI_Strings.str_Legend
        legendSetting.Category = My.Resources.UI_Strings.str_Block_Model
        _propertySettingsList.Add(legendSetting)

        Dim projectionPointSetting As New PropertySettings("ProjectionPoint")
        projectionPointSetting.DisplayName = My.Resources.UI_Strings.str_Center
        projectionPointSetting.Description = My.Resources.UI_Strings.str_Change_the_center_coordinate_of_the
        projectionPointSetting.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(projectionPointSetting)

        Dim blockModelDisplaySetting As New PropertySettings("")
        blockModelDisplaySetting.DisplayName = My.Resources.UI_Strings.str_Block_Model_Display_Parameters
        blockModelDisplaySetting.Description = ""
        blockModelDisplaySetting.Category = My.Resources.UI_Strings.str_Block_Model
        _propertySettingsList.Add(blockModelDisplaySetting)

        Dim showBlockModelSetting As New PropertySettings("ShowBlockModel")
        showBlockModelSetting.DisplayName = My.Resources.UI_Strings.str_Block_Model_Field
        _propertySettingsList.Add(showBlockModelSetting)

        Dim blockModelFaceOpacitySetting As New PropertySettings("BlockModelFaceOpacity")
        blockModelFaceOpacitySetting.DisplayName = My.Resources.UI_Strings.str_Fill_Opacity
        _propertySettingsList.Add(blockModelFaceOpacitySetting)

        Dim blockModelInsetDistanceSetting As New PropertySettings("BlockModelInsetDistance")
        blockModelInsetDistanceSetting.DisplayName = My.Resources.UI_Strings.str_Inset
        _propertySettingsList.Add(blockModelInsetDistanceSetting)

        Dim blockModelEdgeInsetAbsoluteSetting As New PropertySettings("BlockModelEdgeInsetAbsolute")
        blockModelEdgeInsetAbsoluteSetting.DisplayName = My.Resources.UI_Strings.str_Inset_is_Absolute
        _propertySettingsList.Add(blockModelEdgeInsetAbsoluteSetting)

        Dim blockModelLineOpacitySetting As New PropertySettings("BlockModelEdgeOpacity")
        blockModelLineOpacitySetting.DisplayName = My.Resources.UI_Strings.str_Line_Opacity
        _propertySettingsList.Add(blockModelLineOpacitySetting)

        Dim showTextSetting As New PropertySettings(NameOf(ShowRingIds))
        showTextSetting.DisplayName = My.Resources.UI_Strings.str_Show_Values
        _propertySettingsList.Add(showTextSetting)

        Dim textFontSetting As New PropertySettings("TextFont")
        textFontSetting.DisplayName = My.Resources.UI_Strings.str_Font
        textFontSetting.Category = My.Resources.UI_Strings.str_General
        _propertySettingsList.Add(textFontSetting)

        Dim visibleSetting As New PropertySettings("")
        visibleSetting.DisplayName = My.Resources.UI_Strings.str_Visible
        _propertySettingsList.Add(visibleSetting)

        Dim meshReportStyleSetting As New PropertySettings("")
        meshReportStyleSetting.DisplayName = My.Resources.UI_Strings.str_Use_Mesh_Report_Style
        meshReportStyleSetting.Description = My.Resources.UI_Strings.str_Display_the_mesh_slice_as_defined_in
        _propertySettingsList.Add(meshReportStyleSetting)

        Dim colorSetting As New PropertySettings("")
        colorSetting.DisplayName = My.Resources.UI_Strings.str_Color
        _propertySettingsList.Add(colorSetting)

        Dim thicknessSetting As New PropertySettings("")
        thicknessSetting.DisplayName = My.Resources.UI_Strings.str_Thickness
        _propertySettingsList.Add(thicknessSetting)

        Dim dashStyleSetting As New PropertySettings("")
        dashStyleSetting.DisplayName = My.Resources.UI_Strings.str_Dash_Style
        _propertySettingsList.Add(dashStyleSetting)

        Dim automaticCenterSetting As New PropertySettings("")
        automaticCenterSetting.DisplayName = My.Resources.UI_Strings.str_Automatic_Center
        automaticCenterSetting.Description = My.Resources.UI_Strings.str_Automatically_center_the_view_on_the
        automaticCenterSetting.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(automaticCenterSetting)
    End Sub

    Private Sub RectangleItemPropertySettings()
        Dim backgroundColorSetting As New PropertySettings(NameOf(BackgroundColor))
        backgroundColorSetting.DisplayName = My.Resources.UI_Strings.str_Background_Color
        backgroundColorSetting.Description = My.Resources.UI_Strings.str_The_report_item_background_color
        backgroundColorSetting.Category = My.Resources.UI_Strings.str_General
        _propertySettingsList.Add(backgroundColorSetting)
    End Sub

    Private Sub BorderReportItemPropertySettings()
        Dim itemLocationSetting As New PropertySettings("ItemLocation")
        itemLocationSetting.DisplayName = My.Resources.UI_Strings.str_Location
        itemLocationSetting.Description = My.Resources.UI_Strings.str_The_location_of_the_top_left_corner_of
        itemLocationSetting.Category = My.Resources.UI_Strings.str_General
        ' LockedLocation is read once, when the list is built, and sets the visibility of both the
        ' location and the size entries.
        itemLocationSetting.Visible = Not LockedLocation
        _propertySettingsList.Add(itemLocationSetting)
        Dim itemSizeSetting As New PropertySettings("ItemSize")
        itemSizeSetting.DisplayName = My.Resources.UI_Strings.str_Size
        itemSizeSetting.Description = My.Resources.UI_Strings.str_The_width_and_height_of_the_report_item
        itemSizeSetting.Category = My.Resources.UI_Strings.str_General
        itemSizeSetting.Visible = Not LockedLocation
        _propertySettingsList.Add(itemSizeSetting)

        Dim lockedLocationSetting As New PropertySettings(NameOf(LockedLocation))
        lockedLocationSetting.DisplayName = My.Resources.UI_Strings.str_Locked
        lockedLocationSetting.Description = My.Resources.UI_Strings.str_Locks_the_item_from_having_its_size_or
        lockedLocationSetting.Category = My.Resources.UI_Strings.str_General
        _propertySettingsList.Add(lockedLocationSetting)

        Dim borderColorSetting As New PropertySettings(NameOf(BorderColor))
        borderColorSetting.DisplayName = My.Resources.UI_Strings.str_Border_Color
        borderColorSetting.Description = My.Resources.UI_Strings.str_The_color_of_the_report_item_border
        borderColorSetting.Category = My.Resources.UI_Strings.str_General
        _propertySettingsList.Add(borderColorSetting)

        Dim borderWidthSetting As New PropertySettings(NameOf(BorderWidth))
        borderWidthSetting.DisplayName = My.Resources.UI_Strings.str_Border_Width
        borderWidthSetting.Description = My.Resources.UI_Strings.str_The_width_of_the_report_item_border
        borderWidthSetting.Category = My.Resources.UI_Strings.str_General
        _propertySettingsList.Add(borderWidthSetting)

    End Sub

    Private Sub PlanViewPropertySettings()
        Dim elevationSetting As New PropertySettings(NameOf(Elevation))
        elevationSetting.DisplayName = My.Resources.UI_Strings.str_Elevation
        elevationSetting.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(elevationSetting)

        Dim itemNamePropertySetting As New PropertySettings("BlastName")
        itemNamePropertySetting.DisplayName = My.Resources.UI_Strings.str_Item_Name
        itemNamePropertySetting.Description = My.Resources.UI_Strings.str_The_type_of_item_currently_selected
        itemNamePropertySetting.Category = My.Resources.UI_Strings.str_Name4
        ' The item-name row is marked read-only in the grid.
        itemNamePropertySetting.ReadOnly = True
        _propertySettingsList.Add(itemNamePropertySetting)

        ' Elevation, listed above, is read-only, while this offset is the editable way to move the
        ' slice up or down.
        Dim relativeElevationSetting As New PropertySettings(NameOf(RelativeElevation))
        relativeElevationSetting.DisplayName = My.Resources.UI_Strings.str_Relative_Elevation_Offset
        relativeElevationSetting.Description = My.Resources.UI_Strings.str_The_relative_elevation_offset_is
        relativeElevationSetting.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(relativeElevationSetting)

        Dim azimuthSetting As New PropertySettings(NameOf(Azimuth))
        azimuthSetting.DisplayName = My.Resources.UI_Strings.str_Azimuth
        azimuthSetting.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(azimuthSetting)

        Dim showRingIdsSetting As New PropertySettings(NameOf(ShowRingIds))
        showRingIdsSetting.DisplayName = My.Resources.UI_Strings.str_Show_Ring_Names
        showRingIdsSetting.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(showRingIdsSetting)

        ' Holes

        Dim showHolesSetting As New PropertySettings(NameOf(ShowHoles))
        showHolesSetting.DisplayName = My.Resources.UI_Strings.str_Show_Holes
        showHolesSetting.Description = My.Resources.UI_Strings.str_Display_circles_representing_the3
        showHolesSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(showHolesSetting)

        Dim showHoleLabelsSetting As New PropertySettings(NameOf(ShowHoleLabels))
        showHoleLabelsSetting.DisplayName = My.Resources.UI_Strings.str_Show_Hole_Labels
        showHoleLabelsSetting.Description = My.Resources.UI_Strings.str_Display_the_name_associated_with_each
        showHoleLabelsSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(showHoleLabelsSetting)

        Dim holeLabelFontSetting As New PropertySettings(NameOf(HoleLabelFont))
        holeLabelFontSetting.DisplayName = My.Resources.UI_Strings.str_Hole_Label_Font
        holeLabelFontSetting.Description = My.Resources.UI_Strings.str_The_font_used_in_displaying_the_hole
        holeLabelFontSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(holeLabelFontSetting)

        'hole labels

        Dim holeLabelColorSetting As New PropertySettings(NameOf(HoleLabelColor))
        holeLabelColorSetting.DisplayName = My.Resources.UI_Strings.str_Hole_Label_Font_Color
        holeLabelColorSetting.Description = My.Resources.UI_Strings.str_The_color_used_to_draw_the_hole_labels
        holeLabelColorSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(holeLabelColorSetting)

        Dim showHoleCollarsSetting As New PropertySettings(NameOf(ShowHoleCollars))
        showHoleCollarsSetting.DisplayName = My.Resources.UI_Strings.str_Show_Hole_Collars
        showHoleCollarsSetting.Description = My.Resources.UI_Strings.str_Display_circles_representing_the4
        showHoleCollarsSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(showHoleCollarsSetting)

        Dim showHoleToesSetting As New PropertySettings(NameOf(ShowHoleToes))
        showHoleToesSetting.DisplayName = My.Resources.UI_Strings.str_Show_Hole_Toes
        showHoleToesSetting.Description = My.Resources.UI_Strings.str_Display_circles_representing_the5
        showHoleToesSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(showHoleToesSetting)

        Dim holeCollarColorSetting As New PropertySettings(NameOf(HoleCollarColor))
        holeCollarColorSetting.DisplayName = My.Resources.UI_Strings.str_Hole_Collar_Color
        holeCollarColorSetting.Description = My.Resources.UI_Strings.str_Control_the_color_of_the_hole_collars1
        holeCollarColorSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(holeCollarColorSetting)

        Dim holeToeColorSetting As New PropertySettings(NameOf(HoleToeColor))
        holeToeColorSetting.DisplayName = My.Resources.UI_Strings.str_Hole_Toe_Color
        holeToeColorSetting.Description = My.Resources.UI_Strings.str_Control_the_color_of_the_hole_Toes_as1
        holeToeColorSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(holeToeColorSetting)

        Dim minimumHoleSizeSetting As New PropertySettings(NameOf(MinimumHoleSize))
        minimumHoleSizeSetting.DisplayName = My.Resources.UI_Strings.str_Minimum_Hole_Size
        minimumHoleSizeSetting.Description = My.Resources.UI_Strings.str_The_size_to_draw_the_hole_circles_on_the1
        minimumHoleSizeSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(minimumHoleSizeSetting)

        Dim useExplosiveColorsSetting As New PropertySettings(NameOf(UseExplosiveColors))
        useExplosiveColorsSetting.DisplayName = My.Resources.UI_Strings.str_Use_Explosive_Coloring_on_Holes
        useExplosiveColorsSetting.Description = My.Resources.UI_Strings.str_Uses_the_color_of_the_explosive_for
        useExplosiveColorsSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(useExplosiveColorsSetting)

        Dim explosiveOpacitySetting As New PropertySettings(NameOf(ExplosiveOpacity))
        explosiveOpacitySetting.DisplayName = My.Resources.UI_Strings.str_Explosive_Opacity
        explosiveOpacitySetting.Description = My.Resources.UI_Strings.str_Set_the_opacity_on_the_explosive_color
        explosiveOpacitySetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(explosiveOpacitySetting)

        Dim timingTextFontSetting As New PropertySettings(NameOf(TimingTextFont))
        timingTextFontSetting.DisplayName = My.Resources.UI_Strings.str_Delay_Timing_Text_Font
        timingTextFontSetting.Description = My.Resources.UI_Strings.str_Font_used_to_display_the_delay_timings
        timingTextFontSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(timingTextFontSetting)

        Dim timingTextOffsetSetting As New PropertySettings(NameOf(TimingTextOffset))
        timingTextOffsetSetting.DisplayName = My.Resources.UI_Strings.str_Delay_Timing_Text_Offset_from_Hole
        timingTextOffsetSetting.Description = My.Resources.UI_Strings.str_Offset_distance_for_the_timing_text
        timingTextOffsetSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(timingTextOffsetSetting)

        Dim showDelayTypeSetting As New PropertySettings(NameOf(ShowDelayType))
        showDelayTypeSetting.DisplayName = My.Resources.UI_Strings.str_Show_Delay_for_Holes
        showDelayTypeSetting.Description = My.Resources.UI_Strings.str_Displays_the_delay_timings_and_or
        showDelayTypeSetting.Category = My.Resources.UI_Strings.str_Holes2
        _propertySettingsList.Add(showDelayTypeSetting)

        Dim showCompassSetting As New PropertySettings(NameOf(ShowCompass))
        showCompassSetting.DisplayName = My.Resources.UI_Strings.str_Show_Compass
        showCompassSetting.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(showCompassSetting)

        Dim compassLocationSetting As New PropertySettings(NameOf(CompassLocation))
        compassLocationSetting.DisplayName = My.Resources.UI_Strings.str_Compass_Location
        compassLocationSetting.Description = My.Resources.UI_Strings.str_Change_the_position_of_the_compass_in
        compassLocationSetting.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(compassLocationSetting)

        Dim compassScaleSetting As New PropertySettings(NameOf(CompassScale))
        compassScaleSetting.DisplayName = My.Resources.UI_Strings.str_Compass_Scale
        compassScaleSetting.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(compassScaleSetting)

        Dim showGridSetting As New PropertySettings(NameOf(ShowGrid))
        showGridSetting.DisplayName = My.Resources.UI_Strings.str_Show_Grid
        showGridSetting.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(showGridSetting)

        Dim unitsSetting As New PropertySettings(NameOf(Units))
        unitsSetting.DisplayName = My.Resources.UI_Strings.str_Units1
        unitsSetting.Description = My.Resources.UI_Strings.str_The_units_used_to_display_various
        unitsSetting.Category = My.Resources.UI_Strings.str_General
        _propertySettingsList.Add(unitsSetting)

        ' The two ring-marker width rows point at properties that forward to
        ' DisplaySettings.RingMarkerLineSettings rather than to fields of this item.
        Dim useFixedRingWidthSetting As New PropertySettings(NameOf(UseFixedRingWidth))
        useFixedRingWidthSetting.DisplayName = My.Resources.UI_Strings.str_Use_Fixed_Ring_Marker_Width
        useFixedRingWidthSetting.Description = My.Resources.UI_Strings.str_Forces_the_ring_marker_lines_to_be1
        useFixedRingWidthSetting.Category = My.Resources.UI_Strings.str_Ring
        _propertySettingsList.Add(useFixedRingWidthSetting)

        Dim fixedRingWidthSetting As New PropertySettings(NameOf(FixedRingWidth))
        fixedRingWidthSetting.DisplayName = My.Resources.UI_Strings.str_Fixed_Ring_Marker_Width
        fixedRingWidthSetting.Description = My.Resources.UI_Strings.str_The_length_to_draw_the_ring_marker
        fixedRingWidthSetting.Category = My.Resources.UI_Strings.str_Ring
        _propertySettingsList.Add(fixedRingWidthSetting)

        Dim arrowHeadSizeSetting As New PropertySettings(NameOf(ArrowHeadSize))
        arrowHeadSizeSetting.DisplayName = My.Resources.UI_Strings.str_Arrow_Head_Size
        arrowHeadSizeSetting.Description = My.Resources.UI_Strings.str_The_size_of_the_arrows_used_to_indicate
        arrowHeadSizeSetting.Category = My.Resources.UI_Strings.str_Ring
        _propertySettingsList.Add(arrowHeadSizeSetting)

        Dim arrowLengthSetting As New PropertySettings(NameOf(ArrowLength))
        arrowLengthSetting.DisplayName = My.Resources.UI_Strings.str_Arrow_Length
        arrowLengthSetting.Description = My.Resources.UI_Strings.str_The_length_of_the_arrows_used_to
        arrowLengthSetting.Category = My.Resources.UI_Strings.str_Ring
        _propertySettingsList.Add(arrowLengthSetting)
    End Sub
#End Region

#Region "Helper Functions"
    ''' <summary>
    ''' Converts meters to display units: unchanged when metric, otherwise feet, so 3.048 becomes
    ''' 10.
    ''' </summary>
    Private Function AttemptToConvertToTargetLength(ByVal base_length As Double) As Double
        If DisplayMetricValues() Then
            Return base_length
        Else
            Return Length.Convert(base_length, Length.Unit.Meters, Length.Unit.Feet)
        End If
    End Function
    ''' <summary>
    ''' Inverse of AttemptToConvertToTargetLength: display units back to meters, so 10 ft becomes
    ''' 3.048.
    ''' </summary>
    Private Function AttemptToConvertToBaseLength(ByVal target_value As Double) As Double
        If DisplayMetricValues() Then
            Return target_value
        Else
            Return Length.Convert(target_value, Length.Unit.Feet, Length.Unit.Meters)
        End If
    End Function
    ''' <summary>
    ''' Imperial always gives false and a units value of zero gives true. Any other value follows
    ''' the project's Metric flag, or metric when no project is set.
    ''' </summary>
    Private Function DisplayMetricValues() As Boolean
        If _units = UnitType.Imperial Then
            Return False
        ElseIf _units = 0 Then
            Return True
        Else
            If _project Is Nothing Then
                Return True
            Else
                Return _project.Metric
            End If
        End If
    End Function

    ''' <summary>
    ''' Resolves metric much like DisplayMetricValues, except that only UnitType.Project consults
    ''' the project. The multiplier is 1 for metric and about 3.28084, the number of feet in a
    ''' meter, otherwise. The plan grid overlay is set on every call.
    ''' </summary>
    Private Sub SetupScale()
        If _section2d Is Nothing Then Exit Sub
        Dim metric As Boolean = True
        If _project IsNot Nothing And _units = UnitType.Project Then
            metric = _project.Metric
        End If
        If _units = UnitType.Imperial Then metric = False
        _section2d.ScaleMultipler = If(metric, 1.0, Length.Convert(1.0, Length.Unit.Meters, Length.Unit.Feet))
        _section2d.OverlayGrid = SectionRenderer2D.GridOverlyType.PlanGrid

    End Sub
    Private Sub FindElevationExtents()
        If Not _blast Is Nothing AndAlso Not _blast.Ringsets Is Nothing AndAlso _blast.Ringsets.Count <> 0 Then
            Dim minElev As Double = Double.PositiveInfinity, maxElev As Double = Double.NegativeInfinity
            ' Only the first ring set is measured, so the other ring sets of the blast do not
            ' widen the range.
            Dim rs As RingSet = _blast.Ringsets.First
            ' The reference line must be a PiecewiseLinearPath3, or CType throws
            ' InvalidCastException. For example, points at z 100, 104 and 112 give extents of 100
            ' and 112.
            For Each p As Point3 In CType(rs.ReferenceLine, PiecewiseLinearPath3).points
                minElev = Math.Min(minElev, p.z)
                maxElev = Math.Max(maxElev, p.z)
            Next
            ' With an empty point list the tuple would be positive infinity and negative infinity,
            ' and AssignElevation would then give an infinite height.
            _elevationExtents = New Tuple(Of Double, Double)(minElev, maxElev)
        End If
    End Sub

    ''' <summary>
    ''' Only the lower extent is used; for example, extents of 100 and 112 with a relative offset of
    ''' 5 give 105. Without extents, _elevation keeps its previous value.
    ''' </summary>
    Private Sub AssignElevation()
        If _elevationExtents IsNot Nothing Then
            _elevation = _elevationExtents.Item1 + _relativeElevation
        End If
    End Sub

    Private Sub slice()
        ' Needs a blast with at least one ring set; otherwise nothing is rebuilt and any existing
        ' renderer stays in place.
        If _blast IsNot Nothing AndAlso _blast.Ringsets IsNot Nothing AndAlso _blast.Ringsets.Count <> 0 Then
            Dim firstRingSet = _blast.Ringsets.First

            ' The angle comes from the first segment's direction as a compass bearing in [0, 360]:
            ' east (1,0) gives 90, north (0,1) gives 0, and south (0,-1) gives 180.
            If Double.IsNaN(_azimuth) Then
                Dim rd = CType(firstRingSet.ReferenceLine, PiecewiseLinearPath3).getSegmentAt(0.0).Direction
                ' Create azimuth angle based on the direction of the ring set
                _azimuth = Math.Atan2(-rd.x, -rd.y) / Math.PI * 180.0 + 180.0
                ' Both notifications are raised because this method set the azimuth itself,
                ' bypassing the property setter.
                OnPropertyChanged(NameOf(Azimuth))
                OnPropertyChanged(NameOf(Elevation))
            End If

            ' The second vector points along the azimuth and the first is that direction turned
            ' 90° clockwise, both horizontal. At 0° they are north (0,1,0) and east (1,0,0); at
            ' 90° they are east and south (0,-1,0).
            Dim sinA As Double = Math.Sin(_azimuth / 180.0 * Math.PI)
            Dim cosA As Double = Math.Cos(_azimuth / 180.0 * Math.PI)
            Dim tv As New Vector3(sinA, cosA, 0)
            Dim fv As New Vector3(cosA, -sinA, 0)
            Dim origin As Point3 = CType(firstRingSet.ReferenceLine, PiecewiseLinearPath3).points(0)
            ' The plane passes over the first reference-line point but sits at the slice height,
            ' so the horizontal position stays fixed while the elevation moves it up or down.
            origin = New Point3(origin.x, origin.y, _elevation)
            Dim cpl As New CoordinatePlane3(origin, fv, tv)
            ' Each call creates a new renderer for the blast's ring entities, and the item's
            ' stored settings are copied into it below.
            Dim section2d As New StopeRenderer2D(cpl, _blast.RingEntities)
            section2d.MinimumHoleSize = _minimumHoleSize

            section2d.ShowCompass = _showCompass
            section2d.CompassScale = _compassScale
            section2d.CompassLocation = _CompassLocation
            section2d.ShowHoleIntersections = _showHoles
            section2d.ShowHoleLabels = _ShowHoleLabels
            section2d.HoleLabelColor = _HoleLabelColor
            section2d.HoleLabelFont = _HoleLabelFont
            section2d.ShowHoleCollars = _ShowHoleCollars
            section2d.HoleCollarColor = _HoleCollarColor
            section2d.ShowHoleToes = _ShowHoleToes
            section2d.HoleToeColor = _HoleToeColor
            section2d.IsMetric = DisplayMetricValues()
            section2d.ArrowHeadSize = _arrowHeadSize
            section2d.ArrowLength = _arrowLength
            ' Slot outlines are drawn in plan style for this item.
            section2d.SlotOutlineType = StopeRenderer2D.DrillOutlineType.Plan
            section2d.DelayRoundingProvider = _DelayRoundingProvider
            section2d.ShowDelayType = _ShowDelayType
            section2d.TimingTextOffset = _TimingTextOffset
            section2d.TimingTextFont = _TimingTextFont
            section2d.UseExplosiveColorOnHoles = _UseExplosiveColors
            section2d.ExplosiveOpacity = _explosiveOpacity

            ' The center is calculated from the reference lines of every ring set in the scenario
            ' that has at least one charge in this blast, not only from the ring set used to place
            ' the plane.
            section2d.ReferenceLinesUsedToCalculateCenter = _scenario.RingSets.Where(Function(rs) rs.GetChargesInBlast(_blast.Index).Count > 0).Select(Function(rs) rs.ReferenceLine).ToList
            ' Assigned before the steps below because SetupScale returns early while _section2d is
            ' Nothing, and the coordinator's SetupRings handler reads this field.
            _section2d = section2d
            ' The coordinator's display settings are assigned before SetupRings builds the ring
            ' markers from them.
            section2d.RendererDisplaySettings = SettingsCoordinator.GetRendererDisplaySettings()
            section2d.SetupRings()
            SetupScale()
            ' Setup2DView runs last, after the rings, scale multiplier and grid overlay are in
            ' place.
            Setup2DView()
        End If

    End Sub
#End Region

#End Region

End Class
