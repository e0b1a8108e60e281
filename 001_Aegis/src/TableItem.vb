' Lays out, draws and exports a grid of string cells as a report item, with font scaling and
' binary persistence of its appearance settings. A context change or any property change calls
' populate, which fills _data (subclasses override it) and flags that a measure is needed. Measure
' then sizes every column and row from the cell text and grows the item to fit. Draw aligns that
' grid inside the item's bounds and paints row bands, cells through the overridable
' getFont/getFormat/renderCell hooks, and then gridlines. _data, _rowHeights and _columnWidths are
' shared state that must agree, so Draw paints only the background while the measured row count
' differs from the data.
Imports calmeZo.Utilities.Colors
Imports calmeZo.Utilities.Strings
Imports DevComponents.DotNetBar
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Serialization.Binary
Imports calmeZo.Utilities.Extensions.SystemGraphics
Imports System.ComponentModel
Imports System.Text

''' <summary>
''' Subclasses supply tableName and fill _data by overriding populate. This base class owns layout,
''' drawing, delimited export and serialization of the shared appearance settings, and
''' IDrawsStringItem lets the font scale be set from outside through ScaleFont.
''' </summary>
Public MustInherit Class TableItem
    Inherits ReportItemWithContext
    Implements IDrawsStringItem

    ''' <summary>A table in Arial 8 with black grid lines on white rows, measured before it is first drawn.</summary>
    Protected Sub New()
        _font = New Font("Arial", 8.0F)
        _defaultFormat = New StringFormat()
        ' The scale starts at 1, so ScaledFont can build a valid font even if ScaleFont is never
        ' called. A factor of 0 would ask Font's constructor for a zero size, which it rejects.
        _fontScale = 1
        _gridlineWidth = 1
        _gridlineColor = Color.Black
        _rowBackground = Color.White
        ' Both backgrounds start white, so row banding stays invisible until one of them is
        ' changed.
        _alternatingRowBackground = Color.White
        _measureRequired = True
    End Sub

#Region "Member Variables"

    ''' <summary>
    ''' Set by populate and OnPropertyChanged, and cleared only at the end of Measure.
    ''' </summary>
    Protected _measureRequired As Boolean
    ''' <summary>
    ''' Full grid size including every gridline. Draw compares it with _size to place the grid
    ''' according to the alignment settings.
    ''' </summary>
    Protected _tableSize As SizeF
    ''' <summary>
    ''' One height per row, the tallest measured cell in that row. Draw runs only when the length of
    ''' this array equals the number of rows in _data.
    ''' </summary>
    Protected _rowHeights As Single()
    ''' <summary>
    ''' One width per column of the first row, the widest measured cell in that column.
    ''' </summary>
    Protected _columnWidths As Single()
    ''' <summary>
    ''' Cell text held as rows of cells, drawn from row 0 downward. Measure reads as many cells from
    ''' each row as the first row has, so rows are expected to be at least that long.
    ''' </summary>
    Protected _data As String()()
    Private _defaultFormat As StringFormat

    ''' <summary>
    ''' These identifier strings are passed to OnPropertyChanged and also serve as keys in
    ''' buildPropertySettingsList.
    ''' </summary>
    Public Const FONT_PROPERTY_IDENTIFIER As String = "Font"
    Protected _font As Font

    Public Const GRIDLINE_WIDTH_PROPERTY_IDENTIFIER As String = "GridlineWidth"
    Protected _gridlineWidth As Single

    Public Const VERTICAL_ALIGNMENT_PROPERTY_IDENTIFIER As String = "VerticalAlignment"
    ''' <summary>
    ''' The numeric value of this field indexes the yMod multipliers in Draw.
    ''' </summary>
    Protected _verticalAlignment As VerticalAlignmentOptions

    Public Const HORIZONTAL_ALIGNMENT_PROPERTY_IDENTIFIER As String = "HorizontalAlignment"
    Protected _horizontalAlignment As HorizontalAlignmentOptions

    Public Const GRIDLINE_COLOR_PROPERTY_IDENTIFIER As String = "GridlineColor"
    Protected _gridlineColor As Color

    Public Const ROW_BACKGROUND_PROPERTY_IDENTIFIER As String = "RowBackground"
    Protected _rowBackground As Color

    Public Const ALTERNATING_ROW_BACKGROUND_PROPERTY_IDENTIFIER As String = "AlternatingRowBackground"
    Protected _alternatingRowBackground As Color

    Public Const PI_EXPORTNAME As String = "ExportName"
    Protected _exportName As String

    Public Const ROWS_PI As String = "Rows"
    Public Const COLUMNS_PI As String = "Columns"
    Public Const COLUMN_VALUE_PI As String = "ColumnValue"
    Public Const CUSTOM_FORMULA_PI As String = "CustomFormula"

    ''' <summary>
    ''' Version number read from the stream; the export name is present in the stream only when this
    ''' is 2 or more.
    ''' </summary>
    Protected _base_version As Int32

    ''' <summary>
    ''' writeToStream always writes this number, whatever release version is requested.
    ''' </summary>
    Private _CURRENT_VERSION As Int32 = 3

