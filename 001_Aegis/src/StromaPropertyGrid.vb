Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports DevComponents.DotNetBar
Imports System.Web.Services.Description
Imports System.Reflection
Imports System.Resources
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.Drawing
Imports UUBase.Common.Sorting
Imports UUBase.Common.Positioning
Imports System.Drawing.Drawing2D
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UU_CAD
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports System.Linq.Expressions

Partial Public Class StromaPropertyGrid
    Inherits DevComponents.DotNetBar.AdvPropertyGrid

    ' Constants
    Const PROPERTY_NAME_HEIGHT As String = "Height" ' Do not translate
    ''' <summary>
    ''' Together with Height just above, the first eight constants match property names of
    ''' System.Drawing.Image, and the next nine, from Bold to Unit, match property names of
    ''' System.Drawing.Font. When an Image or a Font is selected, or an object with members of those
    ''' names, its members show translated names. The last three, Color, Thickness and DashStyle,
    ''' belong to neither type and get their own group of settings.
    ''' </summary>
    Const PROPERTY_NAME_WIDTH As String = "Width" ' Do not translate
    Const PROPERTY_NAME_HORIZONTAL_RESOLUTION As String = "HorizontalResolution" ' Do not translate
    Const PROPERTY_NAME_PHYSICAL_DIMENSION As String = "PhysicalDimension" ' Do not translate
    Const PROPERTY_NAME_PIXEL_FORMAT As String = "PixelFormat" ' Do not translate
    Const PROPERTY_NAME_RAW_FORMAT As String = "RawFormat" ' Do not translate
    Const PROPERTY_NAME_TAG As String = "Tag" ' Do not translate
    Const PROPERTY_NAME_VERTICAL_RESOLUTION As String = "VerticalResolution" ' Do not translate
    Const PROPERTY_NAME_BOLD As String = "Bold" ' Do not translate
    Const PROPERTY_NAME_GDI_VERTICAL_FONT As String = "GdiVerticalFont" ' Do not translate
    Const PROPERTY_NAME_GDI_CHAR_SET As String = "GdiCharSet" ' Do not translate
    Const PROPERTY_NAME_ITALIC As String = "Italic" ' Do not translate
    Const PROPERTY_NAME_NAME As String = "Name" ' Do not translate
    Const PROPERTY_NAME_SIZE As String = "Size" ' Do not translate
    Const PROPERTY_NAME_STRIKEOUT As String = "Strikeout" ' Do not translate
    Const PROPERTY_NAME_UNDERLINE As String = "Underline" ' Do not translate
    Const PROPERTY_NAME_UNIT As String = "Unit" ' Do not translate
    Const PROPERTY_NAME_COLOR As String = "Color" ' Do not translate
    Const PROPERTY_NAME_THICKNESS As String = "Thickness" ' Do not translate
    Const PROPERTY_NAME_DASH_STYLE As String = "DashStyle" ' Do not translate

    ''' <summary>A grid that shows the program's names and categories for the common image, font and line properties.</summary>
    Public Sub New()
        ' Building the settings here means that a grid with no selection yet already holds the
        ' twenty defaults: seventeen with a name only and three line settings. Each later
        ' selection rebuilds the same set through the same call, so the constructor and the
        ' setters always start from identical defaults.
        CreateCategories()
    End Sub

    ''' <summary>
    ''' Constructor for hosting the grid inside a component container. Me.New() runs first, so the
    ''' default settings already exist by the time the grid is handed to the container.
    ''' </summary>
    Public Sub New(container As System.ComponentModel.IContainer)
        Me.New()
        ' The null-conditional call skips registration when container is Nothing instead of
        ' throwing. A non-null container receives the grid through IContainer.Add.
        container?.Add(Me)
    End Sub

    ' Private Methods
    ' Adds the display settings for common image, font and line properties
    Private Sub AddDefaultSettings()
        ' Each setting is keyed only by a property name, so it applies to a property of that name
        ' on any selected object. For example, a Size or Name property on a non-font object also
        ' gets these display names. The constants must match the property names exactly, or the
        ' setting never takes effect.
        Dim HeightSettings As New PropertySettings(PROPERTY_NAME_HEIGHT)
        ' Each block below follows the same three steps: create a settings object keyed by the
        ' constant, set its shown text from the UI_Strings resources, then add it to the
        ' collection. The generated resource properties look up the string when they are read, so
        ' the text follows the UI culture in effect each time the settings are rebuilt, not only
        ' the culture at construction.
        HeightSettings.DisplayName = My.Resources.UI_Strings.str_Height
        ' AddDefaultSettings does not clear the collection itself, so it depends on
        ' CreateCategories emptying it first. Called on its own, it would Add all twenty entries
        ' again without removing the earlier ones.
        PropertySettings.Add(HeightSettings)
        Dim WidthSettings As New PropertySettings(PROPERTY_NAME_WIDTH)
        WidthSettings.DisplayName = My.Resources.UI_Strings.str_Width
        PropertySettings.Add(WidthSettings)
        Dim HorizontalResolutionSettings As New PropertySettings(PROPERTY_NAME_HORIZONTAL_RESOLUTION)
        HorizontalResolutionSettings.DisplayName = My.Resources.UI_Strings.str_Horizontal_Resolution
        PropertySettings.Add(HorizontalResolutionSettings)
        Dim PhysicalDimensionSettings As New PropertySettings(PROPERTY_NAME_PHYSICAL_DIMENSION)
        PhysicalDimensionSettings.DisplayName = My.Resources.UI_Strings.str_Physical_Dimension
        PropertySettings.Add(PhysicalDimensionSettings)
        Dim PixelFormatSettings As New PropertySettings(PROPERTY_NAME_PIXEL_FORMAT)
        PixelFormatSettings.DisplayName = My.Resources.UI_Strings.str_Pixel_Format
        PropertySettings.Add(PixelFormatSettings)
        Dim RawFormatSettings As New PropertySettings(PROPERTY_NAME_RAW_FORMAT)
        RawFormatSettings.DisplayName = My.Resources.UI_Strings.str_Raw_Format
        PropertySettings.Add(RawFormatSettings)
        Dim TagSettings As New PropertySettings(PROPERTY_NAME_TAG)
        TagSettings.DisplayName = My.Resources.UI_Strings.str_Tag
        PropertySettings.Add(TagSettings)
        Dim VerticalResolutionSettings As New PropertySettings(PROPERTY_NAME_VERTICAL_RESOLUTION)
        VerticalResolutionSettings.DisplayName = My.Resources.UI_Strings.str_Vertical_Resolution
        PropertySettings.Add(VerticalResolutionSettings)
        Dim BoldSettings As New PropertySettings(PROPERTY_NAME_BOLD)
        BoldSettings.DisplayName = My.Resources.UI_Strings.str_Bold
        PropertySettings.Add(BoldSettings)
        Dim GdiVerticalFontSettings As New PropertySettings(PROPERTY_NAME_GDI_VERTICAL_FONT)
        GdiVerticalFontSettings.DisplayName = My.Resources.UI_Strings.str_GDI_Vertical_Font
        PropertySettings.Add(GdiVerticalFontSettings)
        Dim GdiCharSetSettings As New PropertySettings(PROPERTY_NAME_GDI_CHAR_SET)
        GdiCharSetSettings.DisplayName = My.Resources.UI_Strings.str_GDI_Char_Set
        PropertySettings.Add(GdiCharSetSettings)
        Dim ItalicSettings As New PropertySettings(PROPERTY_NAME_ITALIC)
        ItalicSettings.DisplayName = My.Resources.UI_Strings.str_Italic
        PropertySettings.Add(ItalicSettings)
        Dim NameSettings As New PropertySettings(PROPERTY_NAME_NAME)
        NameSettings.DisplayName = My.Resources.UI_Strings.str_Name1
        PropertySettings.Add(NameSettings)
        Dim SizeSettings As New PropertySettings(PROPERTY_NAME_SIZE)
        SizeSettings.DisplayName = My.Resources.UI_Strings.str_Size
        PropertySettings.Add(SizeSettings)
        Dim StrikeoutSettings As New PropertySettings(PROPERTY_NAME_STRIKEOUT)
        StrikeoutSettings.DisplayName = My.Resources.UI_Strings.str_Strikeout
        PropertySettings.Add(StrikeoutSettings)
        Dim UnderlineSettings As New PropertySettings(PROPERTY_NAME_UNDERLINE)
        UnderlineSettings.DisplayName = My.Resources.UI_Strings.str_Underline
        PropertySettings.Add(UnderlineSettings)
        Dim UnitSettings As New PropertySettings(PROPERTY_NAME_UNIT)
        UnitSettings.DisplayName = My.Resources.UI_Strings.str_Unit
        PropertySettings.Add(UnitSettings)
        ' Color, Thickness and DashStyle also get a line description and the Display category. Any
        ' selected object's property with one of these names is therefore shown as a line setting.
        Dim ColorSettings As New PropertySettings(PROPERTY_NAME_COLOR)
        ' The three line settings share str_Display as their category, so the grid places them
        ' together under that heading whenever a selected object has properties with these names.
        ColorSettings.DisplayName = My.Resources.UI_Strings.str_Line_Color
        ' Only these three settings set a Description. The seventeen settings above change the
        ' shown name alone and leave the Description untouched.
        ColorSettings.Description = My.Resources.UI_Strings.str_The_color_of_the_line
        ColorSettings.Category = My.Resources.UI_Strings.str_Display
        PropertySettings.Add(ColorSettings)
        Dim ThicknessSettings As New PropertySettings(PROPERTY_NAME_THICKNESS)
        ThicknessSettings.DisplayName = My.Resources.UI_Strings.str_Line_Thickness
        ThicknessSettings.Description = My.Resources.UI_Strings.str_The_width_of_the_line
        ThicknessSettings.Category = My.Resources.UI_Strings.str_Display
        PropertySettings.Add(ThicknessSettings)
        Dim DashStyleSettings As New PropertySettings(PROPERTY_NAME_DASH_STYLE)
        DashStyleSettings.DisplayName = My.Resources.UI_Strings.str_Line_Style
        DashStyleSettings.Description = My.Resources.UI_Strings.str_The_style_of_the_line
        DashStyleSettings.Category = My.Resources.UI_Strings.str_Display
        PropertySettings.Add(DashStyleSettings)
    End Sub
    ''' <summary>
    ''' Resets PropertySettings to the defaults only. Both selection setters call this first, so
    ''' settings added for an earlier selection never carry over to the next one.
    ''' </summary>
    Private Sub CreateCategories()
        ' Clear also drops anything a caller added through the public AddSettings. Settings added
        ' outside a selection setter therefore last only until the next assignment to
        ' SelectedObject or SelectedObjects, and a caller that needs them must add them after
        ' selecting.
        PropertySettings.Clear()
        ' The defaults are added before any object-supplied settings. For example, after selecting
        ' one object whose list holds a single entry, the collection holds the twenty defaults
        ' followed by that entry.
        AddDefaultSettings()
    End Sub

    ''' <summary>
    ''' Adds the given settings to the grid, skipping any already present. PropertySettingsList must
    ''' not be Nothing, because For Each reads it unchecked.
    ''' </summary>
    Public Sub AddSettings(ByVal PropertySettingsList As List(Of PropertySettings))
        ' Entries are appended in list order. An empty list adds nothing and leaves the collection
        ' exactly as it was.
        For Each SettingsObject As PropertySettings In PropertySettingsList
            ' The Contains check keeps a settings object from being added twice when several
            ' selected objects return the same instance.
            If Not PropertySettings.Contains(SettingsObject) Then
                PropertySettings.Add(SettingsObject)
            End If
        Next
    End Sub

    ' Public Properties
    Public Shadows Property SelectedObject As Object
        Get
            ' The getter reads straight from the base grid, so it reports the same object whether
            ' the selection was made through this property or through a base-typed reference.
            Return MyBase.SelectedObject
        End Get
        Set(ByVal value As Object)
            ' The property Shadows the base member rather than overriding it. Assigning
            ' SelectedObject through a reference typed as AdvPropertyGrid skips this setter, so no
            ' settings are rebuilt.
            Dim Contents As IStromaPropertyGrid
            ' Settings are rebuilt before the object is handed to the base grid, so the new names,
            ' descriptions and categories are in place when the grid reads the object's
            ' properties.
            CreateCategories()
            ' An object that does not implement IStromaPropertyGrid adds no settings of its own,
            ' leaving only the defaults.
            Contents = TryCast(value, IStromaPropertyGrid)
            ' The interface list is read only when the cast succeeds. A plain object therefore
            ' reaches the base grid with just the default names and categories.
            If Contents IsNot Nothing Then
                AddSettings(Contents.PropertySettingsList)
            End If
            ' Selection is handed over even when value is Nothing. In that case TryCast above also
            ' gives Nothing, so the grid is cleared with only the twenty default settings in
            ' place.
            MyBase.SelectedObject = value
        End Set
    End Property
    ''' <summary>
    ''' Multi-selection counterpart of SelectedObject. The getter returns the base grid's array
    ''' unchanged.
    ''' </summary>
    Public Shadows Property SelectedObjects As Object()
        Get
            Return MyBase.SelectedObjects
        End Get
        Set(ByVal value As Object())
            ' This also Shadows the base member, so the settings merge below runs only when
            ' SelectedObjects is assigned through this type.
            Dim Contents As IStromaPropertyGrid
            Dim I As Integer

            CreateCategories()
            ' value must not be Nothing, because its Length is read without a check. An empty
            ' array skips the loop and leaves only the default settings.
            For I = 0 To value.Length - 1
                ' Settings from every selected object that implements the interface are merged
                ' into one list. Other objects are skipped here but stay in the array passed on
                ' below.
                Contents = TryCast(value(I), IStromaPropertyGrid)
                If Contents IsNot Nothing Then
                    ' Example: take three objects where the first and third implement
                    ' IStromaPropertyGrid and both lists hold the same settings instance S, while
                    ' the second does not implement it. The loop adds S once, from the first
                    ' object. AddSettings skips the third object's S, and the second object adds
                    ' nothing.
                    AddSettings(Contents.PropertySettingsList)
                End If
            Next
            ' Every merged setting is keyed by a property name. A setting supplied by one selected
            ' object therefore also relabels the property of that name on every other selected
            ' object.
            MyBase.SelectedObjects = value
        End Set
    End Property

    ' Displays Strings in stead of numbers for enumerated values
    Private Sub ConvertEnumValueListHandler(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.ConvertValueEventArgs)
        ' A missing descriptor or a Nothing value returns at once with IsConverted still False,
        ' leaving the event unconverted.
        If e Is Nothing OrElse e.PropertyDescriptor Is Nothing OrElse e.TypedValue Is Nothing Then Return
        ' Dispatch uses the declared property type from the descriptor, not the runtime type of
        ' TypedValue.
        Dim EnumType As Type = e.PropertyDescriptor.PropertyType

        ' Select Case compares the declared property type for exact equality, so only the listed
        ' types match. A Nullable(Of Boolean) property, or a type derived from one listed here,
        ' falls through to Case Else.
        Select Case EnumType
            ' Example: a Boolean property holding False takes the Else branch below and shows
            ' str_False. The parse handler maps that text back to False because it is not
            ' str_True.
            Case GetType(Boolean)
                If DirectCast(e.TypedValue, Boolean) = True Then
                    e.StringValue = My.Resources.UI_Strings.str_True
                Else
                    e.StringValue = My.Resources.UI_Strings.str_False
                End If
                e.IsConverted = True
                Return
            ' Each enum case from here on follows one pattern. It casts TypedValue to the case's
            ' enum, picks a resource string for the member, and sets IsConverted once, after the
            ' inner Select, so only a matched member is marked converted.
            Case GetType(TableItem.VerticalAlignmentOptions)
                Select Case DirectCast(e.TypedValue, TableItem.VerticalAlignmentOptions)
                    Case TableItem.VerticalAlignmentOptions.Top
                        e.StringValue = My.Resources.UI_Strings.str_Top
                    Case TableItem.VerticalAlignmentOptions.Center
                        e.StringValue = My.Resources.UI_Strings.str_Center
                    Case TableItem.VerticalAlignmentOptions.Bottom
                        e.StringValue = My.Resources.UI_Strings.str_Bottom
                    ' A value outside the named members, such as an integer cast to the enum,
                    ' returns before IsConverted is set. Every branch below with a Case Else
                    ' behaves the same way.
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' TableItem.HorizontalAlignmentOptions and System.Windows.Forms.HorizontalAlignment
            ' are separate types with separate cases, even though both show str_Left, str_Center
            ' and str_Right for their three members.
            Case GetType(TableItem.HorizontalAlignmentOptions)
                Select Case DirectCast(e.TypedValue, TableItem.HorizontalAlignmentOptions)
                    Case TableItem.HorizontalAlignmentOptions.Left
                        e.StringValue = My.Resources.UI_Strings.str_Left
                    Case TableItem.HorizontalAlignmentOptions.Center
                        e.StringValue = My.Resources.UI_Strings.str_Center
                    Case TableItem.HorizontalAlignmentOptions.Right
                        e.StringValue = My.Resources.UI_Strings.str_Right
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            Case GetType(System.Windows.Forms.HorizontalAlignment)
                Select Case DirectCast(e.TypedValue, System.Windows.Forms.HorizontalAlignment)
                    Case System.Windows.Forms.HorizontalAlignment.Left
                        e.StringValue = My.Resources.UI_Strings.str_Left
                    Case System.Windows.Forms.HorizontalAlignment.Center
                        e.StringValue = My.Resources.UI_Strings.str_Center
                    Case System.Windows.Forms.HorizontalAlignment.Right
                        e.StringValue = My.Resources.UI_Strings.str_Right
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' Example: a StringAlignment property holding Far shows str_Far. Its Center member
            ' shows the same str_Center text used by three other alignment types in this handler.
            Case GetType(StringAlignment)
                Select Case DirectCast(e.TypedValue, StringAlignment)
                    Case StringAlignment.Near
                        e.StringValue = My.Resources.UI_Strings.str_Near
                    Case StringAlignment.Center
                        e.StringValue = My.Resources.UI_Strings.str_Center
                    Case StringAlignment.Far
                        e.StringValue = My.Resources.UI_Strings.str_Far
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' DashStyle has exactly the six members listed here, so Case Else is reached only by a
            ' number cast to DashStyle that matches none of them. Example: DashStyle.Dot sets
            ' StringValue to str_Dot, and IsConverted then becomes True.
            Case GetType(DashStyle)
                Select Case DirectCast(e.TypedValue, DashStyle)
                    Case DashStyle.Solid
                        e.StringValue = My.Resources.UI_Strings.str_Solid
                    Case DashStyle.Dash
                        e.StringValue = My.Resources.UI_Strings.str_Dash
                    Case DashStyle.Dot
                        e.StringValue = My.Resources.UI_Strings.str_Dot
                    Case DashStyle.DashDot
                        e.StringValue = My.Resources.UI_Strings.str_Dash_Dot
                    Case DashStyle.DashDotDot
                        e.StringValue = My.Resources.UI_Strings.str_Dash_Dot_Dot
                    ' str_Custom is also the text for AngleStyleChoices.Custom. On the way back,
                    ' the parse handler tells the two apart by the property type, not by the text.
                    Case DashStyle.Custom
                        e.StringValue = My.Resources.UI_Strings.str_Custom
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' Metric, Imperial and Project each get their own string. Any other value of UnitType
            ' leaves the event unconverted.
            Case GetType(UnitType)
                Select Case DirectCast(e.TypedValue, UnitType)
                    Case UnitType.Metric
                        e.StringValue = My.Resources.UI_Strings.str_Metric
                    Case UnitType.Imperial
                        e.StringValue = My.Resources.UI_Strings.str_Imperial
                    Case UnitType.Project
                        e.StringValue = My.Resources.UI_Strings.str_Project
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' Eight positions are named here. Any member of CompassLocationChoices not among these
            ' eight returns through Case Else, still unconverted. Example: BottomRight shows
            ' str_Bottom_right.
            Case GetType(SectionRenderer2D.CompassLocationChoices)
                Select Case DirectCast(e.TypedValue, SectionRenderer2D.CompassLocationChoices)
                    Case SectionRenderer2D.CompassLocationChoices.TopLeft
                        e.StringValue = My.Resources.UI_Strings.str_Top_left
                    Case SectionRenderer2D.CompassLocationChoices.TopCenter
                        e.StringValue = My.Resources.UI_Strings.str_Top_center
                    Case SectionRenderer2D.CompassLocationChoices.TopRight
                        e.StringValue = My.Resources.UI_Strings.str_Top_right
                    Case SectionRenderer2D.CompassLocationChoices.LeftCenter
                        e.StringValue = My.Resources.UI_Strings.str_Left_center
                    Case SectionRenderer2D.CompassLocationChoices.RightCenter
                        e.StringValue = My.Resources.UI_Strings.str_Right_center
                    Case SectionRenderer2D.CompassLocationChoices.BottomLeft
                        e.StringValue = My.Resources.UI_Strings.str_Bottom_left
                    Case SectionRenderer2D.CompassLocationChoices.BottomCenter
                        e.StringValue = My.Resources.UI_Strings.str_Bottom_center
                    Case SectionRenderer2D.CompassLocationChoices.BottomRight
                        e.StringValue = My.Resources.UI_Strings.str_Bottom_right
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' The three angle styles each map to one string. Custom shares its text with
            ' DashStyle.Custom.
            Case GetType(AngleDisplayReportItem.AngleStyleChoices)
                Select Case DirectCast(e.TypedValue, AngleDisplayReportItem.AngleStyleChoices)
                    Case AngleDisplayReportItem.AngleStyleChoices.RotationAngle
                        e.StringValue = My.Resources.UI_Strings.str_Rotation_angle
                    Case AngleDisplayReportItem.AngleStyleChoices.DumpAngle
                        e.StringValue = My.Resources.UI_Strings.str_Dump_angle
                    Case AngleDisplayReportItem.AngleStyleChoices.Custom
                        e.StringValue = My.Resources.UI_Strings.str_Custom
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' Example: a TextAlignmentOptions property holding Vertical shows str_Vertical. A
            ' value outside Aligned, Horizontal and Vertical stays unconverted.
            Case GetType(GDIHelper.TextAlignmentOptions)
                Select Case DirectCast(e.TypedValue, GDIHelper.TextAlignmentOptions)
                    Case GDIHelper.TextAlignmentOptions.Aligned
                        e.StringValue = My.Resources.UI_Strings.str_Aligned
                    Case GDIHelper.TextAlignmentOptions.Horizontal
                        e.StringValue = My.Resources.UI_Strings.str_Horizontal
                    Case GDIHelper.TextAlignmentOptions.Vertical
                        e.StringValue = My.Resources.UI_Strings.str_Vertical
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' This branch sets IsConverted inside each case and has no Case Else or Return. An
            ' unmatched value runs to the end of the sub unconverted, which has the same effect as
            ' the other branches.
            Case GetType(CADViewportControl.CADHintWindowDisplayStatus)
                Select Case DirectCast(e.TypedValue, CADViewportControl.CADHintWindowDisplayStatus)
                    Case CADViewportControl.CADHintWindowDisplayStatus.External_Hints
                        e.StringValue = My.Resources.UI_Strings.str_External_hints
                        e.IsConverted = True
                    Case CADViewportControl.CADHintWindowDisplayStatus.Full_CAD_Integration
                        e.StringValue = My.Resources.UI_Strings.str_Full_CAD_integration
                        e.IsConverted = True
                    Case CADViewportControl.CADHintWindowDisplayStatus.NoHints
                        e.StringValue = My.Resources.UI_Strings.str_No_hints
                        e.IsConverted = True
                    Case CADViewportControl.CADHintWindowDisplayStatus.Partial_CAD_Integration
                        e.StringValue = My.Resources.UI_Strings.str_Partial_CAD_integration
                        e.IsConverted = True
                End Select
            ' This is the visual-styles VerticalAlignment enum, a separate type from
            ' TableItem.VerticalAlignmentOptions. Both show the same str_Top, str_Center and
            ' str_Bottom texts.
            Case GetType(System.Windows.Forms.VisualStyles.VerticalAlignment)
                Select Case DirectCast(e.TypedValue, System.Windows.Forms.VisualStyles.VerticalAlignment)
                    Case System.Windows.Forms.VisualStyles.VerticalAlignment.Top
                        e.StringValue = My.Resources.UI_Strings.str_Top
                    Case System.Windows.Forms.VisualStyles.VerticalAlignment.Center
                        e.StringValue = My.Resources.UI_Strings.str_Center
                    Case System.Windows.Forms.VisualStyles.VerticalAlignment.Bottom
                        e.StringValue = My.Resources.UI_Strings.str_Bottom
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' Example: a HoleSortOrderOptions property holding Diameter shows str_Diameter1.
            Case GetType(TableSortOptions.HoleSortOrderOptions)
                Select Case DirectCast(e.TypedValue, TableSortOptions.HoleSortOrderOptions)
                    Case TableSortOptions.HoleSortOrderOptions.Hole
                        e.StringValue = My.Resources.UI_Strings.str_Hole
                    Case TableSortOptions.HoleSortOrderOptions.Length
                        e.StringValue = My.Resources.UI_Strings.str_Length
                    Case TableSortOptions.HoleSortOrderOptions.Diameter
                        e.StringValue = My.Resources.UI_Strings.str_Diameter1
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            Case GetType(TableSortOptions.SortByOptions)
                Select Case DirectCast(e.TypedValue, TableSortOptions.SortByOptions)
                    Case TableSortOptions.SortByOptions.Ascending
                        e.StringValue = My.Resources.UI_Strings.str_Ascending
                    Case TableSortOptions.SortByOptions.Descending
                        e.StringValue = My.Resources.UI_Strings.str_Descending
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' The three timing positions map to str_Priming_Point4, str_Toe1 and str_Collar2.
            ' These exact resource names are also used by the parse and list handlers for this
            ' type.
            Case GetType(TablePositionOptions.TimingPositioning)
                Select Case DirectCast(e.TypedValue, TablePositionOptions.TimingPositioning)
                    Case TablePositionOptions.TimingPositioning.PrimingPoint
                        e.StringValue = My.Resources.UI_Strings.str_Priming_Point4
                    Case TablePositionOptions.TimingPositioning.Toe
                        e.StringValue = My.Resources.UI_Strings.str_Toe1
                    Case TablePositionOptions.TimingPositioning.Collar
                        e.StringValue = My.Resources.UI_Strings.str_Collar2
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' Example: AngleFilter.UpAndDownHoles shows str_Vertical_Up_And_Down_Holes. AllHoles
            ' shares str_All_Holes1 with BlastTimingItem.HoleDisplayOptions.AllHoles.
            Case GetType(TableSortOptions.AngleFilter)
                Select Case DirectCast(e.TypedValue, TableSortOptions.AngleFilter)
                    Case TableSortOptions.AngleFilter.AllHoles
                        e.StringValue = My.Resources.UI_Strings.str_All_Holes1
                    Case TableSortOptions.AngleFilter.DownHoles
                        e.StringValue = My.Resources.UI_Strings.str_Vertical_Down_Holes
                    Case TableSortOptions.AngleFilter.UpHoles
                        e.StringValue = My.Resources.UI_Strings.str_Vertical_Up_Holes
                    Case TableSortOptions.AngleFilter.UpAndDownHoles
                        e.StringValue = My.Resources.UI_Strings.str_Vertical_Up_And_Down_Holes
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' NotDisplayed here and NotDisplayed in RingDelayTypeFilter below both show
            ' str_Not_Displayed. The text alone does not say which enum it came from.
            Case GetType(TableSortOptions.RingNamePositionFilter)
                Select Case DirectCast(e.TypedValue, TableSortOptions.RingNamePositionFilter)
                    Case TableSortOptions.RingNamePositionFilter.NotDisplayed
                        e.StringValue = My.Resources.UI_Strings.str_Not_Displayed
                    Case TableSortOptions.RingNamePositionFilter.LeftSide
                        e.StringValue = My.Resources.UI_Strings.str_Left_Side
                    Case TableSortOptions.RingNamePositionFilter.RightSide
                        e.StringValue = My.Resources.UI_Strings.str_Right_Side
                    Case TableSortOptions.RingNamePositionFilter.Centered
                        e.StringValue = My.Resources.UI_Strings.str_Centered
                    Case TableSortOptions.RingNamePositionFilter.AlternatingLeftAndRightSides
                        e.StringValue = My.Resources.UI_Strings.str_Alternating_Left_And_Right_Sides
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' The four delay display modes each map to their own string. Any other value returns
            ' unconverted.
            Case GetType(TableSortOptions.RingDelayTypeFilter)
                Select Case DirectCast(e.TypedValue, TableSortOptions.RingDelayTypeFilter)
                    Case TableSortOptions.RingDelayTypeFilter.NotDisplayed
                        e.StringValue = My.Resources.UI_Strings.str_Not_Displayed
                    Case TableSortOptions.RingDelayTypeFilter.Timing
                        e.StringValue = My.Resources.UI_Strings.str_Timing
                    Case TableSortOptions.RingDelayTypeFilter.DelayNumber
                        e.StringValue = My.Resources.UI_Strings.str_Delay_Number
                    Case TableSortOptions.RingDelayTypeFilter.DelayNumberAndTiming
                        e.StringValue = My.Resources.UI_Strings.str_Delay_Number_and_Timing
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            Case GetType(TableSortOptions.RingSortOrderOptions)
                Select Case DirectCast(e.TypedValue, TableSortOptions.RingSortOrderOptions)
                    Case TableSortOptions.RingSortOrderOptions.Ring
                        e.StringValue = My.Resources.UI_Strings.str_Ring
                    Case TableSortOptions.RingSortOrderOptions.HoleCount
                        e.StringValue = My.Resources.UI_Strings.str_Hole_Count
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' The three ring display choices map to long descriptive strings. Only these three
            ' named values are converted.
            Case GetType(BlastTimingItem.RingDisplayOptions)
                Select Case DirectCast(e.TypedValue, BlastTimingItem.RingDisplayOptions)
                    Case BlastTimingItem.RingDisplayOptions.AllRings
                        e.StringValue = My.Resources.UI_Strings.str_All_Rings
                    Case BlastTimingItem.RingDisplayOptions.OnlyPartOfBlastWithSpace
                        e.StringValue = My.Resources.UI_Strings.str_Only_Rings_That_Are_Part_of_a_Blast_Leave_Space
                    Case BlastTimingItem.RingDisplayOptions.OnlyPartOfBlastWithoutSpace
                        e.StringValue = My.Resources.UI_Strings.str_Only_Rings_That_Are_Part_of_a_Blast_Dont_Leave_Space
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            ' Two hole display choices are named here. AllHoles shows the same text as
            ' AngleFilter.AllHoles.
            Case GetType(BlastTimingItem.HoleDisplayOptions)
                Select Case DirectCast(e.TypedValue, BlastTimingItem.HoleDisplayOptions)
                    Case BlastTimingItem.HoleDisplayOptions.AllHoles
                        e.StringValue = My.Resources.UI_Strings.str_All_Holes1
                    Case BlastTimingItem.HoleDisplayOptions.AllHolesPartOfABlast
                        e.StringValue = My.Resources.UI_Strings.str_Only_Holes_Part_of_a_Blast
                    Case Else
                        Return
                End Select
                e.IsConverted = True
                Return
            Case Else
                ' The three checks below run in turn. The converter check applies only when neither
                ' check before it has converted the value.
                If e IsNot Nothing AndAlso e.TypedValue IsNot Nothing AndAlso TypeOf e.TypedValue Is System.Enum Then
                    Dim EnumValue As System.Enum = DirectCast(e.TypedValue, System.Enum)
                    e.StringValue = LocalizableDescriptionAttribute.GetEnumDescription(EnumValue, 0)
                    e.IsConverted = True
                End If
                ' Any property whose type implements ICollection is shown as the placeholder text
                ' instead of its items.
                If e IsNot Nothing AndAlso e.TypedValue IsNot Nothing AndAlso GetType(System.Collections.ICollection).IsAssignableFrom(e.PropertyDescriptor.PropertyType) Then
                    e.StringValue = My.Resources.UI_Strings.str_Collection
                    e.IsConverted = True
                End If
                ' Nothing is passed for both context and culture, so the converter chooses the
                ' culture it formats with.
                If Not e.IsConverted AndAlso e?.PropertyDescriptor?.Converter IsNot Nothing AndAlso e.PropertyDescriptor.Converter.CanConvertTo(Nothing, GetType(System.String)) Then
                    e.StringValue = e.PropertyDescriptor.Converter.ConvertToString(Nothing, Nothing, e.TypedValue)
                    e.IsConverted = True
                End If
        End Select
    End Sub

    ' Returns the typed values for enumerated values from the displayed strings
    Protected Sub StringToPropertyValue(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.ConvertValueEventArgs)
        ' Unlike the display handler, this one reads e and e.PropertyDescriptor without checks, so
        ' both must be set when it is called.
        Dim EnumType As Type = e.PropertyDescriptor.PropertyType
        ' Dispatch uses the declared property type, as in the display handler. Each named case
        ' returns right after its inner Select, so only types without a case reach the enum lookup
        ' and converter fallbacks in Case Else.
        Select Case EnumType
            Case GetType(Boolean)
                If e.PropertyDescriptor.PropertyType Is GetType(Boolean) Then
                    ' Any text other than the localized True becomes False, including an empty or
                    ' unrecognized string.
                    If e.StringValue = My.Resources.UI_Strings.str_True Then
                        e.TypedValue = True
                    Else
                        e.TypedValue = False
                    End If
                    e.IsConverted = True
                End If
                Return
            ' The match is on this exact generic type. A collection of any other element type
            ' falls to Case Else, where it is not an enum, so it goes to the converter step there.
            Case GetType(ObservableCollectionWithElementPropertyChanged(Of TableHeader))
                ' The collection's placeholder text is not parsed back. TypedValue is left as the
                ' event supplied it, and the event is still marked converted.
                e.StringValue = My.Resources.UI_Strings.str_Collection
                e.IsConverted = True
                Return
            Case GetType(TableItem.VerticalAlignmentOptions)
                ' Text is matched as a whole string against the resource strings that the display
                ' handler writes and the drop-down offers. A resource renamed or re-translated
                ' must change in all three handlers together, or the text matches no Case and the
                ' value is left unconverted.
                Select Case e.StringValue
                    ' Within one type the strings must stay distinct. If two translations became
                    ' equal, the first matching Case would win and the later member could no
                    ' longer be chosen.
                    Case My.Resources.UI_Strings.str_Top
                        e.TypedValue = TableItem.VerticalAlignmentOptions.Top
                        e.IsConverted = True
                    ' str_Center is shared by several alignment types. The property type selected
                    ' above decides which enum value it parses to.
                    Case My.Resources.UI_Strings.str_Center
                        e.TypedValue = TableItem.VerticalAlignmentOptions.Center
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Bottom
                        e.TypedValue = TableItem.VerticalAlignmentOptions.Bottom
                        e.IsConverted = True
                End Select
                Return
            Case GetType(TableItem.HorizontalAlignmentOptions)
                ' Example: for a TableItem.HorizontalAlignmentOptions property, text equal to
                ' str_Right sets TypedValue to Right and IsConverted to True. Text matching none
                ' of the three leaves both values as the event supplied them.
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_Left
                        e.TypedValue = TableItem.HorizontalAlignmentOptions.Left
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Center
                        e.TypedValue = TableItem.HorizontalAlignmentOptions.Center
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Right
                        e.TypedValue = TableItem.HorizontalAlignmentOptions.Right
                        e.IsConverted = True
                End Select
                Return
            Case GetType(System.Windows.Forms.HorizontalAlignment)
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_Left
                        e.TypedValue = System.Windows.Forms.HorizontalAlignment.Left
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Center
                        e.TypedValue = System.Windows.Forms.HorizontalAlignment.Center
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Right
                        e.TypedValue = System.Windows.Forms.HorizontalAlignment.Right
                        e.IsConverted = True
                End Select
                Return
            ' Near, Center and Far are each matched by whole text. The same str_Center also
            ' appears in three other cases and resolves to whichever type is being edited.
            Case GetType(StringAlignment)
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_Near
                        e.TypedValue = StringAlignment.Near
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Center
                        e.TypedValue = StringAlignment.Center
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Far
                        e.TypedValue = StringAlignment.Far
                        e.IsConverted = True
                End Select
                Return
            Case GetType(DashStyle)
                ' All six DashStyle members can be parsed back. Example: str_Dash_Dot becomes
                ' DashStyle.DashDot.
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_Solid
                        e.TypedValue = DashStyle.Solid
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Dash
                        e.TypedValue = DashStyle.Dash
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Dot
                        e.TypedValue = DashStyle.Dot
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Dash_Dot
                        e.TypedValue = DashStyle.DashDot
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Dash_Dot_Dot
                        e.TypedValue = DashStyle.DashDotDot
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Custom
                        e.TypedValue = DashStyle.Custom
                        e.IsConverted = True
                End Select
                Return
            Case GetType(UnitType)
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_Metric2
                        e.TypedValue = UnitType.Metric
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Imperial2
                        e.TypedValue = UnitType.Imperial
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Project
                        e.TypedValue = UnitType.Project
                        e.IsConverted = True
                End Select
                Return
            ' Example: text equal to str_Left_center becomes CompassLocationChoices.LeftCenter.
            ' Text outside the eight compass strings leaves the value unconverted.
            Case GetType(SectionRenderer2D.CompassLocationChoices)
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_Top_left
                        e.TypedValue = SectionRenderer2D.CompassLocationChoices.TopLeft
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Top_center
                        e.TypedValue = SectionRenderer2D.CompassLocationChoices.TopCenter
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Top_right
                        e.TypedValue = SectionRenderer2D.CompassLocationChoices.TopRight
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Left_center
                        e.TypedValue = SectionRenderer2D.CompassLocationChoices.LeftCenter
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Right_center
                        e.TypedValue = SectionRenderer2D.CompassLocationChoices.RightCenter
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Bottom_left
                        e.TypedValue = SectionRenderer2D.CompassLocationChoices.BottomLeft
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Bottom_center
                        e.TypedValue = SectionRenderer2D.CompassLocationChoices.BottomCenter
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Bottom_right
                        e.TypedValue = SectionRenderer2D.CompassLocationChoices.BottomRight
                        e.IsConverted = True
                End Select
                Return
            ' str_Custom here parses to AngleStyleChoices.Custom. The same text in a DashStyle
            ' property parses to DashStyle.Custom, because the outer Select has already fixed the
            ' type.
            Case GetType(AngleDisplayReportItem.AngleStyleChoices)
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_Rotation_angle
                        e.TypedValue = AngleDisplayReportItem.AngleStyleChoices.RotationAngle
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Dump_angle
                        e.TypedValue = AngleDisplayReportItem.AngleStyleChoices.DumpAngle
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Custom
                        e.TypedValue = AngleDisplayReportItem.AngleStyleChoices.Custom
                        e.IsConverted = True
                End Select
                Return
            Case GetType(GDIHelper.TextAlignmentOptions)
                ' Aligned, Horizontal and Vertical are recognised by their resource strings. Any
                ' other text falls through unconverted.
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_Aligned
                        e.TypedValue = GDIHelper.TextAlignmentOptions.Aligned
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Horizontal
                        e.TypedValue = GDIHelper.TextAlignmentOptions.Horizontal
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Vertical
                        e.TypedValue = GDIHelper.TextAlignmentOptions.Vertical
                        e.IsConverted = True
                End Select
                Return
            Case GetType(CADViewportControl.CADHintWindowDisplayStatus)
                ' Each of the four display states has its own resource string to match.
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_External_hints
                        e.TypedValue = CADViewportControl.CADHintWindowDisplayStatus.External_Hints
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Full_CAD_integration
                        e.TypedValue = CADViewportControl.CADHintWindowDisplayStatus.Full_CAD_Integration
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_No_hints
                        e.TypedValue = CADViewportControl.CADHintWindowDisplayStatus.NoHints
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Partial_CAD_integration
                        e.TypedValue = CADViewportControl.CADHintWindowDisplayStatus.Partial_CAD_Integration
                        e.IsConverted = True
                End Select
                Return
            Case GetType(TableSortOptions.HoleSortOrderOptions)
                ' Example: text equal to str_Length becomes HoleSortOrderOptions.Length.
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_Hole
                        e.TypedValue = TableSortOptions.HoleSortOrderOptions.Hole
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Length
                        e.TypedValue = TableSortOptions.HoleSortOrderOptions.Length
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Diameter1
                        e.TypedValue = TableSortOptions.HoleSortOrderOptions.Diameter
                        e.IsConverted = True
                End Select
                Return
            Case GetType(TableSortOptions.RingDelayTypeFilter)
                Select Case e.StringValue
                    ' str_Not_Displayed is also used by RingNamePositionFilter. The declared
                    ' property type decides which enum receives the value.
                    Case My.Resources.UI_Strings.str_Not_Displayed
                        e.TypedValue = TableSortOptions.RingDelayTypeFilter.NotDisplayed
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Timing
                        e.TypedValue = TableSortOptions.RingDelayTypeFilter.Timing
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Delay_Number
                        e.TypedValue = TableSortOptions.RingDelayTypeFilter.DelayNumber
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Delay_Number_and_Timing
                        e.TypedValue = TableSortOptions.RingDelayTypeFilter.DelayNumberAndTiming
                        e.IsConverted = True
                End Select
                Return
            Case GetType(TableSortOptions.SortByOptions)
                ' Only the two sort directions are recognised. Any other text leaves the value
                ' unconverted.
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_Ascending
                        e.TypedValue = TableSortOptions.SortByOptions.Ascending
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Descending
                        e.TypedValue = TableSortOptions.SortByOptions.Descending
                        e.IsConverted = True
                End Select
                Return
            Case GetType(TableSortOptions.AngleFilter)
                Select Case e.StringValue
                    ' str_All_Holes1 is also used by BlastTimingItem.HoleDisplayOptions. As with
                    ' the other shared strings, the property type picks the enum.
                    Case My.Resources.UI_Strings.str_All_Holes1
                        e.TypedValue = TableSortOptions.AngleFilter.AllHoles
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Vertical_Down_Holes
                        e.TypedValue = TableSortOptions.AngleFilter.DownHoles
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Vertical_Up_Holes
                        e.TypedValue = TableSortOptions.AngleFilter.UpHoles
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Vertical_Up_And_Down_Holes
                        e.TypedValue = TableSortOptions.AngleFilter.UpAndDownHoles
                        e.IsConverted = True
                End Select
                Return
            Case GetType(TableSortOptions.RingNamePositionFilter)
                ' This is the second user of str_Not_Displayed. Here it parses to
                ' RingNamePositionFilter.NotDisplayed.
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_Not_Displayed
                        e.TypedValue = TableSortOptions.RingNamePositionFilter.NotDisplayed
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Left_Side
                        e.TypedValue = TableSortOptions.RingNamePositionFilter.LeftSide
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Right_Side
                        e.TypedValue = TableSortOptions.RingNamePositionFilter.RightSide
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Centered
                        e.TypedValue = TableSortOptions.RingNamePositionFilter.Centered
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Alternating_Left_And_Right_Sides
                        e.TypedValue = TableSortOptions.RingNamePositionFilter.AlternatingLeftAndRightSides
                        e.IsConverted = True
                End Select
                Return
            Case GetType(TablePositionOptions.TimingPositioning)
                ' The order of Cases does not change the result here, because the three timing
                ' strings are distinct. Collar is tested before Toe, unlike the order shown in the
                ' drop-down.
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_Priming_Point4
                        e.TypedValue = TablePositionOptions.TimingPositioning.PrimingPoint
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Collar2
                        e.TypedValue = TablePositionOptions.TimingPositioning.Collar
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Toe1
                        e.TypedValue = TablePositionOptions.TimingPositioning.Toe
                        e.IsConverted = True
                End Select
                Return
            Case GetType(TableSortOptions.RingSortOrderOptions)
                ' Example: text equal to str_Hole_Count becomes RingSortOrderOptions.HoleCount.
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_Ring
                        e.TypedValue = TableSortOptions.RingSortOrderOptions.Ring
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Hole_Count
                        e.TypedValue = TableSortOptions.RingSortOrderOptions.HoleCount
                        e.IsConverted = True
                End Select
                Return
            Case GetType(BlastTimingItem.HoleDisplayOptions)
                ' This second use of str_All_Holes1 parses to
                ' BlastTimingItem.HoleDisplayOptions.AllHoles, because the property type has
                ' already chosen this case.
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_All_Holes1
                        e.TypedValue = BlastTimingItem.HoleDisplayOptions.AllHoles
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Only_Holes_Part_of_a_Blast
                        e.TypedValue = BlastTimingItem.HoleDisplayOptions.AllHolesPartOfABlast
                        e.IsConverted = True
                End Select
                Return
            Case GetType(BlastTimingItem.RingDisplayOptions)
                ' The two long blast strings are told apart only by their whole text.
                Select Case e.StringValue
                    Case My.Resources.UI_Strings.str_All_Rings
                        e.TypedValue = BlastTimingItem.RingDisplayOptions.AllRings
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Only_Rings_That_Are_Part_of_a_Blast_Leave_Space
                        e.TypedValue = BlastTimingItem.RingDisplayOptions.OnlyPartOfBlastWithSpace
                        e.IsConverted = True
                    Case My.Resources.UI_Strings.str_Only_Rings_That_Are_Part_of_a_Blast_Dont_Leave_Space
                        e.TypedValue = BlastTimingItem.RingDisplayOptions.OnlyPartOfBlastWithoutSpace
                        e.IsConverted = True
                End Select
                Return
            Case Else
                ' For any other enum, the text is looked up by LocalizableDescriptionAttribute
                ' against the declared property type. A Nothing StringValue skips this lookup.
                If e IsNot Nothing AndAlso e.PropertyDescriptor IsNot Nothing AndAlso e.PropertyDescriptor.PropertyType IsNot Nothing AndAlso
                    e.PropertyDescriptor.PropertyType.IsEnum AndAlso e.StringValue IsNot Nothing Then
                    ' IsConverted is set whatever GetEnumeration returns. Once an enum value with
                    ' non-Nothing text reaches this point, the converter step below is skipped.
                    e.TypedValue = LocalizableDescriptionAttribute.GetEnumeration(e.StringValue, e.PropertyDescriptor.PropertyType)
                    e.IsConverted = True
                End If
                ' This runs only when the enum lookup has not converted the value and the
                ' descriptor has a converter. ConvertFromString can throw for text the converter
                ' cannot parse, and nothing here catches it.
                If Not e.IsConverted AndAlso e?.PropertyDescriptor?.Converter IsNot Nothing Then
                    ' This handles the remaining non-enum types and enums whose text is Nothing.
                    ' Example: with the standard Int32Converter, the text "42" gives TypedValue
                    ' 42.
                    e.TypedValue = e.PropertyDescriptor.Converter.ConvertFromString(Nothing, Nothing, e.StringValue)
                    e.IsConverted = True
                End If
        End Select
        Return
    End Sub

    ' Returns the allowed values for enumerated types
    Protected Sub ProvidePropertyValueListHandler(ByVal sender As Object, ByVal e As DevComponents.DotNetBar.PropertyValueListEventArgs)
        ' DisplayParameters is used only by the second Select below, which matches on the property
        ' name instead of the type.
        Dim DisplayParameters As BlockModelDisplayParameters
        ' e.PropertyDescriptor is read before any check, so it must be set for every call.
        Select Case e.PropertyDescriptor.PropertyType
            ' A property type with no case in this Select keeps ValueList and IsListValid exactly
            ' as the event supplied them.
            Case GetType(Boolean)
                ' Each list gives the order of entries in the drop-down. Every entry must be a
                ' string the parse handler accepts for the same type, or choosing it leaves the
                ' value unconverted.
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_True, My.Resources.UI_Strings.str_False})
                e.IsListValid = True
            Case GetType(ObservableCollectionWithElementPropertyChanged(Of TableHeader))
                ' A single placeholder entry is offered, matching the text the parse handler sets
                ' for this collection type.
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Collection})
                e.IsListValid = True
            Case GetType(TableItem.VerticalAlignmentOptions)
                ' The drop-down shows Top, Center and Bottom in that order. The same texts parse
                ' back through the matching case in StringToPropertyValue.
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Top, My.Resources.UI_Strings.str_Center, My.Resources.UI_Strings.str_Bottom})
                e.IsListValid = True
            Case GetType(TableItem.HorizontalAlignmentOptions)
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Left, My.Resources.UI_Strings.str_Center, My.Resources.UI_Strings.str_Right})
                e.IsListValid = True
            Case GetType(System.Windows.Forms.HorizontalAlignment)
                ' This list is identical to the one for TableItem.HorizontalAlignmentOptions
                ' above. Only the property type differs.
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Left, My.Resources.UI_Strings.str_Center, My.Resources.UI_Strings.str_Right})
                e.IsListValid = True
            Case GetType(StringAlignment)
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Near, My.Resources.UI_Strings.str_Center, My.Resources.UI_Strings.str_Far})
                e.IsListValid = True
            Case GetType(DashStyle)
                ' All six DashStyle texts are offered, including Custom, in the same order as the
                ' display handler's cases.
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Solid, My.Resources.UI_Strings.str_Dash, My.Resources.UI_Strings.str_Dot, My.Resources.UI_Strings.str_Dash_Dot, My.Resources.UI_Strings.str_Dash_Dot_Dot, My.Resources.UI_Strings.str_Custom})
                e.IsListValid = True
            Case GetType(UnitType)
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Metric2, My.Resources.UI_Strings.str_Imperial2, My.Resources.UI_Strings.str_Project})
                e.IsListValid = True
            Case GetType(SectionRenderer2D.CompassLocationChoices)
                ' The eight compass positions are listed in the order the display handler checks
                ' them: top row, then the two side centres, then the bottom row.
                e.ValueList = New List(Of String)(New String() {
                                                  My.Resources.UI_Strings.str_Top_left,
                                                  My.Resources.UI_Strings.str_Top_center,
                                                  My.Resources.UI_Strings.str_Top_right,
                                                  My.Resources.UI_Strings.str_Left_center,
                                                  My.Resources.UI_Strings.str_Right_center,
                                                  My.Resources.UI_Strings.str_Bottom_left,
                                                  My.Resources.UI_Strings.str_Bottom_center,
                                                  My.Resources.UI_Strings.str_Bottom_right})
                e.IsListValid = True
            Case GetType(AngleDisplayReportItem.AngleStyleChoices)
                ' These are the three angle styles. str_Custom here is the same text that appears
                ' in the DashStyle list.
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Rotation_angle, My.Resources.UI_Strings.str_Dump_angle, My.Resources.UI_Strings.str_Custom})
                e.IsListValid = True
            Case GetType(GDIHelper.TextAlignmentOptions)
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Aligned, My.Resources.UI_Strings.str_Horizontal, My.Resources.UI_Strings.str_Vertical})
                e.IsListValid = True
            Case GetType(CADViewportControl.CADHintWindowDisplayStatus)
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_External_hints, My.Resources.UI_Strings.str_No_hints, My.Resources.UI_Strings.str_Partial_CAD_integration})
                e.IsListValid = True
            Case GetType(TableSortOptions.RingDelayTypeFilter)
                ' The four ring delay options start with str_Not_Displayed, the same text the
                ' RingNamePositionFilter list starts with.
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Not_Displayed, My.Resources.UI_Strings.str_Timing, My.Resources.UI_Strings.str_Delay_Number, My.Resources.UI_Strings.str_Delay_Number_and_Timing})
                e.IsListValid = True
            Case GetType(TableSortOptions.SortByOptions)
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Ascending, My.Resources.UI_Strings.str_Descending})
                e.IsListValid = True
            Case GetType(TableSortOptions.RingNamePositionFilter)
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Not_Displayed, My.Resources.UI_Strings.str_Left_Side, My.Resources.UI_Strings.str_Right_Side, My.Resources.UI_Strings.str_Centered, My.Resources.UI_Strings.str_Alternating_Left_And_Right_Sides})
                e.IsListValid = True
            Case GetType(TableSortOptions.HoleSortOrderOptions)
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Hole, My.Resources.UI_Strings.str_Length, My.Resources.UI_Strings.str_Diameter1})
                e.IsListValid = True
                If e IsNot Nothing AndAlso e.PropertyDescriptor IsNot Nothing AndAlso e.PropertyDescriptor.PropertyType IsNot Nothing Then
                    If e.PropertyDescriptor.PropertyType.IsEnum Then
                        e.ValueList = LocalizableDescriptionAttribute.GetEnumerationList(e.PropertyDescriptor.PropertyType)
                        e.IsListValid = True
                    End If
                End If
            Case GetType(TableSortOptions.AngleFilter)
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_All_Holes1, My.Resources.UI_Strings.str_Vertical_Down_Holes, My.Resources.UI_Strings.str_Vertical_Up_Holes, My.Resources.UI_Strings.str_Vertical_Up_And_Down_Holes})
                e.IsListValid = True
            Case GetType(TablePositionOptions.TimingPositioning)
                ' Drop-down order is priming point, toe, then collar. Each text is one the parse
                ' handler accepts for TimingPositioning.
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Priming_Point4, My.Resources.UI_Strings.str_Toe1, My.Resources.UI_Strings.str_Collar2})
                e.IsListValid = True
            Case GetType(TableSortOptions.RingSortOrderOptions)
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_Ring, My.Resources.UI_Strings.str_Hole_Count})
                e.IsListValid = True
            Case GetType(BlastTimingItem.RingDisplayOptions)
                ' The long resource strings are offered as whole entries, and choosing one parses
                ' back through exact text match.
                e.ValueList = New List(Of String)(New String() {
                                                  My.Resources.UI_Strings.str_All_Rings,
                                                  My.Resources.UI_Strings.str_Only_Rings_That_Are_Part_of_a_Blast_Leave_Space,
                                                  My.Resources.UI_Strings.str_Only_Rings_That_Are_Part_of_a_Blast_Dont_Leave_Space})
                e.IsListValid = True
            Case GetType(BlastTimingItem.HoleDisplayOptions)
                ' Two choices are offered. str_All_Holes1 is shared with the AngleFilter list.
                e.ValueList = New List(Of String)(New String() {My.Resources.UI_Strings.str_All_Holes1, My.Resources.UI_Strings.str_Only_Holes_Part_of_a_Blast})
                e.IsListValid = True
        End Select
        ' This second Select runs after the type-based one. For the compass location property, a
        ' list set here replaces any list chosen by type above.
        Select Case e.PropertyName
            ' The match is on the property name compared with the PlanViewItem identifier, not on
            ' the type. Any property with that name is considered, whatever object it belongs to.
            Case PlanViewItem.COMPASS_LOCATION_PROPERTY_IDENTIFIER
                ' Only a BlockModelDisplayParameters target supplies its own list. For any other
                ' target, or when getValueDescriptions is Nothing, the type-based list stays in
                ' place.
                DisplayParameters = TryCast(e.TargetComponent, BlockModelDisplayParameters)
                If DisplayParameters IsNot Nothing AndAlso DisplayParameters.getValueDescriptions IsNot Nothing Then
                    ' ToList builds a new list from the descriptions, so the grid receives a List
                    ' rather than the target's own sequence.
                    e.ValueList = DisplayParameters.getValueDescriptions.ToList
                    e.IsListValid = True
                End If
        End Select

        Return
    End Sub
    ''' <summary>
    ''' Every property value is re-read after any single change, so properties whose shown values
    ''' depend on the edited one are brought up to date. The base call runs first, before the
    ''' refresh.
    ''' </summary>
    Protected Overrides Sub OnPropertyValueChanged(ByVal propertyName As String)
        MyBase.OnPropertyValueChanged(propertyName)
        ' RefreshPropertyValues re-reads every shown property, not just the edited one, so each
        ' edit's cost grows with the number of properties on screen.
        MyBase.RefreshPropertyValues()
    End Sub
End Class
