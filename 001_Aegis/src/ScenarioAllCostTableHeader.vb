Imports System.ComponentModel
Imports UUBase

''' <summary>
''' A table column that shows one field of a scenario cost item. It exposes a reduced property
''' set to the grid through ICustomTypeDescriptor.
''' </summary>
Public Class ScenarioAllCostTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor


    'dynamic property [ColumnValue] (which is set when a column is selected).
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER = "ColumnValue"


    ''' <summary>
    ''' The collection editor below creates new headers of this type, and that needs a
    ''' parameterless constructor.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    '''  Creates a new instance of the <see cref="ScenarioAllCostTableHeader"/> class and deserialise using <paramref name="inputStream"/>.
    ''' </summary>
    ''' <param name="inputStream"> Stream containing serialised <see cref="Table"/>.</param>
    ''' <remarks>
    '''  Table Headders have been overrided to serialise and deserialise in ScenarioAllCostTableHeader
    '''</remarks>
    Public Sub New(ByVal inputStream As IO.Stream)
        ' All reading from the stream happens in the base constructor. This class adds no
        ' fields of its own to restore.
        MyBase.New(inputStream)
    End Sub

    ' Template enum to  map column value selected
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        ''' <summary>
        ''' Blank must stay first so that it keeps the value 0 that ToString tests for.
        ''' Reordering members also changes the numbers behind every field.
        ''' </summary>
        <LocalizableDescription("str_Blank")>
        Blank
        <LocalizableDescription("str_Group")>
        CostObjectGroup
        <LocalizableDescription("str_Name1")>
        CostObjectName
        <LocalizableDescription("str_Quantity")>
        CostObjectQuantity
        <LocalizableDescription("str_Cost1")>
        CostObjectUnitCost
        <LocalizableDescription("str_Unit")>
        CostObjectUnit
        <LocalizableDescription("str_Total")>
        CostObjectTotal
        <LocalizableDescription("str_Ringset1")>
        Ringset
        <LocalizableDescription("str_Ring")>
        Ring

        <LocalizableDescription("str_Hole")>
        Hole
        <LocalizableDescription("str_Slot")>
        Slot
        <LocalizableDescription("str_Charge4")>
        Charge
        <LocalizableDescription("str_Priming_Point4")>
        PrimingPoint
        <LocalizableDescription("str_Blast")>
        Blast
    End Enum

    ' uses previously defined template enum 'TableField' to select the column
    <LocalizableDisplayName("str_Column_Value")>
    <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    Public Property ColumnValue As TableField
        Get
            ' ColumnValue reads and writes the inherited Value, so both always hold the same
            ' field.
            Return Value
        End Get

        Set(value As TableField)

            ' Only a real change resets the postfix and raises the event. Re-selecting the
            ' same column keeps the user's postfix choice and sends no notification.
            If Me.Value <> value Then
                ' set this propertygrid item (value) as the table's column value
                Me.Value = value
                ' A newly chosen column always starts with its units shown in the header, not
                ' on each value.
                UnitPostfix = PostfixOptions.Header
                OnPropertyChanged("ColumnValue")
            End If
        End Set
    End Property


    Public Overrides Function ToString() As String
        ' Zero is Blank, the first enum member. So an untitled header with no column reads
        ' "None", and an untitled header with a column reads as a cost item.
        If String.IsNullOrEmpty(MyBase._headerText) AndAlso Value = 0 Then
            Return "None"
        ElseIf String.IsNullOrEmpty(MyBase._headerText) Then
            Return My.Resources.UI_Strings.str_Cost_Item
        Else
            Return MyBase._headerText
        End If
    End Function


    ''function is needed to get ScenarioCostItem properties that i can put it in table
    ''called by each row during update
    ''takes in a scenario cost item (data) and currency symbol and returns the value (rowvalue) as string
    ''rowValue is the value added to table to be displayed
    Public Function getValue(ByVal costItem As ScenarioCostItem, ByVal currency_symbol As String) As String
        Select Case Me.Value
            Case TableField.CostObjectGroup
                Return costItem.CostModelRuleGroup

            Case TableField.CostObjectName
                Return costItem.CostModelRuleName

            Case TableField.CostObjectQuantity
                ' The value is rounded before formatting, so the displayed digits follow the
                ' rounding provider and not the raw quantity.
                Dim dbl_quantity = _roundingProvider.Round(costItem.Quantity)
                Dim quantity = dbl_quantity.ToString(My.Resources.ROUNDED_QUANTITY)

                ' Units are appended to each cell only when the postfix is set to Values.
                ' Otherwise the cell holds the bare rounded number.
                Return If(Me.UnitPostfix = PostfixOptions.Values,
                          String.Format(My.Resources.GENERIC_PROPERTY_VALUE_WITH_UNITS,
                                     quantity, costItem.CostModelRuleUnits),
                          quantity)


            Case TableField.CostObjectUnitCost
                Dim dbl_cost = _roundingProvider.Round(costItem.CostModelRuleCost)
                Dim cost = dbl_cost.ToString(My.Resources.DOUBLE_FORMAT_CURRENCY)

                Return If(Me.UnitPostfix = PostfixOptions.Values,
                   String.Format(My.Resources.GENERIC_PROPERTY_VALUE_WITH_UNITS,
                                     cost, currency_symbol),
                   cost)


            Case TableField.CostObjectUnit
                Return costItem.CostModelRuleUnits

            Case TableField.CostObjectTotal
                Dim dbl_total_cost = _roundingProvider.Round(costItem.TotalCostOfItem)
                Dim total_cost = dbl_total_cost.ToString(My.Resources.DOUBLE_FORMAT_CURRENCY)

                Return If(Me.UnitPostfix = PostfixOptions.Values,
                   String.Format(My.Resources.GENERIC_PROPERTY_VALUE_WITH_UNITS,
                                     total_cost, currency_symbol),
                   total_cost)

            Case TableField.Ringset
                Return costItem.RingSetId

            Case TableField.Ring
                Return costItem.RingId

            Case TableField.Slot
                Return costItem.SlotId

            Case TableField.Charge
                Return costItem.ChargeId
            Case TableField.Hole
                Return costItem.HoleId
            Case TableField.PrimingPoint
                Return costItem.PrimingPointId

            Case TableField.Blast
                Return costItem.BlastId
            Case Else
                ' Blank and any value outside the enum give an empty cell instead of an error.
                Return String.Empty 'nothing - e.g. on loading when outputCostObjects is empty
        End Select

    End Function
    ''' <summary>
    ''' Only the Total column has a footer value; every other column returns an empty string.
    ''' data must not be Nothing. An empty list sums to 0 and shows a formatted zero.
    ''' </summary>
    Public Function getTotal(scenario As Scenario, data As List(Of ScenarioCostItem), currentySymbol As String) As String

        Select Case Me.Value
            Case TableField.CostObjectTotal
                ' The raw costs are summed first and rounded once, so the footer can differ
                ' from the sum of the displayed rows. With rounding to two places, rows of
                ' 1.004 and 1.004 each show 1.00, but the total shows 2.01.
                Dim dbl_total = _roundingProvider.Round(data.Sum(Function(s) s.TotalCostOfItem))
                Dim total = dbl_total.ToString(My.Resources.DOUBLE_FORMAT_CURRENCY)

                ' The currency symbol follows the same postfix rule as the row cells, so the
                ' footer matches the column.
                Return If(Me.UnitPostfix = PostfixOptions.Values,
               String.Format(My.Resources.GENERIC_PROPERTY_VALUE_WITH_UNITS,
                                     total, currentySymbol),
               total)

            Case Else
                Return String.Empty
        End Select
    End Function


    'Returns STRING and here depending on the table field value gets the string which is displayed in header text box
    Public Shared Function GetScenarioCostItemFromEnum(ByVal val As TableField) As String
        Select Case val
            Case TableField.CostObjectGroup
                Return "Roadheading_Costs"
            Case TableField.CostObjectName
                Return "Name"
            Case TableField.CostObjectQuantity
                Return "Quantity"
            Case TableField.CostObjectUnitCost
                Return "Cost1"
            Case TableField.CostObjectUnit
                Return "Unit"
            Case TableField.CostObjectTotal
                Return "Total"
            Case TableField.Charge
                Return My.Resources.UI_Strings.str_Charge4
            Case TableField.Ringset
                Return My.Resources.UI_Strings.str_Ringset1
            Case TableField.Ring
                Return My.Resources.UI_Strings.str_Ring
            Case TableField.Slot
                Return "Slot"
            Case TableField.Hole
                Return My.Resources.UI_Strings.str_Hole
            Case TableField.PrimingPoint
                Return My.Resources.UI_Strings.str_Priming_Point4
            Case TableField.Blast
                Return My.Resources.UI_Strings.str_Blast1
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Returns a list with all of the custom Properties in, to be used in the GetProperties method.
    ''' </summary>
    Private Function GetListOfUnitDistanceProperties(val As TableField) _
        As List(Of String)

        ' The grid shows only the basic, rounding, unit, start and sequencing properties named
        ' here.
        Dim result = GetBasicProperties()
        result.AddRange(GetRoundingProperties(False))
        result.AddRange(GetUnitProperties())
        result.AddRange(GetStartProperties())
        result.AddRange(GetSequencingProperties())

        Return result
    End Function

    ''' <summary>
    ''' Returns a PropertyDescriptorCollection containing only the properties
    ''' that we want to show in the PropertyGrid.
    ''' </summary>
    Protected Function GetFilteredProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection
        ' We start by using TypeDescriptors properties
        Dim allProperties As PropertyDescriptorCollection =
            TypeDescriptor.GetProperties(Me, attributes, True)

        'new collection of header shifting cost and rounding propertites named result
        Dim result As PropertyDescriptorCollection = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        ' Starts from a one-slot array and drops that slot, which leaves an empty collection
        ' that still accepts Add.
        result.RemoveAt(0)
        ' This list of names decides which properties GetFilteredProperties keeps.
        Dim props = GetListOfUnitDistanceProperties(Me.ColumnValue)


        'check the original collection which ones to add to the
        'new collection (result) if they contain the properties from the list (filtering)
        For Each prop As PropertyDescriptor In allProperties

            ' A property reaches the grid only if its Name is in this list, so renaming a
            ' property without updating the name lists hides it.
            If Not props.Contains(prop.Name) Then Continue For
            result.Add(prop)

        Next


        'result is the list for property grid
        Return result
    End Function

    ''' <summary>
    ''' Gets a collection of attributes for this collection instance. This member supports the .NET Framework 
    ''' infrastructure and is not intended to be used directly from your code.
    ''' </summary>
    '''<returns> AttributeCollection</returns>
    Public Function GetAttributes() _
     As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        ' Passing True makes TypeDescriptor skip this class's own descriptor. Without it,
        ' these calls would re-enter the interface methods and recurse endlessly. The same
        ' applies to every method below.
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    ''' <summary>
    ''' Gets the class name of this collection instance. This member supports the .NET Framework 
    ''' infrastructure and is not intended to be used directly from your code.
    ''' </summary>
    ''' <returns>String</returns>
    Public Function GetClassName() _
      As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    ''' <summary>
    ''' Gets the name of this collection instance. This member supports the .NET Framework infrastructure and 
    ''' is not intended to be used directly from your code.
    ''' </summary>
    ''' <returns>String</returns>
    Public Function GetComponentName() _
      As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    ''' <summary>
    ''' Gets a type converter for this collection instance. This member supports the .NET Framework infrastructure 
    ''' and is not intended to be used directly from your code.
    ''' </summary>
    ''' <returns>TypeConverter</returns>
    Public Function GetConverter() _
      As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    ''' <summary>
    ''' Gets the default event for this collection instance. This member supports the .NET Framework infrastructure 
    ''' and is not intended to be used directly from your code.
    ''' </summary>
    ''' <returns>EventDiscriptor</returns>
    Public Function GetDefaultEvent() _
      As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    ''' <summary>
    ''' Gets the default property for this collection instance. This member supports the .NET Framework 
    ''' infrastructure and is not intended to be used directly from your code.
    ''' </summary>
    ''' <returns>PropertyDescriptor</returns>
    Public Function GetDefaultProperty() _
      As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    ''' <summary>
    ''' Gets an editor of the specified type for this collection instance. This member supports the .NET Framework 
    ''' infrastructure and is not intended to be used directly from your code.
    ''' </summary>
    ''' <param name="editorBaseType">Type of Editor</param>
    ''' <returns>Object</returns>
    Public Function GetEditor(ByVal editorBaseType As Type) _
      As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    ''' <summary>
    ''' Gets the events for this collection instance. This member supports the .NET Framework infrastructure and is 
    ''' not intended to be used directly from your code.
    ''' </summary>
    ''' <returns>EventDescriptorCollection</returns>
    Public Function GetEvents() _
      As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    ''' <summary>
    ''' Gets the events for this collection instance, using the specified attribute array as a filter. This member 
    ''' supports the .NET Framework infrastructure and is not intended to be used directly from your code.
    ''' </summary>
    ''' <param name="attributes">Array of Attributes</param>
    ''' <returns>EventDescriptorCollection</returns>
    Public Function GetEvents(ByVal attributes As Attribute()) _
      As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    ''' <summary>
    ''' Gets the properties for this collection instance. This member supports the .NET Framework infrastructure 
    ''' and is not intended to be used directly from your code.
    ''' </summary>
    ''' <returns>PropertyDescriptorCollection</returns>
    Public Function GetProperties() _
      As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' An empty attribute array applies no attribute filter. Only the name list narrows the
        ' result.
        Return GetFilteredProperties(New Attribute() {})
    End Function

    ''' <summary>
    ''' Gets the properties for this collection instance, using the specified attribute array as a filter. This 
    ''' member supports the .NET Framework infrastructure and is not intended to be used directly from your code.
    ''' </summary>
    ''' <param name="attributes">Array of Attributes</param>
    ''' <returns>PropertyDescriptorCollection</returns>
    Public Function GetProperties(ByVal attributes As Attribute()) _
      As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Gets an object that contains this property.
    ''' </summary>
    ''' <param name="pd">Property Decriptor</param>
    ''' <returns>PropertyOwner</returns>
    Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) _
      As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        ' We are the property owner, always
        Return Me
    End Function

    ''' <summary>
    ''' An editor for header collections. Each item it adds is a ScenarioAllCostTableHeader, not
    ''' a plain TableHeader.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            ' Listing a single type means the editor offers no type choice when adding an
            ' item.
            Return {GetType(ScenarioAllCostTableHeader)}
        End Function
    End Class

End Class
