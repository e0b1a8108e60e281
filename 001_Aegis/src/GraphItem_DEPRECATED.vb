' Report item that holds a graph's appearance settings and saves and loads them from a binary
' stream in one fixed field order. These settings are the title and axis label styles, axis range,
' unit mode, gridlines, fill colour and legend. Every property change, including edits inside the
' nested LabelStyle objects forwarded by the ProperyChanged handlers, passes through the
' OnPropertyChanged override, which sets the measure-required flag. Measure and ContextChanged
' call drawPlots and keep its returned string as the error. Draw shows only the border when that
' string is Nothing, and otherwise a red frame with the message. drawPlots returns Nothing here;
' overrides can use xUnit and yUnit to convert base values by the unit mode, and ResetRange to
' clear the axis range.
Imports calmeZo.Aegis.Base
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports UUBase.Common.Math.Units
Imports System.Xml.Serialization
Imports System.IO
Imports calmeZo.Utilities.Serialization.Binary
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports DevComponents.DotNetBar

Public Class GraphItem_DEPRECATED
    Inherits ReportItemWithContext

#Region " Variables "
    ''' <summary>
    ''' Message returned by the last drawPlots call; Nothing means no error, and Draw then draws
    ''' only the border.
    ''' </summary>
    Private _error As String
    ''' <summary>
    ''' One font instance, shared by every graph item, used for the error text.
    ''' </summary>
    Private Shared ReadOnly _errorFont As New Font("Arial", 10)

    ''' <summary>
    ''' Compared with the leading Int32 of the stream in ReadFromStream; a mismatch aborts the load
    ''' before any field is read.
    ''' </summary>
    Private _CURRENT_VERSION As Integer
    ''' <summary>
    ''' Stored in the stream as its Int32 value, so these numbers must stay fixed for saved data to
    ''' read back as the same unit mode.
    ''' </summary>
    Public Enum UnitType
        Metric = 0
        Imperial = 1
        Project = 2
    End Enum

    ''' <summary>
    ''' Set by every property change through OnPropertyChanged and cleared at the end of Measure;
    ''' exposed through MeasureRequired.
    ''' </summary>
    Private _measureRequired As Boolean

    'Legend
    Public Const LEGEND_VISIBLE_PROPERTY_IDENTIFIER As String = "LegendVisible"
    Private _legendVisible As Boolean

    Public Const X_UNITS_PROPERTY_IDENTIFIER As String = "XUnits"
    ''' <summary>
    ''' Converter used by xUnit; when Nothing, X values pass through unconverted.
    ''' </summary>
    Private _xUnits As UUBase.Common.Math.Units.UnitConverter

    Public Const Y_UNITS_PROPERTY_IDENTIFIER As String = "YUnits"
    ''' <summary>
    ''' Converter used by yUnit; when Nothing, Y values pass through unconverted.
    ''' </summary>
    Private _yUnits As UUBase.Common.Math.Units.UnitConverter


    Public Const X_LABEL_PROPERTY_IDENTIFIER As String = "XLabel"
    Private _xLabel As LabelStyle


    Public Const X_VALUES_PROPERTY_IDENTIFIER As String = "XValues"
    ''' <summary>
    ''' Style for the axis value text; its Text is emptied whenever the style changes (see
    ''' _xValues_ProperyChanged).
    ''' </summary>
    Private _xValues As LabelStyle


    Public Const Y_LABEL_PROPERTY_IDENTIFIER As String = "YLabel"
    Private _yLabel As LabelStyle

    Public Const Y_VALUES_PROPERTY_IDENTIFIER As String = "YValues"
    Private _yValues As LabelStyle

    Public Const APPEND_UNITS_TO_LABEL_PROPERTY_IDENTIFIER As String = "AppendUnitsToLabel"

    Private _appendUnitsToLabel As Boolean

    Public Const SHOW_GRIDLINES_PROPERTY_IDENTIFIER As String = "ShowGridlines"

    Private _showGridlines As Boolean

    Public Const CHART_FILL_COLOR_PROPERTY_IDENTIFIER As String = "ChartFillColor"

    Private _chartFillColor As Drawing.Color

    Public Const TITLE_PROPERTY_IDENTIFIER As String = "Title"
    Private _title As LabelStyle
    Public Const X_MIN_PROPETY_IDENTIFIER As String = "XMin"
    ''' <summary>
    ''' Axis range. ResetRange sets all four limits to NaN, and the stream stores them in the order
    ''' xMin, yMin, xMax, yMax.
    ''' </summary>
    Private _xMin As Double

    Public Const X_MAX_PROPETY_IDENTIFIER As String = "XMax"
    Private _xMax As Double

    Public Const Y_MIN_PROPETY_IDENTIFIER As String = "YMin"
    Private _yMin As Double

    Public Const Y_MAX_PROPETY_IDENTIFIER As String = "YMax"
    Private _yMax As Double


    Public Const UNITS_PROPERTY_IDENTIFIER As String = "Units"
    ''' <summary>
    ''' Chooses whether xUnit and yUnit convert. Metric never converts. Imperial converts when a
    ''' converter is set. Project converts unless _project is set and reports Metric.
    ''' </summary>
    Private _units As UnitType

#End Region

    ''' <summary>
    ''' Re-runs drawPlots after the base has handled the new context, so the stored error reflects
    ''' that context.
    ''' </summary>
    Protected Overrides Sub ContextChanged()
        MyBase.ContextChanged()
        _error = drawPlots()
    End Sub

    ''' <summary>
    ''' Reads fields in exactly the order writeToStream writes them, after the base class has read
    ''' its own part. ShowGridlines, ChartFillColor and LegendVisible go through their setters, so a
    ''' changed value raises a notification and sets the measure flag. The other fields are assigned
    ''' directly and raise nothing.
    ''' </summary>
    Public Overrides Sub ReadFromStream(ByVal inputStream As System.IO.Stream)
        MyBase.ReadFromStream(inputStream)
        Dim reader As New BinaryReader(inputStream)

        If reader.ReadInt32 <> _CURRENT_VERSION Then Throw New Exception("Invalid Version.")

        ' Styles are filled in place, so all five LabelStyle objects must already exist. The order
        ' is title, xLabel, yLabel, xValues, yValues.
        readLabelStyle(_title, reader)
        readLabelStyle(_xLabel, reader)
        readLabelStyle(_yLabel, reader)
        readLabelStyle(_xValues, reader)
        readLabelStyle(_yValues, reader)
        ' CType on an enum does not check the range, so an unknown number becomes an unnamed
        ' UnitType value.
        _units = CType(reader.ReadInt32(), UnitType)
        ShowGridlines = reader.ReadBoolean()
        ChartFillColor = reader.ReadColor()
        ' Min, min, max, max order, matching writeToStream.
        _xMin = reader.ReadDouble()
        _yMin = reader.ReadDouble()
        _xMax = reader.ReadDouble()
        _yMax = reader.ReadDouble()
        LegendVisible = reader.ReadBoolean()
        _appendUnitsToLabel = reader.ReadBoolean()
    End Sub

    ''' <summary>
    ''' The base class writes first; this class then writes a format version number and its fields
    ''' in the order ReadFromStream reads them. saveAsReleaseVersion is only passed on to the base.
    ''' Flush pushes the BinaryWriter's buffered bytes into outputStream; the writer is not
    ''' disposed, so the stream stays open for the caller.
    ''' </summary>
    Public Overrides Sub writeToStream(ByVal outputStream As System.IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim writer As BinaryWriter

        MyBase.writeToStream(outputStream, saveAsReleaseVersion)

        writer = New BinaryWriter(outputStream)

        writer.Write(1)

        ' The label style order here must match ReadFromStream: title, xLabel, yLabel, xValues,
        ' yValues.
        writeLabelStyle(_title, writer)
        writeLabelStyle(_xLabel, writer)
        writeLabelStyle(_yLabel, writer)
        writeLabelStyle(_xValues, writer)
        writeLabelStyle(_yValues, writer)
        ' Written as Int32 so ReadFromStream can cast it back to UnitType.
        writer.Write(CInt(_units))
        writer.Write(_showGridlines)
        writer.Write(_chartFillColor)
        writer.Write(_xMin)
        writer.Write(_yMin)
        writer.Write(_xMax)
        writer.Write(_yMax)
        writer.Write(_legendVisible)
        writer.Write(_appendUnitsToLabel)
        writer.Flush()
    End Sub

    ''' <summary>
    ''' Copies Color, DropShadow, Font and Text into the existing style in that order, and each
    ''' setter raises PropertyChanged when its value differs. When setupLableStyles has attached its
    ''' handlers, any change to the XValues or YValues style empties that style's Text, so those two
    ''' end up with empty Text after a read.
    ''' </summary>
    Private Sub readLabelStyle(ByVal style As LabelStyle, ByVal reader As BinaryReader)
        style.Color = reader.ReadColor()
        style.DropShadow = reader.ReadBoolean()
        style.Font = reader.ReadFont()
        style.Text = reader.ReadString()
    End Sub

    Private Sub writeLabelStyle(ByVal style As LabelStyle, ByVal writer As BinaryWriter)
        writer.Write(style.Color)
        writer.Write(style.DropShadow)
        writer.Write(style.Font)
        ' Nothing is written as an empty string because BinaryWriter.Write(String) rejects
        ' Nothing, so such text reads back as an empty string rather than Nothing.
        writer.Write(If(style.Text, ""))
    End Sub

    ''' <summary>
    ''' Builds a new PlotStyle from Color, Name, Width (a Single), Visible and a DashStyle stored as
    ''' Int32, the same layout writePlotStyle produces. It is protected so derived classes can
    ''' persist plot styles in this layout.
    ''' </summary>
    Protected Function readPlotStyle(ByVal reader As BinaryReader) As PlotStyle
        Dim style As New PlotStyle

        style.Color = reader.ReadColor()
        style.Name = reader.ReadString()
        style.Width = reader.ReadSingle()
        style.Visible = reader.ReadBoolean()
        ' The cast does not validate, so any Int32 becomes a DashStyle value.
        style.LineStyle = CType(reader.ReadInt32(), DashStyle)

        Return style
    End Function

    ''' <summary>
    ''' Mirror of readPlotStyle; the field order in the two methods must stay identical.
    ''' </summary>
    Protected Sub writePlotStyle(ByVal style As PlotStyle, ByVal writer As BinaryWriter)
        writer.Write(style.Color)
        writer.Write(style.Name)
        writer.Write(style.Width)
        writer.Write(style.Visible)
        writer.Write(CInt(style.LineStyle))
    End Sub

    Public Overrides ReadOnly Property MeasureRequired() As Boolean
        Get
            Return _measureRequired
        End Get
    End Property

    ''' <summary>
    ''' Calls lableXAxis and lableYAxis, then drawPlots, and keeps drawPlots' result as the message
    ''' Draw shows. The flag is cleared only after drawPlots returns, so an exception there leaves
    ''' MeasureRequired True.
    ''' </summary>
    Public Overrides Sub Measure(ByVal g As System.Drawing.Graphics)
        MyBase.Measure(g)

        lableXAxis()
        lableYAxis()

        _error = drawPlots()
        _measureRequired = False
    End Sub

    Public Overrides Sub Draw(ByVal g As System.Drawing.Graphics)
        ' In this single-line If, both statements after Else run only when there is an error: a
        ' red outline of the item's bounds, then the message drawn at _location. Without an error
        ' only the border is drawn.
        If _error Is Nothing Then DrawBorder(g) Else g.DrawSafeRectangle(Pens.Red, New Rectangle(_location, _size)) : g.DrawString(_error, _errorFont, Brushes.DarkRed, _location)
    End Sub


    Public Property LegendVisible() As Boolean
        Get
            Return _legendVisible
        End Get
        Set(ByVal Value As Boolean)
            ' An equal value returns early, so no notification fires and MeasureRequired is left
            ' unchanged.
            If _legendVisible = Value Then Exit Property
            _legendVisible = Value
            OnPropertyChanged(LEGEND_VISIBLE_PROPERTY_IDENTIFIER)
        End Set
    End Property
    <Browsable(False)> _
    Public Property XUnits() As UUBase.Common.Math.Units.UnitConverter
        Get
            Return _xUnits
        End Get
        Set(ByVal Value As UUBase.Common.Math.Units.UnitConverter)
            ' No equality check here: assigning the same converter again still raises a
            ' notification and marks the item for measuring.
            _xUnits = Value
            OnPropertyChanged(X_UNITS_PROPERTY_IDENTIFIER)
        End Set
    End Property

    <Browsable(False)> _
    Public Property YUnits() As UUBase.Common.Math.Units.UnitConverter
        Get
            Return _yUnits
        End Get
        Set(ByVal Value As UUBase.Common.Math.Units.UnitConverter)
            _yUnits = Value
            OnPropertyChanged(Y_UNITS_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' Read-only. Callers edit the returned style in place, and its PropertyChanged is forwarded by
    ''' the handler attached in setupLableStyles.
    ''' </summary>
    Public ReadOnly Property XLabel() As LabelStyle
        Get
            Return _xLabel
        End Get
    End Property
    Public ReadOnly Property XValues() As LabelStyle
        Get
            Return _xValues
        End Get
    End Property


    Public ReadOnly Property YLabel() As LabelStyle
        Get
            Return _yLabel
        End Get
    End Property


    Public ReadOnly Property YValues() As LabelStyle
        Get
            Return _yValues
        End Get
    End Property

    Public Property AppendUnitsToLabel() As Boolean
        Get
            Return _appendUnitsToLabel
        End Get
        Set(ByVal Value As Boolean)
            If _appendUnitsToLabel <> Value Then
                _appendUnitsToLabel = Value
                OnPropertyChanged(APPEND_UNITS_TO_LABEL_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property ShowGridlines() As Boolean
        Get
            Return _showGridlines
        End Get
        Set(ByVal Value As Boolean)
            If _showGridlines = Value Then Exit Property
            _showGridlines = Value
            OnPropertyChanged(SHOW_GRIDLINES_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property ChartFillColor() As Drawing.Color
        Get
            Return _chartFillColor
        End Get
        Set(ByVal Value As Drawing.Color)
            If _chartFillColor = Value Then Exit Property
            _chartFillColor = Value
            OnPropertyChanged(CHART_FILL_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public ReadOnly Property Title() As LabelStyle
        Get
            Return _title
        End Get
    End Property
    Public Overridable Property XMin() As Double
        Get
            Return _xMin
        End Get
        Set(ByVal Value As Double)
            ' After ResetRange the field is NaN, and NaN = NaN is False, so assigning NaN again
            ' still notifies.
            If _xMin = Value Then Exit Property
            _xMin = Value
            OnPropertyChanged(X_MIN_PROPETY_IDENTIFIER)
        End Set
    End Property

    Public Overridable Property XMax() As Double
        Get
            Return _xMax
        End Get
        Set(ByVal value As Double)
            If _xMax = value Then Exit Property
            _xMax = value
            OnPropertyChanged(X_MAX_PROPETY_IDENTIFIER)
        End Set
    End Property

    Public Overridable Property YMin() As Double
        Get
            Return _yMin
        End Get
        Set(ByVal Value As Double)
            If _yMin = Value Then Exit Property
            _yMin = Value
            OnPropertyChanged(Y_MIN_PROPETY_IDENTIFIER)
        End Set
    End Property

    Public Overridable Property YMax() As Double
        Get
            Return _yMax
        End Get
        Set(ByVal value As Double)
            If _yMax = value Then Exit Property
            _yMax = value
            OnPropertyChanged(Y_MAX_PROPETY_IDENTIFIER)
        End Set
    End Property

    Public Property Units() As UnitType
        Get
            Return _units
        End Get
        Set(ByVal Value As UnitType)
            If _units = Value Then Exit Property
            _units = Value
            OnPropertyChanged(UNITS_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' Adds one entry per property identifier after the base class entries, pairing each with a
    ''' display name and category from UI_Strings.
    ''' </summary>
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()

        Dim chartVisibleSetting As New PropertySettings(LEGEND_VISIBLE_PROPERTY_IDENTIFIER)
        chartVisibleSetting.DisplayName = My.Resources.UI_Strings.str_Legend_Visible
        chartVisibleSetting.Category = My.Resources.UI_Strings.str_Appearance
        _propertySettingsList.Add(chartVisibleSetting)

        Dim xLabelSetting As New PropertySettings(X_LABEL_PROPERTY_IDENTIFIER)
        xLabelSetting.DisplayName = My.Resources.UI_Strings.str_Label
        xLabelSetting.Category = My.Resources.UI_Strings.str_Axes
        _propertySettingsList.Add(xLabelSetting)

        Dim xValuesSetting As New PropertySettings(X_VALUES_PROPERTY_IDENTIFIER)
        xValuesSetting.DisplayName = My.Resources.UI_Strings.str_Values1
        xValuesSetting.Category = My.Resources.UI_Strings.str_Axes
        _propertySettingsList.Add(xValuesSetting)

        Dim yLabelSetting As New PropertySettings(Y_LABEL_PROPERTY_IDENTIFIER)
        yLabelSetting.DisplayName = My.Resources.UI_Strings.str_Label1
        yLabelSetting.Category = My.Resources.UI_Strings.str_Axes
        _propertySettingsList.Add(yLabelSetting)

        Dim yValuesSetting As New PropertySettings(Y_VALUES_PROPERTY_IDENTIFIER)
        yValuesSetting.DisplayName = My.Resources.UI_Strings.str_Values2
        yValuesSetting.Category = My.Resources.UI_Strings.str_Axes
        _propertySettingsList.Add(yValuesSetting)

        Dim appendUnitsToLabelSetting As New PropertySettings(APPEND_UNITS_TO_LABEL_PROPERTY_IDENTIFIER)
        appendUnitsToLabelSetting.DisplayName = My.Resources.UI_Strings.str_Append_Units_to_Label
        appendUnitsToLabelSetting.Category = My.Resources.UI_Strings.str_Axes
        _propertySettingsList.Add(appendUnitsToLabelSetting)

        Dim gridLineSetting As New PropertySettings(SHOW_GRIDLINES_PROPERTY_IDENTIFIER)
        gridLineSetting.DisplayName = My.Resources.UI_Strings.str_Show_Grid_lines
        gridLineSetting.Category = My.Resources.UI_Strings.str_Background
        _propertySettingsList.Add(gridLineSetting)

        Dim chartFillColorSetting As New PropertySettings(CHART_FILL_COLOR_PROPERTY_IDENTIFIER)
        chartFillColorSetting.DisplayName = My.Resources.UI_Strings.str_Chart_Fill_Color
        chartFillColorSetting.Category = My.Resources.UI_Strings.str_Background
        _propertySettingsList.Add(chartFillColorSetting)

        Dim titleSetting As New PropertySettings(TITLE_PROPERTY_IDENTIFIER)
        titleSetting.DisplayName = My.Resources.UI_Strings.str_Title
        titleSetting.Category = My.Resources.UI_Strings.str_Appearance
        _propertySettingsList.Add(titleSetting)

        Dim xMinSetting As New PropertySettings(X_MIN_PROPETY_IDENTIFIER)
        xMinSetting.DisplayName = My.Resources.UI_Strings.str_Min
        xMinSetting.Category = My.Resources.UI_Strings.str_Range
        _propertySettingsList.Add(xMinSetting)

        Dim xMaxSetting As New PropertySettings(X_MAX_PROPETY_IDENTIFIER)
        xMaxSetting.DisplayName = My.Resources.UI_Strings.str_Max
        xMaxSetting.Category = My.Resources.UI_Strings.str_Range
        _propertySettingsList.Add(xMaxSetting)

        Dim yMinSetting As New PropertySettings(Y_MIN_PROPETY_IDENTIFIER)
        yMinSetting.DisplayName = My.Resources.UI_Strings.str_Min1
        yMinSetting.Category = My.Resources.UI_Strings.str_Range
        _propertySettingsList.Add(yMinSetting)

        Dim yMaxSetting As New PropertySettings(Y_MAX_PROPETY_IDENTIFIER)
        yMaxSetting.DisplayName = My.Resources.UI_Strings.str_Max1
        yMaxSetting.Category = My.Resources.UI_Strings.str_Range
        _propertySettingsList.Add(yMaxSetting)

        Dim unitsSetting As New PropertySettings(UNITS_PROPERTY_IDENTIFIER)
        unitsSetting.DisplayName = My.Resources.UI_Strings.str_Units1
        unitsSetting.Category = My.Resources.UI_Strings.str_Appearance
        _propertySettingsList.Add(unitsSetting)

        ' These entries use the member names of LabelStyle (Text, Font, Color, DropShadow) and
        ' PlotStyle (Name, Color, Width, LineStyle, Visible) and get no category. Color is added
        ' twice, with the same display name.
        Dim textSetting As New PropertySettings("Text")
        textSetting.DisplayName = My.Resources.UI_Strings.str_Text1
        _propertySettingsList.Add(textSetting)

        Dim titleFontSetting As New PropertySettings("Font")
        titleFontSetting.DisplayName = My.Resources.UI_Strings.str_Font
        _propertySettingsList.Add(titleFontSetting)

        Dim titleColorSetting As New PropertySettings("Color")
        titleColorSetting.DisplayName = My.Resources.UI_Strings.str_Color
        _propertySettingsList.Add(titleColorSetting)

        Dim titleDropShadowSetting As New PropertySettings("DropShadow")
        titleDropShadowSetting.DisplayName = My.Resources.UI_Strings.str_Drop_Shadow
        _propertySettingsList.Add(titleDropShadowSetting)

        Dim nameSetting As New PropertySettings("Name")
        nameSetting.DisplayName = My.Resources.UI_Strings.str_Name1
        _propertySettingsList.Add(nameSetting)

        Dim legendColorSetting As New PropertySettings("Color")
        legendColorSetting.DisplayName = My.Resources.UI_Strings.str_Color
        _propertySettingsList.Add(legendColorSetting)

        Dim legendWidthSetting As New PropertySettings("Width")
        legendWidthSetting.DisplayName = My.Resources.UI_Strings.str_Width
        _propertySettingsList.Add(legendWidthSetting)

        Dim legendLineStyleSetting As New PropertySettings("LineStyle")
        legendLineStyleSetting.DisplayName = My.Resources.UI_Strings.str_Line_Style
        _propertySettingsList.Add(legendLineStyleSetting)

        Dim legendVisibleSetting As New PropertySettings("Visible")
        legendVisibleSetting.DisplayName = My.Resources.UI_Strings.str_Visible
        _propertySettingsList.Add(legendVisibleSetting)
    End Sub

    ''' <summary>
    ''' Creates the five label styles, giving the two value styles a size-12 Arial font, and
    ''' subscribes to each one's PropertyChanged. readLabelStyle needs these objects to exist before
    ''' it can fill them.
    ''' </summary>
    Private Sub setupLableStyles()
        _title = New LabelStyle
        _xLabel = New LabelStyle
        _xValues = New LabelStyle With {.Font = New Font("Arial", 12)}
        _yValues = New LabelStyle With {.Font = New Font("Arial", 12)}
        _yLabel = New LabelStyle

        ' The handlers take no parameters; VB's relaxed delegate conversion lets them attach to
        ' PropertyChangedEventHandler.
        AddHandler _title.PropertyChanged, AddressOf title_ProperyChanged
        AddHandler _xLabel.PropertyChanged, AddressOf _xLabel_ProperyChanged
        AddHandler _xValues.PropertyChanged, AddressOf _xValues_ProperyChanged
        AddHandler _yValues.PropertyChanged, AddressOf _yValues_ProperyChanged
        AddHandler _yLabel.PropertyChanged, AddressOf _yLabel_ProperyChanged
    End Sub

    ''' <summary>
    ''' Sets the fields directly, bypassing the setters, so no notification fires and
    ''' MeasureRequired is not set.
    ''' </summary>
    Protected Sub ResetRange()
        _xMax = Double.NaN
        _xMin = Double.NaN
        _yMax = Double.NaN
        _yMin = Double.NaN
    End Sub

    ''' <summary>
    ''' Return Nothing for success. An override returns an error message, which Measure and
    ''' ContextChanged store and Draw displays in place of the border.
    ''' </summary>
    Protected Overridable Function drawPlots() As String
        Return Nothing
    End Function

    ''' <summary>
    ''' Examples: with Units Imperial and an X converter set, the result is
    ''' _xUnits.ConvertFromBase(value); with Units Metric, or with no converter, value comes back
    ''' unchanged. With Units Project, value comes back unchanged only when _project is set and its
    ''' Metric is True, otherwise it is converted. AndAlso keeps _project.Metric from being read
    ''' when _project is Nothing.
    ''' </summary>
    Protected Function xUnit(ByVal value As Double) As Double
        If (_xUnits Is Nothing OrElse _units = UnitType.Metric) Or ((_units = UnitType.Project And _project IsNot Nothing) AndAlso _project.Metric) Then Return value
        Return _xUnits.ConvertFromBase(value)
    End Function

    ''' <summary>
    ''' Same rules as xUnit, applied with _yUnits.
    ''' </summary>
    Protected Function yUnit(ByVal value As Double) As Double
        If (_yUnits Is Nothing OrElse _units = UnitType.Metric) Or ((_units = UnitType.Project And _project IsNot Nothing) AndAlso _project.Metric) Then Return value
        Return _yUnits.ConvertFromBase(value)
    End Function

    Private Sub lableXAxis()
    End Sub

    Private Sub lableYAxis()
    End Sub

    ''' <summary>
    ''' Every notification from this class, including those forwarded from the label styles, passes
    ''' here, so the flag is set before the base implementation runs.
    ''' </summary>
    Protected Overrides Sub OnPropertyChanged(ByVal propertyName As String)
        _measureRequired = True
        MyBase.OnPropertyChanged(propertyName)
    End Sub


    ''' <summary>
    ''' Display name of the item, taken from the UI string resources.
    ''' </summary>
    Public Overrides ReadOnly Property ItemName() As String
        Get
            Return My.Resources.UI_Strings.str_Graph
        End Get
    End Property

    ''' <summary>
    ''' Reports any change inside the title style as a change of the Title property.
    ''' </summary>
    Private Sub title_ProperyChanged()
        OnPropertyChanged(TITLE_PROPERTY_IDENTIFIER)
    End Sub

    ''' <summary>
    ''' Calls lableXAxis, then reports XLabel as changed.
    ''' </summary>
    Private Sub _xLabel_ProperyChanged()
        lableXAxis()
        OnPropertyChanged(X_LABEL_PROPERTY_IDENTIFIER)
    End Sub

    ''' <summary>
    ''' Empties the value style's Text on every change. If Text was not empty, this raises
    ''' PropertyChanged again and re-enters this handler; the second pass finds Text already empty,
    ''' so recursion stops there. Example: changing the font while Text is "5" gives two XValues
    ''' notifications, while changing it with Text already empty gives one.
    ''' </summary>
    Private Sub _xValues_ProperyChanged()
        _xValues.Text = ""
        OnPropertyChanged(X_VALUES_PROPERTY_IDENTIFIER)
    End Sub

    ''' <summary>
    ''' Same as the X values handler: clears Text and reports YValues, twice when Text was not
    ''' empty.
    ''' </summary>
    Private Sub _yValues_ProperyChanged()
        _yValues.Text = ""
        OnPropertyChanged(Y_VALUES_PROPERTY_IDENTIFIER)
    End Sub

    ''' <summary>
    ''' Calls lableYAxis, then reports YLabel as changed.
    ''' </summary>
    Private Sub _yLabel_ProperyChanged()
        lableYAxis()
        OnPropertyChanged(Y_LABEL_PROPERTY_IDENTIFIER)
    End Sub

    ''' <summary>
    ''' Observable text style: each setter returns early on an unchanged value and otherwise raises
    ''' PropertyChanged with the property's name. The attribute assigns the generic type converter
    ''' for LabelStyle.
    ''' </summary>
    <TypeConverter(GetType(UUBase.Common.TypeConversion.GenericTypeConverter(Of LabelStyle)))> _
    Public Class LabelStyle
        Implements INotifyPropertyChanged

        Public Const TEXT_PROPERTY_IDENTIFIER As String = "Text"

        Private _text As String

        Public Const FONT_PROPERTY_IDENTIFIER As String = "Font"

        Private _font As Font

        Public Const COLOR_PROPERTY_IDENTIFIER As String = "Color"

        Private _color As Drawing.Color

        Public Const DROP_SHADOW_PROPERTY_IDENTIFIER As String = "DropShadow"

        Private _dropShadow As Boolean

        Public Property Text() As String
            Get
                Return _text
            End Get
            Set(ByVal Value As String)
                ' String.Equals accepts Nothing on either side, so Nothing to Nothing raises
                ' nothing, while Nothing to an empty string does raise.
                If String.Equals(_text, Value) Then Exit Property
                _text = Value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Text"))
            End Set
        End Property

        Public Property Font() As Font
            Get
                Return _font
            End Get
            Set(ByVal Value As Font)
                ' Reference comparison: a different Font object with the same face and size still
                ' counts as a change.
                If (_font Is Value) Then Exit Property
                _font = Value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Font"))
            End Set
        End Property

        Public Property Color() As Drawing.Color
            Get
                Return _color
            End Get
            Set(ByVal Value As Drawing.Color)
                If _color = Value Then Exit Property
                _color = Value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Color"))
            End Set
        End Property


        Public Property DropShadow() As Boolean
            Get
                Return _dropShadow
            End Get
            Set(ByVal Value As Boolean)
                If _dropShadow = Value Then Exit Property
                _dropShadow = Value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("DropShadow"))
            End Set
        End Property

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
        ''' <summary>
        ''' Returns a fixed resource string, not the style's text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return My.Resources.UI_Strings.str_Label_Style
        End Function
    End Class

    ''' <summary>
    ''' Observable line style for one plot, following the same pattern as LabelStyle. Its five
    ''' values are the ones readPlotStyle and writePlotStyle persist.
    ''' </summary>
    <TypeConverter(GetType(UUBase.Common.TypeConversion.GenericTypeConverter(Of PlotStyle)))> _
    Public Class PlotStyle
        Implements INotifyPropertyChanged

        Public Const NAME_PROPERTY_IDENTIFIER As String = "Name"

        Private _name As String

        Public Const COLOR_PROPERTY_IDENTIFIER As String = "Color"

        Private _color As Drawing.Color

        Public Const WIDTH_PROPERTY_IDENTIFIER As String = "Width"

        Private _width As Single

        Public Const LINE_STYLE_PROPERTY_IDENTIFIER As String = "LineStyle"

        Private _lineStyle As Drawing2D.DashStyle

        Public Const VISIBLE_PROPERTY_IDENTIFIER As String = "Visible"

        Private _visible As Boolean

        Public Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal Value As String)
                If String.Equals(_name, Value) Then Exit Property
                _name = Value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Name"))
            End Set
        End Property


        Public Property Color() As Drawing.Color
            Get
                Return _color
            End Get
            Set(ByVal Value As Drawing.Color)
                If _color = Value Then Exit Property
                _color = Value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Color"))
            End Set
        End Property


        Public Property Width() As Single
            Get
                Return _width
            End Get
            Set(ByVal Value As Single)
                ' Uses <>, which is always True for NaN, so assigning NaN raises PropertyChanged
                ' every time.
                If _width <> Value Then
                    _width = Value
                    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Width"))
                End If
            End Set
        End Property

        Public Property LineStyle() As Drawing2D.DashStyle
            Get
                Return _lineStyle
            End Get
            Set(ByVal Value As Drawing2D.DashStyle)
                If _lineStyle = Value Then Exit Property
                _lineStyle = Value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("LineStyle"))
            End Set
        End Property

        Public Property Visible() As Boolean
            Get
                Return _visible
            End Get
            Set(ByVal Value As Boolean)
                If _visible = Value Then Exit Property
                _visible = Value
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs("Visible"))
            End Set
        End Property

        ''' <summary>
        ''' Returns a fixed resource string, whatever the style's values.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return My.Resources.UI_Strings.str_Plot_Style
        End Function

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    End Class

End Class
