' A column header for a cost table: it chooses which field of a ScenarioCostItem a column shows,
' turns an item into the text for that column, and limits the properties a designer grid sees.
' Setting ColumnValue stores the choice in Value and puts UnitPostfix back to Header, and getValue
' then reads that same Value to pick and format the field. Numeric fields go through
' _roundingProvider, and units or currency are appended only when _unitPostfix is Values. The
' ICustomTypeDescriptor members hand off to TypeDescriptor, except GetProperties, which keeps only
' the names listed by getPropertiesForEnum.
Imports System.ComponentModel
Imports UUBase

Public Class ProjectRingsetCostsTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor
    ''' <summary>
    ''' Holds the same text as the name of the ColumnValue property below.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER = "ColumnValue"

    ''' <summary>
    ''' Each member carries a resource key in LocalizableDescription for this converter to use when
    ''' the choice is shown.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Enum TableField
        ''' <summary>
        ''' A Blank column gives an empty string from getValue, and ToString returns _headerText for
        ''' it even when that is empty.
        ''' </summary>
        <LocalizableDescription("str_Blank")> Blank
        <LocalizableDescription("str_Group")> CostObjectGroup
        <LocalizableDescription("str_Name1")> CostObjectName
        <LocalizableDescription("str_Quantity")> CostObjectQuantity
        <LocalizableDescription("str_Cost1")> CostObjectUnitCost
        <LocalizableDescription("str_Unit")> CostObjectUnit
        <LocalizableDescription("str_Total")> CostObjectTotal
        <LocalizableDescription("str_Ringset1")> Ringset
        <LocalizableDescription("str_Ring")> Ring
        <LocalizableDescription("str_Hole")> Hole
        <LocalizableDescription("str_Slot")> Slot
        <LocalizableDescription("str_Charge4")> Charge
        <LocalizableDescription("str_Priming_Point4")> PrimingPoint
        <LocalizableDescription("str_Blast")> Blast
        <LocalizableDescription("str_Scenario")> Scenario
    End Enum

    Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor
        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        ''' <summary>
        ''' When a collection editor adds an item, it creates a ProjectRingsetCostsTableHeader
        ''' rather than the collection's declared element type.
        ''' </summary>
        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type() {GetType(ProjectRingsetCostsTableHeader)}
        End Function
    End Class

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

    <LocalizableDescription("str_Select_the_type_of_data_that_the_column"), LocalizableDisplayName("str_Column_Value")>
    Public Property ColumnValue As TableField
        Get
            Return Value
        End Get
        Set(value As TableField)
            ' Re-selecting the current field changes nothing: UnitPostfix is not reset and no
            ' change notice is raised.
            If Not Me.Value = value Then
                Me.Value = value
                ' Any change of field puts the postfix back to Header, so numbers from getValue
                ' come back bare until it is set to Values again.
                UnitPostfix = PostfixOptions.Header
                OnPropertyChanged(NameOf(Me.ColumnValue))
            End If
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' Both tests always run because this is Or rather than OrElse. Custom header text wins,
        ' and a Blank column keeps its own text even if empty; any other field with no text falls
        ' back to the generic cost item label.
        If (Not String.IsNullOrEmpty(_headerText)) Or Value = TableField.Blank Then
            Return _headerText
        End If
        Return My.Resources.UI_Strings.str_Cost_Item
    End Function

    ''' <summary>
    ''' Returns the text for one cell of this column. For example, if the rounded quantity formats
    ''' as "12.5", the units are "m" and the postfix is Values, the result is "12.5 m"; under Header
    ''' it is just "12.5". currency_symbol is used only for unit cost and total.
    ''' </summary>
    Public Overloads Function getValue(costItem As ScenarioCostItem, currency_symbol As String) As String
        Dim retStr As String
        Select Case Value
            Case TableField.CostObjectName
                retStr = costItem.CostModelRuleName
            Case TableField.CostObjectQuantity
                ' Quantity uses the decimal format resource, while unit cost and total below use
                ' the number format resource.
                Dim roundedVal = _roundingProvider.Round(costItem.Quantity)
                Dim valString = roundedVal.ToString(My.Resources.ASCII_FORMAT_DECIMAL)
                retStr = If(_unitPostfix = PostfixOptions.Values, $"{valString} {costItem.CostModelRuleUnits}", valString)
            Case TableField.CostObjectUnitCost
                Dim roundedVal = _roundingProvider.Round(costItem.CostModelRuleCost)
                Dim valString = roundedVal.ToString(My.Resources.ASCII_FORMAT_NUMBER)
                retStr = If(_unitPostfix = PostfixOptions.Values, $"{valString} {currency_symbol}", valString)
            Case TableField.CostObjectUnit
                retStr = costItem.CostModelRuleUnits
            Case TableField.CostObjectTotal
                Dim roundedVal = _roundingProvider.Round(costItem.TotalCostOfItem)
                Dim valString = roundedVal.ToString(My.Resources.ASCII_FORMAT_NUMBER)
                retStr = If(_unitPostfix = PostfixOptions.Values, $"{valString} {currency_symbol}", valString)
            Case TableField.CostObjectGroup
                retStr = costItem.CostModelRuleGroup
            ' The id fields from here down are returned as stored, without rounding or postfix.
            Case TableField.Ringset
                retStr = costItem.RingSetId
            Case TableField.Charge
                retStr = costItem.ChargeId
            Case TableField.Ring
                retStr = costItem.RingId
            Case TableField.Slot
                retStr = costItem.SlotId
            Case TableField.Hole
                retStr = costItem.HoleId
            Case TableField.PrimingPoint
                retStr = costItem.PrimingPointId
            Case TableField.Blast
                retStr = costItem.BlastId
            Case TableField.Scenario
                retStr = costItem.ScenarioId
            ' Covers Blank and any value outside the listed members.
            Case Else
                retStr = String.Empty
        End Select
        Return retStr
    End Function

    ''' <summary>
    ''' Shared, so it needs no header instance. It maps a field to the same resource strings that
    ''' the enum descriptions name, and Blank or an unlisted value gives an empty string.
    ''' </summary>
    Public Shared Function GetScenarioCostItemFromEnum(val As TableField) As String
        Dim name As String
        Select Case val
            Case TableField.Ring
                name = My.Resources.UI_Strings.str_Ring
            Case TableField.CostObjectGroup
                name = My.Resources.UI_Strings.str_Group
            Case TableField.CostObjectName
                name = My.Resources.UI_Strings.str_Name1
            Case TableField.Ringset
                name = My.Resources.UI_Strings.str_Ringset1
            Case TableField.Slot
                name = My.Resources.UI_Strings.str_Slot
            Case TableField.CostObjectQuantity
                name = My.Resources.UI_Strings.Str_Quantity
            Case TableField.CostObjectUnitCost
                name = My.Resources.UI_Strings.str_Cost1
            Case TableField.CostObjectUnit
                name = My.Resources.UI_Strings.str_Unit
            Case TableField.CostObjectTotal
                name = My.Resources.UI_Strings.str_Total
            Case TableField.Scenario
                name = My.Resources.UI_Strings.str_Scenario
            Case TableField.Blast
                name = My.Resources.UI_Strings.str_Blast
            Case TableField.Charge
                name = My.Resources.UI_Strings.str_Charge4
            Case TableField.Hole
                name = My.Resources.UI_Strings.str_Hole
            Case TableField.PrimingPoint
                name = My.Resources.UI_Strings.str_Priming_Point4
            Case Else
                name = String.Empty
        End Select
        Return name
    End Function

    ''' <summary>
    ''' Builds the list of visible property names from the basic, rounding (called with False),
    ''' unit, start and sequencing groups.
    ''' </summary>
    Private Function getPropertiesForEnum(field As TableField) As List(Of String)
        Dim list = GetBasicProperties()
        list.AddRange(GetRoundingProperties(False))
        list.AddRange(GetUnitProperties)
        list.AddRange(GetStartProperties)
        list.AddRange(GetSequencingProperties)
        Return list
    End Function

    Protected Function GetFilteredProperties(attributes() As Attribute) As PropertyDescriptorCollection
        Dim returnCollection As PropertyDescriptorCollection
        Dim basicCollection As PropertyDescriptorCollection
        ' Passing True skips this class's own ICustomTypeDescriptor, so the lookup does not call
        ' back into GetProperties and recurse.
        basicCollection = TypeDescriptor.GetProperties(Me, attributes, True)
        ' Building from a one-slot array and then removing that slot leaves an empty collection
        ' that still accepts Add.
        returnCollection = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        returnCollection.RemoveAt(0)
        'check what to add and what to remove
        Dim validList = getPropertiesForEnum(ColumnValue)
        ' Keeps the order of the base collection. Properties whose names are not in the list are
        ' dropped, and listed names with no matching property are simply absent.
        For Each pd As PropertyDescriptor In basicCollection
            If validList.Contains(pd.Name) Then
                returnCollection.Add(pd)
            End If
        Next pd
        Return returnCollection
    End Function

    ''' <summary>
    ''' Like the other pass-through members, it uses True to get the default description without
    ''' re-entering this descriptor.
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

    Public Function GetEvents(attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' No attribute filter is applied, so every property in the name list can appear.
        Return GetFilteredProperties(New Attribute() {})
    End Function

    Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Every descriptor resolves to this header, so edits made in a grid land on this instance.
    ''' </summary>
    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function
End Class
