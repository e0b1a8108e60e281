' Describes one column of a product cost table for a data grid and turns a scenario cost item into
' that column's cell text. The inherited Value, exposed through ColumnValue as a TableField, picks
' which cost item member the column shows. getValue formats that member, adding a unit or currency
' symbol when the postfix option is Values. The ICustomTypeDescriptor members return the plain
' TypeDescriptor answers but filter the property list, so a property grid shows only the base
' class's basic, rounding, unit, start and sequencing properties. A nested collection editor lets
' users add new headers of this type.
Imports System.ComponentModel
Imports UUBase
Imports System.ComponentModel.Design

''' <summary>
''' Allows us to hook into the data grid to define the Table Header properties for <see cref="ProjectCompareProductCostTableHeader"/>
''' </summary>
Public Class ProjectCompareProductCostTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>
    ''' Equals what NameOf(ColumnValue) yields, so lookups by this constant match the name the
    ''' ColumnValue setter raises in its change notification.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    ''' <summary>
    ''' Acts as an enumeration of the table fields for the product costs
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField

        ''' <summary>
        ''' Member order fixes the integer values 0 to 7, which getValue matches by number, so
        ''' inserting or reordering members changes which content each column shows.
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

        <LocalizableDescription("str_Scenario")>
        Scenario
    End Enum

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

    <LocalizableDisplayName("str_Column_Value"),
    LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    Public Property ColumnValue As TableField
        Get
            ' The inherited Value is read back as a TableField; a Value outside 0 to 7 still
            ' converts but matches no named member.
            Return Me.Value
        End Get
        Set(value As TableField)
            ' Work happens only on a real change, so setting the same field again leaves a
            ' user-chosen postfix option in place and raises no notification.
            If Me.Value <> value Then
                Me.Value = value
                ' Choosing a new field resets the postfix to Header; getValue appends units only
                ' for Values, so cells then show bare numbers until the option is changed.
                Me.UnitPostfix = PostfixOptions.Header
                Me.OnPropertyChanged(NameOf(ColumnValue))
            End If
        End Set
    End Property

    ''' <returns>HeaderText</returns>
    Public Overrides Function ToString() As String
        ' A header with no custom text falls back to empty for a Blank column and to the localized
        ' product table caption for every other field.
        If String.IsNullOrEmpty(Me._headerText) Then
            If Value = TableField.Blank Then
                Return ""
            Else
                Return My.Resources.UI_Strings.str_Product_Quantities_Table
            End If
        Else
            Return Me._headerText
        End If
    End Function

    ''' <summary>
    ''' Gets the product cost info that we want to store within a table cell
    ''' </summary>
    ''' <param name="costItem">Cost Object Instance within a "Product Element"</param>
    ''' <returns>String within a table cell.</returns>
    Public Function getValue(costItem As ScenarioCostItem) As String
        Dim result As String
        ' The numbers match TableField order, for example 3 is CostObjectQuantity and 7 is
        ' Scenario; Blank (0) and unknown values give an empty string.
        Select Case Value
            Case 1 'Group
                result = costItem.CostModelRuleGroup
            Case 2 'Name
                result = costItem.CostModelRuleName
            Case 3 'Quantity
                ' The quantity is passed through the rounding provider first, then formatted with
                ' group separators and two to three decimals: a rounded 1234.5 becomes "1,234.50"
                ' and 0.1234 becomes "0.123" under a culture using commas for groups and periods
                ' for decimals.
                Dim d As Double = _roundingProvider.Round(costItem.Quantity)
                Dim s = d.ToString("#,##0.00#")
                ' With Values postfix a quantity of 12 in units "m2" reads "12.00 m2"; any other
                ' option leaves the number alone.
                result = If(_unitPostfix = TableHeader.PostfixOptions.Values, String.Format("{0} {1}", s, costItem.CostModelRuleUnits), s)
            Case 4 'Unit Cost
                Dim d As Double = _roundingProvider.Round(costItem.CostModelRuleCost)
                Dim s = d.ToString("#,##0.00#")
                ' The currency symbol comes from the cost model applied to the item's scenario, so
                ' that chain must be set when the Values postfix is active.
                result = If(_unitPostfix = TableHeader.PostfixOptions.Values, String.Format("{0} {1}", s, costItem.Scenario.CostsApplied.AppliedCostModel.CurrencySymbol), s)
            Case 5 'Unit
                result = costItem.CostModelRuleUnits
            Case 6 'Total
                Dim d As Double = _roundingProvider.Round(costItem.TotalCostOfItem)
                Dim s = d.ToString("#,##0.00#")
                result = If(_unitPostfix = TableHeader.PostfixOptions.Values, String.Format("{0} {1}", s, costItem.Scenario.CostsApplied.AppliedCostModel.CurrencySymbol), s)
            Case 7
                result = costItem.ScenarioId
            Case Else
                result = String.Empty
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Maps each field to a member name string for cost items, for example CostObjectTotal gives
    ''' "TotalCostOfItem"; Blank and any other value return an empty string.
    ''' </summary>
    Public Shared Function GetScenarioCostItemFromEnum(val As TableField) As String
        Dim result As String
        Select Case val
            Case TableField.CostObjectGroup
                result = "Version"
            Case TableField.CostObjectName
                result = "Description"
            Case TableField.CostObjectQuantity
                result = "Quantity"
            Case TableField.CostObjectUnitCost
                result = "CostModelRuleCost"
            Case TableField.CostObjectUnit
                result = "CostModelRuleUnits"
            Case TableField.CostObjectTotal
                result = "TotalCostOfItem"
            Case TableField.Scenario
                result = "ScenarioId"
            Case Else
                result = String.Empty
        End Select
        Return result
    End Function

    ''' <summary>
    ''' The result joins the base class's basic, rounding (called with False), unit, start and
    ''' sequencing property name lists in that order, and duplicates are kept.
    ''' </summary>
    Private Function GetFilter(val As TableField) As List(Of String)
        Dim expectedProperties As List(Of String) = GetBasicProperties()
        expectedProperties.AddRange(GetRoundingProperties(False))
        expectedProperties.AddRange(GetUnitProperties())
        expectedProperties.AddRange(GetStartProperties())
        expectedProperties.AddRange(GetSequencingProperties())
        Return expectedProperties
    End Function

    Protected Function GetFilteredProperties(attributes As Attribute()) As PropertyDescriptorCollection
        ' Passing True skips this type's own ICustomTypeDescriptor, so the lookup sees the real
        ' properties instead of calling back into GetProperties and recursing.
        Dim propDescrs = TypeDescriptor.GetProperties(Me, attributes, True)
        ' A one-slot array is built and its empty slot removed, leaving an empty collection that
        ' Add can still extend.
        Dim trimmedDesc As New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        trimmedDesc.RemoveAt(0)
        Dim expectedName As List(Of String) = GetFilter(ColumnValue)

        For Each propDescr As PropertyDescriptor In propDescrs
            ' Properties are kept by name only and in the order TypeDescriptor lists them; names
            ' in the filter with no matching property are simply skipped.
            If expectedName.Contains(propDescr.Name) Then
                trimmedDesc.Add(propDescr)
            End If
        Next

        Return trimmedDesc
    End Function

    Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        ' Each of these members passes True to get standard reflection results, avoiding recursion
        ' through this descriptor.
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Function GetEditor(editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' An empty attribute array means no attribute filtering, so only the name filter trims the
        ' list.
        Return GetFilteredProperties({})
    End Function

    Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        ' Property descriptors are resolved against this header itself, so grid edits write
        ' straight into this instance.
        Return Me
    End Function

    ''' <summary>
    ''' Collection editor for the <see cref="ProjectCompareProductCostTableHeader"/> class, used to add
    ''' new cost items by the user.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        ''' <summary>
        ''' Collection editor for the <see cref="ProjectCompareProductCostTableHeader"/> class, used to add
        ''' new cost items by the user.
        ''' </summary>
        ''' <param name="type">collection instance type</param>
        Public Sub New(type As Type)
            ' The collection type is handed on unchanged; only the item types offered for creation
            ' are restricted below.
            MyBase.New(type)
        End Sub

        ''' <summary>
        ''' Restricts the types that are being used to allow creation of new
        ''' items to types deriving from <see cref="ProjectCompareProductCostTableHeader"/>.
        ''' </summary>
        ''' <returns>array of possible item types</returns>
        Protected Overrides Function CreateNewItemTypes() As Type()
            ' Only ProjectCompareProductCostTableHeader itself is offered when the user adds a new item.
            Return {GetType(ProjectCompareProductCostTableHeader)}
        End Function
    End Class

End Class
