Imports DevComponents.DotNetBar
Imports DevComponents.DotNetBar.Docking
Imports UU_CAD
Imports DevComponents.AdvTree
Imports CircularProgressBar
Imports calmeZo.Utilities.Serialization.Binary
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports StromaPropertyGrid

Partial Public Class Theme
    Implements INotifyPropertyChanged
    Implements ICloneable
    Implements IStromaPropertyGrid

    ''' <summary>
    ''' The Blue theme: the Office 2007 blue ribbon and docking, a steel-blue to white viewport,
    ''' black holes and pivot points, red edited rings and reference lines, blue unedited rings.
    ''' </summary>
    Public Sub New()
        _propertySettingsList = New List(Of PropertySettings)

        ' Defaults go straight into the backing fields rather than through the properties.
        ' Constructing a Theme therefore raises no PropertyChanged and leaves the global
        ' StyleManager style and tint alone. The ApplicationStyle and ApplicationColorTint setters
        ' would change both.
        _ribbonStyle = RibbonStyleType.LunaBlue
        _dockingStyle = DockStyleType.Office2007LunaBlue
        _applicationStyle = eStyle.Office2007Blue
        ' Color.Empty is the starting tint. It is saved and compared like any other colour, and it
        ' reaches StyleManager.ColorTint only when assigned through the ApplicationColorTint
        ' setter.
        _applicationColorTint = Color.Empty

        _viewportTopColor = Color.SteelBlue
        _viewportBottomColor = Color.White
        _viewportTextOutlineColor = Color.Black
        _viewportTextInsideColor = Color.White
        _viewportTextOutlineThickness = 1.0!
        ' Each call to this constructor creates its own Font object, so themes built here do not
        ' start out holding the same Font instance. The stream constructor then replaces it with
        ' whatever ReadFont returns.
        _viewportTextFont = New Font("Tahoma", 9.0!)
        _viewportTextColor = Color.Black
        ' The panel colour and the gradient start colour share the same light-blue ARGB (255, 227,
        ' 239, 255). The window gradient runs from there to the deeper (255, 175, 210, 255).
        _panelColor = Color.FromArgb(255, 227, 239, 255)
        _graphTopColor = Color.SteelBlue
        _graphBottomColor = Color.White
        _gradientStartColor = Color.FromArgb(255, 227, 239, 255)
        _gradientEndColor = Color.FromArgb(255, 175, 210, 255)
        _hintWindowTextColor = Color.Black
        _hintWindowBackgroundColor = Color.LightYellow
        ' Full_CAD_Integration is also the value the stream constructor leaves in place when the
        ' stored hint byte has no bit naming a defined status, because its loop only overwrites
        ' this field on a match.
        _displayCADHintWindow = CADViewportControl.CADHintWindowDisplayStatus.Full_CAD_Integration

        ' The Boolean defaults are: small icons, empty tree nodes shown, Aero left on, no
        ' automatic project save, wireframe edges drawn without their triangles, and hidden
        ' wireframes left out of sections.
        _largeIcons = False
        _showEmptyTreeNodes = True
        _disableAeroOnStartup = False
        _automaticProjectSave = False
        _showWireframeEdges = True
        _showWireframeTriangles = False
        _displayHiddenWireframesInSections = False

        _slicedHoleColor = Color.Gray
        _pivotingRegionColor = Color.DarkGreen
        _pivotPointColor = Color.Black
        _drillMastColor = Color.Blue
        _drillDirectionIndicatorColor = Color.Yellow
        _holeColor = Color.Black
        _holeCollarColor = Color.Green
        _holeToeColor = Color.Red
        _referenceLineColor = Color.Red
        _uneditedRingColor = Color.Blue
        _editedRingColor = Color.Red
        _surveyedRingColor = Color.Magenta
        _slotOutlineColor = Color.Black
        _showSlotBackground = True
        ' In the Blue defaults, slot holes lying out of the ring plane are drawn dashed, while
        ' planned and surveyed hole lines below start solid.
        _slotHolesOutOfRingPlane = DashStyle.Dash

        _enableHoleFreePositionMode = False
        ' Both hole scales start at 1.0, which meets the positive-only rule that the HoleScale and
        ' SurveyedHoleScale setters apply. This direct field write does not go through that check.
        _HoleScale = 1.0!
        _holeLineStyle = DashStyle.Solid
        _showHoleLabels = True
        _surveyedHoleColor = Color.Magenta
        _surveyedHoleScale = 1.0!
        _surveyedHoleLineStyle = DashStyle.Solid
        _showHoleCollarPivotLines = False
        _holeCollarPivotLineColor = Color.Gray
        _holeCollarPivotLineStyle = DashStyle.Dash
        _showDrillRigOutline = True
        _drillRigOutlineColor = Color.Gray

        ' The object initializer gives one ring ahead and one ring behind, for holes and for
        ' charges alike. Each of the four is drawn with its own LineStyle2 instance: a solid,
        ' 1.0-wide LightGray line.
        _lightTableProperties = New LightTableSettings() With {
            .ShowLightTableHoles = False,
            .LightTableRingsAhead = 1,
            .LightTableRingsAheadLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.LightGray, 1.0!, DashStyle.Solid),
            .LightTableRingsBehind = 1,
            .LightTableRingsBehindLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.LightGray, 1.0!, DashStyle.Solid),
            .LightTableRingsAheadForCharges = 1,
            .LightTableRingsAheadChargesLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.LightGray, 1.0!, DashStyle.Solid),
            .LightTableRingsBehindForCharges = 1,
            .LightTableRingsBehindChargesLineStyle = New UUBase.Common.ObjectStyles.LineStyle2(Color.LightGray, 1.0!, DashStyle.Solid)}
        ' The overlay and adjacent-ring settings start as objects from their parameterless
        ' constructors, never Nothing. A default theme therefore writes True presence flags and a
        ' full nested block for all three nested settings objects.
        _plannedHoleOverlaySettings = New HoleOverlaySettings()
        _adjacentRingSettings = New AdjacentRingsDisplaySettings()

        _stopDrillingIfOutsideStopeLimit = True
        _ignoreDrillRegionForSlotPlacement = False
        _useTrueOffset = False
        _useTrueBurdens = False
        _sortHoleListingsTableCW = True

        ' buildPropertySettingsList is Overridable and is called from this base constructor. An
        ' override in a derived class therefore runs before that class's field initialisers and
        ' constructor body have run.
        buildPropertySettingsList()
    End Sub

    ''' <summary>
    ''' A theme read from a stream written by <see cref="writeToStream"/> (data version
    ''' THEME_DATA_VERSION). Values the stream does not hold keep the Blue theme's.
    ''' </summary>
    ''' <exception cref="NotSupportedException">The stream holds theme data of an older version,
    ''' whose layout this reader does not know.</exception>
    Public Sub New(ByVal inputStream As IO.Stream)
        ' Me.New() supplies the property settings list and every default first. Every persisted
        ' field is then overwritten from the stream, except the hint-window status. That status
        ' keeps Full_CAD_Integration unless the stored byte names a defined status.
        Me.New()
        ' Not disposed: disposing the reader would close the caller's stream.
        Dim reader As New IO.BinaryReader(inputStream)
        ' The first Int32 is the version number that writeToStream puts ahead of every field.
        ' CheckVersion receives it together with THEME_DATA_VERSION and this type's name before
        ' the explicit comparison below.
        Dim version = reader.ReadInt32()
        VersionHelpers.CheckVersion(THEME_DATA_VERSION, version, [GetType]().Name)
        ' Only numbers below THEME_DATA_VERSION are rejected here. A stream written with version
        ' 25 carries on to the field reads. Any exception thrown while reading ends the
        ' constructor, so the caller never receives a half-read Theme.
        If version < THEME_DATA_VERSION Then
            Throw New NotSupportedException(String.Format("Theme data of version {0} cannot be read: only version {1} is known.", version, THEME_DATA_VERSION))
        End If

        ' Field for field the order of writeToStream.
        _ribbonStyle = CType(reader.ReadInt32(), RibbonStyleType)
        ' CType on a raw Int32 does no range check. A stored number with no named RibbonStyleType
        ' or DockStyleType member is kept as an unnamed value, and SyncStyleManagerToTheme then
        ' takes its final Else branch for it.
        _dockingStyle = CType(reader.ReadInt32(), DockStyleType)
        ' ReadColor and ReadFont have to consume exactly the bytes written by the Color and Font
        ' overloads of writer.Write. If they read more or fewer, every later field is read from
        ' the wrong offset.
        _viewportTopColor = reader.ReadColor()
        _viewportBottomColor = reader.ReadColor()
        _viewportTextOutlineColor = reader.ReadColor()
        _viewportTextInsideColor = reader.ReadColor()
        ' These reads assign fields directly, so none of them raises PropertyChanged. The
        ' thickness comes back as the four-byte Single that was written, with no range check.
        _viewportTextOutlineThickness = reader.ReadSingle()
        _viewportTextFont = reader.ReadFont()
        _panelColor = reader.ReadColor()
        _graphTopColor = reader.ReadColor()
        _graphBottomColor = reader.ReadColor()
        _gradientStartColor = reader.ReadColor()
        _gradientEndColor = reader.ReadColor()
        _hintWindowTextColor = reader.ReadColor()
        _hintWindowBackgroundColor = reader.ReadColor()
        _largeIcons = reader.ReadBoolean()
        _showEmptyTreeNodes = reader.ReadBoolean()
        ' The viewport text colour is read here, after the tree-node flag, rather than next to the
        ' other viewport text values. The read sequence follows writeToStream exactly, not the way
        ' the fields are grouped.
        _viewportTextColor = reader.ReadColor()
        _showWireframeEdges = reader.ReadBoolean()
        _showWireframeTriangles = reader.ReadBoolean()
        _slicedHoleColor = reader.ReadColor()
        _pivotingRegionColor = reader.ReadColor()
        _pivotPointColor = reader.ReadColor()
        _drillMastColor = reader.ReadColor()
        _holeColor = reader.ReadColor()
        _referenceLineColor = reader.ReadColor()
        _drillDirectionIndicatorColor = reader.ReadColor()
        _uneditedRingColor = reader.ReadColor()
        _editedRingColor = reader.ReadColor()
        _slotOutlineColor = reader.ReadColor()
        _disableAeroOnStartup = reader.ReadBoolean()
        ' The hint-window status is stored as a byte with bit number CInt(status) set.
        Dim hintMask = reader.ReadByte()
        ' Example: if the byte has bit 3 set and 3 is a defined CADHintWindowDisplayStatus value,
        ' the status becomes that value. Bits whose number is not a defined value are skipped. If
        ' several qualifying bits are set, the lowest one wins because of Exit For.
        For bit As Integer = 0 To 7
            If UUBase.Common.Math.BitMask.IsBitOn(hintMask, bit) AndAlso
               [Enum].IsDefined(GetType(CADViewportControl.CADHintWindowDisplayStatus), bit) Then
                _displayCADHintWindow = CType(bit, CADViewportControl.CADHintWindowDisplayStatus)
                Exit For
            End If
        Next
        ' The collar and toe colours come straight after the hint byte, matching their position in
        ' writeToStream.
        _holeCollarColor = reader.ReadColor()
        _holeToeColor = reader.ReadColor()

        ' A False flag sets the field to Nothing, replacing the default object from Me.New(). A
        ' True flag hands the raw stream to LightTableSettings, which reads its own block before
        ' this reader continues with the next field.
        If reader.ReadBoolean() Then _lightTableProperties = New LightTableSettings(inputStream) Else _lightTableProperties = Nothing
        _displayHiddenWireframesInSections = reader.ReadBoolean()
        _enableHoleFreePositionMode = reader.ReadBoolean()
        ' The scale is read straight into the field, so the positive-only rule of the HoleScale
        ' setter is not applied here. Whatever Single was stored is what the theme holds.
        _HoleScale = reader.ReadSingle()
        _holeLineStyle = CType(reader.ReadInt32(), DashStyle)
        _showHoleCollarPivotLines = reader.ReadBoolean()
        _holeCollarPivotLineColor = reader.ReadColor()
        _holeCollarPivotLineStyle = CType(reader.ReadInt32(), DashStyle)
        _showDrillRigOutline = reader.ReadBoolean()
        _drillRigOutlineColor = reader.ReadColor()
        ' The planned hole overlay uses the same presence-flag handling. Each nested reader has to
        ' stop exactly where its block ends, or the flag and values that follow are read from the
        ' wrong bytes.
        If reader.ReadBoolean() Then _plannedHoleOverlaySettings = New HoleOverlaySettings(inputStream) Else _plannedHoleOverlaySettings = Nothing
        _surveyedHoleScale = reader.ReadSingle()
        _surveyedHoleLineStyle = CType(reader.ReadInt32(), DashStyle)
        _surveyedHoleColor = reader.ReadColor()
        _surveyedRingColor = reader.ReadColor()
        _showSlotBackground = reader.ReadBoolean()
        _slotHolesOutOfRingPlane = CType(reader.ReadInt32(), DashStyle)
        _stopDrillingIfOutsideStopeLimit = reader.ReadBoolean()
        ' The adjacent-ring block is the last nested one. Everything after it is a plain Boolean,
        ' Color or Int32.
        If reader.ReadBoolean() Then _adjacentRingSettings = New AdjacentRingsDisplaySettings(inputStream) Else _adjacentRingSettings = Nothing
        _useTrueOffset = reader.ReadBoolean()
        _automaticProjectSave = reader.ReadBoolean()
        _showHoleLabels = reader.ReadBoolean()
        _useTrueBurdens = reader.ReadBoolean()
        _sortHoleListingsTableCW = reader.ReadBoolean()
        ' The tint and the application style are restored into fields only. StyleManager keeps its
        ' current style and tint until ApplicationStyle or ApplicationColorTint is set, or
        ' SyncStyleManagerToTheme runs.
        _applicationColorTint = reader.ReadColor()
        _applicationStyle = CType(reader.ReadInt32(), eStyle)
        ' This final Boolean matches the last write in writeToStream. Nothing checks that the data
        ' ends here, so any bytes after it stay unread at the stream's current position.
        _ignoreDrillRegionForSlotPlacement = reader.ReadBoolean()
    End Sub

    ''' <summary>
    ''' Stored as the first Int32 of every saved theme. The stream constructor rejects any smaller
    ''' number, so raising this value makes themes saved under the previous number unreadable by
    ''' that constructor.
    ''' </summary>
    Private Const THEME_DATA_VERSION As Integer = 25

    ''' <summary>
    ''' These values are saved as Int32 by writeToStream, so renumbering or reordering members
    ''' changes the meaning of numbers already written to saved themes.
    ''' </summary>
    Public Enum RibbonStyleType
        LunaBlue = 0
        Silver = 1
        System = 2
        Vista = 3
    End Enum

    ''' <summary>
    ''' Also persisted as Int32. SyncStyleManagerToTheme only recognises Office2007LunaBlue,
    ''' Office2007Black and WhidbeyLunaSilver; every other docking style falls through to its
    ''' default branch.
    ''' </summary>
    Public Enum DockStyleType
        Office2007LunaBlue = 0
        Office2007Black = 1
        Office2007Silver = 2
        Office2003Automatic = 3
        Office2003LunaBlue = 4
        Office2003LunaOlive = 5
        Office2003LunaSilver = 6
        Office2003Standard = 7
        Everett = 8
        WhidbeyAutomatic = 9
        WhidbeyLunaBlue = 10
        WhidbeyLunaOlive = 11
        WhidbeyLunaSilver = 12
        WhidbeyStandard = 13
    End Enum

    ''' <summary>
    ''' The subset of eStyle offered in the property grid. ApplicationStyleUI converts between this
    ''' and eStyle, so the integer values here are not eStyle values.
    ''' </summary>
    Public Enum SupportedStyle
        Office2007Blue = 0
        Office2007Silver = 1
        Office2007Black = 2
        Office2007VistaGlass = 3
    End Enum

    ''' <summary>
    ''' Unlike most identifier constants, this name is never passed to OnPropertyChanged by this
    ''' class, because PropertySettingsList is read-only and has no setter.
    ''' </summary>
    Public Const PROPERTY_SETTINGS_LIST_PROPERTY_IDENTIFIER As String = "PropertySettingsList"
    ''' <summary>
    ''' Filled by buildPropertySettingsList and returned as-is by PropertySettingsList, so every
    ''' caller shares and can modify the same list.
    ''' </summary>
    Protected _propertySettingsList As List(Of PropertySettings)
    ''' <summary>
    ''' Most identifier constants hold the exact property name that their property's setter passes
    ''' to OnPropertyChanged. Handlers can compare PropertyChangedEventArgs.PropertyName with these
    ''' constants instead of literals. The PI_ constants play the same role under a shorter prefix.
    ''' </summary>
    Public Const RIBBON_STYLE_PROPERTY_IDENTIFIER As String = "RibbonStyle"
    Private _ribbonStyle As RibbonStyleType
    Public Const DOCKING_STYLE_PROPERTY_IDENTIFIER As String = "DockingStyle"
    Private _dockingStyle As DockStyleType
    Public Const PANEL_COLOR_PROPERTY_IDENTIFIER As String = "PanelColor"
    Private _panelColor As Color
    Public Const GRADIENT_START_COLOR_PROPERTY_IDENTIFIER As String = "GradientStartColor"
    Private _gradientStartColor As Color
    Public Const GRADIENT_END_COLOR_PROPERTY_IDENTIFIER As String = "GradientEndColor"
    Private _gradientEndColor As Color
    Public Const SHOW_EMPTY_TREE_NODES_PROPERTY_IDENTIFIER As String = "ShowEmptyTreeNodes"
    Private _showEmptyTreeNodes As Boolean
    Public Const DISABLE_AERO_ON_STARTUP_PROPERTY_IDENTIFIER As String = "DisableAeroOnStartup"
    Private _disableAeroOnStartup As Boolean
    Public Const AUTOMATIC_PROJECT_SAVE_PROPERTY_IDENTIFIER As String = "AutomaticProjectSave"
    Private _automaticProjectSave As Boolean
    Public Const VIEWPORT_TOP_COLOR_PROPERTY_IDENTIFIER As String = "ViewportTopColor"
    Private _viewportTopColor As Color
    Public Const VIEWPORT_BOTTOM_COLOR_PROPERTY_IDENTIFIER As String = "ViewportBottomColor"
    Private _viewportBottomColor As Color
    Public Const VIEWPORT_TEXT_OUTLINE_COLOR_PROPERTY_IDENTIFIER As String = "ViewportTextOutlineColor"
    Private _viewportTextOutlineColor As Color
    Public Const VIEWPORT_TEXT_INSIDE_COLOR_PROPERTY_IDENTIFIER As String = "ViewportTextInsideColor"
    Private _viewportTextInsideColor As Color
    Public Const VIEWPORT_TEXT_OUTLINE_THICKNESS_PROPERTY_IDENTIFIER As String = "ViewportTextOutlineThickness"
    Private _viewportTextOutlineThickness As Single
    Public Const VIEWPORT_TEXT_FONT_PROPERTY_IDENTIFIER As String = "ViewportTextFont"
    Private _viewportTextFont As Font
    Public Const VIEWPORT_TEXT_COLOR_PROPERTY_IDENTIFIER As String = "ViewportTextColor"
    Private _viewportTextColor As Color
    Public Const UNEDITED_RING_COLOR_PROPERTY_IDENTIFIER As String = "UneditedRingColor"
    Private _uneditedRingColor As Color
    Public Const EDITED_RING_COLOR_PROPERTY_IDENTIFIER As String = "EditedRingColor"
    Private _editedRingColor As Color
    Public Const SURVEYED_RING_COLOR_PROPERTY_IDENTIFIER As String = "SurveyedRingColor"
    Private _surveyedRingColor As Color
    Public Const SLOT_OUTLINE_COLOR_PROPERTY_IDENTIFIER As String = "SlotOutlineColor"
    Private _slotOutlineColor As Color
    ''' <summary>
    ''' The constant is named for the line style, but its text is the property name
    ''' SlotHolesOutOfRingPlane, which is what the setter raises.
    ''' </summary>
    Public Const SLOT_HOLE_OUT_OF_PLANE_STYLE_PROPERTY_IDENTIFIER As String = "SlotHolesOutOfRingPlane"
    Private _slotHolesOutOfRingPlane As DashStyle
    Public Const SHOW_SLOT_BG_PROPERTY_IDENTIFIER As String = "ShowSlotBackground"
    Private _showSlotBackground As Boolean
    Public Const GRAPH_TOP_COLOR_PROPERTY_IDENTIFIER As String = "GraphTopColor"
    Private _graphTopColor As Color
    Public Const GRAPH_BOTTOM_COLOR_PROPERTY_IDENTIFIER As String = "GraphBottomColor"
    Private _graphBottomColor As Color
    Public Const LARGE_ICONS_PROPERTY_IDENTIFIER As String = "LargeIcons"
    Private _largeIcons As Boolean
    Public Const SLICED_HOLE_COLOR_PROPERTY_IDENTIFIER As String = "SlicedHoleColor"
    Private _slicedHoleColor As Color
    Public Const REFERENCE_LINE_COLOR_PROPERTY_IDENTIFIER As String = "ReferenceLineColor"
    Private _referenceLineColor As Color
    Public Const DISPLAY_HIDDEN_WIREFRAMES_IN_SECTIONS_PROPERTY_IDENTIFIER As String = "DisplayHiddenWireframesInSections"
    Private _displayHiddenWireframesInSections As Boolean
    Public Const HINT_WINDOW_TEXT_COLOR_PROPERTY_IDENTIFIER As String = "HintWindowTextColor"
    Private _hintWindowTextColor As Color
    Public Const HINT_WINDOW_BACKGROUND_COLOR_PROPERTY_IDENTIFIER As String = "HintWindowBackgroundColor"
    Private _hintWindowBackgroundColor As Color
    ''' <summary>
    ''' SHOW_EDGES holds the text ShowWireframeEdges, the name of the property whose setter raises
    ''' it.
    ''' </summary>
    Public Const SHOW_EDGES_PROPERTY_IDENTIFIER As String = "ShowWireframeEdges"
    Private _showWireframeEdges As Boolean
    Public Const SHOW_WIREFRAME_TRIANGLES_PROPERTY_IDENTIFIER As String = "ShowWireframeTriangles"
    Private _showWireframeTriangles As Boolean
    Public Const DISPLAY_CAD_HINT_WINDOW_PROPERTY_IDENTIFIER As String = "DisplayCADHintWindow"
    ''' <summary>
    ''' Saved as a single byte with one bit set rather than as an Int32.
    ''' </summary>
    Private _displayCADHintWindow As CADViewportControl.CADHintWindowDisplayStatus
    Public Const HOLE_COLLAR_COLOR_PROPERTY_IDENTIFIER As String = "HoleCollarColor"
    Private _holeCollarColor As Color
    Public Const HOLE_TOE_COLOR_PROPERTY_IDENTIFIER As String = "HoleToeColor"
    Private _holeToeColor As Color
    Private _showDrillRigOutline As Boolean
    ''' <summary>
    ''' The PI_ constants for the drill rig outline sit after their fields, but they are matched to
    ''' their setters by text, not by position.
    ''' </summary>
    Public Const PI_SHOWDRILLRIGOUTLINE As String = "ShowDrillRigOutline"
    Private _drillRigOutlineColor As Color
    Public Const PI_DRILLRIGOUTLINECOLOR As String = "DrillRigOutlineColor"
    Public Const PIVOTING_REGION_COLOR_PROPERTY_IDENTIFIER As String = "PivotingRegionColor"
    Private _pivotingRegionColor As Color
    Public Const PIVOT_POINT_COLOR_PROPERTY_IDENTIFIER As String = "PivotPointColor"
    Private _pivotPointColor As Color
    Public Const DRILL_MAST_COLOR_PROPERTY_IDENTIFIER As String = "DrillMastColor"
    Private _drillMastColor As Color
    Public Const LIGHT_TABLE_PROPERTIES_PROPERTY_IDENTIFIER As String = "LightTableProperties"
    ''' <summary>
    ''' Can be Nothing: the stream constructor sets it so when the presence flag is False, and the
    ''' setter accepts Nothing. writeToStream then writes only the False flag and no block.
    ''' </summary>
    Private _lightTableProperties As LightTableSettings
    Public Const PLANNED_HOLE_OVERLAY_PROPERTY_IDENTIFIER As String = "PlannedHoleOverlaySettings"
    ''' <summary>
    ''' Same Nothing handling as the light table field, with its own presence flag in the saved
    ''' data.
    ''' </summary>
    Private _plannedHoleOverlaySettings As HoleOverlaySettings
    Public Const DRILL_DIRECTION_INDICATOR_COLOR_PROPERTY_IDENTIFIER As String = "DrillDirectionIndicatorColor"
    Private _drillDirectionIndicatorColor As Color
    Public Const ENABLE_HOLE_FREE_POSITION_MODE_PROPERTY_IDENTIFIER As String = "EnableHoleFreePositionMode"
    Private _enableHoleFreePositionMode As Boolean
    Public Const HOLE_COLOR_PROPERTY_IDENTIFIER As String = "HoleColor"
    Private _holeColor As Color
    Public Const HOLESCALE_PROPERTY_IDENTIFIER As String = "HoleScale"
    ''' <summary>
    ''' Protected, so derived classes can assign it directly without the setter's positive-only
    ''' rule. Within this class, only the setter rejects zero or negative scales.
    ''' </summary>
    Protected _HoleScale As Single
    Public Const HOLE_LINE_STYLE_PROPERTY_IDENTIFIER As String = "HoleLineStyle"
    Private _holeLineStyle As DashStyle
    Private _showHoleLabels As Boolean
    Public Const PI_SHOW_HOLE_LABELS As String = "ShowHoleLabels"
    Public Const SURVEYED_HOLE_COLOR_PROPERTY_IDENTIFIER As String = "SurveyedHoleColor"
    Private _surveyedHoleColor As Color
    Public Const SURVEYED_HOLESCALE_PROPERTY_IDENTIFIER As String = "SurveyedHoleScale"
    ''' <summary>
    ''' Same access and same setter rule as _HoleScale, applied to surveyed holes.
    ''' </summary>
    Protected _surveyedHoleScale As Single
    Public Const SURVEYED_HOLE_LINE_STYLE_PROPERTY_IDENTIFIER As String = "SurveyedHoleLineStyle"
    Private _surveyedHoleLineStyle As DashStyle
    Public Const SHOW_HOLE_COLLAR_PIVOT_LINE_PROPERTY_IDENTIFIER As String = "ShowHoleCollarPivotLines"
    Private _showHoleCollarPivotLines As Boolean
    Public Const HOLE_COLLAR_PIVOT_LINE_COLOR_PROPERTY_IDENTIFIER As String = "HoleCollarPivotLineColor"
    Private _holeCollarPivotLineColor As Color
    Public Const HOLE_COLLAR_PIVOT_LINE_STYLE_PROPERTY_IDENTIFIER As String = "HoleCollarPivotLineStyle"
    Private _holeCollarPivotLineStyle As DashStyle
    ''' <summary>
    ''' Nullable in the same way as the other nested settings. It has no entry in the property
    ''' settings list.
    ''' </summary>
    Private _adjacentRingSettings As AdjacentRingsDisplaySettings
    Public Const ADJACENT_RING_SETTINGS_PROPERTY_IDENTIFIER As String = "AdjacentRingSettings"
    Public Const PI_APPLICATIONSTYLE_UI As String = "ApplicationStyleUI"
    ''' <summary>
    ''' This field can differ from StyleManager.Style. Both constructors set it without touching
    ''' StyleManager, and SyncStyleManagerToTheme copies StyleManager's value back into it.
    ''' </summary>
    Private _applicationStyle As eStyle
    Public Const PI_APPLICATIONSTYLE As String = "ApplicationStyle"
    ''' <summary>
    ''' Only the setter pushes this value into StyleManager.ColorTint, while SyncStyleManagerToTheme
    ''' pulls the global tint back into the field.
    ''' </summary>
    Private _applicationColorTint As Color
    Public Const PI_APPLICATIONCOLORTINT As String = "ApplicationColorTint"
    Public Const STOP_DRILLING_OUTSIDE_STOPE_LIMIT_PROPERTY_IDENTIFIER As String = "StopDrillingIfOutsideStopeLimit"
    Private _stopDrillingIfOutsideStopeLimit As Boolean
    Public Const PI_IGNORE_DRILL_REGION_FOR_SLOT_PLACEMENT As String = "IgnoreDrillRegionForSlotPlacement"
    Private _ignoreDrillRegionForSlotPlacement As Boolean
    Public Const PI_USE_TRUE_OFFSET As String = "UseTrueOffset"
    Private _useTrueOffset As Boolean
    Private _useTrueBurdens As Boolean
    Public Const PI_USE_TRUE_BURDENS As String = "UseTrueBurdens"
    Private _sortHoleListingsTableCW As Boolean
    Public Const PI_SORT_HOLE_LISTINGS_TABLE_CW As String = "SortHoleListingsTableCW"

    ''' <summary>
    ''' Handlers always receive the Theme whose setter ran as the sender, so one handler can serve
    ''' several themes.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raised synchronously for every change, including those made while the global style is being
    ''' switched. Handlers run before the setter returns.
    ''' </summary>
    Protected Overridable Sub OnPropertyChanged(ByVal propertyName As String)
        ' Derived classes can override this to see every notification, including the RibbonStyle
        ' and DockingStyle ones raised from inside the ApplicationStyle setter. RaiseEvent does
        ' nothing when there are no subscribers.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    ''' <summary>
    ''' Serialises every persisted field in a fixed positional order. saveAsReleaseVersion is passed
    ''' only to the nested settings objects' Write methods. This method's own fields are written the
    ''' same way whatever release version is requested.
    ''' </summary>
    Public Sub writeToStream(ByVal outputStream As IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        ' The writer is never closed or disposed, because disposing a BinaryWriter also closes the
        ' underlying stream. The caller still owns that stream, and Clone reads the same
        ' MemoryStream back afterwards.
        Dim writer As New IO.BinaryWriter(outputStream)

        ' The version number is the first Int32 of every saved theme and the only layout marker in
        ' the stream. Everything after it is positional, with no field names or lengths, so
        ' inserting, removing or reordering any write below changes the format and should go with
        ' a new THEME_DATA_VERSION.
        writer.Write(THEME_DATA_VERSION)

        ' Each enum is written as a four-byte Int32. The version takes bytes 0 to 3, the ribbon
        ' style bytes 4 to 7 and the docking style bytes 8 to 11. These are the only offsets that
        ' do not depend on the colour and font overloads.
        writer.Write(CInt(_ribbonStyle))
        writer.Write(CInt(_dockingStyle))
        ' BinaryWriter has no Color or Font overload of its own. These writes use extension
        ' overloads brought in by the Imports, and the byte counts of those overloads set the
        ' offset of every field after this point.
        writer.Write(_viewportTopColor)
        writer.Write(_viewportBottomColor)
        writer.Write(_viewportTextOutlineColor)
        writer.Write(_viewportTextInsideColor)
        ' The thickness is written as a four-byte Single and read back with ReadSingle, with no
        ' rounding or validation in between.
        writer.Write(_viewportTextOutlineThickness)
        writer.Write(_viewportTextFont)
        writer.Write(_panelColor)
        writer.Write(_graphTopColor)
        writer.Write(_graphBottomColor)
        writer.Write(_gradientStartColor)
        writer.Write(_gradientEndColor)
        writer.Write(_hintWindowTextColor)
        writer.Write(_hintWindowBackgroundColor)
        ' BinaryWriter stores each Boolean as one byte, 1 for True and 0 for False, and
        ' ReadBoolean takes any non-zero byte as True.
        writer.Write(_largeIcons)
        writer.Write(_showEmptyTreeNodes)
        writer.Write(_viewportTextColor)
        writer.Write(_showWireframeEdges)
        writer.Write(_showWireframeTriangles)
        writer.Write(_slicedHoleColor)
        writer.Write(_pivotingRegionColor)
        writer.Write(_pivotPointColor)
        writer.Write(_drillMastColor)
        writer.Write(_holeColor)
        writer.Write(_referenceLineColor)
        writer.Write(_drillDirectionIndicatorColor)
        writer.Write(_uneditedRingColor)
        writer.Write(_editedRingColor)
        writer.Write(_slotOutlineColor)
        ' The hint-window byte follows the Aero flag directly. The reader expects that byte at
        ' this position.
        writer.Write(_disableAeroOnStartup)
        ' The hint-window status is not stored as an Int32 like the other enums. It goes through
        ' BitMask.TurnBitMaskOn starting from a zero byte, so its stored form differs from
        ' CInt(_displayCADHintWindow) and has to be decoded the matching way.
        writer.Write(UUBase.Common.Math.BitMask.TurnBitMaskOn(Convert.ToByte(0), CInt(_displayCADHintWindow)))
        ' The collar and toe colours are written after the hint byte, not with the other hole
        ' colours.
        writer.Write(_holeCollarColor)
        writer.Write(_holeToeColor)

        ' Optional nested settings are preceded by a Boolean presence flag. When the object is
        ' Nothing, only False is written and nothing follows. When it is present, the nested
        ' object writes its own bytes straight into outputStream, so they sit between this flag
        ' and the next field.
        writer.Write(_lightTableProperties IsNot Nothing)
        ' The nested Write gets the raw outputStream, not this writer. Any data held in the writer
        ' must therefore already be in the stream before the nested object writes its bytes.
        ' BinaryWriter writes straight through to the stream for these primitive types.
        If _lightTableProperties IsNot Nothing Then
            _lightTableProperties.Write(outputStream, saveAsReleaseVersion)
        End If
        ' Stream position follows write order, not how the fields are grouped. This flag sits
        ' after the light table block, away from the other wireframe flags.
        writer.Write(_displayHiddenWireframesInSections)

        ' Free-position mode and the planned-hole scale come next, as a Boolean and then a Single.
        writer.Write(_enableHoleFreePositionMode)
        writer.Write(_HoleScale)
        ' Line styles are stored as their DashStyle integer values, Solid = 0 through Custom = 5.
        writer.Write(CInt(_holeLineStyle))

        ' The pivot-line flag, colour and style are written as a Boolean, a Color and an Int32, in
        ' the order the reader expects.
        writer.Write(_showHoleCollarPivotLines)
        writer.Write(_holeCollarPivotLineColor)
        writer.Write(CInt(_holeCollarPivotLineStyle))

        ' The drill rig outline flag and colour go just ahead of the overlay presence flag.
        writer.Write(_showDrillRigOutline)
        writer.Write(_drillRigOutlineColor)

        ' Same presence-flag pattern as the light table settings: False alone for Nothing,
        ' otherwise True followed by the overlay's own bytes written at saveAsReleaseVersion.
        writer.Write(_plannedHoleOverlaySettings IsNot Nothing)
        If _plannedHoleOverlaySettings IsNot Nothing Then
            _plannedHoleOverlaySettings.Write(outputStream, saveAsReleaseVersion)
        End If
        ' The surveyed hole values follow the overlay block in the order scale, line style,
        ' colour. The surveyed ring colour comes after them.
        writer.Write(_surveyedHoleScale)
        writer.Write(CInt(_surveyedHoleLineStyle))
        writer.Write(_surveyedHoleColor)
        writer.Write(_surveyedRingColor)
        writer.Write(_showSlotBackground)
        writer.Write(CInt(_slotHolesOutOfRingPlane))
        ' The stope-limit flag is the last field before the adjacent-ring presence flag.
        writer.Write(_stopDrillingIfOutsideStopeLimit)

        ' Same presence-flag pattern. The adjacent-ring settings are the last nested block and are
        ' followed only by plain values.
        writer.Write(_adjacentRingSettings IsNot Nothing)
        If _adjacentRingSettings IsNot Nothing Then
            _adjacentRingSettings.Write(outputStream, saveAsReleaseVersion)
        End If
        ' After the adjacent-ring block come five Booleans, then the tint colour, the application
        ' style as an Int32 and a final Boolean.
        writer.Write(_useTrueOffset)
        writer.Write(_automaticProjectSave)
        writer.Write(_showHoleLabels)
        writer.Write(_useTrueBurdens)
        writer.Write(_sortHoleListingsTableCW)
        writer.Write(_applicationColorTint)
        ' This writes the eStyle number held in the field. After SyncStyleManagerToTheme, that is
        ' the value read back from StyleManager rather than the value last given to the setter.
        writer.Write(CInt(_applicationStyle))
        writer.Write(_ignoreDrillRegionForSlotPlacement)
        ' Flush pushes everything through to outputStream before returning. The stream is left
        ' open and positioned at the end of the theme data, so a caller reading it back has to
        ' seek first.
        writer.Flush()
    End Sub

    Public Function Clone() As Theme
        ' A MemoryStream grows as writeToStream writes into it, so the size of the serialised
        ' theme does not need to be known in advance.
        Dim ms As New IO.MemoryStream()
        ' Cloning is a save-and-reload round trip, always at Version.MostRecent. The copy holds
        ' exactly what writeToStream saves. Nested settings objects come back as new instances
        ' rather than shared references, PropertyChanged subscribers are not carried over, and any
        ' field added without a matching write is not carried into the copy.
        writeToStream(ms, calmeZo.Aegis.Base.Version.MostRecent)
        ' writeToStream leaves the position at the end of the data. Without rewinding, the stream
        ' constructor would start reading past it.
        ms.Seek(0, IO.SeekOrigin.Begin)
        ' The stream constructor runs Me.New() first, so the clone gets its own freshly built
        ' PropertySettingsList and does not share the original's list. writeToStream wrote
        ' THEME_DATA_VERSION, so the version comparison passes.
        Return New Theme(ms)
    End Function

    ''' <summary>
    ''' The untyped ICloneable.Clone returns the same object as the typed Clone, boxed as Object for
    ''' callers that only know the interface.
    ''' </summary>
    Public Function CloneImplementation() As Object Implements ICloneable.Clone
        Return Me.Clone
    End Function

    Public ReadOnly Property PropertySettingsList As List(Of PropertySettings) Implements IStromaPropertyGrid.PropertySettingsList
        Get
            ' Callers that add or remove entries change the grid metadata of this Theme instance
            ' for every other holder of the list.
            Return _propertySettingsList
        End Get
    End Property

    ''' <summary>
    ''' Builds the property-grid metadata. Each PropertySettings is keyed by a literal property name
    ''' that duplicates the matching *_IDENTIFIER constant, so renaming a property means updating
    ''' both. Entries are appended without clearing the list: the list must already exist, and a
    ''' second call adds duplicates.
    ''' </summary>
    Protected Overridable Sub buildPropertySettingsList()
        ' One PropertySettings variable is reused. Each block creates a new instance, fills its
        ' display name, description and category from UI_Strings resources, and appends it. The
        ' list order is therefore the order of these blocks.
        Dim ss As PropertySettings

        ' RibbonStyle and DockingStyle carry <Browsable(False)> but still get entries here. The
        ' attribute and this list are two separate sources of grid metadata, and changing one does
        ' not change the other.
        ss = New PropertySettings("RibbonStyle")
        ss.DisplayName = My.Resources.UI_Strings.str_Ribbon_Style
        ss.Description = My.Resources.UI_Strings.str_Control_the_style_of_the_main_ribbon
        ss.Category = My.Resources.UI_Strings.str_Application
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("DockingStyle")
        ss.DisplayName = My.Resources.UI_Strings.str_Docking_Style
        ss.Description = My.Resources.UI_Strings.str_The_style_applied_to_all_of_the_docking
        ss.Category = My.Resources.UI_Strings.str_Application
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("PanelColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Panel_Color
        ss.Description = My.Resources.UI_Strings.str_The_color_of_various_panels
        ss.Category = My.Resources.UI_Strings.str_Application
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("GradientStartColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Window_Gradient_Start_Color
        ss.Description = My.Resources.UI_Strings.str_The_start_color_of_the_gradient
        ss.Category = My.Resources.UI_Strings.str_Application
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("GradientEndColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Window_Gradient_End_Color
        ss.Description = My.Resources.UI_Strings.str_The_end_color_of_the_gradient_applied
        ss.Category = My.Resources.UI_Strings.str_Application
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("ShowEmptyTreeNodes")
        ss.DisplayName = My.Resources.UI_Strings.str_Show_Empty_Tree_Nodes
        ss.Description = My.Resources.UI_Strings.str_Display_empty_tree_nodes_within_Aegis
        ss.Category = My.Resources.UI_Strings.str_Application
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("DisableAeroOnStartup")
        ss.DisplayName = My.Resources.UI_Strings.str_Disable_Aero_On_Startup
        ss.Description = My.Resources.UI_Strings.str_When_set_to_true_Aegis_will_attempt_to
        ss.Category = My.Resources.UI_Strings.str_Application
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("AutomaticProjectSave")
        ss.DisplayName = My.Resources.UI_Strings.str_Save_Project_Automatically
        ss.Description = My.Resources.UI_Strings.str_Save_the_project_automatically_at_key
        ss.Category = My.Resources.UI_Strings.str_Application
        _propertySettingsList.Add(ss)

        ' The viewport entries take their category from str_Viewport1.
        ss = New PropertySettings("ViewportTopColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Viewport_Top_Color
        ss.Description = My.Resources.UI_Strings.str_The_color_at_the_top_of_the_viewport
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("ViewportBottomColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Viewport_Bottom_Color
        ss.Description = My.Resources.UI_Strings.str_The_color_at_the_bottom_of_the_viewport
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)


        ss = New PropertySettings("ViewportTextOutlineColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Viewport_Text_Outline_Color
        ' This entry and the next use an empty description string rather than a resource.
        ss.Description = ""
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("ViewportTextInsideColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Viewport_Text_Inside_Color
        ss.Description = ""
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("ViewportTextOutlineThickness")
        ss.DisplayName = My.Resources.UI_Strings.str_Viewport_Text_Outline_Thickness
        ss.Description = My.Resources.UI_Strings.str_The_thickness_of_the_outline
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)


        ' The font entry edits the Font held by reference in the theme. Its setter notifies
        ' whenever a different instance is assigned.
        ss = New PropertySettings("ViewportTextFont")
        ss.DisplayName = My.Resources.UI_Strings.str_Viewport_Text_Font
        ss.Description = My.Resources.UI_Strings.str_The_font_of_the_text_within_viewport
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("ViewportTextColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Viewport_Text_Color
        ss.Description = My.Resources.UI_Strings.str_The_color_of_the_text_and_line_entities
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("UneditedRingColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Unedited_Ring_Color
        ss.Description = My.Resources.UI_Strings.str_Color_representing_rings_that_have
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("EditedRingColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Edited_Ring_Color
        ss.Description = My.Resources.UI_Strings.str_Color_representing_rings_that_have1
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)


        ss = New PropertySettings("SurveyedRingColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Surveyed_Ring_Color
        ss.Description = My.Resources.UI_Strings.str_Color_representing_rings_that_have2
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("SlotOutlineColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Slot_Outline_Color
        ss.Description = My.Resources.UI_Strings.str_Color_of_slot_outline_projection
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)

        ' The two graph colours get their own Graph category.
        ss = New PropertySettings("GraphTopColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Graph_Top_Color
        ss.Description = My.Resources.UI_Strings.str_The_top_color_of_the_graphs_that_Aegis
        ss.Category = My.Resources.UI_Strings.str_Graph
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("GraphBottomColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Graph_Bottom_Color
        ss.Description = My.Resources.UI_Strings.str_The_bottom_color_of_the_graphs_that
        ss.Category = My.Resources.UI_Strings.str_Graph
        _propertySettingsList.Add(ss)

        ' LargeIcons is categorised with the viewport entries, although its field is initialised
        ' among the application flags. The category comes only from the resource assigned here.
        ss = New PropertySettings("LargeIcons")
        ss.DisplayName = My.Resources.UI_Strings.str_Use_Large_Icons
        ss.Description = My.Resources.UI_Strings.str_In_the_plan_view_ring_view_and_long
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("SlicedHoleColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Sliced_Hole_Color
        ss.Description = My.Resources.UI_Strings.str_Color_of_holes_intersecting_view
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("ReferenceLineColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Reference_Line_Color
        ss.Description = My.Resources.UI_Strings.str_Color_of_reference_line_projection
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("DisplayHiddenWireframesInSections")
        ss.DisplayName = My.Resources.UI_Strings.str_Display_Hidden_Wireframes
        ss.Description = My.Resources.UI_Strings.str_In_the_plan_view_ring_view_and_long1
        ss.Category = My.Resources.UI_Strings.str_Viewport1
        _propertySettingsList.Add(ss)

        ' The wireframe and hint-window entries use str_Viewport, a different resource from the
        ' str_Viewport1 used above.
        ss = New PropertySettings("ShowWireframeEdges")
        ss.DisplayName = My.Resources.UI_Strings.str_Show_Wireframe_Edges
        ss.Description = My.Resources.UI_Strings.str_Display_edges_outlining_the
        ss.Category = My.Resources.UI_Strings.str_Viewport
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("ShowWireframeTriangles")
        ss.DisplayName = My.Resources.UI_Strings.str_Show_Wireframe_Triangles
        ss.Description = My.Resources.UI_Strings.str_Display_the_triangles_used_to
        ss.Category = My.Resources.UI_Strings.str_Viewport
        _propertySettingsList.Add(ss)

        ' The value behind this entry is a CADHintWindowDisplayStatus, which is saved through the
        ' single-bit byte rather than as an Int32.
        ss = New PropertySettings("DisplayCADHintWindow")
        ss.DisplayName = My.Resources.UI_Strings.str_Display_Hint_Window_in_View
        ss.Description = My.Resources.UI_Strings.str_When_true_hint_window_will_popup_in_the
        ss.Category = My.Resources.UI_Strings.str_Viewport
        _propertySettingsList.Add(ss)

        ' The collar, toe and drill-rig entries go under the Plan View category.
        ss = New PropertySettings("HoleCollarColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Hole_Collar_Color
        ss.Description = My.Resources.UI_Strings.str_The_color_of_hole_collars_that_can_be
        ss.Category = My.Resources.UI_Strings.str_Plan_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("HoleToeColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Hole_Toe_Color
        ss.Description = My.Resources.UI_Strings.str_The_color_of_hole_toes_that_can_be
        ss.Category = My.Resources.UI_Strings.str_Plan_View
        _propertySettingsList.Add(ss)

        ' These keys hold the same text as PI_SHOWDRILLRIGOUTLINE and PI_DRILLRIGOUTLINECOLOR.
        ss = New PropertySettings("ShowDrillRigOutline")
        ss.DisplayName = My.Resources.UI_Strings.str_Show_Drill_Rig_Outline
        ss.Description = My.Resources.UI_Strings.str_Display_an_outline_of_the_drill_rig_in
        ss.Category = My.Resources.UI_Strings.str_Plan_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("DrillRigOutlineColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Drill_rig_outline_color
        ss.Description = My.Resources.UI_Strings.str_Control_the_color_of_the_drill_rig
        ss.Category = My.Resources.UI_Strings.str_Plan_View
        _propertySettingsList.Add(ss)

        ' From here on, most entries belong to the Hole Layout View category.
        ss = New PropertySettings("PivotingRegionColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Pivoting_Region_Color
        ss.Description = My.Resources.UI_Strings.str_Color_of_drill_placement_boundary_and
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("PivotPointColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Pivot_Point_Color
        ss.Description = My.Resources.UI_Strings.str_Color_of_pivot_points
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("DrillMastColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Drill_Mast_Color
        ss.Description = My.Resources.UI_Strings.str_Color_of_drill_mast_representation
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ' LightTableProperties and PlannedHoleOverlaySettings are Browsable(False) as properties,
        ' yet they are listed here. Their values are whole settings objects rather than single
        ' colours.
        ss = New PropertySettings("LightTableProperties")
        ss.DisplayName = My.Resources.UI_Strings.str_Light_Table_Properties
        ss.Description = My.Resources.UI_Strings.str_Various_Properties_associated_with1
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("PlannedHoleOverlaySettings")
        ss.DisplayName = My.Resources.UI_Strings.str_Planned_Hole_Display_Properties
        ss.Description = My.Resources.UI_Strings.str_Various_Properties_associated_with
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("DrillDirectionIndicatorColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Drill_Sweep_Indicator
        ss.Description = My.Resources.UI_Strings.str_Color_of_drill_direction_indicator
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("EnableHoleFreePositionMode")
        ss.DisplayName = My.Resources.UI_Strings.str_Enable_Hole_Free_Position_Mode
        ss.Description = My.Resources.UI_Strings.str_The_user_is_able_to_override_the
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("HoleColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Hole_Color
        ss.Description = My.Resources.UI_Strings.str_Color_of_uncharged_sections_of_drill
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ' The scale entries edit Single values that the setters accept only when positive.
        ss = New PropertySettings("HoleScale")
        ss.DisplayName = My.Resources.UI_Strings.str_Hole_Scale
        ss.Description = My.Resources.UI_Strings.str_Scale_the_hole_diameter_to_larger_or1
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("HoleLineStyle")
        ss.DisplayName = My.Resources.UI_Strings.str_Hole_Line_Style
        ss.Description = My.Resources.UI_Strings.str_The_style_to_draw_the_planned_hole_line
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("SurveyedHoleColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Surveyed_Hole_Color
        ss.Description = My.Resources.UI_Strings.str_Color_of_uncharged_sections_of
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("SurveyedHoleScale")
        ss.DisplayName = My.Resources.UI_Strings.str_Surveyed_Hole_Scale
        ss.Description = My.Resources.UI_Strings.str_Scale_the_surveyed_hole_diameter_to
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("SurveyedHoleLineStyle")
        ss.DisplayName = My.Resources.UI_Strings.str_Surveyed_Hole_Line_Style
        ss.Description = My.Resources.UI_Strings.str_The_style_to_draw_the_surveyed_hole
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ' ShowHoleCollarPivotLines and its line colour and style are Browsable(False) properties,
        ' yet each still has an entry here.
        ss = New PropertySettings("ShowHoleCollarPivotLines")
        ss.DisplayName = My.Resources.UI_Strings.str_Show_Hole_Collar_Pivot_Lines
        ss.Description = My.Resources.UI_Strings.str_Display_lines_from_the_hole_collar_to
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("HoleCollarPivotLineColor")
        ss.DisplayName = My.Resources.UI_Strings.str_Hole_Collar_Pivot_Line_Color
        ss.Description = My.Resources.UI_Strings.str_The_color_used_to_draw_the_lines_from
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("HoleCollarPivotLineStyle")
        ss.DisplayName = My.Resources.UI_Strings.str_Hole_Collar_Pivot_Line_Style
        ss.Description = My.Resources.UI_Strings.str_The_style_to_draw_the_lines_from_the
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ' The out-of-plane style and the slot background entries close the run of Hole Layout View
        ' entries before the application style ones.
        ss = New PropertySettings("SlotHolesOutOfRingPlane")
        ss.DisplayName = My.Resources.UI_Strings.str_Slot_Hole_Out_of_Plane_Line_Style
        ss.Description = My.Resources.UI_Strings.str_Style_of_the_slot_holes_that_are_out_of1
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("ShowSlotBackground")
        ss.DisplayName = My.Resources.UI_Strings.str_Show_Slot_Background
        ss.Description = My.Resources.UI_Strings.str_Set_if_the_slot_background_is1
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ' The grid entry is ApplicationStyleUI, the four-value SupportedStyle wrapper.
        ' ApplicationStyle itself has no entry and is Browsable(False).
        ss = New PropertySettings("ApplicationStyleUI")
        ss.DisplayName = My.Resources.UI_Strings.str_Aegis_Window_Style
        ss.Description = My.Resources.UI_Strings.str_Control_the_style_which_is_used_to
        ss.Category = My.Resources.UI_Strings.str_Application_Style
        _propertySettingsList.Add(ss)

        ' The tint entry edits ApplicationColorTint, whose setter also writes the global
        ' StyleManager.ColorTint.
        ss = New PropertySettings("ApplicationColorTint")
        ss.DisplayName = My.Resources.UI_Strings.str_Aegis_Style_Color_Tint
        ss.Description = My.Resources.UI_Strings.str_Control_the_tint_applied_to_the_style
        ss.Category = My.Resources.UI_Strings.str_Application_Style
        _propertySettingsList.Add(ss)

        ' StopDrillingIfOutsideStopeLimit, IgnoreDrillRegionForSlotPlacement, UseTrueOffset and
        ' UseTrueBurdens form the Drilling category, interleaved with Hole Layout View entries.
        ss = New PropertySettings("StopDrillingIfOutsideStopeLimit")
        ss.DisplayName = My.Resources.UI_Strings.str_Stop_Drilling_If_Outside_Stope_Limit
        ss.Description = My.Resources.UI_Strings.str_When_Stope_Limit_is_set_and_holes_are
        ss.Category = My.Resources.UI_Strings.str_Drilling
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("IgnoreDrillRegionForSlotPlacement")
        ss.DisplayName = My.Resources.UI_Strings.str_Ignore_Drill_Region_for_Slot
        ss.Description = My.Resources.UI_Strings.str_Sometimes_when_placing_slot_some_of
        ss.Category = My.Resources.UI_Strings.str_Drilling
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("UseTrueOffset")
        ss.DisplayName = My.Resources.UI_Strings.str_Use_True_Offset
        ss.Description = My.Resources.UI_Strings.str_Set_this_option_to_true_to_use_the_true
        ss.Category = My.Resources.UI_Strings.str_Drilling
        _propertySettingsList.Add(ss)

        ' ShowHoleLabels is appended after Drilling entries but belongs to Hole Layout View. List
        ' position and category are set independently.
        ss = New PropertySettings("ShowHoleLabels")
        ss.DisplayName = My.Resources.UI_Strings.str_Show_Hole_Labels
        ss.Description = My.Resources.UI_Strings.str_Display_the_hole_numbers_labels_in_the
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

        ss = New PropertySettings("UseTrueBurdens")
        ss.DisplayName = My.Resources.UI_Strings.str_Use_True_Burden_Distance
        ss.Description = My.Resources.UI_Strings.str_Display_the_true_burdens_in_report
        ss.Category = My.Resources.UI_Strings.str_Drilling
        _propertySettingsList.Add(ss)

        ' SortHoleListingsTableCW is the last entry appended. The list has no entry for the
        ' hint-window colours, AdjacentRingSettings or ApplicationStyle.
        ss = New PropertySettings("SortHoleListingsTableCW")
        ss.DisplayName = My.Resources.UI_Strings.str_Sort_Hole_Listings_Table_Clockwise
        ss.Description = My.Resources.UI_Strings.str_Whether_or_not_the_hole_listings_table
        ss.Category = My.Resources.UI_Strings.str_Hole_Layout_View
        _propertySettingsList.Add(ss)

    End Sub

    ''' <summary>
    ''' Each preset property builds a fresh Theme on every access, so callers can modify the result
    ''' without affecting anyone else. Blue is the parameterless constructor's settings unchanged.
    ''' </summary>
    Public Shared ReadOnly Property Blue As Theme
        Get
            ' Every access returns a different instance, so two reads of Theme.Blue are never the
            ' same reference.
            Dim t As New Theme
            Return t
        End Get
    End Property

    Public Shared ReadOnly Property Classic As Theme
        Get
            ' Presets mix property setters and direct field writes. Direct writes raise no
            ' notification. RibbonStyle and DockingStyle set here do not touch StyleManager until
            ' SyncStyleManagerToTheme runs. Fields not assigned keep the constructor's values.
            Dim t As New Theme
            ' Setters called on a theme created one line earlier reach no handlers, because
            ' nothing can have subscribed yet. ShowWireframeTriangles False equals the default, so
            ' its setter exits at the equality check.
            t.ShowWireframeEdges = False
            t.ShowWireframeTriangles = False

            ' Only the ribbon and docking pair changes here. _applicationStyle keeps the
            ' constructor's Office2007Blue, so a Classic theme's ApplicationStyleUI reads
            ' Office2007Blue until SyncStyleManagerToTheme copies StyleManager.Style back.
            t.RibbonStyle = RibbonStyleType.Vista
            t.DockingStyle = DockStyleType.Office2007Black

            ' The hint colours are set through the fields only: a white background with black
            ' text.
            t._hintWindowBackgroundColor = Color.White
            t._hintWindowTextColor = Color.Black

            ' Top and bottom are the same near-black (16, 16, 16), so the viewport background
            ' shows no top-to-bottom change.
            t._viewportTopColor = Color.FromArgb(255, 16, 16, 16)
            t._viewportBottomColor = Color.FromArgb(255, 16, 16, 16)
            t._graphTopColor = Color.Gray
            t._graphBottomColor = Color.Gray
            ' PanelColor goes through its setter, while the colours around it are written directly
            ' to their fields.
            t.PanelColor = Color.FromArgb(255, 220, 220, 220)
            t._gradientStartColor = Color.FromArgb(255, 220, 220, 220)
            t._gradientEndColor = Color.LightGray

            ' White viewport text on the near-black viewport, where the default is black text on a
            ' steel-blue to white viewport.
            t._viewportTextColor = Color.White

            t._drillDirectionIndicatorColor = Color.Aquamarine
            t._drillMastColor = Color.DeepSkyBlue
            t._holeColor = Color.Lime
            t._pivotingRegionColor = Color.WhiteSmoke
            t._pivotPointColor = Color.Yellow

            ' Classic's reference line is a lighter red, (255, 64, 64), than the Color.Red (255,
            ' 0, 0) used by the other presets.
            t._referenceLineColor = Color.FromArgb(255, 255, 64, 64)
            t._slicedHoleColor = Color.FromArgb(255, 220, 220, 220)
            t._editedRingColor = Color.Red
            t._uneditedRingColor = Color.RoyalBlue
            t._slotOutlineColor = Color.LightGray
            Return t
        End Get
    End Property

    Public Shared ReadOnly Property Dark As Theme
        Get
            Dim t As New Theme
            ' ShowWireframeEdges True matches the constructor's default, so this assignment
            ' changes nothing and raises nothing.
            t.ShowWireframeEdges = True
            t.ShowWireframeTriangles = False
            t.RibbonStyle = RibbonStyleType.Vista
            ' Vista with WhidbeyLunaSilver is the same pair that ApplicationStyle assigns for
            ' Office2007VistaGlass.
            t.DockingStyle = DockStyleType.WhidbeyLunaSilver

            ' A dark-grey (64, 64, 64) hint background with white text. Among the presets, only
            ' Dark uses white hint text.
            t._hintWindowBackgroundColor = Color.FromArgb(255, 64, 64, 64)
            t._hintWindowTextColor = Color.White

            ' Unlike Classic and Gray, Dark keeps a real gradient from DimGray at the top to
            ' LightGray at the bottom, for both the viewport and the graphs.
            t._viewportTopColor = Color.DimGray
            t._viewportBottomColor = Color.LightGray
            t._graphTopColor = Color.DimGray
            t._graphBottomColor = Color.LightGray
            t.PanelColor = Color.FromArgb(255, 220, 220, 220)
            t._gradientStartColor = Color.FromArgb(255, 220, 220, 220)
            t._gradientEndColor = Color.LightGray

            ' Black viewport text, with black holes, sliced holes and pivot points, over the grey
            ' background.
            t._viewportTextColor = Color.Black

            t._drillDirectionIndicatorColor = Color.Yellow
            t._drillMastColor = Color.Blue
            t._holeColor = Color.Black
            ' Dark is the only preset that sets the hole collar colour; the others keep the
            ' constructor's value.
            t._holeCollarColor = Color.Blue
            t._pivotingRegionColor = Color.DarkGreen
            t._pivotPointColor = Color.Black

            t._referenceLineColor = Color.Red
            ' Dark is the only preset that colours sliced holes black. Blue uses Gray, and Classic
            ' and Gray use (220, 220, 220).
            t._slicedHoleColor = Color.Black
            t._editedRingColor = Color.Red
            t._uneditedRingColor = Color.Blue
            t._slotOutlineColor = Color.Black
            Return t
        End Get
    End Property

    Public Shared ReadOnly Property Gray As Theme
        Get
            Dim t As New Theme
            t.ShowWireframeEdges = True
            t.ShowWireframeTriangles = False
            ' Silver with WhidbeyLunaSilver is the pair ApplicationStyle assigns for
            ' Office2007Silver. It is also the only pair SyncStyleManagerToTheme maps back to
            ' Office2007Silver.
            t.RibbonStyle = RibbonStyleType.Silver
            t.DockingStyle = DockStyleType.WhidbeyLunaSilver
            ' A (192, 192, 192) hint background with near-black (16, 16, 16) text.
            t._hintWindowBackgroundColor = Color.FromArgb(255, 192, 192, 192)
            t._hintWindowTextColor = Color.FromArgb(255, 16, 16, 16)

            ' Gray also uses one colour, LightGray, for the top and bottom of both the viewport
            ' and the graphs.
            t._viewportTopColor = Color.LightGray
            t._viewportBottomColor = Color.LightGray
            t._graphTopColor = Color.LightGray
            t._graphBottomColor = Color.LightGray
            ' Gray's panel is lighter, (240, 240, 240), than the (220, 220, 220) used by Classic
            ' and Dark, while its gradient keeps the same 220 start.
            t.PanelColor = Color.FromArgb(255, 240, 240, 240)
            t._gradientStartColor = Color.FromArgb(255, 220, 220, 220)
            t._gradientEndColor = Color.LightGray

            t._viewportTextColor = Color.Black

            t._drillDirectionIndicatorColor = Color.Yellow
            t._drillMastColor = Color.Blue
            ' Holes are DarkGray, and sliced holes use the same (220, 220, 220) as Classic.
            t._holeColor = Color.DarkGray
            t._pivotingRegionColor = Color.DarkGreen
            t._pivotPointColor = Color.Black

            t._referenceLineColor = Color.Red
            t._slicedHoleColor = Color.FromArgb(255, 220, 220, 220)
            t._editedRingColor = Color.Red
            t._uneditedRingColor = Color.Blue
            t._slotOutlineColor = Color.Black
            Return t
        End Get
    End Property

    ''' <summary>
    ''' Setting this updates only the field and raises a notification. StyleManager and the
    ''' DevExpress skin follow it only when SyncStyleManagerToTheme reads the ribbon and docking
    ''' pair.
    ''' </summary>
    <Browsable(False)>
    Public Property RibbonStyle As RibbonStyleType
        Get
            Return _ribbonStyle
        End Get
        Set(value As RibbonStyleType)
            If _ribbonStyle = value Then Exit Property
            _ribbonStyle = value
            OnPropertyChanged(RIBBON_STYLE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' Same behaviour as RibbonStyle. SyncStyleManagerToTheme reads the two values together as a
    ''' pair.
    ''' </summary>
    <Browsable(False)>
    Public Property DockingStyle As DockStyleType
        Get
            Return _dockingStyle
        End Get
        Set(value As DockStyleType)
            If _dockingStyle = value Then Exit Property
            _dockingStyle = value
            OnPropertyChanged(DOCKING_STYLE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property PanelColor As Color
        Get
            Return _panelColor
        End Get
        Set(value As Color)
            ' Unlike most setters here there is no equality check, so assigning the same colour
            ' still raises PropertyChanged. ViewportTopColor, ViewportBottomColor, GraphTopColor,
            ' GraphBottomColor and the three line-style setters behave the same way.
            _panelColor = value
            OnPropertyChanged(PANEL_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property GradientStartColor As Color
        Get
            Return _gradientStartColor
        End Get
        Set(value As Color)
            ' Color's = operator also compares name and known-colour state, not just ARGB.
            ' Switching between Color.Red and an unnamed colour with the same ARGB therefore still
            ' counts as a change and raises the notification.
            If _gradientStartColor = value Then Exit Property
            _gradientStartColor = value
            OnPropertyChanged(GRADIENT_START_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property GradientEndColor As Color
        Get
            Return _gradientEndColor
        End Get
        Set(value As Color)
            If _gradientEndColor = value Then Exit Property
            _gradientEndColor = value
            OnPropertyChanged(GRADIENT_END_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property ShowEmptyTreeNodes As Boolean
        Get
            Return _showEmptyTreeNodes
        End Get
        Set(value As Boolean)
            If _showEmptyTreeNodes = value Then Exit Property
            _showEmptyTreeNodes = value
            OnPropertyChanged(SHOW_EMPTY_TREE_NODES_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property DisableAeroOnStartup As Boolean
        Get
            Return _disableAeroOnStartup
        End Get
        Set(value As Boolean)
            If _disableAeroOnStartup = value Then Exit Property
            _disableAeroOnStartup = value
            OnPropertyChanged(DISABLE_AERO_ON_STARTUP_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property AutomaticProjectSave As Boolean
        Get
            Return _automaticProjectSave
        End Get
        Set(value As Boolean)
            If _automaticProjectSave = value Then Exit Property
            _automaticProjectSave = value
            OnPropertyChanged(AUTOMATIC_PROJECT_SAVE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' The Classic, Dark and Gray presets write the backing field directly, so building them raises
    ''' nothing for this property.
    ''' </summary>
    Public Property ViewportTopColor As Color
        Get
            Return _viewportTopColor
        End Get
        Set(value As Color)
            _viewportTopColor = value
            OnPropertyChanged(VIEWPORT_TOP_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property ViewportBottomColor As Color
        Get
            Return _viewportBottomColor
        End Get
        Set(value As Color)
            _viewportBottomColor = value
            OnPropertyChanged(VIEWPORT_BOTTOM_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    <Browsable(False)>
    Public Property ViewportTextOutlineColor As Color
        Get
            Return _viewportTextOutlineColor
        End Get
        Set(value As Color)
            If _viewportTextOutlineColor = value Then Exit Property
            _viewportTextOutlineColor = value
            OnPropertyChanged(VIEWPORT_TEXT_OUTLINE_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    <Browsable(False)>
    Public Property ViewportTextInsideColor As Color
        Get
            Return _viewportTextInsideColor
        End Get
        Set(value As Color)
            If _viewportTextInsideColor = value Then Exit Property
            _viewportTextInsideColor = value
            OnPropertyChanged(VIEWPORT_TEXT_INSIDE_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    <Browsable(False)>
    Public Property ViewportTextOutlineThickness As Single
        Get
            Return _viewportTextOutlineThickness
        End Get
        Set(value As Single)
            ' A Single comparison: NaN never equals the stored value, not even a stored NaN, so
            ' assigning NaN always stores it and notifies. No range is enforced, so zero or
            ' negative thicknesses are kept.
            If _viewportTextOutlineThickness = value Then Exit Property
            _viewportTextOutlineThickness = value
            OnPropertyChanged(VIEWPORT_TEXT_OUTLINE_THICKNESS_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property ViewportTextFont As Font
        Get
            Return _viewportTextFont
        End Get
        Set(value As Font)
            ' Fonts are compared by reference, so a new Font with identical family, size and style
            ' still counts as a change.
            If _viewportTextFont Is value Then Exit Property
            _viewportTextFont = value
            OnPropertyChanged(VIEWPORT_TEXT_FONT_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property ViewportTextColor As Color
        Get
            Return _viewportTextColor
        End Get
        Set(value As Color)
            ' Classic is the only preset that makes this colour White.
            If _viewportTextColor = value Then Exit Property
            _viewportTextColor = value
            OnPropertyChanged(VIEWPORT_TEXT_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property UneditedRingColor As Color
        Get
            Return _uneditedRingColor
        End Get
        Set(value As Color)
            ' The ring colours are independent of each other. The presets set the unedited and
            ' edited colours directly and leave the surveyed ring colour at the constructor's
            ' Magenta.
            If _uneditedRingColor = value Then Exit Property
            _uneditedRingColor = value
            OnPropertyChanged(UNEDITED_RING_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property EditedRingColor As Color
        Get
            Return _editedRingColor
        End Get
        Set(value As Color)
            If _editedRingColor = value Then Exit Property
            _editedRingColor = value
            OnPropertyChanged(EDITED_RING_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property SurveyedRingColor As Color
        Get
            Return _surveyedRingColor
        End Get
        Set(value As Color)
            If _surveyedRingColor = value Then Exit Property
            _surveyedRingColor = value
            OnPropertyChanged(SURVEYED_RING_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property SlotOutlineColor As Color
        Get
            Return _slotOutlineColor
        End Get
        Set(value As Color)
            If _slotOutlineColor = value Then Exit Property
            _slotOutlineColor = value
            OnPropertyChanged(SLOT_OUTLINE_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property SlotHolesOutOfRingPlane As DashStyle
        Get
            Return _slotHolesOutOfRingPlane
        End Get
        Set(value As DashStyle)
            ' Any DashStyle value is accepted, including Custom. It is saved as its integer and
            ' read back without a range check.
            If _slotHolesOutOfRingPlane = value Then Exit Property
            _slotHolesOutOfRingPlane = value
            OnPropertyChanged(SLOT_HOLE_OUT_OF_PLANE_STYLE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property ShowSlotBackground As Boolean
        Get
            Return _showSlotBackground
        End Get
        Set(value As Boolean)
            ' True by default. Like every Boolean here, it is saved as one byte.
            If _showSlotBackground = value Then Exit Property
            _showSlotBackground = value
            OnPropertyChanged(SHOW_SLOT_BG_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property GraphTopColor As Color
        Get
            Return _graphTopColor
        End Get
        Set(value As Color)
            ' The presets write the graph colours directly. Only direct calls to this setter raise
            ' the notification.
            _graphTopColor = value
            OnPropertyChanged(GRAPH_TOP_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property GraphBottomColor As Color
        Get
            Return _graphBottomColor
        End Get
        Set(value As Color)
            _graphBottomColor = value
            OnPropertyChanged(GRAPH_BOTTOM_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property LargeIcons As Boolean
        Get
            Return _largeIcons
        End Get
        Set(value As Boolean)
            ' The equality check means assigning the current Boolean is silent.
            If _largeIcons = value Then Exit Property
            _largeIcons = value
            OnPropertyChanged(LARGE_ICONS_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property SlicedHoleColor As Color
        Get
            Return _slicedHoleColor
        End Get
        Set(value As Color)
            ' The constructor default is Gray. The presets assign the field directly.
            If _slicedHoleColor = value Then Exit Property
            _slicedHoleColor = value
            OnPropertyChanged(SLICED_HOLE_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property ReferenceLineColor As Color
        Get
            Return _referenceLineColor
        End Get
        Set(value As Color)
            If _referenceLineColor = value Then Exit Property
            _referenceLineColor = value
            OnPropertyChanged(REFERENCE_LINE_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property DisplayHiddenWireframesInSections As Boolean
        Get
            Return _displayHiddenWireframesInSections
        End Get
        Set(value As Boolean)
            ' This flag sits in the saved data right after the light table block, so the reader
            ' must finish that block before reading it.
            If _displayHiddenWireframesInSections = value Then Exit Property
            _displayHiddenWireframesInSections = value
            OnPropertyChanged(DISPLAY_HIDDEN_WIREFRAMES_IN_SECTIONS_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' Browsable(False), and it has no entry in the property settings list. The presets write its
    ''' field directly.
    ''' </summary>
    <Browsable(False)>
    Public Property HintWindowTextColor As Color
        Get
            Return _hintWindowTextColor
        End Get
        Set(value As Color)
            If _hintWindowTextColor = value Then Exit Property
            _hintWindowTextColor = value
            OnPropertyChanged(HINT_WINDOW_TEXT_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' Same treatment as the hint text colour.
    ''' </summary>
    <Browsable(False)>
    Public Property HintWindowBackgroundColor As Color
        Get
            Return _hintWindowBackgroundColor
        End Get
        Set(value As Color)
            If _hintWindowBackgroundColor = value Then Exit Property
            _hintWindowBackgroundColor = value
            OnPropertyChanged(HINT_WINDOW_BACKGROUND_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property ShowWireframeEdges As Boolean
        Get
            Return _showWireframeEdges
        End Get
        Set(value As Boolean)
            ' The Dark and Gray presets call this setter with True, which equals the default and
            ' so raises nothing.
            If _showWireframeEdges = value Then Exit Property
            _showWireframeEdges = value
            OnPropertyChanged(SHOW_EDGES_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property ShowWireframeTriangles As Boolean
        Get
            Return _showWireframeTriangles
        End Get
        Set(value As Boolean)
            If _showWireframeTriangles = value Then Exit Property
            _showWireframeTriangles = value
            OnPropertyChanged(SHOW_WIREFRAME_TRIANGLES_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property DisplayCADHintWindow As CADViewportControl.CADHintWindowDisplayStatus
        Get
            Return _displayCADHintWindow
        End Get
        Set(value As CADViewportControl.CADHintWindowDisplayStatus)
            ' Any enum value is stored. Example: a status numbered 3 is saved as a byte with bit 3
            ' set and read back as 3. A number above 7 cannot come out of the reader's 0-to-7
            ' loop, which then leaves Full_CAD_Integration.
            If _displayCADHintWindow = value Then Exit Property
            _displayCADHintWindow = value
            OnPropertyChanged(DISPLAY_CAD_HINT_WINDOW_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property HoleCollarColor As Color
        Get
            Return _holeCollarColor
        End Get
        Set(value As Color)
            ' Dark writes the collar colour through the field, so this setter is used only by
            ' direct callers.
            If _holeCollarColor = value Then Exit Property
            _holeCollarColor = value
            OnPropertyChanged(HOLE_COLLAR_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property HoleToeColor As Color
        Get
            Return _holeToeColor
        End Get
        Set(value As Color)
            ' The constructor default is Red, and no preset changes it.
            If _holeToeColor = value Then Exit Property
            _holeToeColor = value
            OnPropertyChanged(HOLE_TOE_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property ShowDrillRigOutline As Boolean
        Get
            Return _showDrillRigOutline
        End Get
        Set(value As Boolean)
            ' This raises PI_SHOWDRILLRIGOUTLINE, whose text ShowDrillRigOutline matches the
            ' property's name.
            If _showDrillRigOutline = value Then Exit Property
            _showDrillRigOutline = value
            OnPropertyChanged(PI_SHOWDRILLRIGOUTLINE)
        End Set
    End Property

    Public Property DrillRigOutlineColor As Color
        Get
            Return _drillRigOutlineColor
        End Get
        Set(value As Color)
            ' This raises PI_DRILLRIGOUTLINECOLOR, which holds the property's own name.
            If _drillRigOutlineColor = value Then Exit Property
            _drillRigOutlineColor = value
            OnPropertyChanged(PI_DRILLRIGOUTLINECOLOR)
        End Set
    End Property

    Public Property PivotingRegionColor As Color
        Get
            Return _pivotingRegionColor
        End Get
        Set(value As Color)
            ' Blue, Dark and Gray use DarkGreen here. Classic writes WhiteSmoke directly to the
            ' field.
            If _pivotingRegionColor = value Then Exit Property
            _pivotingRegionColor = value
            OnPropertyChanged(PIVOTING_REGION_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property PivotPointColor As Color
        Get
            Return _pivotPointColor
        End Get
        Set(value As Color)
            ' Setting the current colour exits early. Classic switches the field to Yellow
            ' directly.
            If _pivotPointColor = value Then Exit Property
            _pivotPointColor = value
            OnPropertyChanged(PIVOT_POINT_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property DrillMastColor As Color
        Get
            Return _drillMastColor
        End Get
        Set(value As Color)
            ' Classic writes DeepSkyBlue to the field. The others keep Blue.
            If _drillMastColor = value Then Exit Property
            _drillMastColor = value
            OnPropertyChanged(DRILL_MAST_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    <Browsable(False)>
    Public Property LightTableProperties As LightTableSettings
        Get
            Return _lightTableProperties
        End Get
        Set(value As LightTableSettings)
            ' Reference comparison only. Editing the existing settings object in place raises
            ' nothing from this Theme; only assigning a different instance does.
            If _lightTableProperties Is value Then Exit Property
            _lightTableProperties = value
            OnPropertyChanged(LIGHT_TABLE_PROPERTIES_PROPERTY_IDENTIFIER)
        End Set
    End Property

    <Browsable(False)>
    Public Property PlannedHoleOverlaySettings As HoleOverlaySettings
        Get
            Return _plannedHoleOverlaySettings
        End Get
        Set(value As HoleOverlaySettings)
            ' Reference comparison, as for LightTableProperties. Nothing is accepted and is saved
            ' as a False presence flag.
            If _plannedHoleOverlaySettings Is value Then Exit Property
            _plannedHoleOverlaySettings = value
            OnPropertyChanged(PLANNED_HOLE_OVERLAY_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property DrillDirectionIndicatorColor As Color
        Get
            Return _drillDirectionIndicatorColor
        End Get
        Set(value As Color)
            ' Yellow by default, and Classic uses Aquamarine. Both are written directly by the
            ' presets.
            If _drillDirectionIndicatorColor = value Then Exit Property
            _drillDirectionIndicatorColor = value
            OnPropertyChanged(DRILL_DIRECTION_INDICATOR_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property EnableHoleFreePositionMode As Boolean
        Get
            Return _enableHoleFreePositionMode
        End Get
        Set(value As Boolean)
            ' False by default. The setter exits without notification when the value is unchanged.
            If _enableHoleFreePositionMode = value Then Exit Property
            _enableHoleFreePositionMode = value
            OnPropertyChanged(ENABLE_HOLE_FREE_POSITION_MODE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property HoleColor As Color
        Get
            Return _holeColor
        End Get
        Set(value As Color)
            ' Blue and Dark keep Black, Classic uses Lime and Gray uses DarkGray.
            If _holeColor = value Then Exit Property
            _holeColor = value
            OnPropertyChanged(HOLE_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the field as stored. That value can be zero or negative only if it came
    ''' from a stream or from a derived class, because this setter never stores such a value.
    ''' </summary>
    Public Property HoleScale As Single
        Get
            Return _HoleScale
        End Get
        Set(value As Single)
            If _HoleScale = value Then Exit Property
            ' Zero and negative scales are ignored and the old value kept, but PropertyChanged is
            ' still raised. Example: with HoleScale at 1.5, setting 0 leaves 1.5 and listeners
            ' still get a "HoleScale" notification. Setting the current value exits before any
            ' notification.
            If value > 0 Then
                _HoleScale = value
            End If
            OnPropertyChanged(HOLESCALE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property HoleLineStyle As DashStyle
        Get
            Return _holeLineStyle
        End Get
        Set(value As DashStyle)
            ' Stored without validation. On save, the DashStyle number is written as an Int32 and
            ' cast back without a range check.
            _holeLineStyle = value
            OnPropertyChanged(HOLE_LINE_STYLE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property ShowHoleLabels As Boolean
        Get
            Return _showHoleLabels
        End Get
        Set(value As Boolean)
            ' Here the comparison puts value first. It has the same effect as the field-first
            ' checks elsewhere.
            If value = _showHoleLabels Then Exit Property
            _showHoleLabels = value
            OnPropertyChanged(PI_SHOW_HOLE_LABELS)
        End Set
    End Property

    Public Property SurveyedHoleColor As Color
        Get
            Return _surveyedHoleColor
        End Get
        Set(value As Color)
            ' Magenta by default, the same as the surveyed ring colour.
            If _surveyedHoleColor = value Then Exit Property
            _surveyedHoleColor = value
            OnPropertyChanged(SURVEYED_HOLE_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property SurveyedHoleScale As Single
        Get
            Return _surveyedHoleScale
        End Get
        Set(value As Single)
            If _surveyedHoleScale = value Then Exit Property
            ' Same rule as HoleScale: only positive values are stored, yet the notification fires
            ' for a rejected value too.
            If value > 0 Then
                _surveyedHoleScale = value
            End If
            OnPropertyChanged(SURVEYED_HOLESCALE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property SurveyedHoleLineStyle As DashStyle
        Get
            Return _surveyedHoleLineStyle
        End Get
        Set(value As DashStyle)
            ' Like HoleLineStyle, the value is stored and announced even when unchanged.
            _surveyedHoleLineStyle = value
            OnPropertyChanged(SURVEYED_HOLE_LINE_STYLE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    <Browsable(False)>
    Public Property ShowHoleCollarPivotLines As Boolean
        Get
            Return _showHoleCollarPivotLines
        End Get
        Set(value As Boolean)
            ' Browsable(False) but listed. It defaults to False, so collar-to-pivot lines start
            ' hidden.
            If _showHoleCollarPivotLines = value Then Exit Property
            _showHoleCollarPivotLines = value
            OnPropertyChanged(SHOW_HOLE_COLLAR_PIVOT_LINE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    <Browsable(False)>
    Public Property HoleCollarPivotLineColor As Color
        Get
            Return _holeCollarPivotLineColor
        End Get
        Set(value As Color)
            If _holeCollarPivotLineColor = value Then Exit Property
            _holeCollarPivotLineColor = value
            OnPropertyChanged(HOLE_COLLAR_PIVOT_LINE_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    <Browsable(False)>
    Public Property HoleCollarPivotLineStyle As DashStyle
        Get
            Return _holeCollarPivotLineStyle
        End Get
        Set(value As DashStyle)
            ' No equality check, so every assignment raises HoleCollarPivotLineStyle.
            _holeCollarPivotLineStyle = value
            OnPropertyChanged(HOLE_COLLAR_PIVOT_LINE_STYLE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    <Browsable(False)>
    Public Property AdjacentRingSettings As AdjacentRingsDisplaySettings
        Get
            Return _adjacentRingSettings
        End Get
        Set(value As AdjacentRingsDisplaySettings)
            ' Not in the property settings list and Browsable(False). Reference comparison, as for
            ' the other nested settings properties.
            If _adjacentRingSettings Is value Then Exit Property
            _adjacentRingSettings = value
            OnPropertyChanged(ADJACENT_RING_SETTINGS_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property ApplicationStyleUI As SupportedStyle
        Set(value As SupportedStyle)
            ' Setting this goes through ApplicationStyle, so it also switches the global DotNetBar
            ' style and the ribbon and docking styles. The only notification raised is
            ' "ApplicationStyle", never "ApplicationStyleUI", even though the property grid lists
            ' the latter. The Case Else only catches integers cast to SupportedStyle outside its
            ' four named values.
            Select Case value
                ' Example: setting Office2007Silver assigns ApplicationStyle =
                ' eStyle.Office2007Silver. That sets StyleManager.Style, then RibbonStyle to
                ' Silver and DockingStyle to WhidbeyLunaSilver, raising up to three notifications.
                Case SupportedStyle.Office2007Black
                    ApplicationStyle = eStyle.Office2007Black
                Case SupportedStyle.Office2007Blue
                    ApplicationStyle = eStyle.Office2007Blue
                Case SupportedStyle.Office2007Silver
                    ApplicationStyle = eStyle.Office2007Silver
                Case SupportedStyle.Office2007VistaGlass
                    ApplicationStyle = eStyle.Office2007VistaGlass
                Case Else
                    ApplicationStyle = eStyle.Office2007Black
            End Select
        End Set
        Get
            ' Only the four Office 2007 styles map back one to one. The newer DotNetBar styles
            ' listed below, and any other eStyle value, all read back as Office2007Black. Writing
            ' that value back through the setter therefore switches such a style to
            ' Office2007Black.
            Select Case ApplicationStyle
                ' This property has no backing field. Reading it after a sync reflects whatever
                ' StyleManager.Style was copied into _applicationStyle.
                Case eStyle.Office2007Black
                    Return SupportedStyle.Office2007Black
                Case eStyle.Office2007Blue
                    Return SupportedStyle.Office2007Blue
                Case eStyle.Office2007Silver
                    Return SupportedStyle.Office2007Silver
                Case eStyle.Office2007VistaGlass
                    Return SupportedStyle.Office2007VistaGlass
                ' Listing these separately gives the same result as the fallback after End Select.
                Case eStyle.Office2010Silver, eStyle.Windows7Blue, eStyle.VisualStudio2010Blue, eStyle.Office2010Blue,
                     eStyle.Office2010Black, eStyle.Metro, eStyle.VisualStudio2012Light, eStyle.VisualStudio2012Dark,
                     eStyle.Office2013, eStyle.OfficeMobile2014
                    Return SupportedStyle.Office2007Black
            End Select

            ' Fallback for any eStyle value not covered by either Case.
            Return SupportedStyle.Office2007Black
        End Get
    End Property

    <Browsable(False)>
    Public Property ApplicationStyle As eStyle
        Get
            Return _applicationStyle
        End Get
        Set(value As eStyle)
            ' The early exit also skips re-applying the global style. Assigning the current value
            ' leaves StyleManager.Style untouched, even if the global style was changed elsewhere
            ' in the meantime.
            If _applicationStyle = value Then Exit Property
            ' The field is stored before StyleManager is touched, so a handler that reads
            ' ApplicationStyle during the ribbon and docking notifications already sees the new
            ' value.
            _applicationStyle = value
            ' This changes the process-wide DotNetBar style as soon as the property is set. That
            ' happens before the ribbon and docking styles below are updated and before any
            ' notification goes out.
            DevComponents.DotNetBar.StyleManager.Style = value

            ' The ribbon and docking values are set through their properties, so listeners receive
            ' "RibbonStyle" and "DockingStyle" notifications before "ApplicationStyle". Every
            ' style other than the three named here, including Office2007Black, gets a Vista
            ' ribbon with Office2007Black docking.
            Select Case value
                Case eStyle.Office2007Blue
                    ' Example: Office2007Blue yields LunaBlue with Office2007LunaBlue, the one
                    ' pair that SyncStyleManagerToTheme maps back to Office2007Blue.
                    Me.RibbonStyle = RibbonStyleType.LunaBlue
                    Me.DockingStyle = DockStyleType.Office2007LunaBlue
                Case eStyle.Office2007Silver
                    Me.RibbonStyle = RibbonStyleType.Silver
                    Me.DockingStyle = DockStyleType.WhidbeyLunaSilver
                ' VistaGlass uses the same Vista ribbon as Case Else and differs only in its
                ' WhidbeyLunaSilver docking.
                Case eStyle.Office2007VistaGlass
                    Me.RibbonStyle = RibbonStyleType.Vista
                    Me.DockingStyle = DockStyleType.WhidbeyLunaSilver
                Case Else
                    Me.RibbonStyle = RibbonStyleType.Vista
                    Me.DockingStyle = DockStyleType.Office2007Black
            End Select

            ' NameOf yields "ApplicationStyle", the same text as PI_APPLICATIONSTYLE.
            OnPropertyChanged(NameOf(ApplicationStyle))
        End Set
    End Property

    Public Property ApplicationColorTint As Color
        Get
            Return _applicationColorTint
        End Get
        Set(value As Color)
            ' Color equality also compares names, so switching from a named colour to an unnamed
            ' one with the same ARGB still reaches StyleManager.
            If _applicationColorTint = value Then Exit Property
            _applicationColorTint = value
            ' Like ApplicationStyle, this writes straight into the global StyleManager. Setting
            ' the tint on any Theme instance recolours the whole application, not only the
            ' instance being edited.
            DevComponents.DotNetBar.StyleManager.ColorTint = value
            OnPropertyChanged(PI_APPLICATIONCOLORTINT)
        End Set
    End Property

    Public Property StopDrillingIfOutsideStopeLimit As Boolean
        Get
            Return _stopDrillingIfOutsideStopeLimit
        End Get
        Set(value As Boolean)
            ' True by default. The equality check keeps repeated assignments silent.
            If _stopDrillingIfOutsideStopeLimit = value Then Exit Property
            _stopDrillingIfOutsideStopeLimit = value
            OnPropertyChanged(STOP_DRILLING_OUTSIDE_STOPE_LIMIT_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property IgnoreDrillRegionForSlotPlacement As Boolean
        Get
            Return _ignoreDrillRegionForSlotPlacement
        End Get
        Set(value As Boolean)
            ' False by default. This property and the three around it make up the Drilling
            ' category.
            If _ignoreDrillRegionForSlotPlacement = value Then Exit Property
            _ignoreDrillRegionForSlotPlacement = value
            OnPropertyChanged(PI_IGNORE_DRILL_REGION_FOR_SLOT_PLACEMENT)
        End Set
    End Property

    Public Property UseTrueOffset As Boolean
        Get
            Return _useTrueOffset
        End Get
        Set(value As Boolean)
            ' The comparison is field-first here, unlike UseTrueBurdens just below.
            If _useTrueOffset = value Then Exit Property
            _useTrueOffset = value
            OnPropertyChanged(PI_USE_TRUE_OFFSET)
        End Set
    End Property

    Public Property UseTrueBurdens As Boolean
        Get
            Return _useTrueBurdens
        End Get
        Set(value As Boolean)
            ' The comparison puts value first, as in ShowHoleLabels.
            If value = _useTrueBurdens Then Exit Property
            _useTrueBurdens = value
            OnPropertyChanged(PI_USE_TRUE_BURDENS)
        End Set
    End Property

    Public Property SortHoleListingsTableCW As Boolean
        Get
            Return _sortHoleListingsTableCW
        End Get
        Set(value As Boolean)
            ' True by default. It is the last Boolean before the tint in the saved data.
            If _sortHoleListingsTableCW = value Then Exit Property
            _sortHoleListingsTableCW = value
            OnPropertyChanged(PI_SORT_HOLE_LISTINGS_TABLE_CW)
        End Set
    End Property

    ''' <summary>
    ''' Pushes the ribbon and docking pair into DotNetBar's StyleManager and DevExpress's default
    ''' look and feel, then pulls the resulting global style and tint back into this theme. It needs
    ''' to run after RibbonStyle or DockingStyle changes, because those setters apply nothing
    ''' themselves.
    ''' </summary>
    Public Sub SyncStyleManagerToTheme()
        ' Bonus skins are registered before any SetSkinStyle call so the named DevExpress skins
        ' below can be resolved. This runs on every sync, not once.
        DevExpress.UserSkins.BonusSkins.Register()
        ' The ribbon and docking pair picks both the DotNetBar style and the DevExpress skin.
        ' LunaBlue with Office2007LunaBlue gives Office2007Blue. Silver with WhidbeyLunaSilver
        ' (the Gray preset) gives Office2007Silver. Vista with WhidbeyLunaSilver (the VistaGlass
        ' pair and the Dark preset) gives Office2007Black with the darker 120 tint. Vista with
        ' Office2007Black (Classic) and every unmatched pair give Office2007Black with the 140
        ' tint.
        If DockingStyle = DockStyleType.Office2007LunaBlue AndAlso RibbonStyle = RibbonStyleType.LunaBlue Then
            ' ChangeStyle sets style and tint in one call. The tint is a grey with equal channels:
            ' 140 in this branch, 120 in the two WhidbeyLunaSilver branches.
            StyleManager.ChangeStyle(eStyle.Office2007Blue, Color.FromArgb(140, 140, 140))
            ' SetSkinStyle on UserLookAndFeel.Default changes the skin of DevExpress controls that
            ' follow the default look and feel. This is separate from the DotNetBar style set just
            ' above.
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle("Blue")
        ElseIf DockingStyle = DockStyleType.Office2007Black AndAlso RibbonStyle = RibbonStyleType.Vista Then
            ' The Classic preset's pair lands in this branch.
            StyleManager.ChangeStyle(eStyle.Office2007Black, Color.FromArgb(140, 140, 140))
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle("Office 2010 Black")
        ElseIf DockingStyle = DockStyleType.WhidbeyLunaSilver AndAlso RibbonStyle = RibbonStyleType.Vista Then
            ' This branch takes the Dark preset's pair and the pair that ApplicationStyle picks
            ' for Office2007VistaGlass.
            StyleManager.ChangeStyle(eStyle.Office2007Black, Color.FromArgb(120, 120, 120))
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle("Office 2010 Black")
        ElseIf DockingStyle = DockStyleType.WhidbeyLunaSilver AndAlso RibbonStyle = RibbonStyleType.Silver Then
            ' This branch takes the Gray preset's pair. It is the only branch that uses the Office
            ' 2010 Silver skin.
            StyleManager.ChangeStyle(eStyle.Office2007Silver, Color.FromArgb(120, 120, 120))
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle("Office 2010 Silver")
        Else
            ' Any other combination ends here, for example a LunaBlue ribbon with Office2007Black
            ' docking.
            StyleManager.ChangeStyle(eStyle.Office2007Black, Color.FromArgb(140, 140, 140))
            DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle("Office 2010 Black")
        End If

        ' The style and tint are read back from StyleManager into the fields directly, bypassing
        ' the setters. No PropertyChanged is raised and StyleManager is not assigned a second
        ' time. After a sync from the VistaGlass pair, ApplicationStyle reads Office2007Black.
        _applicationStyle = StyleManager.Style
        ' The tint read back skips the ApplicationColorTint setter. It is saved by the next
        ' writeToStream but not announced to listeners.
        _applicationColorTint = StyleManager.ColorTint
    End Sub

    ''' <summary>
    ''' Returns the named KnownColor whose ARGB equals the given colour, or the input unchanged when
    ''' none match. Example: Color.FromArgb(255, 255, 0, 0) comes back as Color.Red. The search
    ''' follows KnownColor enum order, where system colours come first and take their values from
    ''' the current Windows settings, so a match can come back under a system colour name rather
    ''' than a web colour name.
    ''' </summary>
    Private Function AutoCorrectColor(ByVal selectedColor As Color) As Color
        ' Starting from the input means a colour with no ARGB match comes back unchanged.
        Dim correctedColor As Color = selectedColor

        ' Color.FromName is called once per KnownColor name until a match is found, so a colour
        ' with no named equivalent walks the whole enum.
        For Each colorName As String In System.Enum.GetNames(GetType(KnownColor))
            ' FromName returns a colour flagged as known and named, so a match carries a name
            ' instead of bare ARGB.
            Dim knownColor As Color = Color.FromName(colorName)
            ' ToArgb is compared instead of the colours themselves, because Color equality also
            ' compares whether a colour is named. Color.Red = Color.FromArgb(255, 255, 0, 0) is
            ' False even though both are pure red.
            If knownColor.ToArgb() = selectedColor.ToArgb() Then
                ' Alpha is part of ToArgb, so all four channels must match. Color.FromArgb(0, 255,
                ' 255, 255) comes back as Transparent, while a half-transparent red comes back
                ' unchanged.
                correctedColor = knownColor
                Exit For
            End If
        Next

        ' The result is the first match in KnownColor name order, or the input itself.
        Return correctedColor
    End Function

End Class
