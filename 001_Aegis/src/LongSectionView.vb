' Builds and configures a two-dimensional long-section view of a ring set for a report page,
' keeping a StopeRenderer2D in _section2d in step with the item's properties. Geometry comes from
' the ring set's reference line: SliceSection derives a vertical cutting plane from its first
' segment, the relative offset and the flip flag. It records the northing and easting of the line
' start in that plane and replaces the renderer with a freshly configured one. Simple display
' setters store their value, push it into an existing renderer and raise a change notification,
' while setters that move the plane call SliceSection again. Lengths are held in metres and shown
' in feet under imperial units, or under project units on a non-metric project; settings are saved
' as a versioned binary block plus a JSON display-settings package.
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Serialization
Imports calmeZo.Utilities.Serialization.Binary
Imports System.IO
Imports UUBase.Common.CoordinateSystem
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.ObjectStyles
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.PointRenderSettings
Imports Aegis.Settings.New_Project_Settings.Misc._Settings_Objects.Polyline_Settings
Imports Aegis.Serialization
Imports DevComponents.DotNetBar

''' <summary>
''' Members in this class that touch the renderer first check _section2d, since it stays Nothing
''' until SliceSection builds a renderer and is cleared when the context loses its ring set.
''' </summary>
Public Class LongSectionView
    Inherits AbstractStopeViewItem

    Implements IContainSettingsCoordinator

