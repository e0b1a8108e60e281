' Describes one column of a cost table: which ScenarioCostItem field the column shows, how each
' cell and an optional total are rendered, and which of its own properties a property grid may
' show. ColumnValue stores the chosen TableField as the inherited integer Value, and getValue and
' getTotal switch on that same Value. Numeric fields are rounded by the inherited rounding
' provider, formatted to two decimals, and given units or a currency symbol only when the postfix
' option is Values. The ICustomTypeDescriptor members pass through to TypeDescriptor, except the
' property lists, which go through GetFilteredProperties.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.IO
Imports UUBase

Public Class BlastProductCostTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Builds the header from the stream through the TableHeader constructor.
    ''' </summary>
    Public Sub New(inputStream As Stream)
        MyBase.New(inputStream)
    End Sub

    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)

        End Sub

        ''' <summary>
        ''' Returns a single type, so the collection editor's Add button always creates a
        ''' BlastProductCostTableHeader.
        ''' </summary>
        Protected Overrides Function CreateNewItemTypes() As Type()

            Return New Type() {GetType(BlastProductCostTableHeader)}

        End Function

    End Class

    <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    <LocalizableDisplayName("str_Column_Value")>
    Public Property ColumnValue() As TableField
        Get
            ' Value keeps the enum's integer, so reading it back is a cast; for example, Value 6
            ' reads as CostObjectTotal.
            Return CType(Value, TableField)
        End Get
        Set(ByVal newValue As TableField)
            ' Assigning the field already held does nothing, so it neither resets the postfix nor
            ' raises a change notification.
            If Value <> CInt(newValue) Then
                Value = CInt(newValue)
                ' A new field moves the postfix to the header, so getValue returns bare numbers
                ' until the postfix is set back to Values.
                MyBase.UnitPostfix = TableHeader.PostfixOptions.Header
                OnPropertyChanged("ColumnValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Matches the name passed to OnPropertyChanged in the ColumnValue setter.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    ''' <summary>
    ''' Custom header text wins; otherwise a Blank column shows a prompt, and every other field
    ''' shows the same resource string.
    ''' </summary>
    Public Overloads Overrides Function ToString() As String
        If Not String.IsNullOrEmpty(_headerText) Then
            Return _headerText
        ElseIf Value = TableField.Blank Then
            Return "Enter A Field For The Header"
        Else
            Return My.Resources.UI_Strings.str_Product_Quantities_Table
        End If
    End Function
    ''' <summary>
    ''' Text and ID fields return the item's property as it is, while numeric fields return early
    ''' with rounded, two-decimal text. For example, with Values postfix and units "m", a quantity
    ''' that rounds to 12.3 gives "12.30 m"; with Header postfix it gives "12.30".
    ''' </summary>
    Public Function getValue(costItem As ScenarioCostItem, currency_symbol As String) As String
        Dim result As String
        Select Case Value
            Case TableField.CostObjectName
                result = costItem.CostModelRuleName
            Case TableField.CostObjectQuantity
                Dim number = _roundingProvider.Round(costItem.Quantity)
                Dim formatted As String = number.ToString("0.00")
                ' Quantity cells take the item's own measuring units as suffix, not the currency
                ' symbol.
                Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", formatted, costItem.CostModelRuleUnits), formatted)
            Case TableField.CostObjectUnitCost
                Dim number = _roundingProvider.Round(costItem.CostModelRuleCost)
                Dim formatted As String = number.ToString("0.00")
                ' Unit cost and total cells use the currency symbol passed in by the caller.
                Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", formatted, currency_symbol), formatted)
            Case TableField.CostObjectUnit
                result = costItem.CostModelRuleUnits
            Case TableField.CostObjectTotal
                Dim number = _roundingProvider.Round(costItem.TotalCostOfItem)
                Dim formatted As String = number.ToString("0.00")
                Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", formatted, currency_symbol), formatted)

            ' Blank columns render empty cells, as do values outside the enum through Case Else.
            Case TableField.Blank
                result = String.Empty
            Case TableField.CostObjectGroup
                result = costItem.CostModelRuleGroup
            Case TableField.Charge
                result = costItem.ChargeId
            Case TableField.Hole
                result = costItem.HoleId
            Case TableField.PrimingPoint
                result = costItem.PrimingPointId
            Case TableField.Ring
                result = costItem.RingId
            Case TableField.Ringset
                result = costItem.RingSetId
            Case TableField.Slot
                result = costItem.SlotId
            Case Else
                result = String.Empty
        End Select
        Return result

    End Function

    ''' <summary>
    ''' Only a Total column gets a footer, which is the rounded sum of TotalCostOfItem over all
    ''' rows. An empty list sums to zero and renders as "0.00". Every other column returns an empty
    ''' string.
    ''' </summary>
    Public Function getTotal(scenario As Scenario, data As List(Of ScenarioCostItem), currentySymbol As String) As String

        Select Case Value
            Case TableField.CostObjectTotal
                Dim amount = data.Sum(Function(s) s.TotalCostOfItem)
                Dim number = _roundingProvider.Round(amount)
                Dim formatted As String = number.ToString("0.00")
                Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", formatted, currentySymbol), formatted)
        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' Maps a field to a fixed English label without using any instance state; Blank and unknown
    ''' values give an empty string.
    ''' </summary>
    Public Shared Function GetScenarioCostItemFromEnum(val As TableField) As String
        Select Case val
            Case TableField.PrimingPoint
                Return "Priming Point ID"
            Case TableField.CostObjectName
                Return "Cost Object"
            Case TableField.CostObjectQuantity
                Return "Units"
            Case TableField.CostObjectUnitCost
                Return "Units Cost"
            Case TableField.CostObjectUnit
                Return "Measuring Unit"
            Case TableField.CostObjectGroup
                Return "Cost Object Group"
            Case TableField.CostObjectTotal
                Return "Total"
            Case TableField.Charge
                Return "Charge ID"
            Case TableField.Hole
                Return "Hole ID"
            Case TableField.Ring
                Return "Ring ID"
            Case TableField.Slot
                Return "Slot ID"
            Case TableField.Ringset
                Return "Ringset ID"
            Case Else
                Return String.Empty
        End Select
    End Function


    ''' <summary>
    ''' Builds the same name list for every field passed in, from the base class's property groups,
    ''' with the rounding group requested with False.
    ''' </summary>
    Private Function GetFilteredPropertyNames(field As TableField) As List(Of String)
        Dim l = GetBasicProperties()
        l.AddRange(GetRoundingProperties(False))
        l.AddRange(GetUnitProperties())
        l.AddRange(GetSequencingProperties())
        l.AddRange(GetStartProperties())
        Return l
    End Function


    ''' <summary>
    ''' Passing True to TypeDescriptor skips this class's own descriptor, so the call reads
    ''' reflected properties instead of recursing back into GetProperties.
    ''' </summary>
    Protected Function GetFilteredProperties(attributes() As Attribute) As PropertyDescriptorCollection
        Dim tc = TypeDescriptor.GetProperties(Me, attributes, True)
        ' The collection is seeded with one empty slot, which is then removed, leaving an empty
        ' collection that Add can still grow.
        Dim filteredAttributes = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        filteredAttributes.RemoveAt(0)
        Dim allowedProps = GetFilteredPropertyNames(ColumnValue)

        ' Keeps the reflected order and drops any property whose name is not in the allowed list.
        For Each pd As PropertyDescriptor In tc
            If allowedProps.Contains(pd.Name) Then
                filteredAttributes.Add(pd)
            End If
        Next pd
        Return filteredAttributes

    End Function
    ''' <summary>
    ''' Each pass-through passes True for the same reason as in GetFilteredProperties: to avoid
    ''' calling back into this descriptor.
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
        ' An empty attribute array applies no attribute filter, so only the name filter limits the
        ' result.
        Return GetFilteredProperties(New Attribute(-1) {})
    End Function

    Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Every property described here belongs to this header, so the header itself is the owner.
    ''' </summary>
    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

    ''' <summary>
    ''' The converter shows each field's localized description in place of its member name. The
    ''' integers matter because ColumnValue, getValue and getTotal all store and compare them
    ''' through Value.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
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
    End Enum
End Class
