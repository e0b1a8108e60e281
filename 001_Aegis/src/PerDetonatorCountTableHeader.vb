' Describes one column of a per-detonator count table. The chosen TableField, stored as an integer
' in the base class's Value, decides three things: what getValue takes from a detonator and its
' count, how GetFormattedValue renders that value, and what getTotal puts in the total row. The
' class is its own ICustomTypeDescriptor, so a property grid sees only the property names that
' GetAllowedProperties returns. The nested CollectionEditor lets a design-time collection editor
' create new items of this header type.
Imports System.ComponentModel
Imports UUBase.Common.Core
Imports UUBase.Common

Public Class PerDetonatorCountTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        <LocalizableDescription("str_Detonator")>
        <TableFieldType("Text")> Detonator
        <TableFieldType("Numeric")> <LocalizableDescription("str_Count")> Count
        <TableFieldType("None")> <LocalizableDescription("str_Blank")> Blank
    End Enum

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

#Region " Column Value Property "
    <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    <LocalizableDisplayName("str_Column_Value")>
    Public Property ColumnValue As TableField
        Get
            ' Value is the inherited integer, so the enum is read back by casting it.
            Return CType(Value, TableField)
        End Get
        Set(value As TableField)
            ' Setting the same field again does nothing, so no change notification is raised and
            ' UnitPostfix keeps its current setting.
            If Me.Value <> CInt(value) Then
                Me.Value = CInt(value)
                ' Any switch to another column resets the postfix to the header option before
                ' listeners are notified.
                Me.UnitPostfix = PostfixOptions.Header
                setUnitConverter()
                OnPropertyChanged("ColumnValue")
            End If
        End Set
    End Property

    Private Sub setUnitConverter()
        Dim t As TableField = Value
    End Sub
#End Region

    Public Overrides Function ToString() As String
        If String.IsNullOrEmpty(_headerText) Then
            ' A Blank column with no header text gets a run of spaces instead of the table title.
            Select Case Value
                Case TableField.Blank
                    Return "                    "
            End Select
        End If

        ' Every other column without its own text falls back to the localized table title.
        If _headerText Is Nothing OrElse _headerText = String.Empty Then
            Return (My.Resources.UI_Strings.str_Detonator_Count_Table)
        Else
            Return _headerText
        End If
    End Function

#Region " Get Value / Formatted Value "
    ''' <summary>
    ''' Detonator returns the detonator's Name, Count returns the passed count unchanged (a count of
    ''' 7 gives 7), and Blank falls through to Nothing.
    ''' </summary>
    Public Function getValue(detonator As Detonator, detonatorCount As Integer) As Object
        Select Case Value
            Case TableField.Detonator
                Return detonator.Name
            Case TableField.Count
                Return detonatorCount
            Case Else
        End Select

        Return Nothing
    End Function

    ''' <summary>
    ''' The raw cell value is passed through unchanged, so sorting works on whatever getValue
    ''' produced.
    ''' </summary>
    Public Overrides Function GetValueForSorting(value As Object, dataSource As Object, isProjectMetric As Boolean) As Object
        Return value
    End Function

    ''' <summary>
    ''' Filtering also uses the raw value unchanged.
    ''' </summary>
    Public Overrides Function GetValueForFiltering(value As Object, dataSource As Object, isProjectMetric As Boolean) As Object
        Return value
    End Function

    Public Overrides Function GetFormattedValue(value As Object, dataSource As Object, isProjectMetric As Boolean) As String
        Try
            ' A missing value renders as an empty string before the column type is checked.
            If value Is Nothing Then
                Return String.Empty
            Else

                ' Text and numeric columns use the value's own ToString. Blank always renders
                ' empty, even when a value is present.
                Select Case Me.Value
                    Case TableField.Detonator, TableField.Count
                        Return value.ToString
                    Case Else
                        Return string.empty
                End Select
            End If
        Catch ex As Exception
            ' Any exception raised while formatting shows the localized error text instead of
            ' propagating.
            Return My.Resources.UI_Strings.str_Err
        End Try
    End Function

    ''' <summary>
    ''' Builds the total row. The Detonator column shows the localized total label, the Count column
    ''' shows the count passed in (12 gives "12"), and Blank stays empty.
    ''' </summary>
    Public Function getTotal(count As Integer) As String
        Select Case Me.Value
            Case TableField.Detonator
                Return My.Resources.UI_Strings.str_Total
            Case TableField.Count
                Return count.ToString
            Case Else
                Return String.Empty
        End Select
    End Function
#End Region

#Region " Get Allowed Properties per Column "
    ''' <summary>
    ''' The column argument is not consulted, so every field gets the same base property list.
    ''' </summary>
    Public Function GetAllowedProperties(column As TableField) As List(Of String)
        Return GetBasicProperties()
    End Function
#End Region

#Region " Custom Type Descriptor "
    Protected Function GetFilteredProperties(attributes As Attribute()) As PropertyDescriptorCollection

        Dim allProperties As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Me, attributes, True)

        ' Creating the collection from a one-slot array and then removing that slot leaves an
        ' empty collection that still accepts Add.
        Dim propertiesToBeDisplayed As PropertyDescriptorCollection = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        propertiesToBeDisplayed.RemoveAt(0)

        ' The property list depends on the current column, so the grid is filtered again on each
        ' request.
        Dim allowedProperties As List(Of String) = GetAllowedProperties(Me.ColumnValue)

        ' Descriptors keep the order given by TypeDescriptor. Names not in the allowed list are
        ' dropped.
        For Each property_descriptor As PropertyDescriptor In allProperties
            If allowedProperties.Contains(property_descriptor.Name) Then
                propertiesToBeDisplayed.Add(property_descriptor)
            End If
        Next
        Return propertiesToBeDisplayed
    End Function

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
        ' Both GetProperties overloads go through the same filter. This one passes an empty
        ' attribute array.
        Return GetFilteredProperties(New Attribute() {})
    End Function

    Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        ' Each descriptor is resolved against this header instance.
        Return Me
    End Function
#End Region

    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(ByVal type As System.Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            ' The editor offers only this header type when adding items.
            Return New Type() {GetType(PerDetonatorCountTableHeader)}
        End Function

        ''' <summary>
        ''' Overridden with an empty body, so the editor's help request does nothing.
        ''' </summary>
        Protected Overrides Sub ShowHelp()
        End Sub
    End Class
End Class
