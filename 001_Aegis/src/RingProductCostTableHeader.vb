' Provides a column header for a cost table: the chosen column field is kept as the integer Value
' inherited from TableHeader, shown as a localized name, and used to format each row's cell and
' the column total from ScenarioCostItem data. The class implements ICustomTypeDescriptor so that
' a property grid sees only the properties named by the base helper lists. The other descriptor
' calls forward to TypeDescriptor with noCustomTypeDesc set to True, which stops them from calling
' back into this class. The inherited rounding provider and unit postfix setting decide how every
' numeric cell and total is written.
Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.Xml.Serialization
Imports UUBase

Public Class RingProductCostTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    Public Sub New()
    End Sub

    Public Sub New(inputStream As Stream)
        MyBase.New(inputStream)
    End Sub

    <LocalizableDisplayName(NameOf(My.Resources.UI_Strings.str_Column_Value)), LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Select_the_type_of_data_that_the_column))>
    Public Property ColumnValue As TableField
        Get
            ' Value holds a plain integer, so a stored number with no TableField member still
            ' comes back as an unnamed enum value.
            Return DirectCast(Value, TableField)
        End Get

        Set(newValue As TableField)
            ' When the new field equals the stored integer, the setter returns early, so
            ' UnitPostfix is not reset and no change event is raised. For example, setting Charge
            ' when Value is already 11 does nothing.
            Select Case Value
                Case CInt(newValue)
                    Return
                Case Else
                    Value = CInt(newValue)
            End Select
            ' Any real change of field resets the postfix to Header, so getValue and getTotal then
            ' write bare numbers without the units or currency symbol.
            UnitPostfix = PostfixOptions.Header

            ' The event is raised only after both Value and UnitPostfix are updated, so listeners
            ' see a consistent header.
            OnPropertyChanged(NameOf(ColumnValue))
        End Set
    End Property

    Public Overrides Function ToString() As String
        Dim s As String = Nothing
        ' Custom header text always wins over the generated name.
        If Not String.IsNullOrEmpty(_headerText) Then
            s = _headerText
        Else
            Select Case Value
                Case 0 : s = My.Resources.UI_Strings.str_Blank
                ' Every non-blank field gets the name of the chosen field.
                Case Else
                    ' Values with no mapping, such as 7 or 8, fall to the Case Else in
                    ' GetScenarioCostItemFromEnum and give an empty header.
                    s = GetScenarioCostItemFromEnum(CType(Value, TableField))
            End Select
        End If

        Return s
    End Function

    ''' <summary>
    ''' Maps a field to its localized header text. CostObjectTotal uses str_Cost_Total here, while
    ''' the enum's dropdown description uses str_Total, so the two texts can differ.
    ''' </summary>
    Public Shared Function GetScenarioCostItemFromEnum(val As TableField) As String
        Dim description As String = Nothing

        Select Case val
            Case TableField.Hole
                description = My.Resources.UI_Strings.str_Hole
            Case TableField.Charge
                description = My.Resources.UI_Strings.str_Charge4
            Case TableField.PrimingPoint
                description = My.Resources.UI_Strings.str_Priming_Point4
            Case TableField.Slot
                description = My.Resources.UI_Strings.str_Slot
            Case TableField.Blast
                description = My.Resources.UI_Strings.str_Blast
            Case TableField.CostObjectGroup
                description = My.Resources.UI_Strings.str_Group
            Case TableField.CostObjectName
                description = My.Resources.UI_Strings.str_Name1
            Case TableField.CostObjectQuantity
                description = My.Resources.UI_Strings.str_Quantity
            Case TableField.CostObjectUnitCost
                description = My.Resources.UI_Strings.str_Cost1
            Case TableField.CostObjectUnit
                description = My.Resources.UI_Strings.str_Unit
            Case TableField.CostObjectTotal
                description = My.Resources.UI_Strings.str_Cost_Total
            Case Else
                description = String.Empty
        End Select

        Return description
    End Function

