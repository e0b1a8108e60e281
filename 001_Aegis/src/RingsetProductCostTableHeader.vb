' Describes and formats one column of a product cost table. The chosen TableField decides how
' getValue renders each ScenarioCostItem and whether getTotal produces a footer;
' GetScenarioCostItemFromEnum maps a field to a localized caption. Setting ColumnValue writes the
' inherited Value, moves the unit label back to the header and raises a change notification. The
' ICustomTypeDescriptor members return the default TypeDescriptor answers, except for properties,
' which are cut down to a fixed list of names so a property grid shows only those. The nested
' CollectionEditor lets users add only this header type.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports UUBase

Public Class RingsetProductCostTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>
    ''' Holds the same text as NameOf(ColumnValue), so code can refer to that property by name as a
    ''' string.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

#Region "Constructors"

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Loading header info from a stream of serialized header infos
    ''' </summary>
    ''' <param name="inputStream"> Stream of header infos </param>
    Public Sub New(inputStream As System.IO.Stream)
        ' Reading the serialized header is left entirely to the base constructor; nothing extra is
        ' read here.
        MyBase.New(inputStream)

    End Sub

#End Region

#Region "Properties"
    <LocalizableDisplayName("str_Column_Value"),
     LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    Public Property ColumnValue() As TableField
        Get
            ' No separate field backs this property, so any change made through Value elsewhere
            ' shows here too.
            Return CType(Value, TableField)
        End Get
        Set(v As TableField)
            ' Only a real change writes Value, resets the postfix and notifies, so assigning the
            ' current field again keeps the chosen postfix placement and raises no event.
            If v <> value Then
                Me.Value = v
                ' Picking a new column puts the unit in the header, so the Values branches in
                ' getValue and getTotal stay off until the postfix is set again.
                Me.UnitPostfix = PostfixOptions.Header
                OnPropertyChanged(NameOf(ColumnValue))
            End If
        End Set
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Create header string based on the column
    ''' </summary>
    Public Overrides Function ToString() As String
        ' With no header text set, the result is the product quantities title whether or not the
        ' column is Blank (0); any non-empty header text is returned as is.
        If String.IsNullOrEmpty(_headerText) Then
            If Value = 0 Then
                Return My.Resources.UI_Strings.str_Product_Quantities_Table
            End If
        End If

        If Not String.IsNullOrEmpty(_headerText) Then
            Return _headerText
        End If

        Return My.Resources.UI_Strings.str_Product_Quantities_Table
    End Function


    ''' <summary>
    ''' Renders one cell for a cost item. Identifier columns return the item's id unchanged, and
    ''' Blank or any unlisted value gives an empty string. Numeric columns are rounded by
    ''' _roundingProvider and then formatted; only when the postfix is Values is a unit appended.
    ''' For example, a quantity of 12.5 with units "kg" becomes UnitValueWithUnit filled with the
    ''' formatted number and "kg", but with any other postfix it is just the formatted number.
    ''' </summary>
    Public Function getValue(costItem As ScenarioCostItem, ByVal currency_symbol As String) As String
        Select Case value
            Case TableField.Blast
                Return costItem.BlastId
            Case TableField.Charge
                Return costItem.ChargeId
            Case TableField.Hole
                Return costItem.HoleId
            Case TableField.PrimingPoint
                Return costItem.PrimingPointId
            Case TableField.Ring
                Return costItem.RingId
            Case TableField.Slot
                Return costItem.SlotId
            Case TableField.Blank
                Return String.Empty

            ' Cost columns read the item's cost model rule fields rather than its geometry
            ' identifiers.
            Case TableField.CostObjectGroup
                Return costItem.CostModelRuleGroup
            Case TableField.CostObjectName
                Return costItem.CostModelRuleName
            Case TableField.CostObjectQuantity
                Dim val = _roundingProvider.Round(costItem.Quantity)
                ' Quantity uses the energy consumption number format, while unit cost and total
                ' use Numeric_Format.
                Dim value_string = val.ToString(My.Resources.NumericEnergyConsumptionFormatter)
                Return If(_unitPostfix = PostFixOptions.Values,
                          String.Format(My.Resources.UnitValueWithUnit, value_string, costItem.CostModelRuleUnits),
                          value_string)
            Case TableField.CostObjectUnit
                Return costItem.CostModelRuleUnits
            Case TableField.CostObjectUnitCost
                Dim val = _roundingProvider.Round(costItem.CostModelRuleCost)
                Dim value_string = val.ToString(My.Resources.Numeric_Format)
                ' Money columns take their unit from currency_symbol, not from the rule's units.
                Return If(_unitPostfix = PostFixOptions.Values,
                          String.Format(My.Resources.UnitValueWithUnit, value_string, currency_symbol),
                          value_string)
            Case TableField.CostObjectTotal
                Dim val = _roundingProvider.Round(costItem.TotalCostOfItem)
                Dim value_string = val.ToString(My.Resources.Numeric_Format)
                Return If(_unitPostfix = PostFixOptions.Values,
                          String.Format(My.Resources.UnitValueWithUnit, value_string, currency_symbol),
                          value_string)
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Only the total column has a footer; every other column gets an empty string. The footer adds
    ''' TotalCostOfItem over all rows and rounds once, so it can differ from adding the rounded
    ''' cells shown above it. An empty list sums to zero.
    ''' </summary>
    Public Function getTotal(scenario As Scenario, data As List(Of ScenarioCostItem), currentySymbol As String) As String

        Select Case value
            Case TableField.CostObjectTotal
                Dim val = data.Sum(Function(s) s.TotalCostOfItem)
                Dim value_string = _roundingProvider.Round(val).ToString(My.Resources.Numeric_Format)
                Return If(_unitPostfix = PostFixOptions.Values,
                          String.Format(My.Resources.UnitValueWithUnit, value_string, currentySymbol),
                          value_string)

            Case Else
                Return String.Empty
        End Select

    End Function

    ''' <summary>
    ''' Uses the same resource keys as the enum's LocalizableDescription attributes, so captions
    ''' match the drop-down entries. Blank, and any value without a case, yields an empty string.
    ''' </summary>
    Public Shared Function GetScenarioCostItemFromEnum(ByVal val As TableField) As String

        Select Case val
            Case RingsetProductCostTableHeader.TableField.CostObjectGroup
                Return My.Resources.UI_Strings.str_Group
            Case RingsetProductCostTableHeader.TableField.CostObjectName
                Return My.Resources.UI_Strings.str_Name1
            Case RingsetProductCostTableHeader.TableField.CostObjectQuantity
                Return My.Resources.UI_Strings.str_Quantity
            Case RingsetProductCostTableHeader.TableField.CostObjectUnit
                Return My.Resources.UI_Strings.str_Unit
            Case RingsetProductCostTableHeader.TableField.CostObjectUnitCost
                Return My.Resources.UI_Strings.str_Cost1
            Case RingsetProductCostTableHeader.TableField.CostObjectTotal
                Return My.Resources.UI_Strings.str_Total
            Case RingsetProductCostTableHeader.TableField.Blank
                Return String.Empty

            Case RingsetProductCostTableHeader.TableField.Blast
                Return My.Resources.UI_Strings.str_Blast
            Case RingsetProductCostTableHeader.TableField.Charge
                Return My.Resources.UI_Strings.str_Charge4
            Case RingsetProductCostTableHeader.TableField.Hole
                Return My.Resources.UI_Strings.str_Hole
            Case RingsetProductCostTableHeader.TableField.PrimingPoint
                Return My.Resources.UI_Strings.str_Priming_Point4
            Case RingsetProductCostTableHeader.TableField.Ring
                Return My.Resources.UI_Strings.str_Ring
            Case RingsetProductCostTableHeader.TableField.Slot
                Return My.Resources.UI_Strings.str_Slot
        End Select
        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds the property names the grid may show by joining the basic, rounding (requested with
    ''' False), unit, sequencing and start groups in that order; the result does not depend on the
    ''' column passed in.
    ''' </summary>
    Private Function GetPropertiesForColumn(ByVal column As RingsetProductCostTableHeader.TableField) As List(Of String)
        Dim l As List(Of String) = GetBasicProperties()
        l.AddRange(GetRoundingProperties(False))
        l.AddRange(GetUnitProperties)
        l.AddRange(GetSequencingProperties)
        l.AddRange(GetStartProperties)
        Return l
    End Function

    ''' <summary>
    ''' Gets the full property set with noCustomTypeDesc set to True, so the lookup does not call
    ''' back into this class's GetProperties and recurse. It then keeps only the descriptors whose
    ''' names are in the list. The kept descriptors follow the order of allProperties, not the order
    ''' of the name list.
    ''' </summary>
    Protected Function GetFilteredProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection
        Dim allProperties As PropertyDescriptorCollection
        Dim filteredProperties As PropertyDescriptorCollection
        allProperties = TypeDescriptor.GetProperties(Me, attributes, True)
        ' Building the collection from a one-element array and removing that element gives an
        ' empty collection that still accepts Add.
        filteredProperties = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        filteredProperties.RemoveAt(0)
        Dim propertyNames As List(Of String)
        propertyNames = GetPropertiesForColumn(Me.ColumnValue)
        Dim propertyDescriptor As PropertyDescriptor
        Dim enumerator As IEnumerator = allProperties.GetEnumerator()
        Try
            While enumerator.MoveNext()
                propertyDescriptor = DirectCast(enumerator.Current, PropertyDescriptor)
                If propertyNames.Contains(propertyDescriptor.Name) Then filteredProperties.Add(propertyDescriptor)
            End While
        Finally
            ' Disposes the enumerator in Finally, so it is released even if a cast or lookup
            ' throws partway through.
            If TypeOf enumerator Is IDisposable Then
                DirectCast(enumerator, IDisposable).Dispose()
            End If
        End Try
        Return filteredProperties
    End Function

    ''' <summary>
    ''' This and the other pass-through members use noCustomTypeDesc True, giving reflection-based
    ''' defaults without re-entering this descriptor.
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
        ' New Attribute(-1) is a zero-length array, meaning no attribute filter.
        Return GetFilteredProperties(New Attribute(-1) {})
    End Function

    Public Function GetProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' This instance is reported as the owner of every property, including ones declared on the
    ''' base type.
    ''' </summary>
    Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

#End Region

#Region "Nested Classes"

    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        ''' <summary>
        ''' Only product cost headers can be added through this editor.
        ''' </summary>
        Protected Overrides Function CreateNewItemTypes() As Type()
            ' Only product cost headers can be added through this editor.
            Return New Type() {GetType(RingsetProductCostTableHeader)}
        End Function
    End Class

#End Region

#Region "Constants"
    ''' <summary> Contains enumerated values for the drop down menu for the table header columns. </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        ''' <summary>
        ''' These numbers are what Value stores. Blank is 0, the value ToString tests, and no member
        ''' has the value 7.
        ''' </summary>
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


#End Region
End Class
