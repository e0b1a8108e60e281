' Pairs a column key of enum type T with an ascending or descending sort direction, raises
' PropertyChanged on edits, and saves itself to a stream as three Int32 values. SortRows applies a
' list of these settings to string rows. LegendTableHeader turns its TableField selection into the
' text of a legend entry. As an ICustomTypeDescriptor, it shows property grids only the property
' names gathered by its base class's property-group helpers. Each class has a nested collection
' editor that creates new items of its own type.
Imports System.ComponentModel
Imports System.IO
Imports UUBase
Imports UUBase.Common.Core.Interfaces
Imports UUBase.Common.Sorting
Imports calmeZo.Utilities.Serialization.Binary


<LocalizableDescription("str_Sorting_Column")>
Partial Public Class SortingColumn(Of T)
    Implements INotifyPropertyChanged, IStreamable

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Public Sub OnPropertyChanged(str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Private Const CURRENT_VERSION As Integer = 1

    Public Sub New()
        ' Holds the name "Column", which the Column setter passes to PropertyChanged. It is an
        ' instance field set here, unlike the PI_TYPE constant.
        PI_COLUMN = NameOf(Column)
    End Sub

    ''' <summary>A sorting column read back from the stream, as Write wrote it.</summary>
    Public Sub New(inputStream As Stream)
        Me.New()
        ' Read must run after Me.New(), so that PI_COLUMN is set before the Column setter raises
        ' its event.
        Read(inputStream)
    End Sub

    Public Sub New(column As T, ascending As Boolean)
        Me.New()
        Me.Column = column
        ' For example, passing True stores Ascending and passing False stores Descending. Both
        ' assignments go through the property setters, so each one raises PropertyChanged.
        Me.TypeOfSort = If(ascending, TableSortOptions.SortByOptions.Ascending, TableSortOptions.SortByOptions.Descending)
    End Sub

    Private _column As T
    <LocalizableCategory("str_Options"), LocalizableDisplayName("str_Sorting_Column"), LocalizableDescription("str_Sorting_Column_Description")> Public Overridable Property Column As T
        Get
            Return Me._column
        End Get
        Set(ByVal value As T)
            Me._column = value
            OnPropertyChanged(PI_COLUMN)
        End Set
    End Property

    Public PI_COLUMN As String

    Private _typeOfSort As TableSortOptions.SortByOptions
    <LocalizableCategory("str_Options"), LocalizableDisplayName("str_Type_of_Sorting"), LocalizableDescription("str_Type_of_Sorting_Description")> Public Overridable Property TypeOfSort As TableSortOptions.SortByOptions
        Get
            Return Me._typeOfSort
        End Get
        Set(ByVal value As TableSortOptions.SortByOptions)
            Me._typeOfSort = value
            OnPropertyChanged(PI_TYPE)
        End Set
    End Property

    Public Const PI_TYPE As String = "TypeOfSort"

    ''' <summary>
    ''' Returns the localized description of the enum member held in _column. Nothing, or any
    ''' failure in the name lookup or the parse, gives an empty string.
    ''' </summary>
    Public Overrides Function ToString() As String
        If _column Is Nothing Then
            Return ""
        End If
        Try
            ' This is Nothing when _column is not a defined member of T. Enum.Parse then throws,
            ' and the Catch block turns that into an empty string.
            Dim key As String = [Enum].GetName(GetType(T), _column)
            Dim i As Integer = 0
            Dim enumValue
            Dim colStr As String = ""
            enumValue = [Enum].Parse(GetType(T), key)
            If TypeOf _column Is [Enum] Then
                colStr = LocalizableDescriptionAttribute.GetEnumDescription(enumValue, 0)
            Else
                colStr = key
            End If

            Return colStr
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when the rows, headers or sort settings are missing, or when there are no
    ''' rows. Otherwise it returns a new sorted list of the same row arrays.
    ''' </summary>
    Public Shared Function SortRows(rows As List(Of String()), headers As List(Of TableHeader), sort_columns As List(Of SortingColumn(Of T))) As List(Of String())

        If rows Is Nothing OrElse rows.Count = 0 OrElse headers Is Nothing OrElse sort_columns Is Nothing Then Return Nothing
        ' Every row must have exactly one cell per header, so a header's index can also be used as
        ' a cell index. A single Nothing row or a row of the wrong length rejects the whole input.
        If rows.Contains(Nothing) OrElse rows.Where(Function(r) r.Count <> headers.Count).Count > 0 Then Return Nothing


        ' LINQ OrderBy is a stable sort, so sorting by the last setting first and the first
        ' setting last leaves the first setting as the primary key. Reverse reorders the caller's
        ' own list in place.
        sort_columns.Reverse() 'Reversing order of sorting columns so that the first column is sort last and has highest order
        If headers IsNot Nothing AndAlso headers.Count > 0 Then

            For Each sc In sort_columns
                'The first header where the heder value corresponds to the column
                Dim t_col = From h In headers Where h.Value = Convert.ToInt32(sc.Column)
                If t_col(0) Is Nothing Then Continue For 'The selected column was not the table

                ' This is the header's position in the list, and it is also the position of the
                ' cell to sort by in every row.
                Dim col_index As Integer = headers.IndexOf(t_col(0))
                If col_index < 0 Then Continue For 'Something goes wrong, column was not found. Skip this

                'Comparer for natural sorting
                Dim natural_sort_comparer As New NaturalSortComparer(True)

                'Sorting ascending or descending
                If sc.TypeOfSort = TableSortOptions.SortByOptions.Ascending Then
                    ' Each pass compares the cell strings with the natural comparer. Rows with
                    ' equal keys keep the order left by earlier passes.
                    rows = rows.OrderBy(Function(r) r(col_index), natural_sort_comparer).ToList()
                Else
                    rows = rows.OrderByDescending(Function(r) r(col_index), natural_sort_comparer).ToList()
                End If
            Next
        End If

        Return rows
    End Function

    ''' <summary>
    ''' Expects the layout that Write produces: a version number, the column as an Int32, then the
    ''' sort type as an Int32.
    ''' </summary>
    Public Sub Read(inputStream As Stream) Implements IStreamable.Read

        Dim reader As New BinaryReader(inputStream)

        Dim latest_version As Integer
        latest_version = reader.ReadInt32()


        ' The version is checked against 1 before the layout is chosen. Only version 1 reads any
        ' fields.
        Call VersionHelpers.CheckVersion(1, latest_version, Me.GetType().Name)
        Select Case latest_version

            Case 1
                ' The column integer is consumed here even when it turns out to be invalid, so the
                ' sort type below is still read from the right position. An integer that names no
                ' member of T gives Nothing.
                Dim key As String = [Enum].GetName(GetType(T), reader.ReadInt32())
                Dim enumValue
                ' A failed parse is swallowed, and Column keeps its previous value. A successful
                ' parse sets Column through the property, which raises PropertyChanged.
                Try
                    enumValue = [Enum].Parse(GetType(T), key, True)
                    Column = enumValue
                Catch ex As Exception

                End Try

                ' This writes the backing field directly, so no PropertyChanged is raised for the
                ' sort type.
                _typeOfSort = CType(reader.ReadInt32(), TableSortOptions.SortByOptions)

        End Select
    End Sub

    Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version) Implements IStreamable.Write
        Dim writer As New BinaryWriter(outputStream)
        ' The version is written as the literal 1, which must match the Case 1 layout in Read.
        ' Column and TypeOfSort follow, each converted to an Int32.
        writer.Write(1)
        writer.Write(Convert.ToInt32(Column))
        writer.Write(Convert.ToInt32(TypeOfSort))

    End Sub

    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor
        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        ''' <summary>
        ''' The designer can add only SortingColumn(Of T) items.
        ''' </summary>
        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type(0) {GetType(SortingColumn(Of T))}
        End Function
    End Class

End Class


Public Class LegendTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>A column as the collection editor adds it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>A column read back from the stream, as TableHeader writes it.</summary>
    Public Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"


    Private Sub ValueChanged()
        Dim v As Integer = Value
        ' _unitConverter is cleared every time the selected field changes.
        _unitConverter = Nothing

    End Sub

    Public Overloads Property ColumnValue As TableField
        Set(newValue As TableField)
            ' Assigning the value it already has does nothing and raises no event.
            If Value <> newValue Then
                Value = newValue
                ValueChanged()
                OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
            End If
        End Set
        Get
            Return CType(Value, TableField)
        End Get
    End Property

    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        <LocalizableDescription("str_Description")> Description = 0
        <LocalizableDescription("str_Lower_Bound")> LowerBound
        <LocalizableDescription("str_Upper_Bound")> UpperBound
        <LocalizableDescription("str_Range")> Range
        <LocalizableDescription("str_Line_Color")> LineColor
        <LocalizableDescription("str_Fill_Color")> FillColor
        <LocalizableDescription("str_Preview")> Preview
        <LocalizableDescription("str_Blank")> Blank
    End Enum

    ''' <summary>
    ''' Builds the text one legend entry shows in this header's column. Color, Preview and Blank
    ''' columns give an empty string.
    ''' </summary>
    Public Overloads Function getValue(entry As UUBase.Common.Core.Legend.LegendEntry, projectIsBaseUnits As Boolean) As String

        Dim ret As String

        Dim boundValue = Double.NaN
        Select Case Me.Value
            Case TableField.Description
                ret = entry.Description
            Case TableField.LowerBound
                ' An open lower bound of negative infinity is shown as an empty cell.
                If Double.IsNegativeInfinity(entry.LowerBound) Then
                    ret = String.Empty
                Else
                    boundValue = entry.LowerBound
                    ret = formatColumnValue(boundValue, projectIsBaseUnits)
                End If

            Case TableField.UpperBound
                If entry.UpperBound = Double.PositiveInfinity Then
                    ret = String.Empty
                Else
                    boundValue = entry.UpperBound
                    ret = formatColumnValue(boundValue, projectIsBaseUnits)
                End If
            Case TableField.Range
                ' For an open-ended range, only the finite bound is shown with a sign. For
                ' example, lower -∞ and upper 10 gives "<" followed by the formatted 10, and lower
                ' 5 and upper +∞ gives ">" followed by the formatted 5. Two finite bounds are
                ' joined with a hyphen.
                If Double.IsNegativeInfinity(entry.LowerBound) Then
                    ret = "<" & formatColumnValue(entry.UpperBound, projectIsBaseUnits)
                ElseIf Double.IsPositiveInfinity(entry.UpperBound) Then
                    ret = ">" & formatColumnValue(entry.LowerBound, projectIsBaseUnits)
                Else
                    ret = String.Format("{0}-{1}", formatColumnValue(entry.LowerBound, projectIsBaseUnits), formatColumnValue(entry.UpperBound, projectIsBaseUnits))
                End If
            Case Else
                ret = String.Empty
        End Select
        Return ret

    End Function

    Public Overloads Overrides Function ToString() As String

        ' A header with no text is shown as the localized legend-data string.
        If _headerText Is Nothing Then
            Return My.Resources.UI_Strings.str_Legend_Data
        End If
        Return _headerText

    End Function

    ''' <summary>
    ''' Get a list of visible properties for a specific <paramref name="source"/>.
    ''' </summary>
    ''' <param name="source">a <see cref="TableField"/> value</param>
    ''' <returns>a <see cref="List(Of String)"/> object containing property names</returns>
    Private Function GetSourceVisibleProperties(source As TableField) As List(Of String)
        ' The visible set is the union of the base class's basic, rounding (called with False),
        ' unit, sequencing and start property names.
        Dim res As List(Of String) = Me.GetBasicProperties()
        res.AddRange(GetRoundingProperties(False))
        res.AddRange(GetUnitProperties())
        res.AddRange(GetSequencingProperties())
        res.AddRange(GetStartProperties())
        Return res


    End Function

    ''' <summary>
    ''' Starts from the standard properties that match the given attributes, then keeps only those
    ''' whose names are in the visible list, in their original order.
    ''' </summary>
    Protected Function GetFilteredProperties(attributes() As Attribute) As PropertyDescriptorCollection


        Dim orig_prop As PropertyDescriptorCollection
        Dim eval_prop As PropertyDescriptorCollection

        ' Passing True skips custom type descriptors, so this lookup does not call back into this
        ' class's GetProperties and recurse.
        orig_prop = TypeDescriptor.GetProperties(Me, attributes, True)


        Dim foo As List(Of String)

        foo = Me.GetSourceVisibleProperties(Me.ColumnValue)


        ' Building the collection from a one-slot array and then removing that slot gives an empty
        ' collection that still accepts Add.
        eval_prop = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        eval_prop.RemoveAt(0)


        For Each item As PropertyDescriptor In orig_prop

            If foo.Contains(item.Name) Then
                eval_prop.Add(item)
            End If
        Next

        Return eval_prop

    End Function

    Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        ' Each ICustomTypeDescriptor member below passes True for the same reason, so it reads the
        ' default metadata and does not come back into this class.
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Function GetEditor(editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Function GetEvents(attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' An empty attribute array applies no attribute filter. Only the name filter limits what
        ' is shown.
        Return GetFilteredProperties(New Attribute(-1) {})
    End Function

    Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        ' Every property descriptor belongs to this header instance itself.
        Return Me
    End Function

    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor
        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            ' The legend table casts its columns to LegendTableHeader (TableHeader itself can't be made).
            Return New Type(0) {GetType(LegendTableHeader)}
        End Function
    End Class


End Class
