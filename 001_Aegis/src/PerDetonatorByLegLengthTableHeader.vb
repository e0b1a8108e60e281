' Describes one column of a per-detonator, per-leg-length report table: which field the column
' shows, how a cell value is built from a detonator and a leg length, and how that value is
' formatted, filtered and sorted. ColumnValue chooses the TableField, and setting it refreshes the
' unit postfix and the length converter. getValue and GetFormattedValue also refresh the converter
' before they convert lengths. getValue builds the raw cell values, and the overridden base hooks
' turn them into display text, filter keys and sort keys. The ICustomTypeDescriptor members show a
' property grid only the properties that GetAllowedProperties allows for the current column.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports Aegis.My.Resources
Imports UUBase
Imports UUBase.Common.Math.Units

''' <summary>
''' Metadata pertaining to the data contained in a table header column per detonator by leg length in a report.
''' </summary>
''' <remarks></remarks>
Public Class PerDetonatorByLegLengthTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

#Region " Embedded Classes "

    ''' <summary>
    ''' The type converter shows each member by its localized description rather than its
    ''' identifier, and TableFieldType tags each member as Text, Numeric or None.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        ''' <summary>
        '''  The detonator name
        ''' </summary>
        <TableFieldType("Text")>
        <LocalizableDescription("str_Detonator")>
        Detonator

        ''' <summary>
        ''' How many times the leg length is used in the detonator
        ''' </summary>
        <LocalizableDescription("str_Count")>
        <TableFieldType("Numeric")>
        Count

        ''' <summary>
        '''  A blank string
        ''' </summary>
        <TableFieldType("None")>
        <LocalizableDescription("str_Blank")>
        Blank

        ''' <summary>
        ''' The color used to represent a leg length
        ''' </summary>
        <TableFieldType("None")>
        <LocalizableDescription("str_Leg_Length_Color")>
        Color

        ''' <summary>
        '''  The detonator ID
        ''' </summary>
        <TableFieldType("Text")>
        <LocalizableDescription("str_Detonator_ID")>
        DetonatorId

        ''' <summary>
        '''  The detonator leg length
        ''' </summary>
        <TableFieldType("Numeric")>
        <LocalizableDescription("str_Leg_Length")>
        LegLength
    End Enum

#End Region

#Region " Member Variables "

    ''' <summary>
    ''' The name raised through OnPropertyChanged when ColumnValue changes, so listeners can tell
    ''' this change apart from others.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Initializes an instance of the <see cref="PerDetonatorByLegLengthTableHeader"/> object
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Initializes an instance of the <see cref="PerDetonatorByLegLengthTableHeader"/> object
    ''' </summary>
    ''' <param name="inputStream"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

#End Region

#Region " Constants "

    ''' <summary>A length setting, taken off the Blank and Color columns.</summary>
    Public Const LENGTH_PROPERTY_IDENTIFIER As String = "Length"

#End Region

#Region " Properties "

    <LocalizableDisplayName("str_Column_Value")>
    <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    Public Property ColumnValue() As TableField
        Get
            ' The column choice is kept in the base Value and only cast to TableField here.
            Return CType(Value, TableField)
        End Get
        Set(ByVal value As TableField)
            ' Assigning the same field again does nothing, so no postfix reset, converter refresh
            ' or change notification happens.
            If Not Me.Value = CType(value, TableField) Then
                Me.Value = CType(value, TableField)
                ' Only the Detonator column gets the Values postfix; every other column, LegLength
                ' included, is set to None.
                UnitPostfix = If(value = TableField.Detonator, TableHeader.PostfixOptions.Values, TableHeader.PostfixOptions.None)
                ' The converter has to follow the new field, because getValue, GetFormattedValue
                ' and GetValueForFiltering read _unitConverter.
                setUnitConverter()
                OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Assigns a millimetre-to-metre LengthConverter only for the Detonator and LegLength columns.
    ''' For any other field it leaves _unitConverter as it was, so a converter from an earlier
    ''' length column can stay in place.
    ''' </summary>
    Private Sub setUnitConverter()
        Select Case Value
            Case TableField.Detonator, TableField.LegLength
                _unitConverter = New LengthConverter(Length.Unit.Millimeters, Length.Unit.Meters)
        End Select
    End Sub

    ''' <summary>
    ''' Allows the object to return the current text within the column header. Also helps in the 
    '''   assignment of a default column text if the column has only been populated.
    ''' </summary>
    ''' <returns>The text that needs to be displayed in the column</returns>
    ''' <remarks>Overrides</remarks>
    Public Overrides Function ToString() As String

        ' Text the user entered for the header takes priority over every default.
        If Not String.IsNullOrEmpty(_headerText) Then Return _headerText
        ' With no custom text, a Blank column gets the leg-length-count caption, and every other
        ' field gets the detonator-by-leg-length caption on the next line.
        If (Value = TableField.Blank) Then Return UI_Strings.str_leg_length_count
        If _headerText Is Nothing OrElse _headerText = String.Empty Then Return UI_Strings.str_Detonator_By_Leg_Length
        Return _headerText
    End Function

