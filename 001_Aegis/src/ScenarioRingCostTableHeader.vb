Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.IO

'''<summary>
'''Class that describes properties of data-table header related to CostItems.
'''Derived from TableHeader class.
'''</summary>

Public Class ScenarioRingCostTableHeader
    Inherits TableHeader
    Implements System.ComponentModel.ICustomTypeDescriptor
    Public Sub New()
    End Sub

    Public Sub New(inputStream As Stream)
        ' Reading the stream is left to TableHeader.
        MyBase.New(inputStream)
    End Sub

#Region "  Constants  "
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"
#End Region

#Region "  Properties  "


    <LocalizableDescription("str_Select_the_type_of_data_that_the_column"), LocalizableDisplayName("str_Column_Value")> _
    Public Property ColumnValue() As TableField
        Get
            ' The field is kept in the base class's Value, and this property only presents it
            ' as a TableField.
            Return CType(Value, TableField)
        End Get
        Set(ByVal value As TableField)
            ' The postfix reset and the change event happen only on a real change. Setting the
            ' same field again leaves a user-chosen postfix alone.
            If Not (Me.Value = value) Then
                Me.Value = value
                ' Changing the field puts the unit or currency back in the header, so the
                ' cells show bare numbers until Values is chosen again.
                UnitPostfix = PostfixOptions.Header
                ' This is raised after both assignments, so listeners already see the reset
                ' postfix.
                OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

#End Region

#Region "  Public member functions  "

    '''<summary>
    '''The custom name of the table.
    '''</summary>

    Public Overrides Function ToString() As String
        ' Custom header text always wins. Without it, a Blank column has an empty title and
        ' every other field shows its own field label.
        If Not String.IsNullOrEmpty(_headerText) Then
            Return _headerText
        End If

        If Me.Value = TableField.Blank Then
            Return ""
        End If

        Return GetScenarioCostItemFromEnum(ColumnValue)
    End Function

    '''<summary>
    '''Return a string that tells the value in the current TableField of the given CostItem.
    '''</summary>
    '''<param name="costItem">The CostItem.</param>
    '''<param name="currency_symbol">The currency symbole.</param>

    Public Function getValue(costItem As ScenarioCostItem, currency_symbol As String) As String
        Dim displayValue As String
        Select Case Me.Value
            Case TableField.CostObjectName
                displayValue = costItem.CostModelRuleName
            Case TableField.CostObjectQuantity
                Dim quantity = _roundingProvider.Round(costItem.Quantity)
                Dim quantityString = quantity.ToString("F3")
                ' The quantity gets three fixed decimals with no group separators, e.g. 1234.5
                ' gives "1234.500", or "1234.500 t" when the units are "t" and the postfix is
                ' on the values. The "s" specifier has no effect on a string argument.
                displayValue = If(_unitPostfix = PostfixOptions.Values, String.Format("{0:s} {1:s}", quantityString, costItem.CostModelRuleUnits), quantityString)
            Case TableField.CostObjectUnitCost
                Dim unitCost = _roundingProvider.Round(costItem.CostModelRuleCost)
                ' "n2" uses the current culture's group separator and two decimals, e.g.
                ' 1234.5 gives "1,234.50" under en-US.
                Dim unitCostString = unitCost.ToString("n2")
                Dim result = If(_unitPostfix = PostfixOptions.Values, String.Format("{0:s} {1:s}", unitCostString, currency_symbol), unitCostString)
                displayValue = result
            Case TableField.CostObjectUnit
                displayValue = costItem.CostModelRuleUnits
            Case TableField.CostObjectGroup
                displayValue = costItem.CostModelRuleGroup
            Case TableField.CostObjectTotal
                Dim total = _roundingProvider.Round(costItem.TotalCostOfItem)
                Dim totalString = total.ToString("n2")
                Dim result = If(_unitPostfix = PostfixOptions.Values, String.Format("{0:s} {1:s}", totalString, currency_symbol), totalString)
                displayValue = result
            Case TableField.Ringset
                displayValue = costItem.RingSetId
            Case TableField.Ring
                displayValue = costItem.RingId
            Case TableField.Hole
                displayValue = costItem.HoleId
            Case TableField.Slot
                displayValue = costItem.SlotId
            Case TableField.Charge
                displayValue = costItem.ChargeId
            Case TableField.PrimingPoint
                displayValue = costItem.PrimingPointId
            Case TableField.Blast
                displayValue = costItem.BlastId
            Case TableField.Blank
                displayValue = String.Empty

            Case Else
                displayValue = String.Empty
                ' The assert stops only debug builds. Release builds show an empty cell for a
                ' field that has no case here.
                Debug.Assert(False)
        End Select

        Return displayValue
    End Function

    Public Function getTotal(scenario As Scenario, data As List(Of ScenarioCostItem), currentySymbol As String) As String
        If Me.Value = TableField.CostObjectTotal Then
            ' Item totals are added unrounded and the sum is rounded once, so the footer can
            ' differ from adding up the rounded row values. An empty list gives a sum of 0,
            ' which shows as "0.00".
            Dim total = _roundingProvider.Round(data.Sum(Function(s) s.TotalCostOfItem))
            Dim totalString = total.ToString("n2")
            ' This is formatted the same way as the per-row total, so the footer lines up with
            ' the Total column cells.
            Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0:s} {1:s}", totalString, currentySymbol), totalString)
        Else
            ' Only the Total column has a footer. Every other column shows an empty cell.
            Return String.Empty
        End If

    End Function
