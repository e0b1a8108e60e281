' Describes one column of a per-detonator, by-delay table: the column shows a detonator's name,
' its delay, its delay number, a count, or nothing. getValue builds the raw cell value from a
' detonator, a delay in milliseconds and a count. GetValueForFiltering and GetFormattedValue then
' turn that raw value into the filter value and the displayed text. Setting ColumnValue resets the
' unit postfix and unit converter, which those two methods read. The ICustomTypeDescriptor members
' limit the property-grid entries to those that suit the chosen field, and the nested editor can
' only create this header type.
Imports System.ComponentModel
Imports UUBase.Common.Math.Units

Public Class PerDetonatorByDelayTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    <LocalizableDescription("str_Select_the_type_of_data_that_the_column"),
     LocalizableDisplayName("str_Column_Value")>
    Public Property ColumnValue As TableField
        Get
            ' ColumnValue is a typed view of the inherited Value, so the two always agree.
            Return CType(Value, TableField)
        End Get
        Set(newValue As TableField)
            ' Setting the field it already has does nothing: the postfix is not reset and no
            ' change event is raised.
            If Value <> newValue Then
                Value = newValue
                ' The postfix must be Header before setUnitConverter runs, or that method would
                ' treat the column as having no units.
                UnitPostfix = PostfixOptions.Header
                setUnitConverter()
                OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
            End If

        End Set
    End Property

    Private Sub setUnitConverter()
        ' A None postfix clears the converter. Delay gets a converter. Any other field keeps
        ' whatever converter it already had.
        If UnitPostfix = PostfixOptions.None Then
            _unitConverter = Nothing
        ElseIf Value = TableField.Delay Then
            ' Seconds to seconds, because getValue already converts the stored milliseconds into
            ' seconds.
            _unitConverter = New TimeConverter(Time.unit.s, Time.unit.s)
        End If
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

    Public Overrides Function ToString() As String
        ' A Blank column with no header text shows an empty title. Any other field with no text
        ' falls back to the localized default title.
        If String.IsNullOrEmpty(_headerText) Then
            If Value = TableField.Blank Then
                Return ""
            End If
        End If
        If _headerText Is Nothing OrElse _headerText = String.Empty Then
            Return My.Resources.UI_Strings.str_Detonator_By_Delay
        End If
        Return _headerText
    End Function

    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        <TableFieldType("Text")>
        <LocalizableDescription("str_Detonator")> Detonator = 0

        <TableFieldType("Numeric")>
        <LocalizableDescription("str_Delay")> Delay = 1

        <TableFieldType("Numeric")>
        <LocalizableDescription("str_Delay_Number")> DelayNumber = 2

        <TableFieldType("Numeric")>
        <LocalizableDescription("str_Count")> Count = 3

        <TableFieldType("None")>
        <LocalizableDescription("str_Blank")> Blank = 4
    End Enum
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        ''' <summary>
        ''' The collection editor can only add headers of this type.
        ''' </summary>
        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type() {GetType(PerDetonatorByDelayTableHeader)}
        End Function

        ''' <summary>
        ''' Overridden with an empty body, so asking for help in the editor shows nothing.
        ''' </summary>
        Protected Overrides Sub ShowHelp()
            ' Do nothing
        End Sub
    End Class

    ''' <summary>
    ''' The result is an untyped Object. The delay comes in as milliseconds: 25 ms returns 0.025 for
    ''' Delay.
    ''' </summary>
    Public Function getValue(detonator As UUBase.Common.Core.Detonator, delay_time As Double, count As Integer, isProjectMetric As Boolean)
        Select Case Value
            Case TableField.Detonator
                Return detonator.Name
            Case TableField.Delay
                Return Time.Convert(delay_time, Time.unit.ms, Time.unit.s)
            Case TableField.DelayNumber
                Dim _delay As Double = Time.Convert(delay_time, Time.unit.ms, Time.unit.s)
                Dim delayNumber As Double = detonator.GetDelayNumberFromDelayTime(_delay)
                ' A non-pyrotechnic detonator, or a NaN delay number, leaves the Select and
                ' returns Nothing, which GetFormattedValue shows as an empty cell.
                If detonator.IsPyrotechnic AndAlso Not Double.IsNaN(delayNumber) Then
                    Return delayNumber
                End If
            Case TableField.Count
                Return count
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Sorting uses the raw value, with no unit conversion or rounding.
    ''' </summary>
    Public Overrides Function GetValueForSorting(value As Object, dataSource As Object, isProjectMetric As Boolean) As Object
        Return value
    End Function

    Public Overrides Function GetValueForFiltering(value As Object, dataSource As Object, isProjectMetric As Boolean) As Object
        ' Only Doubles are converted and rounded. Names and Integer counts pass through unchanged.
        If TypeOf value Is Double Then
            Dim converted As Double = CDbl(value)
            Dim returnvalue As Double
            If _unitConverter Is Nothing Then
                returnvalue = converted
            Else
                returnvalue = convert(converted, isProjectMetric)
            End If
            ' Rounding applies whether or not a converter is set, so filter values match the
            ' rounded display.
            Return _roundingProvider.Round(returnvalue)
        Else
            Return value
        End If
    End Function
    Public Overrides Function GetFormattedValue(value As Object, dataSource As Object, isProjectMetric As Boolean) As String
        Try
            ' Handles the Nothing that getValue returns for a missing delay number or a Blank
            ' column.
            If value Is Nothing Then
                Return String.Empty
            End If
            ' Units are shown when the column is set to Metric, or when it follows the project and
            ' the project is metric.
            Dim useUnits As Boolean = Units = UnitType.Metric OrElse (isProjectMetric AndAlso Units = UnitType.Project)
            Select Case ColumnValue
                Case TableField.Detonator, TableField.Count
                    Return value.ToString()
                Case TableField.DelayNumber
                    ' A delay number is a plain number, so it is always formatted without units.
                    Return formatColumnValue(CDbl(value), False)
                Case TableField.Delay
                    ' This sets the option on the shared rounding provider, so later
                    ' GetValueForFiltering calls also round with NoRounding.
                    _roundingProvider.RoundingOption = UUBase.Common.Math.Rounding.RoundingOptions.NoRounding
                    Return formatColumnValue(CDbl(value), useUnits)
            End Select


        Catch ex As Exception
            Return My.Resources.UI_Strings.str_Err
        End Try

        ' Reached for a Blank column, which the Select does not handle.
        Return String.Empty
    End Function

    ''' <summary>
    ''' Every field gets the basic properties. DelayNumber and Delay add rounding, and only Delay
    ''' adds unit properties. Detonator, Count and Blank get the basic set alone.
    ''' </summary>
    Private Function GetAllowedProperties(column As TableField) As List(Of String)
        Dim propertyNames As List(Of String) = GetBasicProperties()
        Select Case column
            Case TableField.DelayNumber
                propertyNames.AddRange(GetRoundingProperties(False))
            Case TableField.Delay
                propertyNames.AddRange(GetRoundingProperties(False))
                propertyNames.AddRange(GetUnitProperties())
        End Select
        Return propertyNames
    End Function

    ''' <summary>
    ''' Only allows properties needed depending on which row is selected
    ''' </summary>
    Protected Function GetFilteredProperties(attributes() As Attribute) As PropertyDescriptorCollection
        Dim props As PropertyDescriptorCollection
        Dim newProps As PropertyDescriptorCollection

        ' The True argument makes TypeDescriptor skip this class's own descriptor; without it,
        ' GetProperties would call back into this method without end.
        props = TypeDescriptor.GetProperties(Me, attributes, True)
        ' Builds a collection from a one-slot array and removes that slot, giving an empty
        ' collection that can still be added to.
        newProps = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        newProps.RemoveAt(0)

        ' The filter uses the current ColumnValue, so changing the field changes which properties
        ' the next query returns.
        Dim allowedPropertyNames As List(Of String) = GetAllowedProperties(ColumnValue)
        For Each p As PropertyDescriptor In props
            If allowedPropertyNames.Contains(p.Name) Then
                newProps.Add(p)
            End If
        Next

        Return newProps
    End Function

    ''' <summary>
    ''' Default method from ICustomTypeDescriptor
    ''' </summary>
    Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    ''' <summary>
    ''' Default method from ICustomTypeDescriptor
    ''' </summary>
    Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    ''' <summary>
    ''' Default method from ICustomTypeDescriptor
    ''' </summary>
    Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    ''' <summary>
    ''' Default method from ICustomTypeDescriptor
    ''' </summary>
    Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    ''' <summary>
    ''' Default method from ICustomTypeDescriptor
    ''' </summary>
    Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    ''' <summary>
    ''' Default method from ICustomTypeDescriptor
    ''' </summary>
    Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    ''' <summary>
    ''' Default method from ICustomTypeDescriptor
    ''' </summary>
    Public Function GetEditor(editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    ''' <summary>
    ''' Default method from ICustomTypeDescriptor
    ''' </summary>
    Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    ''' <summary>
    ''' Default method from ICustomTypeDescriptor
    ''' </summary>
    Public Function GetEvents(attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    ''' <summary>
    ''' This is the function that gets called by ProjectTree
    ''' </summary>
    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' An empty attribute array means the properties are not filtered by attribute, only by
        ' field.
        Return GetFilteredProperties(New Attribute() {})
    End Function

    ''' <summary>
    ''' This is the function that gets called by ProjectTree
    ''' </summary>
    Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Default method from ICustomTypeDescriptor
    ''' </summary>
    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        ' Every property descriptor is resolved against this header itself.
        Return Me
    End Function
End Class
