' Draws a dimension between two points as a distance label plus, at each end, a short tick
' perpendicular to the segment, joined by a line shifted sideways by LineOffset. Each setting is a
' property that raises a change notification. buildPropertySettingsList registers each setting
' with the editor under the same key the property raises. Draw renders only when the item has
' exactly two points and SetDrawCondition has switched on the line, the text or both; both flags
' start False. The settings are saved after the base item's data in a versioned binary block,
' which ReadFromStream reads back in the order writeToStream writes it.
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports UUBase.Exceptions
Imports calmeZo.Utilities.Extensions
Imports calmeZo.Utilities.Extensions.SystemGraphics


Imports UUBase
Imports calmeZo.Utilities.Serialization
Imports calmeZo.Utilities.Serialization.Binary

Public Class DimensionReportItem2

    Inherits LineReportItem

    ''' <summary>The item as the report editor's menus insert it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Runs the default constructor first so fields keep their defaults for any block an older
        ' stream lacks.
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    Public Const SCALE_PROPERTY_IDENTIFIER As String = "Scale"

    Private _fScale As Single

    Public Const FONT_PROPERTY_IDENTIFIER As String = "Font"

    Private _font As Font

    Public Const LINE_OFFSET_PROPERTY_IDENTIFIER As String = "LineOffset"

    Private _fLineOffset As Single

    Public Const TEXT_ALIGNMENT_PROPERTY_IDENTIFIER As String = "TextAlignment"

    Private _tao As GDIHelper.TextAlignmentOptions

    Public Const TEXT_OFFSET_PROPERTY_IDENTIFIER As String = "TextOffset"

    Private _iTextOffset As Single

    Public Const VERTICAL_TEXT_PROPERTY_IDENTIFIER As String = "VerticalText"

    Private _bVerticalText As Boolean

    Public Const UNITS_PROPERTY_IDENTIFIER As String = "Units"

    Private _units As UnitType

    Public Const PI_ROUNDINGPRECISION As String = "RoundingPrecision"

    Private _iRoundingPrecision As Integer

    ''' <summary>
    ''' The change notification below raises "General", the key the scale entry is registered under
    ''' in buildPropertySettingsList, rather than SCALE_PROPERTY_IDENTIFIER.
    ''' </summary>
    <TypeConverter(GetType(UUBase.Converter.ScaleTypeConverter))>
    Public Property Scale As Single
        Get
            Return _fScale
        End Get
        Set(value As Single)
            If _fScale <> value Then
                _fScale = value
                OnPropertyChanged("General")
            End If
        End Set
    End Property

    Public Property Font As Font
        Get
            Return _font
        End Get
        Set(value As Font)
            ' Fonts are compared by reference, so assigning a new but equal Font still raises a
            ' change.
            If _font IsNot value Then
                _font = value
                OnPropertyChanged(FONT_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property LineOffset As Single
        Get
            Return _fLineOffset
        End Get
        Set(value As Single)
            If _fLineOffset <> value Then
                _fLineOffset = value
                OnPropertyChanged(LINE_OFFSET_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property TextAlignment As GDIHelper.TextAlignmentOptions
        Get
            Return _tao
        End Get
        Set(value As GDIHelper.TextAlignmentOptions)
            If _tao <> value Then
                _tao = value
                OnPropertyChanged(TEXT_ALIGNMENT_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property TextOffset As Single
        Get
            Return _iTextOffset
        End Get
        Set(value As Single)
            If _iTextOffset <> value Then
                _iTextOffset = value
                OnPropertyChanged(TEXT_OFFSET_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Property VerticalText As Boolean
        Get
            Return _bVerticalText
        End Get
        Set(value As Boolean)
            If _bVerticalText <> value Then
                _bVerticalText = value
                OnPropertyChanged(VERTICAL_TEXT_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property Units As UnitType
        Get
            Return _units
        End Get
        Set(value As UnitType)
            If _units <> value Then
                _units = value
                OnPropertyChanged(UNITS_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property RoundingPrecision As Integer
        Get
            Return _iRoundingPrecision
        End Get
        Set(value As Integer)
            If _iRoundingPrecision <> value Then
                ' A negative value is dropped and the old precision kept, yet the change
                ' notification is still raised. Draw uses the value as the digit count of an "F"
                ' format string.
                If value >= 0 Then
                    _iRoundingPrecision = value
                End If
                OnPropertyChanged(PI_ROUNDINGPRECISION)
            End If
        End Set
    End Property

    <Browsable(False)>
    Public Overrides ReadOnly Property DesiredNumberOfPoints As Integer
        Get
            ' Draw renders only when the point list holds exactly this many points.
            Return 2
        End Get
    End Property

    Protected _project As Project

    Public Overrides WriteOnly Property Project() As Project
        Set(value As Project)
            ' Draw reads this to pick feet or metres when Units is set to follow the project.
            ' While it is Nothing, project units fall back to metres.
            _project = value
        End Set
    End Property

    <Browsable(False)>
    Public WriteOnly Property OffsetAlongWithLine As Single
        Set(offset As Single)
            ' Passed to the text drawing helper as its position along the line.
            _offsetAlongWithLine = offset
        End Set
    End Property

    Private _offsetAlongWithLine As Single

    Private _hasLine As Boolean

    Private _hasText As Boolean

    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        ' Each entry's key must equal the name the matching property raises in OnPropertyChanged.
        Dim General As DevComponents.DotNetBar.PropertySettings
        General = New DevComponents.DotNetBar.PropertySettings("General")
        General.DisplayName = My.Resources.UI_Strings.str_Scale1
        General.Description = My.Resources.UI_Strings.str_The_scale_must_match_the_scale_of_the
        General.Category = My.Resources.UI_Strings.str_Viewport_Properties
        _propertySettingsList.Add(General)

        Dim lineproperty As DevComponents.DotNetBar.PropertySettings = New DevComponents.DotNetBar.PropertySettings("Font")
        lineproperty.DisplayName = My.Resources.UI_Strings.str_Font
        lineproperty.Description = My.Resources.UI_Strings.str_The_font_used_in_the_dimension_text
        lineproperty.Category = My.Resources.UI_Strings.str_Text1
        _propertySettingsList.Add(lineproperty)

        Dim LineOffsetProperty As DevComponents.DotNetBar.PropertySettings = New DevComponents.DotNetBar.PropertySettings(LINE_OFFSET_PROPERTY_IDENTIFIER)
        LineOffsetProperty.DisplayName = My.Resources.UI_Strings.str_Line_Offset
        LineOffsetProperty.Description = My.Resources.UI_Strings.str_The_distance_the_dimension_line_is
        LineOffsetProperty.Category = My.Resources.UI_Strings.str_Dimension
        _propertySettingsList.Add(LineOffsetProperty)

        Dim TextAlignmentProperty As DevComponents.DotNetBar.PropertySettings = New DevComponents.DotNetBar.PropertySettings(TEXT_ALIGNMENT_PROPERTY_IDENTIFIER)
        TextAlignmentProperty.DisplayName = My.Resources.UI_Strings.str_Text_Alignment
        TextAlignmentProperty.Description = My.Resources.UI_Strings.str_How_the_text_is_aligned_relative_to_the
        TextAlignmentProperty.Category = My.Resources.UI_Strings.str_Dimension
        _propertySettingsList.Add(TextAlignmentProperty)

        Dim TextOffsetProperty As DevComponents.DotNetBar.PropertySettings = New DevComponents.DotNetBar.PropertySettings(TEXT_OFFSET_PROPERTY_IDENTIFIER)
        TextOffsetProperty.DisplayName = My.Resources.UI_Strings.str_Text_Offset
        TextOffsetProperty.Description = My.Resources.UI_Strings.str_The_distance_the_text_is_offset_from
        TextOffsetProperty.Category = My.Resources.UI_Strings.str_Text1
        _propertySettingsList.Add(TextOffsetProperty)

        Dim VerticalProperty As DevComponents.DotNetBar.PropertySettings = New DevComponents.DotNetBar.PropertySettings(VERTICAL_TEXT_PROPERTY_IDENTIFIER)
        VerticalProperty.DisplayName = My.Resources.UI_Strings.str_Vertical_Text
        VerticalProperty.Description = My.Resources.UI_Strings.str_Force_the_dimension_line_to_display
        VerticalProperty.Category = My.Resources.UI_Strings.str_Text1
        _propertySettingsList.Add(VerticalProperty)

        Dim UnitsProperty As DevComponents.DotNetBar.PropertySettings = New DevComponents.DotNetBar.PropertySettings(UNITS_PROPERTY_IDENTIFIER)
        UnitsProperty.DisplayName = My.Resources.UI_Strings.str_Units1
        UnitsProperty.Description = My.Resources.UI_Strings.str_The_units_used_to_display_the
        UnitsProperty.Category = My.Resources.UI_Strings.str_Dimension
        _propertySettingsList.Add(UnitsProperty)

        Dim PrecisionProperty As DevComponents.DotNetBar.PropertySettings = New DevComponents.DotNetBar.PropertySettings(PI_ROUNDINGPRECISION)
        PrecisionProperty.DisplayName = My.Resources.UI_Strings.str_Rounding_Precision
        PrecisionProperty.Description = My.Resources.UI_Strings.str_The_number_of_decimal_places_to_show
        PrecisionProperty.Category = My.Resources.UI_Strings.str_Dimension
        _propertySettingsList.Add(PrecisionProperty)

    End Sub

    ''' <summary>
    ''' Both flags start False, so the item draws nothing until this is called with at least one
    ''' True.
    ''' </summary>
    Public Sub SetDrawCondition(ByVal hasLine As Boolean, ByVal hasText As Boolean)
        _hasLine = hasLine
        _hasText = hasText
    End Sub

    Public Overrides Sub Draw(ByVal g As Graphics)
        Dim oldSmoothingMode As System.Drawing.Drawing2D.SmoothingMode

        ' Smoothing mode is saved before drawing and restored at the end, so other items drawn
        ' with the same Graphics keep their own setting.
        If _points.Count = 2 AndAlso (_hasLine OrElse _hasText) Then

            oldSmoothingMode = g.SmoothingMode
            g.SmoothingMode = SmoothingMode.HighQuality

            ' The unit normal to the segment is the sideways direction for the ticks and for the
            ' offset line.
            Dim dirVec As VectorF = VectorF.FromDifferenceOf(_points(1), _points(0))
            Dim perpVec As VectorF = dirVec.Perp()
            Dim normVec As VectorF = perpVec.Norm()

            If _hasText Then
                ' With a RoundingPrecision of 2 this gives "F2".
                Dim str As String = String.Format("F{0}", _iRoundingPrecision)
                ' The on-screen length times Scale divided by 100 is taken as inches, then
                ' converted. For example, a length of 200 at scale 50 gives 100 inches, shown with
                ' F2 as 2.54 metres.
                Dim Dist As String = String.Format(My.Resources.UI_Strings.String3792, Length.Convert(dirVec.Length() * _fScale / 100.0F, Length.Unit.Inch, Length.Unit.Metre).ToString(str))
                ' Feet are used for Imperial, or for project units when a project is set and it is
                ' not metric. The same 100 inches then shows as 8.33.
                If _units = UnitType.Imperial OrElse (_project IsNot Nothing AndAlso _units = UnitType.Project AndAlso Not _project.Metric) Then
                    Dist = String.Format(My.Resources.UI_Strings.str_ft2, Length.Convert(dirVec.Length() * _fScale / 100.0F, Length.Unit.Inch, Length.Unit.Foot).ToString(str))
                End If
                GDIHelper.DrawTextAlongLine(g, _points.ToArray(), Dist, Font, TextOffset, TextAlignment, Nothing, _offsetAlongWithLine)
            End If

            If _hasLine Then

                If _startarrow Then
                    ' Arrow caps are placed on the original end points, not the offset ones. The
                    ' start cap gets the points in reverse order and the end cap in forward order.
                    GDIHelper.AddArrowCap(g, _lineStyle.Color, _points(1), _points(0), _StartArrowSize, 2, False)
                End If
                If _endarrow Then
                    GDIHelper.AddArrowCap(g, _lineStyle.Color, _points(0), _points(1), _EndArrowSize, 2, False)
                End If

                Using linePen As Pen = New Pen(_lineStyle.Color, _lineStyle.Thickness)

                    Dim startCap As Single

                    ' Horizontal space need for the StartArrowHead
                    Dim FilletArrowSize_Before_Offset As Single = If(_StartArrowSize > 0, _StartArrowSize, 4)
                    ' A missing or zero arrow size falls back to 4 units for the tick's overhang.
                    Dim FilletArrowSize_After_Offset As Single = If(_EndArrowSize > 0, _EndArrowSize, 4)

                    ' The length needs to be trimmed/lengthened by FilletArrowSize+LineOffset on both ends
                    startCap = If(_fLineOffset < 0, -1.0F * (FilletArrowSize_Before_Offset + Math.Abs(_fLineOffset)), FilletArrowSize_Before_Offset + _fLineOffset)
                    g.DrawSafeLine(linePen, _points(0) - startCap * normVec, _points(0) + FilletArrowSize_Before_Offset * normVec)
                    ' The same rule is applied at the second point using the end arrow size.
                    Dim endCap As Single = If(_fLineOffset < 0, -1.0F * (FilletArrowSize_After_Offset + Math.Abs(_fLineOffset)), FilletArrowSize_After_Offset + _fLineOffset)
                    g.DrawSafeLine(linePen, _points(1) - endCap * normVec, _points(1) + FilletArrowSize_After_Offset * normVec)

                End Using
                Using extensionLinePen As Pen = New Pen(_lineStyle.Color, _lineStyle.Thickness)
                    extensionLinePen.DashStyle = _lineStyle.DashStyle
                    ' The line between the ticks is moved by minus LineOffset along the normal and
                    ' is the only stroke that uses the style's dash pattern.
                    g.DrawSafeLine(extensionLinePen, _points(0) - _fLineOffset * normVec, _points(1) - _fLineOffset * normVec)
                End Using

            End If

            ' Clears any clip region on the Graphics before handing it back.
            g.ResetClip()
            g.SmoothingMode = oldSmoothingMode
        End If
    End Sub

    ''' <summary>
    ''' This is both the version written by writeToStream and the highest version ReadFromStream
    ''' expects. Raising it pairs with a new version-gated read block.
    ''' </summary>
    Private _iFileVersion As Integer = 3

    Protected Overrides Sub ReadFromStream(ByVal inputStream As System.IO.Stream)

        ' The base item's data comes first in the stream, so this block starts where the base read
        ' stops.
        MyBase.ReadFromStream(inputStream)

        ' The reader is not disposed, because disposing a BinaryReader would close the shared
        ' stream that later items still read from.
        Dim reader As System.IO.BinaryReader = New BinaryReader(inputStream)
        Dim iVersion As Integer = reader.ReadInt32()

        ' The stored version is passed to the shared helper together with the current version and
        ' the type name before any field is read.
        VersionHelpers.CheckVersion(_iFileVersion, iVersion, Me.GetType().Name)

        ' Each block reads only the fields that version added. Fields from later versions keep the
        ' constructor defaults, for example a RoundingPrecision of 0.
        If iVersion >= 1 Then
            _fScale = reader.ReadSingle()
            _font = reader.ReadFont()
            _iTextOffset = reader.ReadSingle()
            _fLineOffset = reader.ReadSingle()
            _units = CType(reader.ReadInt32(), UnitType)
            _bVerticalText = reader.ReadBoolean()
        End If
        If iVersion >= 2 Then
            ' Version 2 added text alignment and the two arrow sizes. The arrow sizes are fields
            ' of the base line item, stored here.
            _tao = CType(reader.ReadInt32(), GDIHelper.TextAlignmentOptions)
            _StartArrowSize = reader.ReadSingle()
            _EndArrowSize = reader.ReadSingle()
        End If
        If iVersion >= 3 Then
            _iRoundingPrecision = reader.ReadInt32()
        End If
    End Sub

    Public Overrides Sub writeToStream(ByVal outputStream As System.IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)

        ' The release version is only forwarded to the base item. This block always writes the
        ' full current layout.
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)

        Dim writer As System.IO.BinaryWriter = New BinaryWriter(outputStream)
        ' Writes must follow the exact order and types ReadFromStream expects: enums as Int32,
        ' sizes as Single, then the precision last.
        writer.Write(_iFileVersion)
        writer.Write(_fScale)
        writer.Write(_font)
        writer.Write(_iTextOffset)
        writer.Write(_fLineOffset)
        writer.Write(CInt(_units))
        writer.Write(_bVerticalText)
        writer.Write(CInt(_tao))
        writer.Write(_StartArrowSize)
        writer.Write(_EndArrowSize)
        writer.Write(_iRoundingPrecision)
        ' Flushes buffered bytes to the stream without closing it, since further items may be
        ' written after this one.
        writer.Flush()
    End Sub

    Public Overrides ReadOnly Property ItemName As String
        Get
            ' The display name is taken from the localized UI resources.
            Return My.Resources.UI_Strings.str_Dimension_Item
        End Get
    End Property
End Class
