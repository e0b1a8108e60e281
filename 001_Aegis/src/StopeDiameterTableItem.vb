' Builds a report table of drilled length per stope diameter for a ring set, with an optional
' totals row. StopeDiameterTableItem makes one row per radius from the ring set's length-by-radius
' data and asks each column header for its cell text. It then sorts the rows by the first column
' and appends the totals row last. PerStopeDiameterTableHeader picks each column's content and
' unit conversion from its TableField value. Through ICustomTypeDescriptor it shows in the
' property grid only the properties listed for that field, and its nested collection editor serves
' both the Columns property and LaunchEditor.
#Region " Imports "

Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Drawing.Design

Imports UUBase.Common.Core

Imports calmeZo.GlobalResources.CalmeZoRessourceManager

Imports UUIO
Imports UUBase.BaseBase

#End Region ' Imports

Partial Public Class StopeDiameterTableItem
    Inherits CustomTableWithTotalsItem


    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ' Base construction runs first, so the stream data overwrites the defaults.
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>Its headers are read back as PerStopeDiameterTableHeader, as it casts them.</summary>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ' Headers must come back as PerStopeDiameterTableHeader, because getRows casts every
        ' header to that type and a plain TableHeader would make the cast throw.
        ReadFromStreamAndReadHeaders(inputStream, GetType(PerStopeDiameterTableHeader))
    End Sub
#Region " Public properties "

    ''' <summary>
    ''' Hands back the item's own header collection, so edits made through the nested
    ''' CollectionEditor change this table's columns directly.
    ''' </summary>
    <Editor(GetType(PerStopeDiameterTableHeader.CollectionEditor), GetType(UITypeEditor))>
    Public ReadOnly Property Columns As UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of TableHeader)
        Get
            Return _headers
        End Get
    End Property
#End Region ' Public properties

    Public Overrides Sub LaunchEditor()
        ' Looks the editor up by the collection-of-PerStopeDiameterTableHeader type and edits
        ' _headers in place, with one RuntimeServiceProvider serving as both context and service
        ' provider.
        Dim editor As UITypeEditor =
            CType(System.ComponentModel.TypeDescriptor.GetEditor(GetType(UUBase.Common.DataStructures.ObservableCollectionWithElementPropertyChanged(Of PerStopeDiameterTableHeader)), GetType(UITypeEditor)), UITypeEditor)
        Dim Context As New RuntimeServiceProvider

        editor.EditValue(Context, Context, _headers)
    End Sub

#Region " Interface IReportItem "

    Public Overrides ReadOnly Property Context As IReportItem.ItemContext
        Get
            Return IReportItem.ItemContext.RingSet
        End Get
    End Property

    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Stope_Diameter_Table
        End Get
    End Property