#End Region

#Region "Properties"

    ''' <summary>
    ''' Fallback for ExportName when no export name has been set.
    ''' </summary>
    <Browsable(False)>
    Public MustOverride ReadOnly Property tableName As String

    <Browsable(False)>
    Public ReadOnly Property Data() As String()()
        Get
            ' Returns the array itself, so a caller that edits it changes what is drawn and
            ' exported without marking a re-measure.
            Return _data
        End Get
    End Property

    <Browsable(False)>
    Public Overrides ReadOnly Property MeasureRequired() As Boolean
        Get
            Return _measureRequired
        End Get
    End Property

    Public Property Font() As Font
        Get
            Return _font
        End Get
        Set(ByVal value As Font)
            ' Comparison is by reference, so assigning an equal but distinct Font instance still
            ' raises a change.
            If _font IsNot value Then
                _font = value
                OnPropertyChanged(FONT_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Property GridlineWidth() As Single
        Get
            Return _gridlineWidth
        End Get
        Set(ByVal value As Single)
            If _gridlineWidth = value Then Exit Property
            _gridlineWidth = value
            OnPropertyChanged(GRIDLINE_WIDTH_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property VerticalAlignment() As VerticalAlignmentOptions
        Get
            Return _verticalAlignment
        End Get
        Set(ByVal value As VerticalAlignmentOptions)
            If _verticalAlignment = value Then Exit Property
            _verticalAlignment = value
            OnPropertyChanged(VERTICAL_ALIGNMENT_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property HorizontalAlignment() As HorizontalAlignmentOptions
        Get
            Return _horizontalAlignment
        End Get
        Set(ByVal value As HorizontalAlignmentOptions)
            If _horizontalAlignment = value Then Exit Property
            _horizontalAlignment = value
            OnPropertyChanged(HORIZONTAL_ALIGNMENT_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property GridlineColor() As Color
        Get
            Return _gridlineColor
        End Get
        Set(ByVal value As Color)
            If _gridlineColor = value Then Exit Property
            _gridlineColor = value
            OnPropertyChanged(GRIDLINE_COLOR_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property RowBackground() As Color
        Get
            Return _rowBackground
        End Get
        Set(ByVal value As Color)
            If _rowBackground = value Then Exit Property
            _rowBackground = value
            OnPropertyChanged(ROW_BACKGROUND_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property AlternatingRowBackground() As Color
        Get
            Return _alternatingRowBackground
        End Get
        Set(ByVal value As Color)
            If _alternatingRowBackground = value Then Exit Property
            _alternatingRowBackground = value
            OnPropertyChanged(ALTERNATING_ROW_BACKGROUND_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Public Property ExportName As String
        Get
            ' Both Nothing and "" fall back to the subclass's table name, so clearing the export
            ' name restores the default.
            If String.IsNullOrEmpty(_exportName) Then
                Return tableName
            Else
                Return _exportName
            End If
        End Get
        Set(value As String)
            ' VB string equality treats Nothing and "" as equal, so switching between them raises
            ' no change event.
            If value = _exportName Then Exit Property
            _exportName = value
            OnPropertyChanged(PI_EXPORTNAME)
        End Set
    End Property

#End Region

#Region "Loading/Saving"

    Protected Overrides Sub buildPropertySettingsList()
        ' The base entries are added first. Each entry here then pairs a property name with a
        ' localized display name and, for most entries, a description and category.
        MyBase.buildPropertySettingsList()

        _propertySettingsList.Add(New PropertySettings(FONT_PROPERTY_IDENTIFIER) _
        With {
            .DisplayName = My.Resources.UI_Strings.str_Font,
            .Description = My.Resources.UI_Strings.str_The_font_that_will_be_used_to_display,
            .Category = My.Resources.UI_Strings.str_Appearance})

        _propertySettingsList.Add(New PropertySettings(GRIDLINE_WIDTH_PROPERTY_IDENTIFIER) _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Grid_Line_Width,
                                      .Description = My.Resources.UI_Strings.str_The_width_of_the_table_grid_lines,
                                      .Category = My.Resources.UI_Strings.str_Appearance})

        _propertySettingsList.Add(New PropertySettings(VERTICAL_ALIGNMENT_PROPERTY_IDENTIFIER) _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Vertical_Alignment,
                                      .Description = My.Resources.UI_Strings.str_The_alignment_of_the_table_vertically,
                                      .Category = My.Resources.UI_Strings.str_Layout})

        _propertySettingsList.Add(New PropertySettings(HORIZONTAL_ALIGNMENT_PROPERTY_IDENTIFIER) _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Horizontal_Alignment,
                                      .Description = My.Resources.UI_Strings.str_The_alignment_of_the_table,
                                      .Category = My.Resources.UI_Strings.str_Layout})

        _propertySettingsList.Add(New PropertySettings(GRIDLINE_COLOR_PROPERTY_IDENTIFIER) _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Grid_Line_Color,
                                      .Description = My.Resources.UI_Strings.str_The_color_of_the_table_grid_lines,
                                      .Category = My.Resources.UI_Strings.str_Appearance})

        _propertySettingsList.Add(New PropertySettings(ROW_BACKGROUND_PROPERTY_IDENTIFIER) _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Row_Background_Color,
                                      .Description = My.Resources.UI_Strings.str_The_color_of_the_row_background_for_odd,
                                      .Category = My.Resources.UI_Strings.str_Appearance})

        _propertySettingsList.Add(New PropertySettings(ALTERNATING_ROW_BACKGROUND_PROPERTY_IDENTIFIER) _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Alternating_Row_Background_Color,
                                      .Description = My.Resources.UI_Strings.str_The_background_color_of_the_table_even,
                                      .Category = My.Resources.UI_Strings.str_Appearance})

        ' The Rows and ColumnValue entries carry only a display name, with no description or
        ' category.
        _propertySettingsList.Add(New PropertySettings(ROWS_PI) _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Rows})

        _propertySettingsList.Add(New PropertySettings(COLUMNS_PI) _
                                  With {
                                      .Category = My.Resources.UI_Strings.str_Table,
                                      .DisplayName = My.Resources.UI_Strings.str_Columns})

        _propertySettingsList.Add(New PropertySettings(PI_EXPORTNAME) _
                                  With {.DisplayName = My.Resources.UI_Strings.str_Export_Name,
                                        .Category = My.Resources.UI_Strings.str_Table,
                                        .Description = My.Resources.UI_Strings.str_The_name_used_for_the_table_file_name
                                        })

        ' From here on, the keys are given as literal strings rather than as identifier constants
        ' of this class.
        _propertySettingsList.Add(New PropertySettings("RoundingOptions") _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Rounding_Options,
                                      .Description = My.Resources.UI_Strings.str_How_numeric_values_will_be_rounded})

        _propertySettingsList.Add(New PropertySettings("RoundingTo") _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Rounding_To,
                                      .Description = My.Resources.UI_Strings.str_How_many_decimal_places_to_round_the})

        _propertySettingsList.Add(New PropertySettings("Units") _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Units1,
                                      .Description = My.Resources.UI_Strings.str_The_units_to_display_the_column_value})

        _propertySettingsList.Add(New PropertySettings("HeaderJustification") _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Header_Justification,
                                      .Description = My.Resources.UI_Strings.str_The_alignment_of_the_header_text})

        _propertySettingsList.Add(New PropertySettings("Justification") _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Justification,
                                      .Description = My.Resources.UI_Strings.str_The_alignment_of_the_data_within_the})

        _propertySettingsList.Add(New PropertySettings("MinimumSize") _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Minimum_Size,
                                      .Description = My.Resources.UI_Strings.str_The_minimum_width_of_the_column})

        _propertySettingsList.Add(New PropertySettings("UnitPostfix") _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Unit_Postfix,
                                      .Description = My.Resources.UI_Strings.str_Control_where_units_are_placed})

        _propertySettingsList.Add(New PropertySettings(COLUMN_VALUE_PI) _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Column_Value})

        _propertySettingsList.Add(New PropertySettings(CUSTOM_FORMULA_PI) _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Custom_Formula,
                                      .Description = My.Resources.UI_Strings.str_Display_the_results_of_custom_formula})

        _propertySettingsList.Add(New PropertySettings("StartingHole") _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Starting_Hole,
                                      .Description = ""})

        _propertySettingsList.Add(New PropertySettings("StartingHoleRotationAngle") _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Starting_Hole_Rotation_Angle,
                                      .Description = My.Resources.UI_Strings.str_Desired_rotation_angle_of_the})

        _propertySettingsList.Add(New PropertySettings("AlphabeticalSequence") _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Alphabetical_Sequence,
                                      .Description = My.Resources.UI_Strings.str_Whether_to_display_the_index_value_as})

        _propertySettingsList.Add(New PropertySettings("ReverseSequence") _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Reverse_Sequence,
                                      .Description = My.Resources.UI_Strings.str_Whether_to_reverse_the_order_of_the})

        _propertySettingsList.Add(New PropertySettings("Visible") _
                                  With {
                                      .DisplayName = My.Resources.UI_Strings.str_Visible,
                                      .Description = My.Resources.UI_Strings.str_Visible_Description})

    End Sub

#End Region

#Region "Functions"

    ''' <summary>
    ''' Populates the data content for the table.
    ''' </summary>
    Protected Overridable Sub populate()
        ' A single row holding a single cell gives Measure and Draw a 1×1 grid instead of nothing
        ' to size.
        If _data Is Nothing OrElse _data.Length = 0 Then
            'If no data, create a "no data" container:
            _data = New String(0)() {}
            _data(0) = New String() {My.Resources.UI_Strings.str_No_Data}
        End If

        ' A measure is flagged even when the data did not change, since callers such as
        ' OnPropertyChanged rely on it.
        _measureRequired = True
    End Sub