#End Region

#Region "  Static member functions  "
    Public Shared Function GetScenarioCostItemFromEnum(val As TableField) As String
        Dim displayValue As String
        Select Case val
            Case TableField.CostObjectName
                displayValue = My.Resources.UI_Strings.str_Name1
            Case TableField.CostObjectQuantity
                displayValue = My.Resources.UI_Strings.str_Quantity
            Case TableField.CostObjectUnitCost
                displayValue = My.Resources.UI_Strings.str_Cost1
            Case TableField.CostObjectUnit
                displayValue = My.Resources.UI_Strings.str_Unit
            Case TableField.CostObjectGroup
                displayValue = My.Resources.UI_Strings.str_Group
            Case TableField.CostObjectTotal
                displayValue = My.Resources.UI_Strings.str_Total
            Case TableField.Blast
                displayValue = My.Resources.UI_Strings.str_Blast
            Case TableField.Charge
                displayValue = My.Resources.UI_Strings.str_Charge4
            Case TableField.Hole
                displayValue = My.Resources.UI_Strings.str_Hole
            Case TableField.PrimingPoint
                displayValue = My.Resources.UI_Strings.str_Priming_Point4
            Case TableField.Ring
                displayValue = My.Resources.UI_Strings.str_Ring
            Case TableField.Slot
                displayValue = My.Resources.UI_Strings.str_Slot
            Case TableField.Ringset
                displayValue = My.Resources.UI_Strings.str_Ringset1
            ' Blank has no case of its own and ends up here, so its label is empty.
            Case Else
                displayValue = String.Empty
        End Select

        Return displayValue
    End Function