#Region " Abstract function implementation for CustomTableWithTotalsItem"

    ''' <summary>
    ''' Builds one row per radius entry, each filled with one cell per header in header order, then
    ''' sorts the rows and appends the totals row when enabled.
    ''' </summary>
    Protected Overrides Function getRows() As String()()
        Dim result = New List(Of String())
        Dim valueRow As String() = New String(_headers.Count - 1) {}

        ' Length drilled per stope

        For Each stopeData In RingSetAccessors.GetLengthByRadius(_ringSet)

            Dim radius As Double = stopeData.Key

            valueRow = New String(_headers.Count - 1) {}
            For j As Integer = 0 To _headers.Count - 1
                ' The cell gets the radius key doubled and scaled by 1000, so a key of 0.05 gives
                ' 100, together with that radius's drilled length and the project's Metric flag.
                valueRow(j) = CType(_headers(j), PerStopeDiameterTableHeader).getValue(2000 * radius, stopeData.Value, _project.Metric)
            Next

            result.Add(valueRow)
        Next

        ' Rows are ordered by the number in their first cell, and rows with no cells go to the
        ' end. A first cell that does not parse, such as a Blank column's empty text, counts as 0,
        ' so whatever column comes first decides the order.
        result.Sort(Function(p1 As String(), p2 As String())
                        If p1.Length = 0 And p2.Length = 0 Then Return 0
                        If p1.Length = 0 Then Return 1
                        If p2.Length = 0 Then Return -1

                        Dim radius1 As Double = 0
                        Dim radius2 As Double = 0
                        Double.TryParse(p1(0), radius1)
                        Double.TryParse(p2(0), radius2)
                        Return radius1.CompareTo(radius2)
                    End Function)


        ' The totals row is added after sorting, so it always stays last.
        If _showTotals Then
            valueRow = New String(_headers.Count - 1) {}
            For j As Integer = 0 To _headers.Count - 1
                valueRow(j) = CType(_headers(j), PerStopeDiameterTableHeader).getTotal(_ringSet, _project.Metric)
            Next
            result.Add(valueRow)
        End If

        Return result.ToArray()
    End Function


    ''' <summary>
    ''' Returns a message when there is nothing to tabulate, either no ring set or a ring set with
    ''' zero rings. Nothing means the table can be built.
    ''' </summary>
    Protected Overrides Function getError() As String
        If _ringSet Is Nothing Then
            Return My.Resources.UI_Strings.str_No_Ring_Set
        ElseIf _ringSet.RingCount = 0 Then
            Return My.Resources.UI_Strings.str_No_Rings
        End If

        Return Nothing
    End Function

    ''' <summary>
    ''' Same localized string as tableName.
    ''' </summary>
    Public Overrides ReadOnly Property ItemName As String
        Get
            Return My.Resources.UI_Strings.str_Stope_Diameter_Table
        End Get
    End Property


#End Region 'Abstract function implementation for CustomTableItem

#End Region 'Interface IReportItem

End Class

''' <summary>
''' A single column of the stope-diameter table: its TableField value decides what each cell shows
''' and which unit converter applies.
''' </summary>
Public Class PerStopeDiameterTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>A column as the collection editor adds it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>A column read back from the stream, as TableHeader writes it.</summary>
    Public Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        <LocalizableDescription("str_Diameter1")>
        Diameter = 0

        <LocalizableDescription("str_Length")>
        Length = 3

        <LocalizableDescription("str_Blank")>
        Blank = 4
    End Enum

    ''' <summary>
    ''' Identifies the ColumnValue property by name.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    Public Property ColumnValue() As TableField
        Get
            Return CType(Value, TableField)
        End Get
        Set(newValue As TableField)
            ' An unchanged value returns early, so the converter is not rebuilt and no change is
            ' raised.
            If Value = CInt(newValue) Then
                Return
            End If

            Me.Value = CInt(newValue)
            ' The converter is rebuilt before the change notification, so listeners already see
            ' the new field's units.
            setupUnitConverter()

            OnPropertyChanged("getTableFields")
        End Set
    End Property

    ''' <summary>
    ''' Diameter converts between inches and millimetres, Length between feet and metres. Blank has
    ''' no converter.
    ''' </summary>
    Private Sub setupUnitConverter()
        Dim col = Value

        If col = TableField.Diameter Then
            _unitConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Inch, UUBase.Common.Math.Units.Length.Unit.Millimeter)
        ElseIf col = TableField.Length Then
            _unitConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Foot, UUBase.Common.Math.Units.Length.Unit.Meter)
        Else
            _unitConverter = Nothing
        End If
    End Sub

    Public Overrides Function ToString() As String
        ' An empty Blank column shows the localized Blank description, any other empty header
        ' falls back to the diameter-data label, and non-empty header text is shown as is.
        If String.IsNullOrEmpty(_headerText) AndAlso Value = TableField.Blank Then
            Return TypeDescriptor.GetConverter(GetType(TableField)).ConvertToString(TableField.Blank)
        ElseIf _headerText Is Nothing OrElse _headerText = String.Empty Then
            Return My.Resources.UI_Strings.str_Diameter_Data
        End If

        Return _headerText
    End Function

    ''' <summary>
    ''' Returns the converted and formatted diameter or length for this column. A Blank column gives
    ''' an empty string, so no formatting is applied to it.
    ''' </summary>
    Public Function getValue(diameter As Double, length As Double, projectIsBaseUnits As Boolean) As String
        Dim result As Double = Double.NaN

        Select Case Value
            Case TableField.Diameter
                result = convert(diameter, projectIsBaseUnits)

            Case TableField.Length
                result = convert(length, projectIsBaseUnits)

            Case Else
                Return String.Empty
        End Select

        Return formatColumnValue(result, projectIsBaseUnits)
    End Function


    ''' <summary>
    ''' Only a Length column has a total, the ring set's LengthDrilled. Other fields, and a missing
    ''' or empty ring set, give an empty string.
    ''' </summary>
    Public Function getTotal(rings As RingSet, projectIsBaseUnits As Boolean) As String
        If rings Is Nothing OrElse rings.RingCount = 0 Then Return String.Empty

        Dim result As Double = Double.NaN

        Select Case Me.Value
            Case TableField.Length
                result = convert(rings.LengthDrilled, projectIsBaseUnits)
            Case Else
                Return String.Empty
        End Select

        Return formatColumnValue(result, projectIsBaseUnits)
    End Function

    ''' <summary>
    ''' All three fields add the same rounding, unit, sequencing and start property groups to the
    ''' basic list. An integer outside the enum gets only the basic properties.
    ''' </summary>
    Private Function getBasicColumnList(field As TableField) As List(Of String)
        Dim result As List(Of String) = GetBasicProperties()

        Select Case field
            Case TableField.Diameter, TableField.Length, TableField.Blank
                ' add round properties
                result.AddRange(GetRoundingProperties(False))

                ' get group properties
                result.AddRange(GetUnitProperties())

                ' sequencing properties
                result.AddRange(GetSequencingProperties())

                ' only add toShow, if we need it
                result.AddRange(GetStartProperties())
        End Select

        Return result
    End Function

    Protected Function GetFilteredProperties(attributes As Attribute()) As PropertyDescriptorCollection
        ' Get a collection of properties for this header
        Dim myProperties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Me, attributes, True)

        ' Create a new collection then loop through all items and add
        ' the properties
        Dim properties As New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        properties.RemoveAt(0)

        ' Visibility depends on the current ColumnValue, so changing the field changes which
        ' properties the grid shows.
        Dim columnIdentifyingProperties As List(Of String) = getBasicColumnList(ColumnValue)

        For Each pd As PropertyDescriptor In myProperties
            ' Add the property descriptor only if it is
            ' in the list
            If columnIdentifyingProperties.Contains(pd.Name) Then
                properties.Add(pd)
            End If
        Next

        ' Return filtered collection of properties
        Return properties
    End Function

#Region " Interface: ICustomTypeDescriptor "

    ''' <summary>
    ''' Each of these members passes True, so the default reflection-based description is used
    ''' rather than calling back into this class.
    ''' </summary>
    Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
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

    Function GetEvents(attributes As Attribute()) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' pass in no attributes as we are interested in all properties
        Return GetFilteredProperties(New Attribute() {})
    End Function

    Function GetProperties(attributes As Attribute()) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        ' Every descriptor acts on this header itself.
        Return Me
    End Function

#End Region 'Interface: ICustomTypeDescriptor


#Region " Custom Collection Editor "

    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

#Region "Overrides"

        Protected Overrides Function CreateNewItemTypes() As Type()

            ' New entries added in the editor are always PerStopeDiameterTableHeader, which
            ' matches the cast in getRows.
            Return New Type() {GetType(PerStopeDiameterTableHeader)}

        End Function

        ''' <summary>
        ''' Handles Showhelp with a Botton in a custom Collection
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub ShowHelp()
            Call AegisHelp.ShowHelp()
        End Sub

#End Region 'Overrides

    End Class

#End Region 'Custom Collection Editor

End Class