#End Region


#Region " Public Methods "

    ''' <summary>
    ''' Returns the correct value for a cell
    ''' </summary>
    ''' <param name="detonator"></param>
    ''' <param name="legLength"></param>
    ''' <param name="LegLengthCount"></param>
    ''' <param name="displayBaseUnits"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getValue(detonator As UUBase.Common.Core.Detonator, legLength As Double, LegLengthCount As Integer, displayBaseUnits As Boolean) As Object
        ' AndAlso binds tighter than OrElse, so raw project values are shown when Units is zero,
        ' or when base units are requested and Units is Project. Otherwise lengths go through
        ' ConvertFromBase.
        Dim showProjectValues = CBool(CInt(Units) = 0 OrElse displayBaseUnits AndAlso Units = UnitType.Project)
        Select Case Value
            Case TableField.Count
                Return LegLengthCount
            Case TableField.Detonator
                ' The converter is rebuilt here because the value can be read before ColumnValue
                ' was ever set through its setter.
                setUnitConverter()
                If _unitConverter Is Nothing Then Return String.Empty
                ' A NaN leg length means no specific length was given, so the detonator's longest
                ' leg length is shown instead.
                If Double.IsNaN(legLength) Then
                    Dim maxLegLength = detonator.GetMaxLegLength()
                    If maxLegLength IsNot Nothing Then
                        Dim ll = maxLegLength.LegLength
                        Dim convertedValue = If(showProjectValues, ll, _unitConverter.ConvertFromBase(ll))
                        Return String.Format("{0}: {1}", detonator.Name, formatColumnValue(convertedValue, displayBaseUnits))
                    Else
                        ' With no maximum leg length available, a localized message formatted with
                        ' only the detonator name fills the cell.
                        Return String.Format(UI_Strings.String4162, detonator.Name)
                    End If
                End If
                ' The converted length is always computed, but it is used only when project values
                ' are not being shown.
                Dim length = _unitConverter.ConvertFromBase(legLength)
                Dim currentLength = If(showProjectValues, legLength, length)
                ' Yields "Name: value", for example a detonator named D1 gives "D1: " followed by
                ' the length as formatted by formatColumnValue.
                Return String.Format("{0}: {1}", detonator.Name, formatColumnValue(currentLength, displayBaseUnits))
            Case TableField.Blank
                Return Nothing
            Case TableField.Color
                ' A fully transparent colour, with alpha zero, is passed as the fallback the
                ' detonator can use when it has no colour for this length.
                Return detonator.GetLegLengthColor(legLength, Color.FromArgb(0, 0, 0, 0))
            Case TableField.DetonatorId
                Return detonator.ID
            Case TableField.LegLength
                ' The leg length is returned unconverted; unit conversion and formatting happen
                ' later in GetFormattedValue.
                Return legLength
            Case Else
                Return Nothing
        End Select
    End Function

#End Region

#Region " Virtual Methods "

    ''' <summary>
    ''' Cells sort on their raw values, so leg lengths order numerically and not by their formatted
    ''' text.
    ''' </summary>
    Public Overrides Function GetValueForSorting(ByVal value As Object, ByVal dataSource As Object, ByVal isProjectMetric As Boolean) As Object
        Return value
    End Function

    ''' <summary>
    ''' Numeric values are converted, when a converter exists, and then rounded, so filtering
    ''' matches the rounded numbers the user sees rather than the stored base values.
    ''' </summary>
    Public Overrides Function GetValueForFiltering(ByVal value As Object, ByVal dataSource As Object, ByVal isProjectMetric As Boolean) As Object
        If TypeOf value Is Double Then
            Dim length = DirectCast(value, Double)
            Dim result = If(_unitConverter Is Nothing, length, convert(length, isProjectMetric))
            Return _roundingProvider.Round(result)
        End If
        ' Non-numeric values such as names, IDs and colours are filtered as they are.
        Return value
    End Function

    ''' <summary>
    ''' A null value gives an empty string. A Blank column, or any field not listed, also falls
    ''' through to an empty string.
    ''' </summary>
    Public Overrides Function GetFormattedValue(ByVal value As Object, ByVal dataSource As Object, ByVal isProjectMetric As Boolean) As String
        If Not value Is Nothing Then
            Try
                Select Case CType(Me.Value, TableField)
                    ' These fields are already display-ready text or objects, so their own
                    ' ToString is used.
                    Case TableField.Detonator, TableField.Count, TableField.Color, TableField.DetonatorId
                        Return value.ToString()
                    Case TableField.LegLength
                        Dim length As Double
                        setUnitConverter()
                        ' DirectCast expects a Double here. A value of any other type throws, and
                        ' the Catch turns that into the localized error text.
                        length = convert(DirectCast(value, Double), isProjectMetric)
                        Return formatColumnValue(length, isProjectMetric)
                End Select
            Catch e As Exception
                ' Any failure while formatting shows an error marker in the cell instead of
                ' raising the exception.
                Return UI_Strings.str_Err
            End Try
        End If
        Return String.Empty
    End Function

#End Region

    ''' <summary>
    ''' Starts from the base set of header properties. Blank and Color drop Length, LegLength and
    ''' Detonator add the rounding and unit properties, and Count and DetonatorId keep only the base
    ''' set.
    ''' </summary>
    Public Function GetAllowedProperties(ByVal column As TableField) As List(Of String)
        Dim allowedProperties = GetBasicProperties()

        Select Case column
            Case TableField.Blank
                allowedProperties.Remove(LENGTH_PROPERTY_IDENTIFIER)
            Case TableField.Color
                allowedProperties.Remove(LENGTH_PROPERTY_IDENTIFIER)
            Case TableField.LegLength, TableField.Detonator
                allowedProperties.AddRange(GetRoundingProperties(False))
                allowedProperties.AddRange(GetUnitProperties())
            Case Else
        End Select

        Return allowedProperties
    End Function

