' Turns one chosen column kind into the header text, each row's cell text and an optional footer
' total for a table of scenario cost items. The column kind lives in the base Value, and every
' method switches on it. The three numeric columns are rounded by the base rounding provider and
' then formatted. A unit or currency suffix is added only when the base postfix option is Values.
' The class also implements ICustomTypeDescriptor so that a property grid lists only a filtered
' set of properties. Setting ColumnValue resets the postfix to Header, so a postfix chosen earlier
' must be set again after the column changes.
#Region " Imports "

Imports System.IO
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports UUBase
Imports System.Reflection
Imports Aegis.Resources

#End Region

Public Class ScenarioRingsetCostsTableHeader
Inherits TableHeader
Implements ICustomTypeDescriptor
#Region " Enums and Class "

    ''' <summary>
    ''' Each value carries a resource key, and the converter named here is what turns those keys
    ''' into display text wherever the enum is converted to a string.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Enum TableField
        ''' <summary>
        ''' Blank is the default zero value; it gives an empty header, empty cells and no total.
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

    ''' <summary>
    ''' A collection editor offers only the types returned by CreateNewItemTypes, so adding a column
    ''' through it always creates this header type.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type() {GetType(ScenarioRingsetCostsTableHeader)}
        End Function
    End Class

#End Region

    ''' <summary>
    ''' Passed to OnPropertyChanged and matches the property name, so listeners bound to ColumnValue
    ''' are notified.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    ''' <summary>
    ''' Needed because the collection editor above creates new items of this type without arguments.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Reading the stored header state is left entirely to the base class.
    ''' </summary>
    Sub New(ByVal inputStream As Stream)
        MyBase.New(inputStream)
    End Sub


    <LocalizableDisplayName("str_Column_Value")>
    <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    Public Property ColumnValue As TableField
        Set(value As TableField)
            ' Reselecting the same column does nothing, so neither the postfix reset nor the
            ' change notification happens.
            If MyBase.Value <> value Then
                MyBase.Value = value
                ' Units move back to the header whenever the column kind changes.
                MyBase.UnitPostfix = PostfixOptions.Header
                OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
            End If
        End Set
        Get
            ' The cast does not check its input, so an integer in Value that is not a defined
            ' field comes back as an undefined TableField.
            Return CType(MyBase.Value, TableField)
        End Get
    End Property

    Public Overrides Function ToString() As String
        ' Explicit header text set on the base always wins over the generated header.
        If Not String.IsNullOrEmpty(_headerText) Then
            Return _headerText
        End If

        ' Every non-blank column gets the same generic cost item heading; per-field labels come
        ' from GetScenarioCostItemFromEnum instead.
        Select Case MyBase.Value
            Case TableField.Blank
                Return String.Empty

            Case Else
                Return My.Resources.UI_Strings.str_Cost_Item
        End Select
    End Function


    ''' <summary>
    ''' Builds one cell's text from a cost item. Identifier and name columns are returned unchanged.
    ''' Quantity, unit cost and total are rounded and formatted. The currency symbol is used only by
    ''' the unit cost and total columns.
    ''' </summary>
    Public Function getValue(costItem As ScenarioCostItem, currency_symbol As String) As String
        Dim result As Double
        Dim temp_string As String
        Select Case MyBase.Value
            Case TableField.CostObjectGroup
                Return costItem.CostModelRuleGroup

            Case TableField.CostObjectName
                Return costItem.CostModelRuleName

            Case TableField.CostObjectQuantity
                result = _roundingProvider.Round(costItem.Quantity)
                ' The rounding provider runs before "N" formatting. With two digits (RoundTo 0.01),
                ' 1234.5 becomes "1,234.50", with separators from the current culture.
                temp_string = result.ToString("N" & _roundingProvider.Digits)

                ' Quantity takes the item's own CostModelRuleUnits text as its suffix rather than
                ' the currency symbol.
                If _unitPostfix = PostfixOptions.Values Then
                    Return $"{temp_string} {costItem.CostModelRuleUnits}"
                Else
                    Return temp_string
                End If

            Case TableField.CostObjectUnitCost
                result = _roundingProvider.Round(costItem.CostModelRuleCost)
                temp_string = result.ToString("N" & _roundingProvider.Digits)

                ' Unit cost and total both end in the caller's currency symbol when the postfix is
                ' Values.
                If _unitPostfix = PostfixOptions.Values Then
                    Return $"{temp_string} {currency_symbol}"
                Else
                    Return temp_string
                End If

            Case TableField.CostObjectUnit
                Return costItem.CostModelRuleUnits

            Case TableField.CostObjectTotal
                result = _roundingProvider.Round(costItem.TotalCostOfItem)
                temp_string = result.ToString("N" & _roundingProvider.Digits)

                If _unitPostfix = PostfixOptions.Values Then
                    Return $"{temp_string} {currency_symbol}"
                Else
                    Return temp_string
                End If

            Case TableField.Ringset
                Return costItem.RingSetId

            Case TableField.Ring
                Return costItem.RingId

            Case TableField.Hole
                Return costItem.HoleId

            Case TableField.Slot
                Return costItem.SlotId

            Case TableField.Charge
                Return costItem.ChargeId

            Case TableField.PrimingPoint
                Return costItem.PrimingPointId

            Case TableField.Blast
                Return costItem.BlastId


            ' Blank and any value without a case produce an empty cell.
            Case Else
                Return String.Empty
        End Select

    End Function

    ''' <summary>
    ''' Gives footer text only for the total column; every other column's footer is empty. The sum
    ''' uses unrounded item totals and is rounded once. With two digits, items of 0.004 each show
    ''' 0.00, yet the footer rounds their 0.008. An empty list sums to zero and is formatted like
    ''' any other total.
    ''' </summary>
    Public Function getTotal(scenario As Scenario, ByVal data As List(Of ScenarioCostItem), currentySymbol As String) As String
        Select Case MyBase.Value
            Case TableField.CostObjectTotal
                ' Enumerable.Sum throws on a Nothing list, so callers must pass a list even when
                ' there are no rows.
                Dim total As Double = data.Sum(Function(s) s.TotalCostOfItem)

                Dim resultString As String = _roundingProvider.Round(total).ToString("N" & _roundingProvider.Digits)

                If _unitPostfix = PostfixOptions.Values Then
                    Return $"{resultString} {currentySymbol}"
                Else
                    Return resultString
                End If


            Case Else
                Return String.Empty

        End Select
    End Function


    ''' <summary>
    ''' Maps a field to its localized label. It uses the same resource keys as the enum's
    ''' description attributes, so a new field needs a case here too; otherwise it, like Blank,
    ''' returns an empty string.
    ''' </summary>
    Public Shared Function GetScenarioCostItemFromEnum(val As TableField) As String
        'Convert from enum value to cost item property if possible

        Select Case val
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
            Case TableField.CostObjectName
                Return My.Resources.UI_Strings.str_Name1
            Case TableField.CostObjectQuantity
                Return My.Resources.UI_Strings.str_Quantity
            Case TableField.CostObjectUnitCost
                Return My.Resources.UI_Strings.str_Cost1
            Case TableField.CostObjectUnit
                Return My.Resources.UI_Strings.str_Unit

            Case Else
                Return String.Empty

        End Select

    End Function


