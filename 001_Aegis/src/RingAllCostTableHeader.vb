' A column header for cost tables. Its chosen field decides which value of each ScenarioCostItem
' getValue turns into cell text, and getTotal fills the footer for the total column only. Setting
' ColumnValue resets the unit postfix and raises a change notification. The ICustomTypeDescriptor
' members limit a property grid to a fixed set of base properties. The nested CollectionEditor
' makes a collection editor add only headers of this type.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.IO
Imports UUBase

Public Class RingAllCostTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Hands the stream to the base constructor, which restores the header's stored state.
    ''' </summary>
    Public Sub New(inputStream As Stream)
        MyBase.New(inputStream)
    End Sub

    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Blank))> Blank
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Group))> CostObjectGroup
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Name1))> CostObjectName
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Quantity))> CostObjectQuantity
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Cost1))> CostObjectUnitCost
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Unit))> CostObjectUnit
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Total))> CostObjectTotal
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Ringset1))> Ringset
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Ring))> Ring
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Hole))> Hole
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Slot))> Slot
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Charge4))> Charge
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Priming_Point4))> PrimingPoint
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Blast))> Blast
    End Enum

    ''' <summary>
    ''' The name passed to OnPropertyChanged when the column changes, so listeners can compare
    ''' against one shared string.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    <LocalizableDisplayName(NameOf(My.Resources.UI_Strings.str_Column_Value)),
    LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Select_the_type_of_data_that_the_column))>
    Public Property ColumnValue() As TableField
        Get
            Return CType(MyBase.Value, TableField)
        End Get
        Set(ByVal value As TableField)
            ' Only a real change counts. Assigning the current field again keeps the postfix
            ' setting and raises no notification.
            If Me.Value <> CInt(value) Then
                Me.Value = CInt(value)
                ' A postfix chosen for the old field would not suit the new one (currency on
                ' costs, units on quantity), so it goes back to Header.
                Me.UnitPostfix = TableHeader.PostfixOptions.Header
                MyBase.OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' With no custom text, a Blank column (Value 0) has an empty caption and any other field
        ' gets the generic cost-item label. Custom text always wins.
        If String.IsNullOrEmpty(Me._headerText) AndAlso Me.Value = 0 Then
            Return String.Empty
        End If
        If String.IsNullOrEmpty(Me._headerText) Then
            Return My.Resources.UI_Strings.str_Cost_Item
        Else
            Return Me._headerText
        End If
    End Function

    ''' <summary>
    ''' Each field reads one member of the item. Money values are rounded by the rounding provider
    ''' and then formatted with grouping and two decimals, so 1234.5 becomes "1,234.50". With the
    ''' Values postfix this becomes "1,234.50 $" for symbol "$".
    ''' </summary>
    Public Function getValue(costItem As ScenarioCostItem, currency_symbol As String) As String
        Dim roundedQuantity As String
        Select Case Me.Value
            Case TableField.CostObjectUnitCost
                Dim unitCost As String = _roundingProvider.Round(costItem.CostModelRuleCost).ToString("#,##0.00")
                Return If(_unitPostfix = TableHeader.PostfixOptions.Values, $"{unitCost} {currency_symbol}", unitCost)
            Case TableField.CostObjectUnit
                Return costItem.CostModelRuleUnits
            Case TableField.CostObjectTotal
                roundedQuantity = _roundingProvider.Round(costItem.TotalCostOfItem).ToString("#,##0.00")
                Return If(_unitPostfix = TableHeader.PostfixOptions.Values, $"{roundedQuantity} {currency_symbol}", roundedQuantity)
            Case TableField.Blast
                Return costItem.BlastId
            Case TableField.CostObjectGroup
                Return costItem.CostModelRuleGroup
            Case TableField.Charge
                Return costItem.ChargeId
            Case TableField.Hole
                Return costItem.HoleId
            Case TableField.PrimingPoint
                Return costItem.PrimingPointId
            Case TableField.CostObjectName
                Return costItem.CostModelRuleName
            Case TableField.CostObjectQuantity
                ' Quantities take no decimals: 1500 becomes "1,500". With the Values postfix the
                ' rule's unit is appended, for example "1,500 m".
                Dim quantity = _roundingProvider.Round(costItem.Quantity).ToString("#,##0")
                Return If(_unitPostfix = TableHeader.PostfixOptions.Values, $"{quantity} {costItem.CostModelRuleUnits}", quantity)
            Case TableField.Ringset
                Return costItem.RingSetId
            Case TableField.Ring
                Return costItem.RingId
            Case TableField.Slot
                Return costItem.SlotId
            ' Blank, and any stored integer outside the enum through Case Else, gives an empty
            ' cell.
            Case TableField.Blank
                Return String.Empty
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Only the total column has a footer value; every other column returns empty so its footer
    ''' cell is blank.
    ''' </summary>
    Public Function getTotal(scenario As Scenario, data As List(Of ScenarioCostItem), currentySymbol As String) As String
        If Me.Value = TableField.CostObjectTotal Then
            ' The raw totals are summed first and rounded once. The footer can therefore differ
            ' slightly from adding up the rounded cell values. An empty list sums to 0 and shows
            ' "0.00".
            Dim total As String = _roundingProvider.Round(data.Sum(Function(s As ScenarioCostItem) s.TotalCostOfItem)).ToString("#,##0.00")
            Return If(_unitPostfix = TableHeader.PostfixOptions.Values, $"{total} {currentySymbol}", total)
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Returns the same localized label that the enum's description attribute names. Blank has no
    ''' case and falls to the empty string.
    ''' </summary>
    Public Shared Function GetScenarioCostItemFromEnum(val As TableField) As String
        Dim tcst As TableField = val
        Select Case tcst
            Case TableField.Ring
                Return My.Resources.UI_Strings.str_Ring
            Case TableField.CostObjectGroup
                Return My.Resources.UI_Strings.str_Group
            Case TableField.CostObjectName
                Return My.Resources.UI_Strings.str_Name1
            Case TableField.CostObjectQuantity
                Return My.Resources.UI_Strings.str_Quantity
            Case TableField.CostObjectUnitCost
                Return My.Resources.UI_Strings.str_Cost1
            Case TableField.CostObjectUnit
                Return My.Resources.UI_Strings.str_Unit
            Case TableField.CostObjectTotal
                Return My.Resources.UI_Strings.str_Total
            Case TableField.Ringset
                Return My.Resources.UI_Strings.str_Ringset1
            Case TableField.Slot
                Return My.Resources.UI_Strings.str_Slot
            Case TableField.PrimingPoint
                Return My.Resources.UI_Strings.str_Priming_Point4
            Case TableField.Blast
                Return My.Resources.UI_Strings.str_Blast
            Case TableField.Charge
                Return My.Resources.UI_Strings.str_Charge4
            Case TableField.Hole
                Return My.Resources.UI_Strings.str_Hole
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Gathers the names of the base properties to show in the grid. The rounding group is
    ''' requested with False, and sequencing, start and unit settings are added after it.
    ''' </summary>
    Private Function GetFilteredBaseProperties(a As TableField) As List(Of String)
        Dim res = MyBase.GetBasicProperties()
        res.AddRange(MyBase.GetRoundingProperties(False))
        res.AddRange(MyBase.GetUnitProperties)
        res.AddRange(MyBase.GetSequencingProperties)
        res.AddRange(MyBase.GetStartProperties)
        Return res
    End Function

    Protected Function GetFilteredProperties(attributes As Attribute()) As PropertyDescriptorCollection
        Dim prop0 As PropertyDescriptorCollection
        ' noCustomTypeDesc:=True reads the real reflected properties. Without it TypeDescriptor
        ' would call back into this class's GetProperties and recurse.
        prop0 = TypeDescriptor.GetProperties(Me, attributes, noCustomTypeDesc:=True)
        ' PropertyDescriptorCollection.Empty is read-only, so an empty collection that accepts Add
        ' is built from a one-slot array whose slot is then removed.
        Dim prop = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})

        prop.RemoveAt(0)
        Dim names = GetFilteredBaseProperties(Me.ColumnValue)

        ' Keeps only the descriptors whose names are on the list, in the order TypeDescriptor
        ' returned them. Any other public property, ColumnValue included, is hidden from the grid.
        For Each d As PropertyDescriptor In prop0
            If names.Contains(d.Name) Then
                prop.Add(d)
            End If
        Next
        Return prop
    End Function

    ''' <summary>
    ''' This and the members below pass True to get the default reflected answer without re-entering
    ''' this class's custom descriptor.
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

    Public Function GetEditor(editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(attributes As Attribute()) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' An empty attribute array applies no attribute filter, so only the name list decides what
        ' is shown.
        Return GetFilteredProperties(New Attribute(-1) {})
    End Function

    Public Function GetProperties(attributes As Attribute()) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Every property descriptor acts on this header instance itself.
    ''' </summary>
    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

    ''' <summary>
    ''' Named to shadow the framework editor, so an editor attribute can name it for a list of these
    ''' headers.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        ''' <summary>
        ''' Limits the editor's Add to this header type, so the list never holds other TableHeader
        ''' kinds created through it.
        ''' </summary>
        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type() {GetType(RingAllCostTableHeader)}
        End Function
    End Class
End Class
