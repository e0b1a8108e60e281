' Defines one column of a scenario cost table: the inherited integer Value holds which TableField
' the column shows, getValue turns one ScenarioCostItem into that column's cell text, and getTotal
' gives footer text only for the total column. Numeric fields pass through the inherited rounding
' provider and a resource format string, and they get a unit or currency suffix only when the
' postfix option is Values. Setting ColumnValue resets that option to Header and raises a change
' notice. The ICustomTypeDescriptor members pass straight through to TypeDescriptor, except
' property lookup, which keeps only the names FilterProperties returns.
Imports System.ComponentModel
Imports UUBase


Public Class ScenarioProductCostTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor


    ''' <summary>
    ''' Passed to OnPropertyChanged so listeners can tell that ColumnValue changed.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER = "ColumnValue"


    Sub New()
        MyBase.New()
    End Sub

    Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub


    <LocalizableDescription("str_Select_the_type_of_data_that_the_column"),
    LocalizableDisplayName("str_Column_Value")>
    Public Property ColumnValue() As TableField
        Get
            ' Casts the stored integer to the enum. A number outside the enum still casts, and
            ' getValue then falls to Case Else and returns an empty string.
            Return CType(Value, TableField)
        End Get
        Set(ByVal value As TableField)
            ' Acts only on a real change, so setting the same field again keeps the current
            ' postfix choice and raises no event.
            If Me.Value <> CInt(value) Then
                Me.Value = CInt(value)

                ' A change of field moves the suffix back to the header. For example, a Total
                ' column set to Values and then switched to Quantity shows bare numbers until the
                ' postfix is set to Values again.
                Me.UnitPostfix = PostfixOptions.Header

                Me.OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Members take the implicit values 0 to 13 in declaration order, and those integers are what
    ''' Value stores. Inserting or reordering members would change what a stored header shows.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Enum TableField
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
    End Enum

    ''' <summary>
    ''' Custom header text always wins. With no text, a Blank column shows nothing and any other
    ''' column shows the default product quantities title.
    ''' </summary>
    Public Overrides Function ToString() As String
        If String.IsNullOrEmpty(_headerText) Then
            If Value = TableField.Blank Then
                Return ""
            End If
        End If

        If String.IsNullOrEmpty(_headerText) Then
            Return My.Resources.UI_Strings.str_Product_Quantities_Table
        Else
            Return _headerText
        End If
    End Function

    ''' <summary>
    ''' Only the three numeric fields are rounded and formatted, and the others copy a string from
    ''' the item. Quantity takes its suffix from the rule's units, while unit cost and total take
    ''' the currency symbol passed in.
    ''' </summary>
    Public Function getValue(costItem As ScenarioCostItem, currency_symbol As String) As String

        Dim _value As String

        Dim rounded_Value As Double

        Select Case Me.Value
            Case TableField.Blast '13
                _value = costItem.BlastId
            Case TableField.Charge '11
                _value = costItem.ChargeId
            Case TableField.CostObjectGroup '1
                _value = costItem.CostModelRuleGroup
            Case TableField.CostObjectName '2

                _value = costItem.CostModelRuleName

            Case TableField.CostObjectQuantity '3
                ' Quantity uses the auto-accuracy format, not the fixed format used for the money
                ' columns.
                rounded_Value = _roundingProvider.Round(costItem.Quantity)

                Dim roundedCostItemQuantityString As String = rounded_Value.ToString(My.Resources.NumberFormatString_AutoAccuracy2)

                If _unitPostfix = PostfixOptions.Values Then
                    _value = String.Format("{0} {1}", roundedCostItemQuantityString, costItem.CostModelRuleUnits)
                Else
                    _value = roundedCostItemQuantityString
                End If

            Case TableField.CostObjectTotal '6
                rounded_Value = _roundingProvider.Round(costItem.TotalCostOfItem)

                Dim valueAsString As String = rounded_Value.ToString(My.Resources.NumberFormatString_F)

                If _unitPostfix = PostfixOptions.Values Then
                    _value = String.Format("{0} {1}", valueAsString, currency_symbol)
                Else
                    _value = valueAsString
                End If
            Case TableField.CostObjectUnit '5

                _value = costItem.CostModelRuleUnits

            Case TableField.CostObjectUnitCost '4

                rounded_Value = _roundingProvider.Round(costItem.CostModelRuleCost)

                Dim roundedCostItemCostString As String = rounded_Value.ToString(My.Resources.NumberFormatString_F)

                If _unitPostfix = PostfixOptions.Values Then
                    _value = String.Format("{0} {1}", roundedCostItemCostString, currency_symbol)
                Else
                    _value = roundedCostItemCostString
                End If

            Case TableField.Hole '9
                _value = costItem.HoleId
            Case TableField.PrimingPoint '12
                _value = costItem.PrimingPointId
            Case TableField.Ring '8
                _value = costItem.RingId
            Case TableField.Ringset '7
                _value = costItem.RingSetId
            Case TableField.Slot '10
                _value = costItem.SlotId
            ' Blank and any out-of-range number both end here.
            Case Else
                _value = String.Empty
        End Select

        Return _value
    End Function

    ''' <summary>
    ''' All items are summed first and rounded once. With a provider that rounds to two places,
    ''' cells of 1.004 and 1.004 each show 1.00, but the footer shows 2.008 rounded to 2.01. An
    ''' empty list sums to 0.
    ''' </summary>
    Public Function getTotal(scenario As Scenario, data As List(Of ScenarioCostItem), currentySymbol As String) As String

        If Me.Value = TableField.CostObjectTotal Then

            Dim total As Double = data.Sum(Function(s) s.TotalCostOfItem)
            Dim rounded_Value = _roundingProvider.Round(total)
            Dim valueAsString As String = rounded_Value.ToString(My.Resources.NumberFormatString_F)

            If _unitPostfix = PostfixOptions.Values Then
                Return String.Format("{0} {1}", valueAsString, currentySymbol)
            Else
                Return valueAsString
            End If

        Else

            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Maps each field to the same resource string as its enum description. Blank and unknown
    ''' values give an empty string.
    ''' </summary>
    Public Shared Function GetScenarioCostItemFromEnum(val As TableField) As String

        Select Case val

            Case TableField.CostObjectName
                Return My.Resources.UI_Strings.str_Name1
            Case TableField.CostObjectQuantity
                Return My.Resources.UI_Strings.str_Quantity
            Case TableField.CostObjectUnitCost
                Return My.Resources.UI_Strings.str_Cost1
            Case TableField.CostObjectUnit
                Return My.Resources.UI_Strings.str_Unit
            Case TableField.CostObjectGroup
                Return My.Resources.UI_Strings.str_Group
            Case TableField.CostObjectTotal
                Return My.Resources.UI_Strings.str_Total

            Case TableField.Blast
                Return My.Resources.UI_Strings.str_Blast
            Case TableField.Charge
                Return My.Resources.UI_Strings.str_Charge4
            Case TableField.Hole
                Return My.Resources.UI_Strings.str_Hole

            Case TableField.PrimingPoint
                Return My.Resources.UI_Strings.str_Priming_Point4
            Case TableField.Ring
                Return My.Resources.UI_Strings.str_Ring
            Case TableField.Slot
                Return My.Resources.UI_Strings.str_Slot
            Case TableField.Ringset
                Return My.Resources.UI_Strings.str_Ringset1

            Case Else
                Return String.Empty
        End Select

    End Function

    ''' <summary>
    ''' Combines the base class's groups of property names. Rounding is requested with False, and
    ''' the list is the same whatever field is passed.
    ''' </summary>
    Private Function FilterProperties(ByVal columnValueType As TableField) As List(Of String)

        Dim props As List(Of String) = GetBasicProperties()

        props.AddRange(GetRoundingProperties(False))
        props.AddRange(GetUnitProperties())
        props.AddRange(GetSequencingProperties())
        props.AddRange(GetStartProperties())

        Return props
    End Function


    ''' <summary>
    ''' Backs both GetProperties overloads. It keeps a descriptor only when its name is in the
    ''' FilterProperties list, and the result keeps TypeDescriptor's order.
    ''' </summary>
    Protected Function GetFilteredProperties(
                                            ByVal attributes As Attribute()) As PropertyDescriptorCollection

        Dim properties As PropertyDescriptorCollection = Nothing

        ' The True argument makes TypeDescriptor skip this class's own ICustomTypeDescriptor.
        ' Without it, the lookup would call GetProperties here again and never return.
        properties = TypeDescriptor.GetProperties(Me, attributes, True)

        ' Creating the collection with a one-element array and then removing that element gives an
        ' empty collection that still accepts Add.
        Dim OutPropList As New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        OutPropList.RemoveAt(0)


        Dim tmpList As List(Of String) = FilterProperties(ColumnValue)

        Dim prop As PropertyDescriptor

        For Each prop In properties

            ' Names in the list with no matching property are ignored.
            If tmpList.Contains(prop.Name) Then
                OutPropList.Add(prop)
            End If

        Next

        Return OutPropList
    End Function

    ''' <summary>
    ''' Restricts the collection editor so that every new item it creates is a
    ''' ScenarioProductCostTableHeader.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor
        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As System.Type()
            Return New Type() {GetType(ScenarioProductCostTableHeader)}
        End Function
    End Class

    ''' <summary>
    ''' This and the pass-throughs below use True for the same reason as the property lookup: the
    ''' default lookup must not re-enter this class's descriptor.
    ''' </summary>
    Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Function GetEditor(ByVal editorBaseType As System.Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    ''' <summary>
    ''' Both overloads go through the filter, so no caller can reach the unfiltered list through
    ''' this descriptor.
    ''' </summary>
    Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties

        Return GetFilteredProperties(New Attribute() {})

    End Function

    Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties

        Return GetFilteredProperties(attributes)

    End Function

    ''' <summary>
    ''' Returning this header makes reads and writes through the filtered descriptors apply to this
    ''' instance.
    ''' </summary>
    Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function


End Class
