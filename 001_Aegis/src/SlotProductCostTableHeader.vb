' Describes one column of a slot product cost table: which ScenarioCostItem field it shows, and
' how its header, each row's cell and the footer total are rendered as text. ColumnValue stores
' the chosen TableField in the base Value. getValue and getTotal then switch on that value and
' round numbers through the inherited rounding provider, adding units or a currency symbol only
' when the inherited postfix option is Values. The ICustomTypeDescriptor members forward to
' TypeDescriptor with custom descriptors bypassed, except GetProperties, which filters the
' property list by name. The nested CollectionEditor lets a designer collection editor create only
' headers of this type.
Imports System.ComponentModel
Imports System.IO
Imports UUBase

#Disable Warning BC42105
#Disable Warning BC42106
#Disable Warning BC42107
Public Class SlotProductCostTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>
    ''' Holds the same text that the ColumnValue setter passes to OnPropertyChanged, so listeners
    ''' can compare the changed property name against it.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Leaves reading the stream entirely to the base constructor.
    ''' </summary>
    Public Sub New(inputStream As Stream)
        MyBase.New(inputStream)
    End Sub

    ''' <summary>
    ''' Members are compared with and stored in the base Value as numbers, so Blank = 0 is the value
    ''' ToString treats as no column; the converter shows each member by its localized description,
    ''' e.g. in a property grid drop-down.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        <LocalizableDescription("str_Blank")>
        Blank = 0
        <LocalizableDescription("str_Group")>
        CostObjectGroup = 1
        <LocalizableDescription("str_Name1")>
        CostObjectName = 2
        <LocalizableDescription("str_Quantity")>
        CostObjectQuantity = 3
        <LocalizableDescription("str_Cost1")>
        CostObjectUnitCost = 4
        <LocalizableDescription("str_Unit")>
        CostObjectUnit = 5
        <LocalizableDescription("str_Total")>
        CostObjectTotal = 6
        <LocalizableDescription("str_Ringset1")>
        Ringset = 7
        <LocalizableDescription("str_Ring")>
        Ring = 8
        <LocalizableDescription("str_Hole")>
        Hole = 9
        <LocalizableDescription("str_Slot")>
        Slot = 10
        <LocalizableDescription("str_Charge4")>
        Charge = 11
        <LocalizableDescription("str_Priming_Point4")>
        PrimingPoint = 12
        <LocalizableDescription("str_Blast")>
        Blast = 13
    End Enum


    ''' <summary>
    ''' Type of column value to be added to the table.
    ''' </summary>
    <LocalizableDisplayName("str_Column_Value")>
    <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    Public Overloads Property ColumnValue As TableField
        Get
            ' Reads the column from the base Value, which getValue, getTotal and ToString also
            ' switch on.
            Return MyBase.Value
        End Get
        Set(v As TableField)
            ' Setting the same value again raises no notification and keeps the current postfix. A
            ' real change resets the postfix to Header, so a column switched from Quantity to
            ' Total does not carry over value-level units.
            If Not MyBase.Value = v Then
                MyBase.Value = v
                UnitPostfix = TableHeader.PostfixOptions.Header
                OnPropertyChanged("ColumnValue")
            End If

        End Set
    End Property
    ''' <summary>
    ''' Override ToString method, to provide functionality required for the table visualisation
    ''' </summary>
    ''' <returns>Table header as string based on value type (e.g. RingsetId)</returns>
    Overrides Function ToString() As String

        ' An empty header over a Blank column gives an empty string. Any other column with no
        ' header text falls back to the localized product quantities table title, so a header is
        ' shown even before text is entered.
        If String.IsNullOrEmpty(Me._headerText) AndAlso (Me.Value = 0) Then
            Return String.Empty
        End If
        If String.IsNullOrEmpty(Me._headerText) Then
            Return My.Resources.UI_Strings.str_Product_Quantities_Table
        Else
            Return Me._headerText
        End If
    End Function

    ''' <summary>
    ''' Get the value of the table header, e.g. holeId 
    ''' </summary>
    ''' <returns>String data of table header from CostModel.</returns>
    Function getValue(costItem As ScenarioCostItem, currency_symbol As String) As String
        ' Text cells come straight from the item, while numeric cells are rounded first. Example
        ' in Values mode: a quantity rounding to 12.5 with units "m" gives "12.50m" with no space,
        ' and a unit cost of 1234.5 with symbol "$" gives "1,234.50 $" with a space. In any other
        ' postfix mode only the number is returned. Separators follow the current culture.
        Select Case Me.Value
            Case TableField.CostObjectName
                Return costItem.CostModelRuleName

            Case TableField.CostObjectQuantity
                Dim value = _roundingProvider.Round(costItem.Quantity)
                Dim strVal = value.ToString("F2")
                Return If(_unitPostfix = PostfixOptions.Values,
                    String.Format("{0}{1}", strVal, costItem.CostModelRuleUnits),
                    strVal)

            Case TableField.CostObjectUnitCost

                Dim value = _roundingProvider.Round(costItem.CostModelRuleCost)
                Dim strVal = value.ToString("#,##0.00")

                Return If(_unitPostfix = PostfixOptions.Values,
                    String.Format("{0} {1}", strVal, currency_symbol),
                    strVal)
            Case TableField.CostObjectUnit
                Return costItem.CostModelRuleUnits

            Case TableField.CostObjectGroup
                Return costItem.CostModelRuleGroup

            Case TableField.CostObjectTotal
                Dim value = _roundingProvider.Round(costItem.TotalCostOfItem)
                Dim strVal = value.ToString("#,##0.00")

                Return If(_unitPostfix = PostfixOptions.Values,
                    String.Format("{0} {1}", strVal, currency_symbol),
                    strVal)

            ' Identifier columns return the item's id as it is, with no rounding or postfix.
            Case TableField.Charge
                Return costItem.ChargeId
            Case TableField.Hole
                Return costItem.HoleId
            Case TableField.PrimingPoint
                Return costItem.PrimingPointId
            Case TableField.Ring
                Return costItem.RingId
            Case TableField.Ringset
                Return costItem.RingSetId
            Case TableField.Slot
                Return costItem.SlotId
            Case TableField.Blast
                Return costItem.BlastId

            ' Blank and any number outside the enum yield an empty cell.
            Case Else
                Return String.Empty
        End Select
    End Function
    ''' <summary>
    ''' Only the Total column has a footer value. The unrounded TotalCostOfItem values are summed
    ''' and the sum is rounded once, so the footer can differ from the sum of the rounded cells
    ''' above it. An empty list sums to 0 and shows "0.00". Every other column gets an empty footer.
    ''' </summary>
    Function getTotal(scenario As Scenario, data As List(Of ScenarioCostItem), currentySymbol As String) As String
        Select Case Me.Value
            Case TableField.CostObjectTotal
                Dim total = data.Sum(Function(s) s.TotalCostOfItem)

                Dim roundTotal = _roundingProvider.Round(total)

                Dim value = roundTotal.ToString("#,##0.00")
                Return If(_unitPostfix = PostfixOptions.Values,
                    String.Format("{0} {1}", value, currentySymbol),
                    value)

            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Restricts what the Add action of a collection editor creates, so every new column in such a
    ''' list is a SlotProductCostTableHeader.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type() {GetType(SlotProductCostTableHeader)}
        End Function
    End Class

    ''' <summary>
    ''' Maps a column to fixed key text that does not depend on the UI language. Multiword keys use
    ''' underscores, and Blank or unknown values map to an empty string.
    ''' </summary>
    Public Shared Function GetScenarioCostItemFromEnum(val As TableField) As String
        Select Case val
            Case TableField.CostObjectName
                Return "Name"
            Case TableField.CostObjectQuantity
                Return "Quantity"
            Case TableField.CostObjectUnitCost
                Return "Unit_Cost"
            Case TableField.CostObjectUnit
                Return "Unit"
            Case TableField.CostObjectGroup
                Return "Group"
            Case TableField.CostObjectTotal
                Return "Total"
            Case TableField.Charge
                Return "Charge"
            Case TableField.Hole
                Return "Hole"
            Case TableField.PrimingPoint
                Return "Priming_Point"
            Case TableField.Ring
                Return "Ring"
            Case TableField.Ringset
                Return "Ringset"
            Case TableField.Slot
                Return "Slot"
            Case TableField.Blast
                Return "Blast"

            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Builds one list of property names by appending the inherited rounding (called with False),
    ''' unit, sequencing and start lists to the basic list; these names decide what
    ''' GetFilteredProperties returns.
    ''' </summary>
    Private Function GetPropertiesToIgnore(field As TableField) As List(Of String)
        Dim result = Me.GetBasicProperties
        result.AddRange(Me.GetRoundingProperties(False))
        result.AddRange(Me.GetUnitProperties)
        result.AddRange(Me.GetSequencingProperties)
        result.AddRange(Me.GetStartProperties)
        Return result
    End Function

    ''' <summary>
    ''' Takes the type's own descriptors and keeps only those whose name is in the list from
    ''' GetPropertiesToIgnore. Passing True bypasses this class's descriptor, so TypeDescriptor does
    ''' not call back into GetProperties and recurse.
    ''' </summary>
    Protected Function GetFilteredProperties(attributes() As Attribute) As PropertyDescriptorCollection
        Dim tempProperties = TypeDescriptor.GetProperties(Me, attributes, True)
        Dim properties As PropertyDescriptorCollection
        Dim bool = GetPropertiesToIgnore(Me.ColumnValue)
        ' The collection is built from a one-slot array and then emptied with RemoveAt because a
        ' collection created this way accepts Add, unlike the read-only shared empty instance.
        properties = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        properties.RemoveAt(0)
        For Each prop As PropertyDescriptor In tempProperties
            If bool.Contains(prop.Name) Then
                properties.Add(prop)
            End If
        Next
        Return properties
    End Function

    ''' <summary>
    ''' Like the other forwarders below, passes True so TypeDescriptor returns the type's default
    ''' metadata instead of calling back into this class.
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

    Public Function GetConverter() As System.ComponentModel.TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Function GetDefaultEvent() As System.ComponentModel.EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Function GetDefaultProperty() As System.ComponentModel.PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents() As System.ComponentModel.EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(ByVal attributes() As System.Attribute) As System.ComponentModel.EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    ''' <summary>
    ''' Both GetProperties overloads go through the name filter, so a property grid shows only the
    ''' listed properties; this overload applies no attribute filter.
    ''' </summary>
    Public Function GetProperties() As System.ComponentModel.PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(New Attribute() {})
    End Function

    Public Function GetProperties(ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Every descriptor, inherited ones included, acts on this header itself.
    ''' </summary>
    Public Function GetPropertyOwner(ByVal pd As System.ComponentModel.PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function
End Class
