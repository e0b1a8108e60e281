' Defines one column of a cost table, where a chosen TableField decides which value of a
' ScenarioCostItem the column shows, how it is formatted and whether it has a total. getValue
' turns one cost item into cell text, getTotal builds the footer from the whole item list, and the
' shared GetScenarioCostItemFromEnum maps a field to a CSV column name. Formatting relies on the
' rounding provider and unit postfix kept by the base TableHeader, and setting ColumnValue resets
' that postfix. The ICustomTypeDescriptor members delegate to TypeDescriptor, except that
' properties are filtered to names supplied by base-class helpers, which limits what a property
' grid shows.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Windows.Forms.Design
Imports UUBase

Public Class RingsetAllCostTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub
#End Region

#Region "CollectionItem Properties"

    ''' <summary>
    ''' Matches the property name raised by the ColumnValue setter, so code handling change
    ''' notifications can compare against this constant.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    <LocalizableDisplayName("str_Column_Value")>
    Public Property ColumnValue As TableField
        Get
            ' The selected field is held in the base Value; the getter only casts it to
            ' TableField.
            Return CType(Me.Value, TableField)
        End Get
        Set(value As TableField)
            ' Assigning the current field again does nothing, so no notification is raised and
            ' UnitPostfix keeps its setting.
            If Me.Value <> value Then
                Me.Value = value
                ' Choosing a new field resets the postfix to Header, so getValue and getTotal
                ' return plain numbers without units or currency symbol until the postfix is set
                ' to Values again.
                Me.UnitPostfix = TableHeader.PostfixOptions.Header
                OnPropertyChanged("ColumnValue")
            End If
        End Set
    End Property

#End Region

#Region "Inherited Properties"

    Public Overrides Function ToString() As String
        ' Checks run in order: Blank always shows "<Blank>", even when custom header text exists;
        ' otherwise custom text wins over the default resource caption.
        If Me.Value = TableField.Blank Then
            Return "<Blank>"
        ElseIf Not String.IsNullOrEmpty(MyBase._headerText) Then
            Return MyBase._headerText
        Else
            Return My.Resources.UI_Strings.str_Cost_Item
        End If
    End Function
#End Region
#Region "Class Methods"

    ''' <summary>
    ''' Example: if the rounding provider returns 3.5 for a quantity, "0.00" gives "3.50", and with
    ''' the Values postfix and units "kg" the cell becomes "3.50 kg".
    ''' </summary>
    Public Function getValue(ByVal costItem As ScenarioCostItem, ByVal currency_symbol As String) As String

        Dim theValue As String

        ' Blank returns before costItem is read, so a Blank column produces an empty cell without
        ' touching the item.
        If Me.Value = TableField.Blank Then
            theValue = String.Empty
            Return theValue
        End If

        Select Case CType(Me.Value, TableField)

            Case TableField.CostObjectGroup
                theValue = costItem.CostModelRuleGroup
            Case TableField.CostObjectName
                theValue = costItem.CostModelRuleName
            Case TableField.CostObjectQuantity
                ' Quantity uses a fixed two-decimal format and a single space before its units,
                ' while the two money fields use the resource currency format and two spaces
                ' before the symbol.
                Dim qty As Double = MyBase._roundingProvider.Round(costItem.Quantity)
                Dim sQty As String = qty.ToString("0.00")
                If MyBase._unitPostfix = TableHeader.PostfixOptions.Values Then
                    theValue = String.Format("{0} {1}", sQty, costItem.CostModelRuleUnits)
                Else
                    theValue = sQty
                End If
            Case TableField.CostObjectUnitCost
                Dim unitCost As Double = MyBase._roundingProvider.Round(costItem.CostModelRuleCost)
                Dim sCost As String = unitCost.ToString(My.Resources.MainApp.Format_Currency)
                If _unitPostfix = PostfixOptions.Values Then
                    ' The currency symbol goes after the amount, and only when the postfix is set
                    ' to Values.
                    theValue = String.Format("{0}  {1}", sCost, currency_symbol)
                Else
                    theValue = sCost
                End If
            Case TableField.CostObjectUnit
                theValue = costItem.CostModelRuleUnits
            Case TableField.CostObjectTotal
                Dim total As Double = MyBase._roundingProvider.Round(costItem.TotalCostOfItem)
                Dim sTotal As String = total.ToString(My.Resources.MainApp.Format_Currency)
                If _unitPostfix = PostfixOptions.Values Then
                    theValue = String.Format("{0}  {1}", sTotal, currency_symbol)
                Else
                    theValue = sTotal
                End If
            ' Identifier fields are copied as they are, with no rounding and no postfix.
            Case TableField.Blast
                theValue = costItem.BlastId
            Case TableField.Charge
                theValue = costItem.ChargeId
            Case TableField.PrimingPoint
                theValue = costItem.PrimingPointId
            Case TableField.Ring
                theValue = costItem.RingId
            Case TableField.Hole
                theValue = costItem.HoleId
            Case TableField.Slot
                theValue = costItem.SlotId
            ' Any value without a case, including 7, which no TableField member uses, gives an
            ' empty cell.
            Case Else
                theValue = String.Empty
        End Select

        Return theValue
    End Function

    ''' <summary>
    ''' Only the Total column produces a footer. The sum is rounded once, so it can differ from the
    ''' sum of the separately rounded cells; an empty list sums to 0 and is formatted as zero.
    ''' </summary>
    Public Function getTotal(ByVal scenario As Scenario, data As List(Of ScenarioCostItem), currentySymbol As String) As String

        If Me.Value = TableField.CostObjectTotal Then
            Dim total As Double = data.Sum(Function(s) s.TotalCostOfItem)
            Dim sTotal As String = MyBase._roundingProvider.Round(total).ToString(My.Resources.MainApp.Format_Currency)
            If MyBase._unitPostfix = PostfixOptions.Values Then
                Return String.Format("{0}  {1}",
                                     sTotal,
                                     currentySymbol)
            Else
                Return sTotal
            End If
        Else
            Return String.Empty
        End If
    End Function
    ''' <summary>
    ''' Shared and independent of any instance: maps a field to its CSV column-name resource, with
    ''' Blank or an unknown value giving an empty string.
    ''' </summary>
    Public Shared Function GetScenarioCostItemFromEnum(ByVal val As TableField) As String
        Dim field As String

        Select Case val
            Case TableField.Blast
                field = My.Resources.CsvTableList.Blast
            Case TableField.Charge
                field = My.Resources.CsvTableList.Charge
            Case TableField.Hole
                field = My.Resources.CsvTableList.TheHole
            Case TableField.PrimingPoint
                field = My.Resources.CsvTableList.Point
            Case TableField.Ring
                field = My.Resources.CsvTableList.Ring
            Case TableField.Slot
                field = My.Resources.CsvTableList.Slot
            Case TableField.CostObjectGroup
                field = My.Resources.CsvTableList.Group1
            Case TableField.CostObjectName
                field = My.Resources.CsvTableList.Name1
            Case TableField.CostObjectQuantity
                field = My.Resources.CsvTableList.Qty
            Case TableField.CostObjectUnitCost
                field = My.Resources.CsvTableList.Cost1
            Case TableField.CostObjectUnit
                field = My.Resources.CsvTableList.Unit
            Case TableField.CostObjectTotal
                field = My.Resources.CsvTableList.Total1
            Case Else
                field = String.Empty
        End Select

        Return field
    End Function

#End Region

#Region "ICustomTypeDescriptor Methods"

    ''' <summary>
    ''' Passing True as noCustomTypeDesc makes TypeDescriptor read the class metadata directly,
    ''' instead of calling back into this descriptor and recursing; the same applies to each
    ''' delegating member below.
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
    Function GetEvents(ByVal attributes As Attribute()) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    ''' <summary>
    ''' The displayed names are combined from the base-class groups in a fixed order: basic,
    ''' rounding, unit, sequencing, then start properties.
    ''' </summary>
    Private Function SelectDisplayedProperties(templateType As TableField) As List(Of String)
        Dim displayedProperties As List(Of String) = MyBase.GetBasicProperties()
        displayedProperties.AddRange(MyBase.GetRoundingProperties(False))
        displayedProperties.AddRange(MyBase.GetUnitProperties())
        displayedProperties.AddRange(MyBase.GetSequencingProperties())
        displayedProperties.AddRange(MyBase.GetStartProperties())

        Return displayedProperties
    End Function

    ''' <summary>
    ''' Takes the real descriptors without custom filtering and keeps those whose name appears in
    ''' the displayed list. The result follows TypeDescriptor's order, not the list's order.
    ''' </summary>
    Protected Function GetFilteredProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection

        Dim persistentProperties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Me, attributes, True)
        Dim filteredProperties As PropertyDescriptorCollection

        ' Creating a one-slot array and then removing its only (null) entry leaves an empty
        ' collection that still accepts Add.
        filteredProperties = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        filteredProperties.RemoveAt(0)

        Dim properties As List(Of String) = SelectDisplayedProperties(Me.ColumnValue)
        For Each pd As PropertyDescriptor In persistentProperties
            If properties.Contains(pd.Name) Then
                filteredProperties.Add(pd)
            End If
        Next

        Return filteredProperties

    End Function
    ''' <summary>
    ''' An empty attribute array applies no attribute filter, so only the name list limits the
    ''' result.
    ''' </summary>
    Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(New Attribute() {})
    End Function
    Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function
    ''' <summary>
    ''' Every property descriptor belongs to this instance, so a grid edits this header directly.
    ''' </summary>
    Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

    ''' <summary>
    ''' Designer collection editor whose Add action creates only RingsetAllCostTableHeader items.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        ''' <summary>
        ''' Returning a single type means the editor offers no choice of item type.
        ''' </summary>
        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type() {GetType(RingsetAllCostTableHeader)}
        End Function
    End Class
#End Region

#Region "Enums"

    ''' <summary>
    ''' The converter displays each member by its localized description, so editors show readable
    ''' names instead of the enum identifiers.
    ''' </summary>
    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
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
