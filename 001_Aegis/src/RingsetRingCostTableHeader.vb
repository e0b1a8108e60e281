' Describes one column of a cost table whose rows are ScenarioCostItem objects. ColumnValue picks
' the TableField the column shows, getValue formats that field for one row, and getTotal formats a
' footer that only the total column fills. The class also implements ICustomTypeDescriptor, so
' property grids and designers see only the property names that the base class helper lists allow.
' The nested CollectionEditor makes editors of header collections create instances of this class.
Imports System.ComponentModel
Imports System.ComponentModel.Design

Public Class RingsetRingCostTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>
    ''' Holds the same text as the ColumnValue property's name.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER = "ColumnValue"

    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        <LocalizableDescription("str_Blank")> Blank = 0
        <LocalizableDescription("str_Group")> CostObjectGroup = 1
        <LocalizableDescription("str_Name1")> CostObjectName = 2
        <LocalizableDescription("str_Quantity")> CostObjectQuantity = 3
        <LocalizableDescription("str_Cost1")> CostObjectUnitCost = 4
        <LocalizableDescription("str_Unit")> CostObjectUnit = 5
        <LocalizableDescription("str_Total")> CostObjectTotal = 6

        <LocalizableDescription("str_Ring")> Ring = 8
        <LocalizableDescription("str_Hole")> Hole = 9
        <LocalizableDescription("str_Slot")> Slot = 10
        <LocalizableDescription("str_Charge4")> Charge = 11
        <LocalizableDescription("str_Priming_Point4")> PrimingPoint = 12
        <LocalizableDescription("str_Blast")> Blast = 13
    End Enum

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

    <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    <LocalizableDisplayName("str_Column_Value")>
    Public Property ColumnValue As TableField
        Get
            Return Value
        End Get
        Set(ByVal newValue As TableField)
            ' Setting the column to the value it already has does nothing. A real change resets
            ' UnitPostfix to Header before raising the change, so a new field type never keeps a
            ' unit postfix that was chosen for the old one.
            If Me.Value <> newValue Then
                Me.Value = newValue
                Me.UnitPostfix = TableHeader.PostfixOptions.Header
                OnPropertyChanged(NameOf(ColumnValue))
            End If
        End Set
    End Property

    Public Overrides Function ToString() As String
        ' With header text set, that text is returned. With it empty, a non-Blank column shows the
        ' localized cost item string and a Blank column shows the literal "Header Text".
        If String.IsNullOrEmpty(_headerText) Then

            If Not String.IsNullOrEmpty(_headerText) OrElse Value <> TableField.Blank Then
                If String.IsNullOrEmpty(_headerText)
                    Return My.Resources.UI_Strings.str_Cost_Item 
                Else
                    Return _headerText
                End If
            Else
                Return "Header Text"
            End If
        ElseIf String.IsNullOrEmpty(_headerText) Then
            Return My.Resources.UI_Strings.str_Cost_Item
        Else
            Return _headerText
        End If

    End Function

    ' Returns the text of this column for the given cost item
    Public Function getValue(ByVal costItem As ScenarioCostItem, ByVal currency_symbol As String) As String
        ' Blank, and any value without a case, returns an empty string. The four numeric cases
        ' pass the raw value through _roundingProvider before formatting, and they append a suffix
        ' only when _unitPostfix is Values.
        Select Case Value
            Case TableField.CostObjectName
                Return costItem.CostModelRuleName

            Case TableField.CostObjectQuantity
                ' Quantity uses "0.00", which has no group separator, while the cost cases use
                ' "N2". For example, 1234.5 gives "1234.50" here but "1,234.50" under N2 in an
                ' en-US culture. With the Values postfix and units "t", the result is "1234.50 t".
                Dim quantity As Double = _roundingProvider.Round(costItem.Quantity)
                Dim q_value As String = quantity.ToString("0.00")
                Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", q_value, costItem.CostModelRuleUnits), q_value)

            Case TableField.CostObjectUnitCost
                ' Unit cost and total take the currency symbol passed by the caller as their
                ' suffix, not the item's units.
                Dim cost As Double = _roundingProvider.Round(costItem.CostModelRuleCost)
                Dim StrCost As String = cost.ToString("N2")
                Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", StrCost, currency_symbol), StrCost)
            Case TableField.CostObjectUnit
                Return costItem.CostModelRuleUnits
            Case TableField.CostObjectTotal
                Dim total As Double = _roundingProvider.Round(costItem.TotalCostOfItem)
                Dim StrTotalCost As String = total.ToString("N2")
                Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", StrTotalCost, currency_symbol), StrTotalCost)

            Case TableField.Blast
                Return costItem.BlastId
            Case TableField.Charge
                Return costItem.ChargeId
            Case TableField.CostObjectGroup
                Return costItem.CostModelRuleGroup
            Case TableField.Hole
                Return costItem.HoleId
            Case TableField.PrimingPoint
                Return costItem.PrimingPointId
            Case TableField.Ring
                Return costItem.RingId
            Case TableField.Slot
                Return costItem.SlotId
            Case Else
                Return String.Empty
        End Select
    End Function

    Public Function getTotal(ByVal scenario As Scenario, ByVal data As List(Of ScenarioCostItem), ByVal currentySymbol As String) As String
        Select Case Value
            Case TableField.CostObjectTotal
                ' Sums the unrounded item totals and rounds once. The footer can therefore differ
                ' slightly from adding up the rounded cell values. An empty list sums to 0 and
                ' gives "0.00".
                Dim total As Double = data.Sum(Function(s) s.TotalCostOfItem)
                Dim StrTotalCost = _roundingProvider.Round(total).ToString("N2")
                Return If(_unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", StrTotalCost, currentySymbol), StrTotalCost)
            Case Else
                Return String.Empty

        End Select
    End Function

    ''' <summary>
    ''' Maps each field to a fixed English name, which is not localized, unlike the enum
    ''' descriptions. Blank maps to an empty string.
    ''' </summary>
    Public Shared Function GetScenarioCostItemFromEnum(ByVal val As TableField) As String
        Select Case val
            Case TableField.CostObjectName
                Return "Name"
            Case TableField.CostObjectQuantity
                Return "Quantity"
            Case TableField.CostObjectUnitCost
                Return "Cost"
            Case TableField.CostObjectUnit
                Return "Unit"
            Case TableField.CostObjectTotal
                Return "Total Cost"
            Case TableField.Ring
                Return "RingId"
            Case TableField.Hole
                Return "HoleId"
            Case TableField.Slot
                Return "SlotId"
            Case TableField.CostObjectGroup
                Return "Group"
            Case TableField.PrimingPoint
                Return "Priming Point"
            Case TableField.Charge
                Return "Charge"
            Case TableField.Blast
                Return "Blast"
            Case Else
                Return String.Empty
        End Select
    End Function


#Region "CollectionEditor"

    ''' <summary>
    ''' Lets a designer's collection editor for these headers add new entries.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        ''' <summary>
        ''' Offers only this class as a type for new items, so every header added through the editor
        ''' is a RingsetRingCostTableHeader.
        ''' </summary>
        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type() {GetType(RingsetRingCostTableHeader)}
        End Function

    End Class

#End Region

#Region "PROPERTY FILTERING"
    ''' <summary>
    ''' Builds the list of property names that stay visible, joined from the base class helper
    ''' lists, with rounding properties requested with False. The entries are compared against
    ''' PropertyDescriptor.Name in GetFilteredProperties, so they must be exact property names.
    ''' </summary>
    Private Function GetAllowedPropertyCategories(ByVal field As TableField) As List(Of String)

        Dim list As List(Of String) = GetBasicProperties()

        list.addrange(GetRoundingProperties(False))
        list.addrange(GetUnitProperties())
        list.addrange(GetSequencingProperties())
        list.addrange(GetStartProperties())


        Return list
    End Function
    ''' <summary>
    ''' Gets the default descriptors with noCustomTypeDesc set to True. That bypasses this class's
    ''' own GetProperties, which would otherwise call back into this method without end. It then
    ''' keeps only those whose names are allowed.
    ''' </summary>
    Protected Function GetFilteredProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection
        Dim propertyDescriptorsAll As PropertyDescriptorCollection
        Dim propertyDescriptorsFiltered As PropertyDescriptorCollection
        Dim allowedCategories = GetAllowedPropertyCategories(ColumnValue)

        ' Obtain a full  set of property descriptors
        propertyDescriptorsAll = TypeDescriptor.GetProperties(Me, attributes, True)

        ' Create a writable temp collection with a single placeholder
        propertyDescriptorsFiltered = New PropertyDescriptorCollection( _
            New PropertyDescriptor(0) {})

        ' Remove the placeholder
        propertyDescriptorsFiltered.RemoveAt(0)

        ' Find properties to include in the main window
        For Each pd As PropertyDescriptor In propertyDescriptorsAll
            ' List.Contains matches names exactly and is case-sensitive. Kept properties retain
            ' the order TypeDescriptor returned, and any property whose name is not in the list is
            ' hidden from the grid.
            If allowedCategories.Contains(pd.Name) Then
                propertyDescriptorsFiltered.Add(pd)
            End If
        Next

        Return propertyDescriptorsFiltered
    End Function

    ''' <summary>
    ''' This member and the other non-property members below delegate to TypeDescriptor with
    ''' noCustomTypeDesc True. They give the default reflection results without re-entering this
    ''' class's descriptor.
    ''' </summary>
    Public Function GetAttributes() As AttributeCollection _
        Implements ICustomTypeDescriptor.GetAttributes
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

    ''' <summary>
    ''' Both GetProperties overloads go through the same filter. This one passes an empty attribute
    ''' array, so only the name filter applies.
    ''' </summary>
    Public Function GetProperties() As PropertyDescriptorCollection _
        Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(New Attribute() {})
    End Function

    ' Called to get the properties of a particular component, using any 
    ' specified attributes as a filter.
    Public Function GetProperties(ByVal attributes() As Attribute) As _
                 PropertyDescriptorCollection Implements _
                 ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Returning Me makes property grid edits land on this header instance for every descriptor,
    ''' including those inherited from TableHeader.
    ''' </summary>
    Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As _
                Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function


#End Region

End Class
