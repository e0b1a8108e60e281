' Describes one column of the per-blast primer export table: the chosen TableField decides what a
' primer row's cell, the totals row and the header show. Setting ColumnValue stores the field in
' the inherited Value, resets the unit postfix and raises a change notification. The class
' implements ICustomTypeDescriptor itself, so a property grid sees only the property names that
' GetAllowedProperties returns. The nested CollectionEditor lets a designer list editor create new
' items of this header type only.
Imports System.ComponentModel
Imports System.IO
Imports Aegis.Queries

Public Class PerBlastPrimerTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor


    ''' <summary>
    ''' Designer editor for lists of these headers; CreateNewItemTypes limits newly added items to
    ''' PerBlastPrimerTableHeader.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor
        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            Return {GetType(PerBlastPrimerTableHeader)}
        End Function

        ''' <summary>
        ''' The override has an empty body, so a help request from the editor does nothing.
        ''' </summary>
        Protected Overrides Sub ShowHelp()

        End Sub
    End Class

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Hands the stream to the TableHeader constructor; this class reads nothing further from it.
    ''' </summary>
    Public Sub New(ByVal inputStream As Stream)
        MyBase.New(inputStream)


    End Sub

    ''' <summary>
    ''' Keep this equal to the property's name, since it is the name listeners match when
    ''' ColumnValue changes.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    <LocalizableDescription("str_Select_the_type_of_data_that_the_column"), LocalizableDisplayName("str_Column_Value")>
    Public Property ColumnValue As TableField
        Get
            Return Value
        End Get
        Set(value As TableField)
            ' Returning early on an unchanged value keeps UnitPostfix as it was and avoids a
            ' redundant change notification.
            If Me.Value = value Then Return
            Me.Value = value
            Me.UnitPostfix = PostfixOptions.Header
            setUnitConverter()
            ' Listeners are notified under the name "ColumnValue".
            OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    Private Sub setUnitConverter()
        Select Case Value

            Case Else

        End Select
    End Sub

    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        <LocalizableDescription("str_blast_primer_table_primername")>
        PrimerName

        <LocalizableDescription("str_blast_detonator_table_count")>
        Count

        <LocalizableDescription("str_blast_detonator_table_blank")>
        Blank
    End Enum

#Region "ToString Override"

    'Use the user-defined field header text (if any) rather than the column value (which is translated).
    Public Overrides Function ToString() As String

        ' Trace: _headerText Nothing with Value Blank gives ""; _headerText "" with Value Count
        ' falls through to the localized primer-data label; _headerText "Qty" returns "Qty"
        ' whatever the field.
        If String.IsNullOrEmpty(_headerText) Then
            If Me.Value = TableField.Blank Then
                Return ""
            End If
        End If

        If _headerText Is Nothing OrElse _headerText = String.Empty Then
            Return My.Resources.UI_Strings.str_Primer_Data
        Else
            Return _headerText
        End If
    End Function

#End Region

#Region "Export"


    ''' <summary>
    ''' Cell text for one primer row: the primer's Name for PrimerName, the caller's count as a
    ''' string for Count, and "" for Blank or any other value.
    ''' </summary>
    Public Function getValue(cur_primer As UUBase.Common.Core.Primer, count As Integer) As String
        Select Case Me.Value
            Case PerBlastPrimerTableHeader.TableField.PrimerName
                Return cur_primer.Name
            Case PerBlastPrimerTableHeader.TableField.Count
                Return count.ToString
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Totals-row text: the localized total label goes in the PrimerName column and the count
    ''' passed in goes in the Count column, so count 12 yields "12" there; other columns stay empty.
    ''' </summary>
    Public Function getTotal(count As Integer) As String
        Select Case Value
            Case PerBlastPrimerTableHeader.TableField.PrimerName
                Return My.Resources.UI_Strings.str_Total
            Case PerBlastPrimerTableHeader.TableField.Count
                Return count.ToString
            Case Else
                Return String.Empty
        End Select
    End Function

#End Region

    ''' <summary>
    ''' Concatenates the base class's basic, rounding (called with False), unit, sequencing and
    ''' start name groups; a property whose name is not in this list is hidden by
    ''' GetFilteredProperties.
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
    ''' Keeps only the reflected properties whose Name appears in the allowed list, in the order
    ''' reflection returns them.
    ''' </summary>
    Protected Function GetFilteredProperties(attributes() As Attribute) As PropertyDescriptorCollection
        Dim original As PropertyDescriptorCollection
        Dim filtered As PropertyDescriptorCollection


        ' Passing True bypasses this class's own descriptor; without it TypeDescriptor would call
        ' back into GetProperties and recurse without end.
        original = TypeDescriptor.GetProperties(Me, attributes, True)
        ' Building from a one-slot array gives a writable collection, unlike the read-only
        ' PropertyDescriptorCollection.Empty; removing the Nothing slot then leaves it empty
        ' before filtering.
        filtered = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        filtered.RemoveAt(0)

        Dim allowed = GetAllowedProperties(ColumnValue)

        For Each pd As PropertyDescriptor In original
            If allowed.Contains(pd.Name) Then
                filtered.Add(pd)
            End If
        Next

        Return filtered
    End Function

    ''' <summary>
    ''' Each member in this region passes True to TypeDescriptor for the same reason as
    ''' GetFilteredProperties: defaults come from reflection rather than re-entering this
    ''' descriptor.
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
    ''' Both overloads go through the filter, so the grid never lists a hidden property; the empty
    ''' attribute array applies no attribute filtering.
    ''' </summary>
    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(New Attribute() {})
    End Function

    Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Every descriptor belongs to this instance, so a grid reads and writes values directly on it.
    ''' </summary>
    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

#End Region

End Class