#Region "Scale"
    ''' <summary>
    ''' Each identifier string equals its property name and is the same string passed to
    ''' OnPropertyChanged.
    ''' </summary>
    Public Const SCALE_UNITS_PROPERTY_IDENTIFIER = "ScaleUnits"
    ''' <summary>
    ''' Chosen display units; the stored lengths stay in metres and are only converted on the way in
    ''' and out.
    ''' </summary>
    Private _scaleUnits As UnitType
    Public Property ScaleUnits As UnitType
        Get
            Return _scaleUnits
        End Get
        Set(value As UnitType)
            If _scaleUnits = value Then Return
            _scaleUnits = value
            ' The renderer's scale multiplier depends on the units, so it is recomputed before
            ' listeners hear of the change.
            SetupScale()
            OnPropertyChanged("ScaleUnits")
        End Set
    End Property

    ''' <summary>
    ''' Backed by the _showText field rather than a field of its own, and mirrored into the
    ''' renderer's ShowText when a renderer exists.
    ''' </summary>
    Public Const SHOW_RING_IDS_PROPERTY_IDENTIFIER = "ShowRingIds"
    Public Property ShowRingIds As Boolean
        Get
            Return _showText
        End Get
        Set(value As Boolean)
            If _showText = value Then Return
            _showText = value
            If Not _section2d Is Nothing Then
                _section2d.ShowText = _showText
            End If

            OnPropertyChanged("ShowRingIds")

        End Set
    End Property
    Public Const SHOW_SCALE_PROPERTY_IDENTIFIER = "ShowScale"

    Dim _showScale As Boolean
    Public Property ShowScale As Boolean
        Get
            Return _showScale
        End Get
        Set(value As Boolean)
            If _showScale = value Then Return
            _showScale = value
            SetupScale()
            OnPropertyChanged("ShowScale")
        End Set
    End Property

    ''' <summary>
    ''' Pushes the unit multiplier, the scale-bar flag and the elevation grid overlay into the
    ''' current renderer; it does nothing before SliceSection has created one, which is why
    ''' SliceSection calls it again after each rebuild.
    ''' </summary>
    Private Sub SetupScale()
        If _section2d Is Nothing Then Return

        ' True means metres: the renderer gets a multiplier of 1, otherwise the number of feet in
        ' one metre (about 3.28084).
        Dim ScaleMultiplier As Boolean = True


        ' Project units follow the project's Metric flag; with no project, or with a unit setting
        ' other than Project or Imperial, the view stays metric.
        If Not _project Is Nothing And _scaleUnits = UnitType.Project Then
            ScaleMultiplier = _project.Metric
        End If
        ' Imperial forces feet whatever the project says, so it is checked after the project rule.
        If _scaleUnits = UnitType.Imperial Then ScaleMultiplier = False

        _section2d.ScaleMultipler = If(ScaleMultiplier, 1, UUBase.Common.Math.Units.Length.Convert(1, UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.Foot))


        _section2d.ShowScale = _showScale
        ' The overlay is set on every call, so it is reapplied to each new renderer.
        _section2d.OverlayGrid = SectionRenderer2D.GridOverlyType.ElevationGrid
    End Sub

#End Region ' Scale

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.RingSet
        End Get
    End Property

    ''' <summary>
    ''' Northing of the reference-line start within the section plane, in metres, written only by
    ''' SliceSection in this class.
    ''' </summary>
    Private _Northing As Double
    Public Const PI_NORTHING = "Northing"
    Public ReadOnly Property Northing As Double
        Get
            ' Shown in display units and rounded to four places; for example 10 m under imperial
            ' units reads 32.8084.
            Return Math.Round(AttemptToConvertToTargetLength(_Northing), 4)
        End Get
    End Property

    Private _Easting As Double
    Public Const PI_EASTING = "Easting"
    Public ReadOnly Property Easting As Double
        Get
            Return Math.Round(AttemptToConvertToTargetLength(_Easting), 4)
        End Get
    End Property


    ''' <summary>
    ''' Sideways shift of the section plane from the reference line, kept in metres.
    ''' </summary>
    Private _RelativeOffset As Double
    Public Const PI_RELATIVEOFFSET = "RelativeOffset"
    Public Property RelativeOffset As Double
        Get
            Return AttemptToConvertToTargetLength(_RelativeOffset)
        End Get
        Set(value As Double)
            ' The incoming value is in display units, so it is converted to metres before the
            ' comparison; under imperial units entering 3.28084 stores about 1 m.
            Dim baseValue = AttemptToConvertToBaseLength(value)
            If _RelativeOffset = baseValue Then Return
            _RelativeOffset = baseValue
            ' Changing the offset moves the cutting plane, so the whole renderer is rebuilt
            ' instead of patched.
            SliceSection()
            OnPropertyChanged("RelativeOffset")
        End Set
    End Property

    Public Const SHOW_HOLES_PROPERTY_IDENTIFIER = "ShowHoles"

    ''' <summary>
    ''' The hole and arrow setters below share one pattern: keep the value in its field, push it
    ''' into the renderer when one exists, then notify; SliceSection copies the fields into each new
    ''' renderer, so a value set while there is no renderer is still applied later.
    ''' </summary>
    Private _showHoles As Boolean
    Public Property ShowHoles As Boolean
        Get
            Return _showHoles
        End Get
        Set(value As Boolean)
            If _showHoles = value Then Return
            _showHoles = value
            If Not _section2d Is Nothing Then
                ' The cast relies on the renderer being a StopeRenderer2D, the only renderer type
                ' SliceSection creates.
                CType(_section2d, StopeRenderer2D).ShowHoleIntersections = _showHoles
            End If
            OnPropertyChanged("ShowHoles")

        End Set
    End Property

    Public Const SHOW_HOLE_LABELS_PROPERTY_IDENTIFIER = "ShowHoleLabels"

    Private _ShowHoleLabels As Boolean
    Public Property ShowHoleLabels As Boolean
        Get
            Return _ShowHoleLabels
        End Get
        Set(value As Boolean)
            If _ShowHoleLabels = value Then Return
            _ShowHoleLabels = value

            If _section2d Is Nothing Then
            Else
                CType(_section2d, StopeRenderer2D).ShowHoleLabels = _ShowHoleLabels
            End If
            OnPropertyChanged("ShowHoleLabels")
        End Set
    End Property

    Public Const HOLE_LABEL_FONT_PROPERTY_IDENTIFIER = "HoleLabelFont"
    Private _HoleLabelFont As System.Drawing.Font
    Public Property HoleLabelFont As System.Drawing.Font
        Get
            Return _HoleLabelFont
        End Get
        Set(value As System.Drawing.Font)
            ' Compared by reference, so assigning a different Font object with equal settings
            ' still refreshes the renderer.
            If _HoleLabelFont Is value Then Return

            _HoleLabelFont = value
            If _section2d Is Nothing Then
            Else
                ' The renderer receives a copy enlarged by the current font scale, not the stored
                ' font itself.
                CType(_section2d, StopeRenderer2D).HoleLabelFont = ScaledHoleLabelFont()
            End If

            OnPropertyChanged("HoleLabelFont")

        End Set
    End Property

    Public Const HOLE_LABEL_COLOR_PROPERTY_IDENTIFIER = "HoleLabelColor"
    Private _HoleLabelColor As System.Drawing.Color
    Public Property HoleLabelColor As System.Drawing.Color
        Get
            Return _HoleLabelColor
        End Get
        Set(value As System.Drawing.Color)
            If _HoleLabelColor = value Then Return
            _HoleLabelColor = value
            If Not _section2d Is Nothing Then
                CType(_section2d, StopeRenderer2D).HoleLabelColor = _HoleLabelColor
            End If

            OnPropertyChanged("HoleLabelColor")

        End Set
    End Property


    Public Const SHOW_HOLE_COLLARS_PROPERTY_IDENTIFIER = "ShowHoleCollars"
    Private _ShowHoleCollars As Boolean
    Public Property ShowHoleCollars As Boolean
        Get
            Return _ShowHoleCollars
        End Get
        Set(value As Boolean)
            If _ShowHoleCollars = value Then Return
            _ShowHoleCollars = value
            If Not _section2d Is Nothing Then
                CType(_section2d, StopeRenderer2D).ShowHoleCollars = _ShowHoleCollars
            End If
            OnPropertyChanged("ShowHoleCollars")
        End Set
    End Property

    Private _ShowHoleToes As Boolean
    Public Const PI_SHOWHOLETOES = "ShowHoleToes"
    Public Property ShowHoleToes As Boolean
        Get
            Return _ShowHoleToes
        End Get
        Set(value As Boolean)
            If _ShowHoleToes = value Then Return
            _ShowHoleToes = value
            If Not _section2d Is Nothing Then
                CType(_section2d, StopeRenderer2D).ShowHoleToes = _ShowHoleToes
            End If
            OnPropertyChanged("ShowHoleToes")
        End Set
    End Property


    Public Const PI_HOLECOLLARCOLOR = "HoleCollarColor"
    Private _HoleCollarColor As System.Drawing.Color
    Public Property HoleCollarColor As System.Drawing.Color
        Get
            Return _HoleCollarColor
        End Get
        Set(value As System.Drawing.Color)
            If _HoleCollarColor = value Then Return
            _HoleCollarColor = value
            If Not _section2d Is Nothing Then
                CType(_section2d, StopeRenderer2D).HoleCollarColor = _HoleCollarColor
            End If
            OnPropertyChanged("HoleCollarColor")
        End Set
    End Property


    Public Const PI_HOLETOECOLOR = "HoleToeColor"
    Private _HoleToeColor As System.Drawing.Color
    Public Property HoleToeColor As System.Drawing.Color
        Get
            Return _HoleToeColor
        End Get
        Set(value As System.Drawing.Color)
            If _HoleToeColor = value Then Return
            _HoleToeColor = value
            If Not _section2d Is Nothing Then CType(_section2d, StopeRenderer2D).HoleToeColor = _HoleToeColor
            OnPropertyChanged("HoleToeColor")
        End Set
    End Property

    Public Const MINIMUM_HOLE_SIZE_PROPERTY_IDENTIFIER = "MinimumHoleSize"
    Private _minimumHoleSize As Single
    Public Property MinimumHoleSize As Single
        Get
            Return _minimumHoleSize
        End Get
        Set(value As Single)
            If _minimumHoleSize = value Then Return
            _minimumHoleSize = value
            If Not _section2d Is Nothing Then
                CType(_section2d, StopeRenderer2D).MinimumHoleSize = _minimumHoleSize
            End If
            OnPropertyChanged("MinimumHoleSize")
        End Set
    End Property


    Public Const USE_FIXE_RING_WIDTH_PROPERTY_IDENTIFIER = "UseFixedRingWidth"
    ''' <summary>
    ''' Has no field of its own: it reads and writes the marker line type in DisplaySettings, so the
    ''' value travels with that settings object rather than with this item's binary fields.
    ''' </summary>
    Public Property UseFixedRingWidth As Boolean
        Get
            Return DisplaySettings.RingMarkerLineSettings.MarkerLineType = RingMarkerLineDisplaySettings.FixedRingMarkerWidthType.Fixed
        End Get
        Set(value As Boolean)
            ' True selects Fixed marker lengths and False selects Automatic.
            DisplaySettings.RingMarkerLineSettings.MarkerLineType = If(value, RingMarkerLineDisplaySettings.FixedRingMarkerWidthType.Fixed, RingMarkerLineDisplaySettings.FixedRingMarkerWidthType.Automatic)

        End Set
    End Property

    Public Const FIXED_RING_WIDTH_PROPERTY_IDENTIFIER = "FixedRingWidth"
    ''' <summary>
    ''' Also stored in DisplaySettings, where the default set up on first access is 15.
    ''' </summary>
    Public Property FixedRingWidth As Single
        Get
            Return DisplaySettings.RingMarkerLineSettings.FixedRingMarkerLineLength
        End Get
        Set(value As Single)
            DisplaySettings.RingMarkerLineSettings.FixedRingMarkerLineLength = value
            Return
        End Set
    End Property

    ''' <summary>
    ''' Results of the last adjacent ring and reference line searches; they depend on the renderer's
    ''' plane, so each rebuild recomputes them.
    ''' </summary>
    Private _AdjacentRings As List(Of RingEntity)
    Private _AdjacentReferenceLines As List(Of AegisPath)
    ''' <summary>
    ''' Needs both a scenario and a renderer, since the search runs against the renderer's plane and
    ''' the scenario's ring sets.
    ''' </summary>
    Private Sub SetupAdjacentRings()
        If _scenario Is Nothing Then Return
        If _section2d Is Nothing Then Return
        Dim r As StopeRenderer2D = CType(_section2d, StopeRenderer2D)
        If Not r Is Nothing Then
            ' The search takes this view's own ring set along with all of the scenario's ring
            ' sets.
            _AdjacentRings = StopeLayoutControl.FindAdjacentRings(_ringSet, _scenario.RingSets, r.Plane)
            r.AdjacentRingSettings = DisplaySettings.AdjacentRingSettings
            r.AdjacentRings = _AdjacentRings
        End If
    End Sub

    Private Sub SetupAdjacentRingsReferenceLines()
        If Not _section2d Is Nothing Then
            If _scenario Is Nothing Then Return
            Dim r As StopeRenderer2D = CType(_section2d, StopeRenderer2D)
            ' Unlike the ring search, this one also passes the adjacent-ring tolerance from the
            ' display settings.
            _AdjacentReferenceLines = StopeLayoutControl.FindAdjacentReferenceLinePaths(_ringSet, _scenario.RingSets, r.Plane, DisplaySettings.AdjacentRingSettings.AdjacentRingTolerance)
            r.AdjacentRingSettings = DisplaySettings.AdjacentRingSettings
            r.AdjacentReferenceLines = _AdjacentReferenceLines
        End If
    End Sub

    Public Const PI_ARROWHEADSIZE = "ArrowHeadSize"
    Private _arrowHeadSize As Single
    Public Property ArrowHeadSize As Single
        Get
            Return _arrowHeadSize
        End Get
        Set(value As Single)
            If _arrowHeadSize = value Then Return
            _arrowHeadSize = value
            If Not _section2d Is Nothing Then
                CType(_section2d, StopeRenderer2D).ArrowHeadSize = _arrowHeadSize
            End If
            OnPropertyChanged("ArrowHeadSize")

        End Set
    End Property

    Public Const PI_ARROWLENGTH = "ArrowLength"
    Private _arrowLength As Single
    Public Property ArrowLength As Single
        Get
            Return _arrowLength
        End Get
        Set(value As Single)
            If _arrowLength = value Then Return
            _arrowLength = value
            If Not _section2d Is Nothing Then
                CType(_section2d, StopeRenderer2D).ArrowLength = _arrowLength
            End If
            OnPropertyChanged("ArrowLength")
        End Set
    End Property

    Private _ReflectView As Boolean
    Public Const PI_REFLECT_VIEW = "ReflectView"
    Public Property ReflectView As Boolean
        Get
            Return _ReflectView
        End Get
        Set(value As Boolean)
            If value = _ReflectView Then Return
            _ReflectView = value
            ' Flipping swaps the line direction and start point, so the renderer is rebuilt rather
            ' than updated in place.
            SliceSection()
            OnPropertyChanged("ReflectView")

        End Set
    End Property

    ''' <summary>
    ''' Format version written at the head of this item's own data; ReadFromStream reads or skips
    ''' each block by comparing the stored number with thresholds from 1 to 11, so a change to the
    ''' written layout needs a new number and a matching branch there.
    ''' </summary>
    Private _CURRENT_VERSION As Integer = 11

    ''' <summary>
    ''' Adds this item's rows to the property grid after the base rows; each entry is keyed by the
    ''' name of a property of this class, and the read-only Northing and Easting are listed so they
    ''' can be shown.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        ' Set new properties
        _propertySettingsList.Add(New PropertySettings("ScaleUnits") With {.DisplayName = My.Resources.UI_Strings.str_Units1, .Description = My.Resources.UI_Strings.str_The_units_used_to_display_numeric, .Category = My.Resources.UI_Strings.str_Long_Section_View_Properties})
        _propertySettingsList.Add(New PropertySettings("ReflectView") With {.DisplayName = My.Resources.UI_Strings.str_Flip_View, .Description = My.Resources.UI_Strings.str_Display_the_long_section_view_looking, .Category = My.Resources.UI_Strings.str_Long_Section_View_Properties})
        _propertySettingsList.Add(New PropertySettings("ShowRingIds") With {.DisplayName = My.Resources.UI_Strings.str_Show_Ring_Names, .Description = "", .Category = My.Resources.UI_Strings.str_Long_Section_View_Properties})
        _propertySettingsList.Add(New PropertySettings("ShowScale") With {.DisplayName = My.Resources.UI_Strings.str_Show_Scale, .Description = "", .Category = My.Resources.UI_Strings.str_Scale1})
        _propertySettingsList.Add(New PropertySettings("Northing") With {.DisplayName = My.Resources.UI_Strings.str_Northing, .Description = My.Resources.UI_Strings.str_The_northing_value_of_the_current_long, .Category = My.Resources.UI_Strings.str_Long_Section_View_Properties})
        _propertySettingsList.Add(New PropertySettings("Easting") With {.DisplayName = My.Resources.UI_Strings.str_Easting, .Description = My.Resources.UI_Strings.str_The_easting_value_of_the_current_long, .Category = My.Resources.UI_Strings.str_Long_Section_View_Properties})
        _propertySettingsList.Add(New PropertySettings("RelativeOffset") With {.DisplayName = My.Resources.UI_Strings.str_Relative_Offset, .Description = My.Resources.UI_Strings.str_An_offset_relative_to_the_long_section, .Category = My.Resources.UI_Strings.str_Long_Section_View_Properties})
        _propertySettingsList.Add(New PropertySettings("ShowHoles") With {.DisplayName = My.Resources.UI_Strings.str_Show_Holes, .Description = My.Resources.UI_Strings.str_Display_circles_representing_the, .Category = My.Resources.UI_Strings.str_Holes2})

        _propertySettingsList.Add(New PropertySettings("ShowHoleLabels") With {.DisplayName = My.Resources.UI_Strings.str_Show_Hole_Labels, .Description = My.Resources.UI_Strings.str_Display_the_name_associated_with_each, .Category = My.Resources.UI_Strings.str_Holes2})
        _propertySettingsList.Add(New PropertySettings("HoleLabelFont") With {.DisplayName = My.Resources.UI_Strings.str_Hole_Label_Font, .Description = My.Resources.UI_Strings.str_The_font_used_in_displaying_the_hole, .Category = My.Resources.UI_Strings.str_Holes2})
        _propertySettingsList.Add(New PropertySettings("HoleLabelColor") With {.DisplayName = My.Resources.UI_Strings.str_Hole_Label_Font_Color, .Description = My.Resources.UI_Strings.str_The_color_used_to_draw_the_hole_labels, .Category = My.Resources.UI_Strings.str_Holes2})
        _propertySettingsList.Add(New PropertySettings("ShowHoleCollars") With {.DisplayName = My.Resources.UI_Strings.str_Show_Hole_Collars, .Description = My.Resources.UI_Strings.str_Display_circles_representing_the1, .Category = My.Resources.UI_Strings.str_Holes2})
        _propertySettingsList.Add(New PropertySettings("ShowHoleToes") With {.DisplayName = My.Resources.UI_Strings.str_Show_Hole_Toes, .Description = My.Resources.UI_Strings.str_Display_circles_representing_the2, .Category = My.Resources.UI_Strings.str_Holes2})
        _propertySettingsList.Add(New PropertySettings("HoleCollarColor") With {.DisplayName = My.Resources.UI_Strings.str_Hole_Collar_Color, .Description = My.Resources.UI_Strings.str_Control_the_color_of_the_hole_collars, .Category = My.Resources.UI_Strings.str_Holes2})
        _propertySettingsList.Add(New PropertySettings("HoleToeColor") With {.DisplayName = My.Resources.UI_Strings.str_Hole_Toe_Color, .Description = My.Resources.UI_Strings.str_Control_the_color_of_the_hole_toes_as, .Category = My.Resources.UI_Strings.str_Holes2})
        _propertySettingsList.Add(New PropertySettings("MinimumHoleSize") With {.DisplayName = My.Resources.UI_Strings.str_Minimum_Hole_Size, .Description = My.Resources.UI_Strings.str_The_size_to_draw_the_hole_circles_on_the, .Category = My.Resources.UI_Strings.str_Holes2})
        _propertySettingsList.Add(New PropertySettings("UseFixedRingWidth") With {.DisplayName = My.Resources.UI_Strings.str_Use_Fixed_Ring_Marker_Lengths, .Description = My.Resources.UI_Strings.str_Forces_the_ring_marker_lines_to_be, .Category = My.Resources.UI_Strings.str_Long_Section_View_Properties})
        _propertySettingsList.Add(New PropertySettings("FixedRingWidth") With {.DisplayName = My.Resources.UI_Strings.str_Fixed_Ring_Marker_Length, .Description = My.Resources.UI_Strings.str_The_length_to_draw_the_ring_marker, .Category = My.Resources.UI_Strings.str_Long_Section_View_Properties})
        _propertySettingsList.Add(New PropertySettings("ArrowHeadSize") With {.DisplayName = My.Resources.UI_Strings.str_Arrow_Head_Size, .Description = My.Resources.UI_Strings.str_The_size_of_the_arrows_used_to_indicate, .Category = My.Resources.UI_Strings.str_Appearance})
        _propertySettingsList.Add(New PropertySettings("ArrowLength") With {.DisplayName = My.Resources.UI_Strings.str_Arrow_Length, .Description = My.Resources.UI_Strings.str_The_length_of_the_arrows_used_to, .Category = My.Resources.UI_Strings.str_Appearance})
    End Sub


    ''' <summary>
    ''' Feet to metres, used when a displayed length is turned back into the stored value.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function ConvertToBaseLengthUnit(target_value As Double) As Double
        Return UUBase.Common.Math.Units.Length.Convert(target_value, UUBase.Common.Math.Units.Length.Unit.Foot, UUBase.Common.Math.Units.Length.Unit.Meter)
    End Function

    ''' <summary>
    ''' Metres to feet, used when a stored length is prepared for display.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function ConvertToTargetLengthUnit(base_value As Double) As Double
        Return UUBase.Common.Math.Units.Length.Convert(base_value, UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.Foot)
    End Function

    ''' <summary>
    ''' Converts a stored metre value for display: feet under Imperial, feet under Project when a
    ''' project exists and is not metric, otherwise unchanged; for example 2 m gives about 6.5617
    ''' under Imperial and 2 under Project on a metric project.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function AttemptToConvertToTargetLength(base_length As Double) As Double
        If _scaleUnits = UnitType.Imperial Then
            Return ConvertToTargetLengthUnit(base_length)
        Else
            ' Without a project, Project units cannot be resolved, so the value is left in metres.
            If _project Is Nothing Then Return base_length
            If _scaleUnits <> UnitType.Project Then Return base_length
            If _project.Metric Then
                Return base_length
            Else
                Return ConvertToTargetLengthUnit(base_length)
            End If
        End If
    End Function

    ''' <summary>
    ''' Mirror of AttemptToConvertToTargetLength with the same unit tests, so a length shown and
    ''' entered back ends where it started apart from floating-point rounding.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Function AttemptToConvertToBaseLength(target_value As Double) As Double
        If _scaleUnits = UnitType.Imperial Then
            Return ConvertToBaseLengthUnit(target_value)
        Else
            If _project Is Nothing Then Return target_value
            If _scaleUnits <> UnitType.Project Then Return target_value
            If _project.Metric Then
                Return target_value
            Else
                Return ConvertToBaseLengthUnit(target_value)
            End If
        End If
    End Function


    ''' <summary>
    ''' Keeps the renderer in step with the item's context: a present ring set triggers a full
    ''' rebuild, while losing the ring set drops the renderer.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Protected Overrides Sub ContextChanged()
        MyBase.ContextChanged()
        If Not _ringSet Is Nothing Then
            SliceSection()
        Else
            ' Clearing the field makes every setter and Setup method skip renderer updates until a
            ' ring set returns.
            _section2d = Nothing
        End If
    End Sub

    ''' <summary>A view with its default settings (as the report editor's menu inserts it).</summary>
    Public Sub New()
    End Sub

    ''' <summary>The view read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Defaults come from the parameterless constructor; the stream then overwrites whatever it
        ' contains.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>
    ''' Reads the base item's data, then this item's versioned block from the same stream, in the
    ''' order writeToStream produces at version 11. Fields are assigned to their backing stores
    ''' directly, so reading alone builds no renderer and raises no property-change notifications.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        MyBase.ReadFromStream(inputStream)
        ' The reader is left undisposed because disposing a BinaryReader would close inputStream,
        ' which later reads still need.
        Dim reader As New BinaryReader(inputStream)

        ' Read the current version of the class and inputStream method
        Dim CURRENT_VERSION As Integer = reader.ReadInt32()

        ' Ensure backward compatibility goes here.
        ' e.g: if we wrote a modification of the class in version 2,
        '      check the version here before reading any superfluous data.
        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(_CURRENT_VERSION, CURRENT_VERSION, Me.GetType.Name)

        'Read the data
        If CURRENT_VERSION >= 1 Then
            ' The unit enum is stored as a 32-bit integer and assigned straight back to the enum
            ' field.
            _scaleUnits = reader.ReadInt32()
            _showScale = reader.ReadBoolean()
        End If
        ' Version 2 adds the relative offset, stored in metres like the field.
        If CURRENT_VERSION >= 2 Then

            _RelativeOffset = reader.ReadDouble()
        End If
        If CURRENT_VERSION >= 3 Then
            ' Version 3 block: hole visibility, label styling, and collar and toe settings, read
            ' in the same order they are written.
            _showHoles = reader.ReadBoolean()
            _ShowHoleLabels = reader.ReadBoolean()
            _HoleLabelColor = reader.ReadColor
            _HoleLabelFont = reader.ReadFont()

            _ShowHoleCollars = reader.ReadBoolean()
            _HoleCollarColor = reader.ReadColor
            _ShowHoleToes = reader.ReadBoolean()
            _HoleToeColor = reader.ReadColor
        End If


        ' Streams of versions 4 to 8 carry these two values in the binary block and they go
        ' through the properties into DisplaySettings; streams of later versions do not carry them
        ' here.
        If CURRENT_VERSION >= 4 AndAlso CURRENT_VERSION < 9 Then
            UseFixedRingWidth = reader.ReadBoolean()
            FixedRingWidth = reader.ReadSingle()

        End If
        ' The adjacent-ring settings are a separately serialized object in the stream only for
        ' versions 5 to 10; any other version, including the current 11, resets them to a fresh
        ' default instance instead.
        If CURRENT_VERSION >= 5 AndAlso CURRENT_VERSION < 11 Then
            DisplaySettings.AdjacentRingSettings = New AdjacentRingsReportItemDisplaySettings(inputStream)
        Else
            DisplaySettings.AdjacentRingSettings = New AdjacentRingsReportItemDisplaySettings()
        End If

        ' Arrow head size from version 6, arrow length from 7 and the flip flag from 8 follow one
        ' after another.
        If CURRENT_VERSION >= 6 Then
            _arrowHeadSize = reader.ReadSingle()

        End If

        If CURRENT_VERSION >= 7 Then
            _arrowLength = reader.ReadSingle()
        End If

        If CURRENT_VERSION >= 8 Then
            _ReflectView = reader.ReadBoolean()

        End If
        If CURRENT_VERSION >= 9 Then
            ' From version 9 the display settings arrive as one JSON string, deserialized into a
            ' data package and turned back into a settings object with the same serializer
            ' settings the writer uses.
            Dim tmp = LongSectionViewItemDisplaySettingsDP.LoadFromDataPackage(UUBase.Common.Serialization.JSONHelper.Deserialize(Of LongSectionViewItemDisplaySettingsDP)(reader.ReadString(), UUBase.Common.Serialization.JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues))
            ' A package without conditional wireframe styles takes over those already held by
            ' DisplaySettings, which is created with defaults on first access if nothing set it
            ' earlier.
            If tmp.WireframeRenderSettings.ConditionalStyles.Count = 0 Then
                tmp.WireframeRenderSettings.ConditionalStyles.AddRange(DisplaySettings.WireframeRenderSettings.ConditionalStyles)
            End If

            ' Applied to the existing DisplaySettings instance through Load, after the
            ' adjacent-ring settings above were reset.
            DisplaySettings.Load(tmp)

        End If
        If CURRENT_VERSION >= 10 Then
            ' From version 10 the shared stope-view data come last, read by ReadStopeViewItem from
            ' the same stream.
            ReadStopeViewItem(inputStream)

        End If
    End Sub

    ''' <summary>
    ''' Always writes the version 11 layout whatever saveAsReleaseVersion is; only the base class
    ''' and WriteStopeViewItem receive that argument.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Overrides Sub writeToStream(outputStream As IO.Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)

        Dim writer As New BinaryWriter(outputStream)
        ' The version number goes first so ReadFromStream can decide which blocks follow.
        writer.Write(_CURRENT_VERSION)
        writer.Write(_scaleUnits)
        writer.Write(_showScale)
        ' The relative offset is written in metres, not in display units.
        writer.Write(_RelativeOffset)
        writer.Write(_showHoles)
        writer.Write(_ShowHoleLabels)
        writer.Write(_HoleLabelColor)
        ' Colors and the font use the Write overloads from the imported binary serialization
        ' helpers, matched by ReadColor and ReadFont on the way back.
        writer.Write(_HoleLabelFont)
        writer.Write(_ShowHoleCollars)
        writer.Write(_HoleCollarColor)
        writer.Write(_ShowHoleToes)
        writer.Write(_HoleToeColor)
        ' No separate binary fields are written for the fixed ring width or the adjacent-ring
        ' settings, since a version 11 reader does not expect them.
        writer.Write(_arrowHeadSize)
        writer.Write(_arrowLength)

        writer.Write(_ReflectView)

        ' All of DisplaySettings goes out as a single JSON string built from a data package.
        Dim str = UUBase.Common.Serialization.JSONHelper.Serialize(Of LongSectionViewItemDisplaySettingsDP)(LongSectionViewItemDisplaySettingsDP.GetDataPackage(DisplaySettings), UUBase.Common.Serialization.JSONHelper.DefaultJSONSerializationSettingsDefaultAndNullValues)

        writer.Write(str)
        ' Shared stope-view data follow the JSON string, matching the version 10 read order.
        WriteStopeViewItem(outputStream, saveAsReleaseVersion)

        ' The writer is flushed but not disposed, since disposing it would close outputStream.
        writer.Flush()
    End Sub


    ''' <summary>
    ''' Builds the vertical cutting plane: the reference direction, with its z component dropped,
    ''' becomes the plane's first axis and Vector3.Up its second. The origin shifts by offset along
    ''' the cross product of the two. Returns Nothing when either input is Nothing.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Function CalculateLongSectionPlane(reference_line_direction As Vector3, reference_point As Point3, offset As Double) As CoordinatePlane3
        If reference_line_direction Is Nothing Then Return Nothing
        If reference_point Is Nothing Then Return Nothing

        'Work with geographic north
        Dim pathPlaneNormal = reference_line_direction
        ' Dropping z and normalizing gives a unit vector; for example a direction of (3, 4, 5)
        ' becomes (0.6, 0.8, 0), so a steep line still yields a section along its plan bearing.
        Dim pathOnGeographicNorthPlane = New Vector3(pathPlaneNormal.x, pathPlaneNormal.y, 0).norm()
        ' This sideways unit vector sets which side of the line a positive or negative offset
        ' moves the plane to; an offset of zero keeps the plane through the reference point.
        Dim yAxisPlane = pathOnGeographicNorthPlane.crossProduct(Vector3.Up).norm()

        Return New CoordinatePlane3(reference_point + offset * yAxisPlane, pathOnGeographicNorthPlane, Vector3.Up)
    End Function


    ''' <summary>
    ''' Rebuilds the renderer from scratch for the current ring set, offset and flip state; it does
    ''' nothing if there is no ring set or the ring set has no reference line, leaving any earlier
    ''' renderer in place.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Sub SliceSection()
        If Not _ringSet Is Nothing Then
            If Not _ringSet.ReferenceLine Is Nothing Then
                Dim referenceLineStart As Point3
                Dim referenceLineDirection As Vector3
                'Calculate coordinate plane

                referenceLineStart = CType(_ringSet.ReferenceLine, PiecewiseLinearPath3).points(0)
                ' Only the first point and first segment are used, so the plane follows the
                ' opening segment of the reference line; the path has to be a PiecewiseLinearPath3
                ' whose first segment is a Line, or the casts throw.
                referenceLineDirection = CType(CType(_ringSet.ReferenceLine, PiecewiseLinearPath3).getSegmentAt(0), Line).Direction
                ' A flipped view negates the direction and takes its start from the point at
                ' parameter 1 of the path.
                If ReflectView Then
                    referenceLineDirection = New Vector3(-referenceLineDirection.x, -referenceLineDirection.y, -referenceLineDirection.z)
                    referenceLineStart = CType(_ringSet.ReferenceLine, PiecewiseLinearPath3).getPointAt(1)
                End If
                ' The offset is passed in metres, the stored unit.
                Dim coordinatePlane = CalculateLongSectionPlane(referenceLineDirection, referenceLineStart, _RelativeOffset)

                'Calculate north relative to the x, z plane
                Dim planeToLineOrigin = coordinatePlane.project(referenceLineStart)
                ' Kept in metres; the Northing and Easting properties convert and round them when
                ' read.
                _Northing = planeToLineOrigin.y

                _Easting = planeToLineOrigin.x

                ' A new renderer is created on every rebuild, so every setting held in this item's
                ' fields has to be copied into it below or it would not show.
                Dim sv = New StopeRenderer2D(coordinatePlane, _ringSet.RingEntities)

                sv.ReferenceLine = _ringSet.ReferenceLine


                ' The single reference line is also the only path given for centre calculation.
                sv.ReferenceLinesUsedToCalculateCenter = (New AegisPath() {_ringSet.ReferenceLine}).ToList()

                sv.ShowHoleIntersections = _showHoles
                sv.ShowHoleLabels = _ShowHoleLabels
                sv.HoleLabelColor = _HoleLabelColor
                ' The scaled font is built only when a font exists, because ScaledHoleLabelFont
                ' reads the font's properties.
                sv.HoleLabelFont = If(_HoleLabelFont Is Nothing, Nothing, ScaledHoleLabelFont())

                sv.ShowHoleCollars = _ShowHoleCollars
                sv.HoleCollarColor = _HoleCollarColor
                sv.ShowHoleToes = _ShowHoleToes
                sv.HoleToeColor = _HoleToeColor

                sv.MinimumHoleSize = _minimumHoleSize
                sv.ArrowHeadSize = _arrowHeadSize
                sv.ArrowLength = _arrowLength

                ' Hole outlines are drawn in the long-section style.
                sv.SlotOutlineType = StopeRenderer2D.DrillOutlineType.LongSection


                sv.ReflectView = _ReflectView


                ' Reading SettingsCoordinator here also creates it and hooks its events the first
                ' time a section is sliced.
                sv.UsePathReportStyle = UsePathReportStyle
                sv.RendererDisplaySettings = SettingsCoordinator.GetRendererDisplaySettings
                ' Rings are set up only after all the settings above are in place.
                sv.SetupRings()

                ' Assigned before the Setup calls below, because each of them returns at once
                ' while _section2d is Nothing.
                _section2d = sv

                ' Adjacent rings depend on the new renderer's plane, so they are searched again
                ' for each rebuild.
                SetupAdjacentRings()
                Setup2DView()
                ' Re-applies units, scale bar and grid overlay to the new renderer.
                SetupScale()

                SetupAdjacentRingsReferenceLines()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Copy of HoleLabelFont with its size multiplied by _fontScale and every other font attribute
    ''' kept; for example a 9 pt font at a scale of 2 gives 18 pt. HoleLabelFont must not be Nothing
    ''' when this runs.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Overloads Function ScaledHoleLabelFont() As System.Drawing.Font
        Return New System.Drawing.Font(HoleLabelFont.FontFamily, HoleLabelFont.Size * _fontScale, HoleLabelFont.Style, HoleLabelFont.Unit, HoleLabelFont.GdiCharSet, HoleLabelFont.GdiVerticalFont)
    End Function

    ''' <summary>
    ''' After the base scaling runs, the renderer gets a freshly scaled hole label font so the
    ''' labels follow the item's font scaling.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Public Overrides Sub ScaleFont(factor As Single)
        MyBase.ScaleFont(factor)
        If Not _section2d Is Nothing Then
            CType(_section2d, StopeRenderer2D).HoleLabelFont = ScaledHoleLabelFont()
        End If

    End Sub


    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Long_Section_View
        End Get
    End Property

    ''' <summary>
    ''' Created on first access with default grid and ring marker settings; ReadFromStream later
    ''' loads saved settings into it.
    ''' </summary>
    Dim _DisplaySettings As LongSectionViewItemDisplaySettings
    Public Const PI_DISPLAY_SETTINGS = "DisplaySettings"
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property DisplaySettings As LongSectionViewItemDisplaySettings
        Get

            If _DisplaySettings Is Nothing Then
                ' Defaults: both axes shown with automatic step sizes, minor lines in black at
                ' alpha 64 and major lines at alpha 128, solid and of width 1.
                Dim gs As New GridDisplaySettings()
                gs.XAxisDisplaySettings.AutomaticStepSize = True
                gs.YAxisDisplaySettings.AutomaticStepSize = True
                gs.XAxisDisplaySettings.ShowAxis = True
                gs.YAxisDisplaySettings.ShowAxis = True

                gs.XAxisDisplaySettings.MinorLineStyle = New LineStyle2(Color.FromArgb(64, Color.Black), 1, Drawing2D.DashStyle.Solid)
                gs.XAxisDisplaySettings.MajorLineStyle = New LineStyle2(Color.FromArgb(128, Color.Black), 1, Drawing2D.DashStyle.Solid)


                gs.YAxisDisplaySettings.MinorLineStyle = New LineStyle2(Color.FromArgb(64, Color.Black), 1, Drawing2D.DashStyle.Solid)
                gs.YAxisDisplaySettings.MajorLineStyle = New LineStyle2(Color.FromArgb(128, Color.Black), 1, Drawing2D.DashStyle.Solid)

                ' Axis labels use 10-point Tahoma with rounding applied at a label rounding of 1.
                gs.XAxisDisplaySettings.LabelTextStyle = New UUBase.Common.ObjectStyles.TextStyle With {.TextFont = New System.Drawing.Font("Tahoma", 10)}
                gs.YAxisDisplaySettings.LabelTextStyle = New UUBase.Common.ObjectStyles.TextStyle With {.TextFont = New System.Drawing.Font("Tahoma", 10)}

                gs.XAxisDisplaySettings.LabelRounding = 1
                gs.YAxisDisplaySettings.LabelRounding = 1
                gs.XAxisDisplaySettings.ApplyRounding = True
                gs.YAxisDisplaySettings.ApplyRounding = True

                ' The fixed ring marker length starts at 15, while the marker line type keeps
                ' whatever default RingMarkerLineDisplaySettings has.
                Dim r = New RingMarkerLineDisplaySettings() With {.FixedRingMarkerLineLength = 15}
                Dim z As LongSectionViewItemDisplaySettings = New LongSectionViewItemDisplaySettings With {.GridSettings = gs, .RingMarkerLineSettings = r}
                _DisplaySettings = z
            End If

            Return _DisplaySettings
        End Get
    End Property

    ''' <summary>
    ''' Created on first use with this item as its owner; its RendererInvalidated event re-raises
    ''' change notifications and RendererRingMarkersInvalidated re-runs ring setup on the renderer.
    ''' </summary>
    Dim _SettingsCoordinator As LongSectionViewRendererCoordinator
    Private ReadOnly Property SettingsCoordinator As LongSectionViewRendererCoordinator
        Get
            If _SettingsCoordinator Is Nothing Then
                _SettingsCoordinator = New LongSectionViewRendererCoordinator(Me)
                AddHandler _SettingsCoordinator.RendererInvalidated, AddressOf InvalidateRenderer
                AddHandler _SettingsCoordinator.RendererRingMarkersInvalidated, AddressOf SetupRings
            End If

            Return _SettingsCoordinator
        End Get
    End Property

    ''' <summary>
    ''' Exposes the same lazily created coordinator through IContainSettingsCoordinator.
    ''' </summary>
    Private ReadOnly Property Coordinator As ICoordinateRendererSettings Implements IContainSettingsCoordinator.Coordinator
        Get
            Return SettingsCoordinator
        End Get
    End Property
    ''' <summary>
    ''' The ring set this view is drawn for, hidden from the property grid.
    ''' </summary>
    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property AssociatedRingset As RingSet
        Get
            Return _ringSet
        End Get
    End Property

    ''' <summary>
    ''' Raises change notifications for ScaleUnits and FixedRingWidth whatever property the
    ''' coordinator names, so listeners refresh those values.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Sub InvalidateRenderer(propName As String)
        Me.OnPropertyChanged("ScaleUnits")
        Me.OnPropertyChanged("FixedRingWidth")
    End Sub
    ''' <summary>
    ''' Repeats ring setup on the current renderer only; with no renderer there is nothing to
    ''' update, and the next SliceSection sets rings up anyway.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Private Sub SetupRings(sender As Object)
        If Not _section2d Is Nothing Then
            CType(Me._section2d, StopeRenderer2D).SetupRings()
        End If
    End Sub

    ''' <summary>
    ''' Wireframe, polyline and point settings all come from DisplaySettings, so the base class
    ''' draws with the settings this item saves and loads.
    ''' </summary>
    Protected Overrides ReadOnly Property WireframeRenderSettings As WireframeRenderSettings
        Get
            Return DisplaySettings.WireframeRenderSettings
        End Get
    End Property

    Protected Overrides ReadOnly Property PolylineRenderSettings As PolylineRenderSettings
        Get
            Return DisplaySettings.PolylineRenderSettings
        End Get
    End Property

    Protected Overrides ReadOnly Property PointRenderSettings As AnnotatedPointDisplaySettings
        Get
            Return DisplaySettings.AnnotatedPointDisplaySettings
        End Get
    End Property
End Class