#End Region


    ''' <summary>
    ''' Every column value gets the same list: the basic, rounding (with False), unit,
    ''' sequencing and start property names, in that order.
    ''' </summary>
    Private Function GetProperties(a As TableField) As List(Of String)
        Dim propertiesToShow = GetBasicProperties()
        propertiesToShow.AddRange(GetRoundingProperties(False))
        propertiesToShow.AddRange(GetUnitProperties())
        propertiesToShow.AddRange(GetSequencingProperties())
        propertiesToShow.AddRange(GetStartProperties())

        Return propertiesToShow
    End Function

    Protected Function GetFilteredProperties(attributes() As Attribute) As System.ComponentModel.PropertyDescriptorCollection

        ' Passing True for noCustomTypeDesc makes TypeDescriptor read the declared properties
        ' directly instead of calling back into this class's
        ' ICustomTypeDescriptor.GetProperties, which would otherwise recurse without end.
        Dim properties = System.ComponentModel.TypeDescriptor.GetProperties(Me, attributes, True)
        ' The collection starts as a writable one holding a single Nothing slot, and
        ' RemoveAt(0) empties it so that only the descriptors kept by the loop end up in it.
        Dim filteredProperties = New System.ComponentModel.PropertyDescriptorCollection(New System.ComponentModel.PropertyDescriptor(0) {})

        filteredProperties.RemoveAt(0)
        ' The list is built fresh on each call, so the filtering reflects the current column
        ' value whenever the property grid asks for properties.
        Dim propertiesToShow As List(Of String) = GetProperties(ColumnValue)
        For Each prp As System.ComponentModel.PropertyDescriptor In properties
            ' Matching is by exact property name, so a renamed property disappears from the
            ' property editor unless its name string in the list is changed too.
            If propertiesToShow.Contains(prp.Name) Then
                filteredProperties.Add(prp)
            End If
        Next

        Return filteredProperties
    End Function

    '''<summary>
    '''Gets a collection of attributes for this object.
    '''</summary>
    '''<returns>An System.ComponentModel.AttributeCollection that contains the attributes for this object.</returns>
    Function GetAttributes() As System.ComponentModel.AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        Return System.ComponentModel.TypeDescriptor.GetAttributes(Me, True)
    End Function

    '''<summary>
    '''Returns the class name of this object.
    '''</summary>
    '''<returns>The class name of the object, or null if the class does not have  a name.</returns>
    Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return System.ComponentModel.TypeDescriptor.GetClassName(Me, True)
    End Function

    '''<summary>
    '''Returns the name of this object.
    '''</summary>
    '''<returns>The name of the object, or null if the object does not have a name.</returns>
    Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return System.ComponentModel.TypeDescriptor.GetComponentName(Me, True)
    End Function

    '''<summary>
    '''Returns a type converter for this object.
    '''</summary>
    '''<returns>A System.ComponentModel.TypeConverter that is the converter for this object, 
    '''or null if there is no System.ComponentModel.TypeConverter for this object. </returns>
    Function GetConverter() As System.ComponentModel.TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return System.ComponentModel.TypeDescriptor.GetConverter(Me, True)
    End Function

    '''<summary>
    '''Returns the default event for this object.
    '''</summary>
    '''<returns>An System.ComponentModel.EventDescriptor that represents the default event  for this object, or null if this object does not have events.</returns>
    Function GetDefaultEvent() As System.ComponentModel.EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return System.ComponentModel.TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    '''<summary>
    '''Returns the default property for this object.
    '''</summary>
    '''<returns>A System.ComponentModel.PropertyDescriptor that represents the default  property for this object, or null if this object does not have properties.</returns>
    Function GetDefaultProperty() As System.ComponentModel.PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return System.ComponentModel.TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    '''<summary>
    '''Returns an editor of the specified type for this object.
    '''</summary>
    '''<returns>An System.Object of the specified type that is the editor for this object,
    ''' or null if the editor cannot be found.
    '''</returns>

    Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return System.ComponentModel.TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    '''<summary>
    '''Returns the events for this instance of a component.
    '''</summary>
    '''<returns>An System.ComponentModel.EventDescriptorCollection that represents the events for this component instance.</returns>
    Function GetEvents() As System.ComponentModel.EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return System.ComponentModel.TypeDescriptor.GetEvents(Me, True)
    End Function

    '''<summary>
    '''Returns the events for this instance of a component using the specified 
    '''attribute array as a filter.
    '''</summary>
    '''<param name="attributes">An array of type System.Attribute that is used as a filter.</param>
    '''<returns>An System.ComponentModel.EventDescriptorCollection that
    ''' represents the filtered events for this component instance.
    '''</returns>
    Function GetEvents(ByVal attributes() As Attribute) As System.ComponentModel.EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return System.ComponentModel.TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    '''<summary>
    '''Returns the filtered properties for this object.
    '''</summary>
    '''<returns>A System.ComponentModel.PropertyDescriptorCollection that represents the filtered properties
    '''  for this object.
    '''</returns>

    Function GetProperties() As System.ComponentModel.PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' An empty filter array is passed so that both overloads go through the same
        ' filtering.
        Return GetFilteredProperties({})
    End Function

    '''<summary>
    '''Returns the properties for this instance of a component based
    '''on the specified attribute array filter.
    '''</summary>
    '''<returns>A System.ComponentModel.PropertyDescriptorCollection containing the
    ''' System.ComponentModel.PropertyDescriptor objects for the filtered properties.
    ''' </returns>
    '''<param name="attributes">An array of type System.Attribute to use as a filter.</param>

    Function GetProperties(ByVal attributes() As Attribute) As System.ComponentModel.PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function


    Function GetPropertyOwner(ByVal pd As System.ComponentModel.PropertyDescriptor) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetPropertyOwner
        ' Every property descriptor resolves to this header instance.
        Return Me
    End Function

    '''<summary>
    '''A collection editor for ScenarioCostItems
    '''</summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Sub New(type As System.Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            ' The editor offers only this header type when a new column is added.
            Dim types(0) As Type
            types(0) = GetType(ScenarioRingCostTableHeader)

            Return types
        End Function
    End Class

    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField As Integer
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

End Class