#Region "Property Filtering"

    ''' <summary>
    ''' Joins the base helper lists in order: basic, rounding (called with False), unit, sequencing
    ''' and start. Duplicates do no harm because callers only test membership with Contains.
    ''' </summary>
    Private Function GetApplicableProperties(val As TableField) As List(Of String)
        Dim properties As List(Of String) = GetBasicProperties()
        properties.AddRange(GetRoundingProperties(False))
        properties.AddRange(GetUnitProperties())
        properties.AddRange(GetSequencingProperties())
        properties.AddRange(GetStartProperties())
        Return properties
    End Function

    Protected Function GetFilteredProperties(attributes As Attribute()) As PropertyDescriptorCollection

        Dim properties As PropertyDescriptorCollection
        Dim applicablePropNames As List(Of String)
        Dim newProperties As PropertyDescriptorCollection

        ' Passing True reads the properties through reflection rather than through this
        ' ICustomTypeDescriptor, which would otherwise recurse into GetFilteredProperties.
        properties = TypeDescriptor.GetProperties(Me, attributes, True)
        ' Building the collection from a one-slot array and then removing that slot gives an empty
        ' collection that can still be added to, unlike the read-only
        ' PropertyDescriptorCollection.Empty.
        newProperties = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})

        newProperties.RemoveAt(0)
        applicablePropNames = GetApplicableProperties(ColumnValue)
        ' Return the set of properties.
        For Each item As PropertyDescriptor In properties
            ' Matching is by name. The result keeps the order in which reflection returned the
            ' properties, not the order of the name list.
            If applicablePropNames.Contains(item.Name) Then
                newProperties.Add(item)
            End If
        Next

        Return newProperties
    End Function

    ''' <summary>
    ''' This member and the ones after it return the default reflection-based metadata by passing
    ''' True to TypeDescriptor.
    ''' </summary>
    Public Overloads Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Overloads Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Overloads Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Overloads Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Overloads Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Overloads Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Overloads Function GetEditor(editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Overloads Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Overloads Function GetEvents(attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Overloads Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' Filter properties by calling the GetFilteredProperties method.
        Return GetFilteredProperties(New Attribute() {})
    End Function

    Public Overloads Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' Filter properties by calling the GetFilteredProperties method.
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Every property descriptor is read from and written to this same instance.
    ''' </summary>
    Public Overloads Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function
#End Region


    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            ' Restricts the collection editor so that adding an item always creates a
            ' RingProductCostTableHeader.
            Return {GetType(RingProductCostTableHeader)}
        End Function
    End Class

    ''' <summary>
    ''' Members are stored as integers in Value. The values 7 and 8 are not members. The type
    ''' converter shows each member's localized description in dropdowns.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Blank))> Blank = 0
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Group))> CostObjectGroup = 1
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Name1))> CostObjectName = 2
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Quantity))> CostObjectQuantity = 3
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Cost1))> CostObjectUnitCost = 4
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Unit))> CostObjectUnit = 5
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Total))> CostObjectTotal = 6
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Hole))> Hole = 9
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Slot))> Slot = 10
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Charge4))> Charge = 11
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Priming_Point4))> PrimingPoint = 12
        <LocalizableDescription(NameOf(My.Resources.UI_Strings.str_Blast))> Blast = 13
    End Enum


    ''' <summary>
    ''' Formats one cell for a cost item according to the stored field. Id and text fields are
    ''' returned as they are. Quantity, unit cost and total are rounded by the provider and then
    ''' suffixed only when the postfix is Values: if quantity rounds to 12.5 with units kg, the cell
    ''' reads "12.5 kg", otherwise "12.5".
    ''' </summary>
    Public Function getValue(costItem As ScenarioCostItem, currency_symbol As String) As String
        Select Case CType(Value, TableField)
            Case TableField.Charge
                Return costItem.ChargeId
            Case TableField.Hole
                Return costItem.HoleId
            Case TableField.PrimingPoint
                Return costItem.PrimingPointId
            Case TableField.Slot
                Return costItem.SlotId
            Case TableField.CostObjectGroup
                Return costItem.CostModelRuleGroup
            Case TableField.CostObjectName
                Return costItem.CostModelRuleName
            Case TableField.CostObjectQuantity
                ' Invariant culture keeps the decimal separator a dot whatever the UI culture is.
                Dim val As String = _roundingProvider.Round(costItem.Quantity).ToString(CultureInfo.InvariantCulture)
                Return If(_unitPostfix = PostfixOptions.Values, $"{val} {costItem.CostModelRuleUnits}", val)
            Case TableField.CostObjectUnitCost
                Dim tmp = _roundingProvider.Round(costItem.CostModelRuleCost)
                Dim val As String = tmp.ToString(CultureInfo.InvariantCulture)
                ' The currency symbol comes from the caller, not from the cost item, so every cost
                ' cell in a table uses the same symbol.
                Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", val, currency_symbol), val)
            Case TableField.CostObjectUnit
                Return costItem.CostModelRuleUnits
            Case TableField.CostObjectTotal
                Dim tmp = _roundingProvider.Round(costItem.TotalCostOfItem)
                Dim val As String = tmp.ToString(CultureInfo.InvariantCulture)
                Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", val, currency_symbol), val)
            Case TableField.Blast
                Return costItem.BlastId
            Case Else
                Return String.Empty
        End Select

    End Function


    Public Function getTotal(scenario As Scenario, data As List(Of ScenarioCostItem), currentySymbol As String) As String
        ' Only the total column produces a footer value. Every other field, including Blank, gives
        ' an empty string.
        If Value = TableField.CostObjectTotal Then
            ' The unrounded item totals are summed and then rounded once, so the footer can differ
            ' from the sum of the rounded cells. If the provider rounds to whole numbers, two
            ' items of 0.4 show 0 each but total 0.8, which rounds to 1. An empty list sums to
            ' zero.
            Dim v = _roundingProvider.Round(data.Sum(Function(s) s.TotalCostOfItem))
            Dim val = v.ToString(CultureInfo.InvariantCulture)
            Return If(_unitPostfix = PostfixOptions.Values, $"{val} {currentySymbol}", val)
        End If

        Return String.Empty
    End Function
End Class