#End Region

#Region "Overrides"

    Protected Overrides Sub ContextChanged()
        MyBase.ContextChanged()

        ' A new context means the data it came from may differ, so the cells are rebuilt.
        populate()
    End Sub

    ''' <summary>
    ''' Every property change, including alignment changes that leave sizes unchanged, rebuilds the
    ''' data and forces a new Measure.
    ''' </summary>
    Protected Overrides Sub OnPropertyChanged(ByVal PropertyName As String)
        MyBase.OnPropertyChanged(PropertyName)
        _measureRequired = True
        populate()
    End Sub

    ''' <summary>
    ''' Painting order matters: background, then row bands, then cell contents, then gridlines over
    ''' cell edges, then the border on top.
    ''' </summary>
    Public Overrides Sub Draw(ByVal g As Graphics)
        DrawBackground(g)
        ' This only fills the data. Without a prior Measure, _rowHeights is still Nothing, so the
        ' check below skips the grid and border.
        If _data Is Nothing Then populate()
        ' Guards against data that was repopulated with a different row count since the last
        ' Measure. Until Measure runs again, only the background is drawn.
        If _data IsNot Nothing AndAlso _rowHeights IsNot Nothing AndAlso _data.Count = _rowHeights.Count Then
            ' Multipliers of 0, 0.5 and 1 are indexed by the Left/Center/Right and
            ' Top/Center/Bottom enum values.
            Dim xMod(2) As Single
            xMod(0) = 0
            xMod(1) = 0.5F
            xMod(2) = 1
            Dim yMod(2) As Single
            yMod(0) = 0
            yMod(1) = 0.5F
            yMod(2) = 1
            ' Example: location X 100, item width 300, table width 200, centered, gridline width 1
            ' gives 100 + 0.5 × 100 + 0.5 = 150.5 for the first cell's left edge.
            Dim cellTopLeft As New PointF(_location.X + xMod(_horizontalAlignment) * (_size.Width - _tableSize.Width) + _gridlineWidth / 2, _location.Y + yMod(_verticalAlignment) * (_size.Height - _tableSize.Height) + _gridlineWidth / 2)
            Using rowBackgroundBrush As New SolidBrush(_rowBackground), alternatingRowBackgroundBrush As New SolidBrush(_alternatingRowBackground), gridPen As New Pen(_gridlineColor, _gridlineWidth)
                ' Row i takes brush i Mod 2, so rows 0, 2, 4 use AlternatingRowBackground and rows
                ' 1, 3 use RowBackground.
                Dim rowBackgroundBrushes As SolidBrush() = {alternatingRowBackgroundBrush, rowBackgroundBrush}
                Dim y = cellTopLeft.Y
                For i = 0 To _data.Count - 1
                    ' The band is narrower than the table by one gridline width. Y then steps by
                    ' the row height plus one gridline, leaving a strip between bands for the
                    ' horizontal line.
                    g.FillRectangle(rowBackgroundBrushes(i Mod 2), New RectangleF(cellTopLeft.X, y, _tableSize.Width - _gridlineWidth, _rowHeights(i)))
                    y += _rowHeights(i) + _gridlineWidth
                Next

                y = cellTopLeft.Y
                For row = 0 To _data.Count - 1
                    Dim x As Single = cellTopLeft.X
                    ' Columns come from each row's own length while widths come from the first
                    ' row, so no row may be longer than the first.
                    For column = 0 To _data(row).Count - 1
                        ' Cell bounds exclude the gridlines on both sides, so renderCell overrides
                        ' draw inside the lines.
                        renderCell(row, column, g, New RectangleF(x, y, _columnWidths(column), _rowHeights(row)))
                        x += _columnWidths(column) + _gridlineWidth
                    Next
                    y += _rowHeights(row) + _gridlineWidth
                Next

                Dim halfGridlineWidth As Single = _gridlineWidth / 2
                ' Line positions start at the aligned corner without the half-gridline offset the
                ' cells use. Each line of width w therefore covers w/2 on either side and meets
                ' the cell edges.
                Dim lineX As Single = _location.X + xMod(_horizontalAlignment) * (_size.Width - _tableSize.Width)

                'draw horizontal lines
                Dim rowYLocation As Single = _location.Y + yMod(_verticalAlignment) * (_size.Height - _tableSize.Height)
                ' One line is drawn above each row, plus the closing line below. Example: two rows
                ' of height 14 with width 1 put lines at top, top+15 and top+30.
                For r = 0 To _data.Count - 1
                    g.DrawSafeLine(gridPen, lineX - halfGridlineWidth, rowYLocation, lineX - halfGridlineWidth + _tableSize.Width, rowYLocation)
                    rowYLocation += _gridlineWidth + _rowHeights(r)
                Next

                g.DrawSafeLine(gridPen, lineX - halfGridlineWidth, rowYLocation, lineX - halfGridlineWidth + _tableSize.Width, rowYLocation)

                'draw vertical lines: Including the outer boxes
                rowYLocation = _location.Y + yMod(_verticalAlignment) * (_size.Height - _tableSize.Height)

                ' One line is drawn left of each column, plus the closing right edge below, giving
                ' columns + 1 lines.
                For c = 0 To _columnWidths.Count - 1
                    g.DrawSafeLine(gridPen, lineX, rowYLocation - halfGridlineWidth, lineX, rowYLocation - halfGridlineWidth + _tableSize.Height)
                    lineX += _columnWidths(c) + _gridlineWidth
                Next

                g.DrawSafeLine(gridPen, lineX, rowYLocation - halfGridlineWidth, lineX, rowYLocation - halfGridlineWidth + _tableSize.Height)

            End Using

            ' The border is drawn last so it stays above the gridlines. It is skipped along with
            ' the grid when the sizes are stale.
            DrawBorder(g)
        End If
    End Sub

    ''' <summary>
    ''' Returns the StringFormat to be used for drawing the given cell. Default implementation returns default StringFormat.
    ''' </summary>
    ''' <returns></returns>
    Protected Overridable Function getFormat(ByVal row As Integer, ByVal column As Integer) As StringFormat
        ' Every cell shares this one instance unless an override returns per-cell formats, for
        ' example to align headers differently.
        Return _defaultFormat
    End Function

    Protected Overridable Sub renderCell(ByVal row As Integer, ByVal column As Integer, ByVal g As Graphics, ByVal bounds As RectangleF)
        ' Padding is 5 units on every side, so a 40×20 cell gets a 30×10 color swatch.
        Const CELL_PADDING = 5
        ' Cell text that ColorFromData recognizes as a color is shown as a filled swatch instead
        ' of as text; Measure treats such cells as empty to match.
        Dim c As Color? = ColorUtilities.ColorFromData(_data(row)(column))
        If c.HasValue Then
            Using bkBrush As New SolidBrush(c.Value)
                Dim x = bounds.X + CELL_PADDING
                Dim y = bounds.Y + CELL_PADDING
                Dim w = bounds.Width - 2 * CELL_PADDING
                Dim h = bounds.Height - 2 * CELL_PADDING
                g.FillRectangle(bkBrush, New RectangleF(x, y, w, h))
            End Using
        Else
            ' Text is always black, whatever the row background. How it wraps or clips within the
            ' bounds depends on the StringFormat from getFormat.
            g.DrawString(_data(row)(column), getFont(row, column), Brushes.Black, bounds, getFormat(row, column))
        End If
    End Sub

    Protected Overridable Function getFont(ByVal row As Integer, ByVal column As Integer) As Font
        ' Measure and renderCell both get their font here, so measured sizes match the drawn text.
        Return ScaledFont()
    End Function

    Public Overloads Overrides Sub Measure(ByVal g As System.Drawing.Graphics)

        ' Repopulating first makes the sizes reflect the current data, not the data from the last
        ' draw.
        populate()
        ' After the base populate the data is never empty. This guard covers overrides that leave
        ' it Nothing or empty, in which case the old sizes and flag are kept.
        If _data Is Nothing OrElse _data.Count = 0 Then Exit Sub

        Dim columnSize As SizeF

        ' ReDim without Preserve zero-fills both arrays, so the Math.Max accumulation below starts
        ' from 0.
        ReDim _rowHeights(_data.Count - 1)
        ReDim _columnWidths(_data(0).Count - 1)
        For row = 0 To _data.Count - 1
            For column = 0 To _data(0).Count - 1
                ' Calls the overridable per-cell overload, so subclasses can change how one cell
                ' is sized.
                columnSize = Measure(row, column, g)
                _columnWidths(column) = Math.Max(_columnWidths(column), columnSize.Width)
                _rowHeights(row) = Math.Max(_rowHeights(row), columnSize.Height)
            Next
        Next

        ' Example: widths 40 and 60 with gridline 1 give 100 + 3 = 103; two rows of 14 give 28 + 3
        ' = 31.
        _tableSize = New SizeF((_columnWidths.Sum() + (_columnWidths.Length + 1) * _gridlineWidth),
                               _rowHeights.Sum() + (_rowHeights.Length + 1) * _gridlineWidth)

        ' The item grows to fit the table but never shrinks here. CInt rounds to the nearest whole
        ' number, with halves going to even.
        Size = New Size(Math.Max(CInt(_tableSize.Width), _size.Width), Math.Max(CInt(_tableSize.Height), _size.Height))

        _measureRequired = False
    End Sub

    Protected Overridable Overloads Function Measure(ByVal row As Integer, ByVal column As Integer, ByVal g As Graphics) As SizeF
        Dim str As String = _data(row)(column)
        Dim c As Color? = ColorUtilities.ColorFromData(str)
        ' A color cell is measured as empty, so the length of its color text does not widen the
        ' column; its swatch takes the size of the other cells.
        If c.HasValue Then str = String.Empty
        Return g.MeasureString(str, getFont(row, column))
    End Function

    Private Function WrapInQuotes(ByVal value As String, ByVal delimiter As Char) As String
        ' Quoting happens only when needed. For example, He said "hi" becomes "He said ""hi""",
        ' while plain 42 is left bare.
        If value.Contains(delimiter) OrElse value.Contains(Environment.NewLine) OrElse value.Contains(ControlChars.Quote) Then
            value = value.Replace(ControlChars.Quote, ControlChars.Quote & ControlChars.Quote)
            ' Line breaks become spaces, so every record stays on one output line.
            value = value.Replace(Environment.NewLine, ChrW(32))
            Return String.Format("""{0}""", value)
        Else
            Return value
        End If
    End Function

