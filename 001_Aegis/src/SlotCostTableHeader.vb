' Represents one column header of a slot cost table: the inherited Value holds a TableField code
' that chooses which ScenarioCostItem field the column shows. getValue formats one item's cell and
' getTotal formats the footer. Both round numbers through the rounding provider and add units or a
' currency symbol only when the postfix option is Values. Through ICustomTypeDescriptor, a
' property grid asking for properties is sent to GetFilteredProperties, which keeps only the names
' gathered by the Get...Properties helpers. Changing ColumnValue resets the postfix to Header and
' raises a change notification.
Option Strict On
Imports System.ComponentModel
Imports System.Globalization
Imports UUBase

Public Class SlotCostTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>
    ''' NameOf gives the literal "ColumnValue", so code that matches property-change names stays
    ''' correct if the property is renamed.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = NameOf(ColumnValue)

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Reading from the stream is left entirely to the base constructor; this class adds no state
    ''' of its own to restore.
    ''' </summary>
    Public Sub New(ByVal inputStream As IO.Stream)
        MyBase.New(inputStream)

    End Sub

    ''' <summary>
    ''' Typed view over the untyped inherited Value: the getter casts Value to TableField and the
    ''' setter stores the plain Integer.
    ''' </summary>
    <LocalizableDescription("str_Select_the_type_of_data_that_the_column"), LocalizableDisplayName("str_Column_Value")>
    Public Property ColumnValue As TableField
        Get
            Return CType(Value, TableField)
        End Get
        Set
            ' Inside the setter, bare Value is the incoming TableField while Me.Value is the
            ' stored one; comparing both as Integer makes an unchanged assignment (e.g. 3 over 3)
            ' return before the postfix reset and the event.
            If CType(Me.Value, Integer) = CInt(Value) Then
                Exit Property
            End If
            Me.Value = CInt(Value)
            ' Any real column change moves the unit text back to the header, so a unit or currency
            ' suffix chosen for the old field is not carried over to the new one.
            UnitPostfix = PostfixOptions.Header

            OnPropertyChanged(NameOf(ColumnValue))
        End Set

    End Property

    ''' <summary>
    ''' Blank columns get an empty caption; others use the custom header text, falling back to the
    ''' localized table title when that text is null or empty.
    ''' </summary>
    Public Overrides Function ToString() As String

        Select Case Value
            Case TableField.Blank
                Return ""
            Case Else
                If String.IsNullOrEmpty(_headerText) = True Then
                    Return My.Resources.UI_Strings.str_Product_Quantities_Table
                Else
                    Return _headerText
                End If
        End Select
    End Function

    ''' <summary>
    ''' Returns one cell's text for the column's field; identifier and text fields come back as
    ''' stored, and Blank or any unknown code gives an empty string. currency_symbol is used only by
    ''' the unit-cost and total columns.
    ''' </summary>
    Public Function getValue(ByVal costItem As ScenarioCostItem, ByVal currency_symbol As String) As String
        Select Case Value
            Case TableField.CostObjectName
                Return costItem.CostModelRuleName
            Case TableField.CostObjectQuantity
                ' Rounding happens before formatting, so the culture only decides separators; e.g.
                ' if rounding gives 12.5, units are "kg" and the postfix is Values, a culture
                ' using "." yields "12.5 kg", otherwise just "12.5".
                Dim roundedQuantity As Double = _roundingProvider.Round(costItem.Quantity)

                Dim quantityTitleString As String = roundedQuantity.ToString(CultureInfo.CurrentCulture)
                Return If(_unitPostfix = PostfixOptions.Values, String.Format(CultureInfo.CurrentCulture, "{0} {1}", quantityTitleString, costItem.CostModelRuleUnits), quantityTitleString)

            Case TableField.CostObjectGroup
                Return costItem.CostModelRuleGroup
            Case TableField.CostObjectUnit
                Return costItem.CostModelRuleUnits
            Case TableField.CostObjectUnitCost
                Dim roundedCost As Double = _roundingProvider.Round(costItem.CostModelRuleCost)

                Dim costTitleString As String = roundedCost.ToString(CultureInfo.CurrentCulture)
                ' Unit cost takes the currency symbol as its suffix, not CostModelRuleUnits,
                ' unlike the quantity column.
                Dim unitCostString As String = If(_unitPostfix = PostfixOptions.Values, String.Format(CultureInfo.CurrentCulture, "{0} {1}", costTitleString, currency_symbol), costTitleString)
                Return unitCostString
            Case TableField.CostObjectTotal

                Dim roundedTotal As Double = _roundingProvider.Round(costItem.TotalCostOfItem)

                Dim costTotalString As String = roundedTotal.ToString(CultureInfo.CurrentCulture)
                Dim totalCostString As String = If(_unitPostfix = PostfixOptions.Values, String.Format(CultureInfo.CurrentCulture, "{0} {1}", costTotalString, currency_symbol), costTotalString)

                Return totalCostString
            ' Location identifiers below are passed through with no rounding or suffix.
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
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Only the total column has a footer; every other column returns an empty string.
    ''' </summary>
    Public Function getTotal(ByVal scenario As Scenario, ByVal data As List(Of ScenarioCostItem), ByVal currentySymbol As String) As String

        Select Case Value
            Case TableField.CostObjectTotal
                ' The raw costs are summed first and rounded once. If the provider rounds to two
                ' places, items of 1.004 and 1.004 sum to 2.008 and show 2.01, while their cells
                ' show 1.00 each. An empty list sums to 0.
                Dim t As Double = data.Sum(Function(s) s.TotalCostOfItem)

                Dim length As Double = _roundingProvider.Round(t)

                Dim totalString As String = length.ToString(CultureInfo.CurrentCulture)

                Dim totalCostWithUnit As String = If(_unitPostfix = PostfixOptions.Values, String.Format(CultureInfo.CurrentCulture, "{0} {1}", totalString, currentySymbol), totalString)

                Return totalCostWithUnit
            Case Else
                Return String.Empty
        End Select
    End Function
    ''' <summary>
    ''' Maps each TableField to the same localized label as its LocalizableDescription key. Blank
    ''' and codes outside the enum give an empty string.
    ''' </summary>
    Public Shared Function GetScenarioCostItemFromEnum(ByVal val As SlotCostTableHeader.TableField) As String
        Select Case val
            Case SlotCostTableHeader.TableField.CostObjectName
                Return My.Resources.UI_Strings.str_Name1
            Case SlotCostTableHeader.TableField.CostObjectQuantity
                Return My.Resources.UI_Strings.str_Quantity
            Case SlotCostTableHeader.TableField.CostObjectUnitCost
                Return My.Resources.UI_Strings.str_Cost1
            Case SlotCostTableHeader.TableField.CostObjectUnit
                Return My.Resources.UI_Strings.str_Unit
            Case SlotCostTableHeader.TableField.CostObjectGroup
                Return My.Resources.UI_Strings.str_Group
            Case SlotCostTableHeader.TableField.CostObjectTotal
                Return My.Resources.UI_Strings.str_Total
            Case SlotCostTableHeader.TableField.Charge
                Return My.Resources.UI_Strings.str_Charge4
            Case SlotCostTableHeader.TableField.Hole
                Return My.Resources.UI_Strings.str_Hole
            Case SlotCostTableHeader.TableField.PrimingPoint
                Return My.Resources.UI_Strings.str_Priming_Point4
            Case SlotCostTableHeader.TableField.Ring
                Return My.Resources.UI_Strings.str_Ring
            Case SlotCostTableHeader.TableField.Slot
                Return My.Resources.UI_Strings.str_Slot
            Case SlotCostTableHeader.TableField.Ringset
                Return My.Resources.UI_Strings.str_Ringset1
            Case SlotCostTableHeader.TableField.Blast
                Return My.Resources.UI_Strings.str_Blast
            Case Else
                Return String.Empty
        End Select
    End Function
    ''' <summary>
    ''' Collects the names of the properties a property grid may show; the list is built the same
    ''' way whatever val is passed.
    ''' </summary>
    Private Function GetProductPropertiesByTableField(val As SlotCostTableHeader.TableField) As List(Of String)
        Dim l As List(Of String) = GetBasicProperties()
        l.AddRange(GetRoundingProperties(False))
        l.AddRange(GetUnitProperties())
        l.AddRange(GetSequencingProperties())
        l.AddRange(GetStartProperties())
        Return l
    End Function

    Protected Function GetFilteredProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection
        Dim originalProperties As PropertyDescriptorCollection
        ' Retrieve the original property collection
        originalProperties = TypeDescriptor.GetProperties(Me, attributes, True)

        ' Building from a one-slot array and removing that slot leaves an empty collection that
        ' still accepts Add.
        Dim specificProperties As New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        specificProperties.RemoveAt(0)

        Dim propertiesToAdd As List(Of String) = GetProductPropertiesByTableField(ColumnValue)

        ' Add specific properties to the collection
        For Each descriptor As PropertyDescriptor In originalProperties
            ' Descriptors keep their original order; any property whose name is not in the list is
            ' hidden from the grid.
            If propertiesToAdd.Contains(descriptor.Name) Then
                specificProperties.Add(descriptor)
            End If
        Next

        Return specificProperties
    End Function


    ''' <summary>
    ''' The remaining members forward to TypeDescriptor with noCustomTypeDesc set to True, which
    ''' reads the type's metadata directly instead of calling back into this descriptor, avoiding
    ''' endless recursion.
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

    Public Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    ''' <summary>
    ''' Both GetProperties overloads go through the name filter; this one passes an empty attribute
    ''' array, so only the name list limits the result.
    ''' </summary>
    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return Me.GetFilteredProperties(New Attribute() {})
    End Function

    Public Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return Me.GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Every descriptor resolves to this header, since all shown properties belong to it.
    ''' </summary>
    Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

    ''' <summary>
    ''' Designer collection editor whose Add button creates SlotCostTableHeader instances.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        ''' <summary>
        ''' A single type means the editor offers no choice of item type.
        ''' </summary>
        Protected Overrides Function CreateNewItemTypes() As Type()
            ' Return an array of data types that can be used to create new elements in the collection
            Return New Type() {GetType(SlotCostTableHeader)}
        End Function

    End Class

    ''' <summary>
    ''' The converter shows each member's localized description in the grid. Value holds these
    ''' integers and ColumnValue casts them back, so each number stands for exactly one column
    ''' field.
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
        <LocalizableDescription("str_Blast")>
        Blast = 13
    End Enum
End Class