#Region " ICustomTypeDescriptor Implementation "

    Protected Function GetFilteredProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection
        Dim filteredProperties As PropertyDescriptorCollection
        ' Passing True skips this class's own ICustomTypeDescriptor, which avoids calling back
        ' into GetProperties without end, and returns the plain reflected properties.
        filteredProperties = TypeDescriptor.GetProperties(Me, attributes, True)

        ' Building from a one-slot array and removing its slot gives an empty collection that can
        ' still be added to, unlike the read-only PropertyDescriptorCollection.Empty.
        Dim filteredPropCollection = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        filteredPropCollection.RemoveAt(0)

        ' The filter depends on the current ColumnValue, so changing the column changes which
        ' properties the grid shows.
        Dim allowedProperties = GetAllowedProperties(ColumnValue)

        For Each prop As PropertyDescriptor In filteredProperties
            If allowedProperties.Contains(prop.Name) Then
                filteredPropCollection.Add(prop)
            End If
        Next

        Return filteredPropCollection
    End Function

    Public Overloads Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        ' Each member below passes True so it returns default metadata without going back through
        ' this descriptor; only GetProperties applies filtering.
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Overloads Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Overloads Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Overloads Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Overloads Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Overloads Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Overloads Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Overloads Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Overloads Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Overloads Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(New Attribute() {})
    End Function

    Public Overloads Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    Public Overloads Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        ' Every property descriptor is owned by this header instance itself.
        Return Me
    End Function
#End Region

#Region " Custom CollectionEditor Class "

    ''' <summary>
    ''' A design-time collection editor for lists of these headers; every new item it creates is a
    ''' PerDetonatorByLegLengthTableHeader.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor
        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            Dim result() As Type = {GetType(Aegis.PerDetonatorByLegLengthTableHeader)}
            Return result
        End Function

        ''' <summary>
        ''' Overridden with an empty body, so the editor's help request does nothing.
        ''' </summary>
        Protected Overrides Sub ShowHelp()
        End Sub
    End Class

#End Region

End Class