#End Region

    ''' <summary>
    ''' Returns True at the first non-blank cell; Nothing or zero rows give False, and Nothing cells
    ''' count as blank.
    ''' </summary>
    Public Function HasData() As Boolean
        If Data Is Nothing OrElse Data.Length = 0 Then Return False
        Dim row As String()
        For Each row In Data
            Dim cell As String
            For Each cell In row
                If Not String.IsNullOrWhiteSpace(cell) Then
                    Return True
                End If
            Next
        Next
        Return False

    End Function

#Region "File Export"

    ''' <summary>
    ''' Generates the file name for the CSV sans-extension.
    ''' </summary>
    Public Overridable Function GenerateFileName() As String
        Dim toRet = String.Empty
        ' Each present ring set, blast and ring ID is appended with a leading underscore, in that
        ' order.
        If _ringSet IsNot Nothing Then toRet = String.Format("{0}_{1}", toRet, _ringSet.ID)
        If _blast IsNot Nothing Then toRet = String.Format("{0}_{1}", toRet, _blast.Id)
        If _ring IsNot Nothing Then toRet = String.Format("{0}_{1}", toRet, _ring.Id)
        ' The scenario ID is used only when none of the other IDs were added. Example: scenario 3
        ' alone with export name Grid gives "3_Grid" before cleaning.
        If _scenario IsNot Nothing And String.IsNullOrEmpty(toRet) Then
            toRet = String.Format("{0}_", _scenario.ID)
        End If
        toRet = String.Format("{0}{1}", toRet, ExportName)
        Return toRet.CleanFileName()
    End Function

    Public Sub SaveToCSVFile(ByVal fileName As String)
        ' FileMode.Create replaces any existing file. Encoding.UTF8 makes the StreamWriter write a
        ' byte order mark first.
        Using fs As New IO.FileStream(fileName, IO.FileMode.Create, IO.FileAccess.Write)
            Using sw As New IO.StreamWriter(fs, Encoding.UTF8)
                ' The whole table is built in memory as one string, then written in one call.
                sw.Write(ToDelimited(","c))
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Converts the Table Data to a delimited file.
    ''' </summary>
    ''' <param name="delimiter"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ToDelimited(ByVal delimiter As Char) As String
        ' Reads Data as it stands without populating it, so it needs data to have been populated
        ' beforehand.
        Dim sb As New StringBuilder
        Dim row As String()
        For Each row In Data
            Dim maxColumn = row.Length - 1
            Dim column As Integer
            For column = 0 To maxColumn
                Dim value As String = row(column)
                Dim d As Double = 0R
                ' Numbers are normalized under the current culture, so "1.50" becomes "1.5" and
                ' "007" becomes "7"; text that does not parse passes through unchanged.
                If Double.TryParse(value, d) Then value = d.ToString()   'if this fails, just use the above value.
                value = Me.WrapInQuotes(value, delimiter)
                ' The delimiter goes between cells but not after the last one, and AppendLine then
                ' ends each row with Environment.NewLine.
                If column < maxColumn Then
                    sb.AppendFormat("{0}{1}", value, delimiter)
                Else
                    sb.AppendFormat("{0}", value)
                End If
            Next
            sb.AppendLine()
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Applies the same numeric normalization as ToDelimited, but with no quoting, since the cells
    ''' stay separate.
    ''' </summary>
    Public Function ToList() As List(Of List(Of String))
        Dim report As New List(Of List(Of String))
        For Each row As String() In Data
            Dim newRow As New List(Of String)
            For Each column As String In row
                Dim d As Double = 0R
                If Double.TryParse(column, d) Then column = d.ToString()   'if this fails, just use the above value.
                newRow.Add(column)
            Next
            report.Add(newRow)
        Next
        Return report
    End Function

    Public Function ToList(ByVal ignore_header As Boolean) As List(Of List(Of String))
        Dim data = ToList()
        If ignore_header Then
            ' Treats row 0 as the header, so at least one row is required when the header is
            ' dropped.
            data.RemoveAt(0)
        End If
        Return data
    End Function

#End Region

#Region "Serialization"

    Public Overrides Sub ReadFromStream(ByVal inputStream As System.IO.Stream)
        ' The base class fields come first, then this class's fields, in exactly the order
        ' writeToStream writes them.
        MyBase.ReadFromStream(inputStream)

        ' The reader is not disposed, because disposing a BinaryReader closes the underlying
        ' stream that the base class and later readers share.
        Dim reader As New IO.BinaryReader(inputStream)

        _base_version = reader.ReadInt32
        ' The current version, the stored version and the runtime type name are passed to
        ' CheckVersion before any field is read.
        calmeZo.Utilities.Serialization.Binary.VersionHelpers.CheckVersion(_CURRENT_VERSION, _base_version, Me.GetType().Name)

        _font = reader.ReadFont
        _gridlineWidth = reader.ReadSingle
        _verticalAlignment = CType(reader.ReadInt32, VerticalAlignmentOptions)
        _horizontalAlignment = CType(reader.ReadInt32, HorizontalAlignmentOptions)
        _gridlineColor = reader.ReadColor
        _rowBackground = reader.ReadColor
        _alternatingRowBackground = reader.ReadColor
        ' Streams written at version 1 carry no export name. _exportName then stays unset, and
        ' ExportName falls back to tableName.
        If _base_version >= 2 Then
            _exportName = reader.ReadString()
        End If
    End Sub

    Public Overrides Sub writeToStream(ByVal outputStream As System.IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)

        Dim writer As New IO.BinaryWriter(outputStream)
        ' Always writing 3 means readers always find an export name after the colors.
        writer.Write(_CURRENT_VERSION)
        writer.Write(_font)
        writer.Write(_gridlineWidth)
        writer.Write(CInt(_verticalAlignment))
        writer.Write(CInt(_horizontalAlignment))
        writer.Write(_gridlineColor)
        writer.Write(_rowBackground)
        writer.Write(_alternatingRowBackground)
        writer.Flush()
        ' Nothing is stored as "", which ExportName treats the same way after loading.
        writer.Write(If(_exportName, String.Empty))

    End Sub

#End Region

#Region "DPI Scaling"


    ''' <summary>
    ''' A cache of the last scaled font, with the Font instance and the scale it was built from.
    ''' </summary>
    Private _scaledFont As Font
    Private _scaledFontSource As Font
    Private _scaledFontScale As Single

    'A crude mechanism to allow some handling of DPI changes:
    Private Function ScaledFont() As Font
        ' A new Font is built only when Font or the scale factor changes, and the previous one is
        ' disposed. _fontScale starts at zero, and a Font cannot be
        ' created with a zero or negative size. ScaleFont must therefore be called with a positive
        ' factor before any Measure or Draw.
        If _scaledFont Is Nothing OrElse _scaledFontSource IsNot Font OrElse _scaledFontScale <> _fontScale Then
            Dim previous As Font = _scaledFont
            ' Example: an 8-point font with factor 1.5 becomes 12 points, keeping the family,
            ' style, unit and character set.
            _scaledFont = New Font(Font.FontFamily, Font.Size * _fontScale, Font.Style, Font.Unit, Font.GdiCharSet, Font.GdiVerticalFont)
            _scaledFontSource = Font
            _scaledFontScale = _fontScale
            If previous IsNot Nothing Then previous.Dispose()
        End If
        Return _scaledFont
    End Function

    Private _fontScale As Single
    ''' <summary>
    ''' Only stores the factor; the scaled font is rebuilt on the next getFont call. Because no
    ''' measure is flagged, cell sizes stay as last measured until Measure runs again.
    ''' </summary>
    Public Sub ScaleFont(factor As Single) Implements IDrawsStringItem.ScaleFont
        _fontScale = factor
    End Sub

#End Region

    ''' <summary>
    ''' The values index the alignment multipliers in Draw and are saved as Int32, so renumbering
    ''' would change both placement and the meaning of saved files.
    ''' </summary>
    Public Enum HorizontalAlignmentOptions As Integer
        Left = 0
        Center = 1
        Right = 2
    End Enum

    Public Enum VerticalAlignmentOptions As Integer
        Top = 0
        Center = 1
        Bottom = 2
    End Enum

End Class
