' Describes one column of the project scenario cost table: the selected TableField decides which
' id or rounded total each ScenarioCostItem contributes to a cell, and what the header reads.
' ColumnValue stores the field in the inherited Value, resets the unit postfix and raises a
' "ColumnValue" change. GetScenarioCostItemFromEnum maps a field to its localized label without
' needing an instance. The class implements ICustomTypeDescriptor itself, so a property grid lists
' only the names from GetAllowedProperties, and the nested CollectionEditor lets the designer add
' only this header type.
Imports System.ComponentModel
Imports System.IO
Imports Aegis.Queries

Public Class ProjectScenarioCostsTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>
    ''' Designer list editor whose CreateNewItemTypes restricts new entries to
    ''' ProjectScenarioCostsTableHeader; help behaviour is left to the base editor.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor
        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            Return {GetType(ProjectScenarioCostsTableHeader)}
        End Function
    End Class

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Passes the stream to the TableHeader constructor; no extra fields are read here.
    ''' </summary>
    Public Sub New(inputStream As Stream)
        MyBase.New(inputStream)

    End Sub

    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    <LocalizableDescription("str_Select_the_type_of_data_that_the_column"), LocalizableDisplayName("str_Column_Value")>
    Public Property ColumnValue As TableField
        Get
            Return Value
        End Get
        Set(value As TableField)
            ' An unchanged value returns at once, so UnitPostfix is not reset and no notification
            ' fires.
            If Me.Value = value Then Return
            Me.Value = value
            Me.UnitPostfix = PostfixOptions.Header
            ' Listeners receive the constant's text, which matches the property name.
            OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        <LocalizableDescription("str_Blank")>
        Blank = 0

        <LocalizableDescription("str_Blast")>
        Blast = 1

        <LocalizableDescription("str_Total")>
        CostObjectTotal = 3

        <LocalizableDescription("str_Ringset1")>
        Ringset = 5

        <LocalizableDescription("str_Slot")>
        Slot = 6

        <LocalizableDescription("str_Scenario")>
        Scenario = 7
    End Enum

#Region "ToString Override"

    Public Overrides Function ToString() As String
        ' Trace: no header text and Value Blank gives ""; no header text and Value Slot gives the
        ' localized cost-item label; any non-empty header text is returned unchanged.
        If String.IsNullOrEmpty(_headerText) Then
            If Value = TableField.Blank Then
                Return ""
            End If
        End If

        If String.IsNullOrEmpty(_headerText) Then
            Return My.Resources.UI_Strings.str_Cost_Item
        Else
            Return _headerText
        End If
    End Function

#End Region

#Region "Export"

    ''' <summary>
    ''' Returns the id matching the column from the cost item, or its rounded total for
    ''' CostObjectTotal; Blank and any unlisted value give "".
    ''' </summary>
    Public Function getValue(costItem As ScenarioCostItem, currency_symbol As String) As String
        Select Case Value
            Case TableField.Blast
                Return costItem.BlastId
            Case TableField.CostObjectTotal
                ' The total passes through the base class's rounding provider before it becomes
                ' text, so the grid's rounding settings apply to exported costs.
                Dim cost As String = _roundingProvider.Round(costItem.TotalCostOfItem).ToString("")
                ' When _unitPostfix is Values the text goes through String.Format with cost and
                ' currency_symbol as arguments; otherwise the rounded cost string is returned as
                ' is.
                Return If(_unitPostfix = PostfixOptions.Values, String.Format("", cost, currency_symbol), cost)
            Case TableField.Ringset
                Return costItem.RingSetId
            Case TableField.Slot
                Return costItem.SlotId
            Case TableField.Scenario
                Return costItem.ScenarioId
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Shared lookup from a field to its localized label; Blank, like any value without a case,
    ''' returns "".
    ''' </summary>
    Public Shared Function GetScenarioCostItemFromEnum(val As TableField) As String
        Select Case val
            Case TableField.Scenario
                Return My.Resources.UI_Strings.str_Scenario
            Case TableField.Ringset
                Return My.Resources.UI_Strings.str_Ringset
            Case TableField.Slot
                Return My.Resources.UI_Strings.str_Slot
            Case TableField.Blast
                Return My.Resources.UI_Strings.str_Blast
            Case TableField.CostObjectTotal
                Return My.Resources.UI_Strings.str_Total
            Case Else
                Return String.Empty
        End Select
    End Function

#End Region

    ''' <summary>
    ''' Joins the base class's basic, rounding (called with False), unit, sequencing and start name
    ''' groups; GetFilteredProperties hides any property whose name is absent.
    ''' </summary>
    Private Function GetAllowedProperties(column As TableField) As List(Of String)
        Dim myProperties As List(Of String) = GetBasicProperties()

        myProperties.AddRange(GetRoundingProperties(False))
        myProperties.AddRange(GetUnitProperties())
        myProperties.AddRange(GetSequencingProperties())
        myProperties.AddRange(GetStartProperties())

        Return myProperties

    End Function

#Region "ICustomTypeDescriptor"

    ''' <summary>
    ''' Filters the reflected properties down to those whose Name is in the allowed list, keeping
    ''' reflection's order.
    ''' </summary>
    Protected Function GetFilteredProperties(attributes() As Attribute) As PropertyDescriptorCollection
        Dim original As PropertyDescriptorCollection
        Dim filtered As PropertyDescriptorCollection


        ' True makes TypeDescriptor skip this class's own GetProperties, which would otherwise
        ' call this method again and recurse.
        original = TypeDescriptor.GetProperties(Me, attributes, True)
        ' The array constructor yields a writable collection, unlike the read-only
        ' PropertyDescriptorCollection.Empty.
        filtered = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})

        ' Drops the Nothing slot from the one-element array so that only allowed descriptors end
        ' up in the result.
        filtered.Clear()
        Dim allowed = GetAllowedProperties(ColumnValue)

        For Each pd As PropertyDescriptor In original
            If allowed.Contains(pd.Name) Then
                filtered.Add(pd)
            End If
        Next

        Return filtered
    End Function

    ''' <summary>
    ''' Members in this region pass True for the same reason: they fetch reflected defaults without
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

    Public Function GetConverter() As System.ComponentModel.TypeConverter Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Function GetDefaultEvent() As System.ComponentModel.EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Function GetDefaultProperty() As System.ComponentModel.PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Function GetEditor(editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents() As System.ComponentModel.EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(attributes() As Attribute) As System.ComponentModel.EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)

    End Function

    ''' <summary>
    ''' Both overloads share the filter, so hidden properties stay hidden whichever overload a grid
    ''' calls; the empty array applies no attribute filtering.
    ''' </summary>
    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(New Attribute() {})
    End Function

    Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' All descriptors describe this instance, so edits apply directly to it.
    ''' </summary>
    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

#End Region

End Class
