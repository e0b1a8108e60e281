' Describes one column of a table of scenario cost items, where the chosen TableField decides what
' each row cell shows and how it is rounded and labelled. getValue formats one row's cell,
' getTotal produces a footer value only for the total column, and GetScenarioCostItemFromEnum
' gives the localized caption for a field. Through ICustomTypeDescriptor, property grids see only
' the property names listed in GetScenarioCostItemSpesificProperties. Every other descriptor query
' falls back to default TypeDescriptor behaviour.
Imports System.ComponentModel
Imports Aegis.My.Resources
Public Class BlastAllCostTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>
    ''' Lets the collection editor create only BlastAllCostTableHeader items.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        ''' <summary>
        ''' Returning a one-element array means the editor offers no type choice, and each added
        ''' item is a BlastAllCostTableHeader rather than a plain TableHeader.
        ''' </summary>
        Protected Overrides Function CreateNewItemTypes() As System.Type()
            Return New Type() {GetType(BlastAllCostTableHeader)}
        End Function
    End Class


#Region "Class variables"

    ''' <summary>
    ''' Holds the same text as the ColumnValue property's name.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"


#End Region


#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

#End Region

    <LocalizableDisplayName("str_Column_Value")>
    <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    Public Property ColumnValue As TableField
        Get
            ' The selected field is kept in the base Value, so Value must always hold something
            ' convertible to TableField.
            Return CType(Me.Value, TableField)
        End Get
        Set(value As TableField)
            ' Assigning the same field again does nothing, so a manual UnitPostfix choice survives
            ' a redundant set.
            If Me.Value <> value Then
                Me.Value = value
                ' Changing the column resets the postfix to Header, so units show in the header
                ' until the user picks otherwise.
                Me.UnitPostfix = PostfixOptions.Header
                OnPropertyChanged("Value")
            End If
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' Header text always wins. Without it, a Blank column shows "--" and any other field shows
        ' the generic localized cost-item caption.
        If String.IsNullOrEmpty(_headerText) AndAlso Me.Value = TableField.Blank Then
            Return "--"
        End If

        If Not String.IsNullOrEmpty(_headerText) Then
            Return _headerText
        End If

        Return UI_Strings.str_Cost_Item

    End Function
    ''' <summary>
    ''' The first Select returns raw identifiers without formatting. The second rounds and formats
    ''' cost figures, adding a suffix only when the postfix is Values. Blank, or any field not
    ''' matched, gives an empty string. For example, a unit cost rounded to 12.5 with a currency
    ''' symbol of "$" gives "12.5 $".
    ''' </summary>
    Function getValue(costItem As ScenarioCostItem, currency_symbol As String) As String
        Select Case ColumnValue
            Case TableField.Slot
                Return costItem.SlotId
            Case TableField.Ringset
                Return costItem.RingSetId
            Case TableField.Ring
                Return costItem.RingId
            Case TableField.Hole
                Return costItem.HoleId
            Case TableField.Charge
                Return costItem.ChargeId
            Case TableField.PrimingPoint
                Return costItem.PrimingPointId
            Case TableField.CostObjectGroup
                Return costItem.CostModelRuleGroup
        End Select

        Select Case ColumnValue
            Case TableField.CostObjectName
                Return costItem.CostModelRuleName

            Case TableField.CostObjectUnitCost

                Dim val = _roundingProvider.Round(costItem.CostModelRuleCost)

                ' The "G" format uses the current culture, so the decimal separator follows the
                ' user's locale.
                Dim costUnitValue As String = val.ToString("G")
                If _unitPostfix = PostfixOptions.Values Then
                    Return $"{costUnitValue} {currency_symbol}"
                End If

                Return costUnitValue

            Case TableField.CostObjectUnit
                Return costItem.CostModelRuleUnits

            Case TableField.CostObjectQuantity
                Dim costModelQuantity = _roundingProvider.Round(costItem.Quantity)
                ' "#0.##" keeps at least one integer digit and at most two decimals, so a rounded
                ' 3.456 shows as "3.46", 0.4 as "0.4" and 5 as "5".
                Dim quantityString = costModelQuantity.ToString("#0.##")
                If _unitPostfix = PostfixOptions.Values Then
                    ' The quantity suffix is the cost rule's own unit, not the currency symbol.
                    Return $"{quantityString} {costItem.CostModelRuleUnits}"
                End If

                Return quantityString

            Case TableField.CostObjectTotal

                Dim sumOfCostModel = _roundingProvider.Round(costItem.TotalCostOfItem)

                Dim sumString As String = sumOfCostModel.ToString("G")
                If _unitPostfix = PostfixOptions.Values Then
                    Return $"{sumString} {currency_symbol}"
                End If

                Return sumString
        End Select


        Return String.Empty
    End Function

    ''' <summary>
    ''' Only the total column produces a footer; every other field returns an empty string.
    ''' </summary>
    Function getTotal(scenario As Scenario, data As List(Of ScenarioCostItem), currentySymbol As String) As String
        Select Case ColumnValue


            Case TableField.CostObjectTotal


                ' Unrounded totals are summed first and then rounded once. The footer can
                ' therefore differ from the sum of the shown cells: with two-decimal rounding, two
                ' rows of 1.004 display 1 each, but the footer shows 2.01. An empty list sums to
                ' 0.
                Dim sum As Double = data.Sum(Function(s) s.TotalCostOfItem)
                Dim sumString As String = _roundingProvider.Round(sum).ToString("G")

                If _unitPostfix = PostfixOptions.Values Then
                    Return $"{sumString} {currentySymbol}"
                End If

                Return sumString

        End Select


        Return String.Empty
    End Function

    ''' <summary>
    ''' Gives the same localized strings as the enum's LocalizableDescription keys. Blank and
    ''' unlisted values return an empty string.
    ''' </summary>
    Public Shared Function GetScenarioCostItemFromEnum(val As TableField) As String

        Select Case val
            Case TableField.Blank
                'Do nothing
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
            Case TableField.CostObjectGroup
                Return My.Resources.UI_Strings.str_Group
            Case TableField.CostObjectTotal
                Return My.Resources.UI_Strings.str_Total
            Case TableField.Charge
                Return My.Resources.UI_Strings.str_Charge4
            Case Else
                'Do nothing
        End Select
        Return String.Empty
    End Function