#Region " Customizing the Properties Grid "

    ''' <summary>
    ''' Produces the property names the grid may show. The list is the same for every field value:
    ''' basic properties, then rounding properties requested with False, then unit, sequencing and
    ''' start properties.
    ''' </summary>
    Private Function GetScenarioRulePropertyFromEnum(field As TableField) As List(Of String)
        Dim filteredProperties As New List(Of String)

        'Always add basic properties
        filteredProperties = GetBasicProperties()
        'Add in properties specific to value selected
        filteredProperties.AddRange(GetRoundingProperties(False))
        filteredProperties.AddRange(GetUnitProperties())
        filteredProperties.AddRange(GetSequencingProperties())
        filteredProperties.AddRange(GetStartProperties())


        Return filteredProperties

    End Function

    ''' <summary>
    ''' Returns filtered property list
    ''' </summary>
    Protected Function GetFilteredProperties(attributes() As Attribute) As PropertyDescriptorCollection

        Dim filtered As PropertyDescriptorCollection
        Dim baseProperties As PropertyDescriptorCollection
        Dim filteredProperties As List(Of String)
        Dim property_name As PropertyDescriptor

        ' Get original property list.
        baseProperties = TypeDescriptor.GetProperties(Me, attributes, True)

        'Replace with filtered list
        filtered = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})

        'Update the list
        filtered.Clear()
        ' The list is rebuilt on every call, so it always follows the current ColumnValue.
        filteredProperties = GetScenarioRulePropertyFromEnum(ColumnValue)

        ' Descriptors keep the base order, and names in the list with no matching property are
        ' simply skipped.
        For Each property_name In baseProperties
            ' The match is a case-sensitive string comparison, so names in the list must be
            ' spelled exactly like the property names.
            If filteredProperties.Contains(property_name.Name) Then
                filtered.Add(property_name)
            End If
        Next property_name

        Return filtered

    End Function

#End Region


#Region " TypeDescriptor implementation "

    ' Most of these methods simply call the identically named methods
    ' in TypeDescriptor.

    Public Function GetAttributes() As AttributeCollection _
    Implements ICustomTypeDescriptor.GetAttributes
        ' As with the properties, True makes TypeDescriptor use reflection instead of calling back
        ' into this implementation.
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Function GetClassName() As String _
    Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Function GetComponentName() As String _
    Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Function GetConverter() As TypeConverter _
    Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Function GetDefaultEvent() As EventDescriptor _
    Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Function GetDefaultProperty() As PropertyDescriptor _
    Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Function GetEditor(ByVal editorBaseType As Type) As Object _
    Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents() As EventDescriptorCollection _
    Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(ByVal attributes() As Attribute) As _
    EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Function GetProperties() As PropertyDescriptorCollection _
    Implements ICustomTypeDescriptor.GetProperties

        ' Both GetProperties overloads go through the same name filter; this one passes an empty
        ' attribute array so no attribute filtering applies.
        Return GetFilteredProperties(New Attribute() {})

    End Function

    Public Function GetProperties(
        ByVal attributes() As Attribute) As PropertyDescriptorCollection _
        Implements ICustomTypeDescriptor.GetProperties

        Return GetFilteredProperties(attributes)

    End Function

    Public Function GetPropertyOwner(
        ByVal pd As PropertyDescriptor) As Object _
        Implements ICustomTypeDescriptor.GetPropertyOwner

        ' Returning this instance means property grid edits are applied directly to this header.
        Return Me

    End Function

#End Region


End Class
