' Describes one column of a ring and hole cost table and turns scenario cost items into cell and
' footer text. The base header's Value holds a TableField, and that field decides which
' ScenarioCostItem member each cell shows. getValue builds one cell per item, rounding numbers
' through _roundingProvider and adding a unit or currency suffix when _unitPostfix is Values.
' getTotal builds a footer, and only the total column gets one. The ICustomTypeDescriptor members
' send property grid queries through GetFilteredProperties, so the grid shows only the property
' names that the base header's groups list.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.IO
Imports Aegis.Settings
Imports calmeZo.Utilities

Public Class RingHoleCostTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>
    ''' Column value.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    ''' <summary>
    ''' The converter shows each member by its localized description. Blank is the first member, so
    ''' its underlying value is 0.
    ''' </summary>
    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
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

    ''' <summary>
    ''' Creates <see cref="RingHoleCostTableHeader"/> instance.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates <see cref="RingHoleCostTableHeader"/> instance and initializes it from stream.
    ''' </summary>
    Public Sub New(ByVal inputStream As Stream)
        MyBase.New(inputStream)
    End Sub

    ''' <summary>
    ''' Gets or sets the column value.
    ''' </summary>
    <LocalizableDisplayName("str_Column_Value")>
    <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    Public Property ColumnValue As TableField
        Get
            ' A number that matches no member still converts. It then reaches the Case Else
            ' branches of getValue, getTotal and GetScenarioCostItemFromEnum, which all give empty
            ' text.
            Return CType(Value, TableField)
        End Get
        Set(ByVal value As TableField)
            ' The early return skips the postfix reset and the change notification when the column
            ' does not change.
            If Me.Value = value Then Return
            Me.Value = value
            ' Picking a new column moves the unit suffix back to the header. Cells get units or
            ' currency again only after the postfix is set to Values.
            Me.UnitPostfix = TableHeader.PostfixOptions.Header
            OnPropertyChanged("ColumnValue")
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' Explicit header text always wins. A Blank column shows no header, and any other column
        ' falls back to the generic localized cost item label.
        If Not String.IsNullOrEmpty(_headerText) Then Return _headerText
        If Value = TableField.Blank Then Return String.Empty
        Return My.Resources.UI_Strings.str_Cost_Item
    End Function

    ''' <summary>
    ''' Turns one cost item into the text for this column. Quantity, unit cost and total are rounded
    ''' first and then formatted with strFormatNoDecimal. With the Values postfix, quantity gets its
    ''' units after a space, while costs get the currency symbol with no space. For example, if a
    ''' rounded quantity formats as 12 and the units are kg, the cell reads "12 kg"; a unit cost of
    ''' 12 with symbol "$" reads "12$".
    ''' </summary>
    Public Function getValue(ByVal costItem As ScenarioCostItem, ByVal currency_symbol As String) As String
        Dim col_value = ""
        Dim qstr As String
        Dim cost As Double
        Dim total As Double

        Select Case Value
            Case TableField.CostObjectGroup
                col_value = costItem.CostModelRuleGroup
            Case TableField.CostObjectName
                col_value = costItem.CostModelRuleName
            Case TableField.CostObjectQuantity
                cost = _roundingProvider.Round(costItem.Quantity)
                qstr = cost.ToString(My.Resources.strFormatNoDecimal)
                ' Units come from the cost model rule, so a rule without units leaves a trailing
                ' space after the number.
                col_value = If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", qstr, costItem.CostModelRuleUnits), qstr)
            Case TableField.CostObjectUnitCost
                cost = _roundingProvider.Round(costItem.CostModelRuleCost)
                Dim str = cost.ToString(My.Resources.strFormatNoDecimal)
                col_value = If(_unitPostfix = PostfixOptions.Values, String.Format("{0}{1}", str, currency_symbol), str)
            Case TableField.CostObjectUnit
                col_value = costItem.CostModelRuleUnits
            Case TableField.CostObjectTotal
                total = _roundingProvider.Round(costItem.TotalCostOfItem)
                Dim str = total.ToString(My.Resources.strFormatNoDecimal)
                col_value = If(_unitPostfix = PostfixOptions.Values, String.Format("{0}{1}", str, currency_symbol), str)
            ' Each location column copies an identifier straight from the item, with no
            ' formatting.
            Case TableField.Blast
                col_value = costItem.BlastId
            Case TableField.Charge
                col_value = costItem.ChargeId
            Case TableField.Hole
                col_value = costItem.HoleId
            Case TableField.PrimingPoint
                col_value = costItem.PrimingPointId
            Case TableField.Ring
                col_value = costItem.RingId
            Case TableField.Slot
                col_value = costItem.SlotId
            Case TableField.Ringset
                col_value = costItem.RingSetId
            ' Blank and any value that matches no member give an empty cell.
            Case Else
                col_value = String.Empty
        End Select

        Return col_value
    End Function

    ''' <summary>
    ''' Only the CostObjectTotal column gets a footer. The raw totals are summed and then rounded
    ''' once, so the footer can differ from the sum of the rounded cells. For example, if the
    ''' provider rounds to whole numbers, two items of 1.4 each show 1 and 1, but the footer shows
    ''' 3. An empty list sums to 0.
    ''' </summary>
    Public Function getTotal(ByVal scenario As Scenario, ByVal data As List(Of ScenarioCostItem), ByVal currentySymbol As String) As String
        Dim total As Double = 0
        Select Case Value
            Case TableField.CostObjectTotal
                total = data.Sum(Function(s) s.TotalCostOfItem)
                Dim str = _roundingProvider.Round(total).ToString(My.Resources.strFormatNoDecimal)
                Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0}{1}", str, currentySymbol), str)
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Get blasthole cost item values from its enum values
    ''' </summary>
    ''' <param name="val">Blasthole cost item value.</param>
    ''' <returns>Value mapped to enum identifier.</returns>
    Public Shared Function GetScenarioCostItemFromEnum(ByVal val As TableField) As String
        ' Maps each column to a dotted object.field name string. Blank and any value that matches
        ' no member give an empty string.
        Select Case val
            Case TableField.CostObjectUnit
                Return "Cost_object.unit"
            Case TableField.CostObjectGroup
                Return "Cost_object.group"
            Case TableField.CostObjectName
                Return "Cost_object.name"
            Case TableField.CostObjectQuantity
                Return "Cost_object.quantity"
            Case TableField.CostObjectUnitCost
                Return "Cost_object.unit_cost"
            Case TableField.CostObjectTotal
                Return "Cost_object.total_cost"
            Case TableField.Blast
                Return "Blast.name"
            Case TableField.Charge
                Return "Charge.name"
            Case TableField.Hole
                Return "Hole.name"
            Case TableField.PrimingPoint
                Return "Priming_point.name"
            Case TableField.Ring
                Return "Ring.name"
            Case TableField.Slot
                Return "Slot.name"
            Case TableField.Ringset
                Return "Ringset.name"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Joins the property name groups that the base header supplies. Only names in this list reach
    ''' the property grid.
    ''' </summary>
    Private Function GetValidProperties(ByVal field As TableField) As List(Of String)
        Dim result = GetBasicProperties()
        result.AddRange(GetRoundingProperties(False))
        result.AddRange(GetUnitProperties())
        result.AddRange(GetSequencingProperties())
        result.AddRange(GetStartProperties())
        Return result
    End Function

    Protected Function GetFilteredProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection
        ' Passing True reads the type's own reflected properties and bypasses this
        ' ICustomTypeDescriptor. Without it the call would come back into GetProperties and
        ' recurse.
        Dim collection As PropertyDescriptorCollection =
        TypeDescriptor.GetProperties(Me, attributes, True)
        ' Starts from a one-slot array and then removes the slot, which leaves an empty collection
        ' that Add can grow.
        Dim filteredProperties = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        filteredProperties.RemoveAt(0)
        Dim validProps = GetValidProperties(Me.ColumnValue)
        ' Descriptors are kept in reflection order, and a name is kept only when the valid list
        ' contains it exactly.
        For Each descriptor As PropertyDescriptor In collection
            If validProps.Contains(descriptor.Name) Then filteredProperties.Add(descriptor)
        Next
        Return filteredProperties
    End Function

#Region "Control Data Source"

    ''' <summary>
    ''' Designer collection editor for lists of these headers. It passes the collection type through
    ''' to the framework editor unchanged.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            ' Only this header's items can be created from this editor.
            Return {GetType(RingHoleCostTableHeader)}
        End Function
    End Class

#End Region

#Region "Implementation of the ICustomTypeDescriptor"

    ''' <summary>
    ''' Returns the collection of properties that can be edited in the
    ''' properties grid.
    ''' </summary>
    Public Function GetProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' Both GetProperties overloads go through the same filter. The parameterless overload
        ' passes an empty attribute array, so no attribute narrows the set.
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Every member below except the property ones passes True to TypeDescriptor. This gives
    ''' default reflection results without calling back into this class.
    ''' </summary>
    Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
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

    Public Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(ByVal attributes As Attribute()) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(New Attribute(-1) {})
    End Function

    Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        ' Returning this header makes property grid edits apply directly to it.
        Return Me
    End Function
#End Region
End Class