#Region "ICustomTypeDescriptor"

#Region "ICustomTypeDescriptor Shared properties"
    ''' <summary>
    ''' Builds the whitelist of property names the grid may show, by joining the base class's basic,
    ''' rounding, unit, sequencing and start groups.
    ''' </summary>
    Private Function GetScenarioCostItemSpesificProperties(s As TableField) As List(Of String)
        Dim properties As List(Of String) = GetBasicProperties()


        properties.AddRange(GetRoundingProperties(False))


        properties.AddRange(GetUnitProperties())
        properties.AddRange(GetSequencingProperties())
        properties.AddRange(GetStartProperties())

        Return properties
    End Function
#End Region

#Region "GetProperties Override"

    Protected Function GetFilteredProperties(attributes() As Attribute) As PropertyDescriptorCollection

        'FIlter all properties using the inputted attributes
        Dim unfilteredProperties As PropertyDescriptorCollection
        ' Passing True skips this object's own descriptor, so TypeDescriptor reflects the real
        ' properties instead of calling back into GetProperties, which would recurse endlessly.
        unfilteredProperties = TypeDescriptor.GetProperties(Me, attributes, True)

        Dim filteredProperties As PropertyDescriptorCollection
        filteredProperties = New PropertyDescriptorCollection(New PropertyDescriptor() {})


        'Get scenariocostitem specific properties
        Dim scenariocostItemSpesificProperyNames As List(Of String) = GetScenarioCostItemSpesificProperties(Me.ColumnValue)

        'False properties are removed
        For Each pd As PropertyDescriptor In unfilteredProperties
            ' The match is an exact, case-sensitive name comparison. Results keep the reflected
            ' order, not the whitelist order, and duplicate names in the list cause no duplicates
            ' here.
            If scenariocostItemSpesificProperyNames.Contains(pd.Name) Then
                filteredProperties.Add(pd)
            End If
        Next

        Return filteredProperties
    End Function
#End Region

#Region "ICustomTypeDescriptor implementations"


    ''' <summary>
    ''' Each of these passes True for the same reason as GetFilteredProperties: to get the default
    ''' reflected answer without re-entering this descriptor.
    ''' </summary>
    Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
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

    Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    ''' <summary>
    ''' An empty attribute array applies no attribute filter, so only the whitelist limits the
    ''' result.
    ''' </summary>
    Function GetProperties() As System.ComponentModel.PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties

        'Filter properties
        Return GetFilteredProperties(New Attribute(-1) {})


    End Function

    Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Returning Me makes the grid read and write each property directly on this header.
    ''' </summary>
    Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

#End Region

#End Region

    ''' <summary>
    ''' The converter shows each member's localized description in property-grid drop-downs instead
    ''' of the member name.
    ''' </summary>
    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        ''' <summary>
        ''' Blank is 0, so an unset TableField defaults to Blank. The later members are numbered
        ''' implicitly in order, so inserting a member shifts the numbers of those after it.
        ''' </summary>
        <LocalizableDescription("str_Blank")>
        Blank = 0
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

    End Enum
End Class
