' Defines a column of the per-explosive table. Its field (explosive, weight or blank) decides the
' weight converter, how a cell becomes text, and which properties a property grid offers. getValue
' pulls the raw cell object from an explosive and its mass. GetFormattedValue turns such an object
' into display text, converting and formatting weights through the inherited convert and
' formatColumnValue. Changing ColumnValue stores the field in the inherited Value, swaps the
' converter and raises a change notice, and property queries are trimmed to the names
' getColumnPropertyNames keeps for the current field.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports UUBase
Imports UUBase.Common.Core

Partial Public Class PerExplosiveTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>A column as the collection editor adds it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>A column read back from the stream, as TableHeader writes it.</summary>
    Public Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub
    ''' <summary>
    ''' Holds the same name as the ColumnValue property and the literal its setter reports, so all
    ''' three must change together.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    ''' <summary>
    ''' Restricts items created in the collection editor to per-explosive columns and routes Help to
    ''' the explosive-table column topic.
    ''' </summary>
    Public Class CollectionEditor : Inherits Global.System.ComponentModel.Design.CollectionEditor
        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub
        Protected Overrides Function CreateNewItemTypes() As Type()
            Return {GetType(PerExplosiveTableHeader)}
        End Function
        Protected Overrides Sub ShowHelp()
            AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_EXPLOSIVE_TABLE_COLUMN_EDITOR_WINDOW)
        End Sub
    End Class

    ''' <summary>
    ''' Value is compared with these numbers, so altering one changes which field an existing column
    ''' maps to. Each description is a resource key displayed through the type converter.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField

        <LocalizableDescription("str_per_explosive_table_explosive")>
        Explosive = 0

        <LocalizableDescription("str_per_explosive_table_weight")>
        Weight = 3

        <LocalizableDescription("str_per_explosive_table_blank")>
        Blank = 4
    End Enum

    ''' <summary>
    ''' The column header type that this column represents.  
    ''' </summary>
    Public Property ColumnValue As TableField
        Get
            Return Me.Value
        End Get
        Set(newValue As TableField)
            ' An unchanged field exits before the converter or the notice is touched.
            If Me.Value = newValue Then Exit Property

            ' Value goes in before SetUnitConverter, which reads it, and before OnPropertyChanged,
            ' so handlers observe the updated converter.
            Me.Value = newValue

            SetUnitConverter()

            OnPropertyChanged("ColumnValue")
        End Set
    End Property

    ''' <summary>
    ''' Only Weight gets a converter, pairing kilogram with pound. Explosive, Blank and any other
    ''' value leave the column with none.
    ''' </summary>
    Private Sub SetUnitConverter()
        ' Populate the unit converter based on the requested column.
        Select Case Me.Value
            Case TableField.Weight
                Me._unitConverter = New UUBase.Common.Math.Units.WeightConverter(UUBase.Common.Math.Units.Weight.unit.Kilogram,
                        UUBase.Common.Math.Units.Weight.unit.pound)
            Case Else
                Me._unitConverter = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Handle generic formatting of displayed values; returns an error text if an improper entry is detected.
    ''' </summary>
    ''' <param name="dataSource">The object that value was determined from.  Typically provided as RingColumn during a table cell handle value change.</param>
    Public Overrides Function GetFormattedValue(value As Object, dataSource As Object, ByVal isProjectMetric As Boolean) As String
        ' Any exception thrown while converting or formatting is swallowed and ends in the error
        ' text below.
        Try
            Select Case Me.Value
                Case PerExplosiveTableHeader.TableField.Weight
                    ' The type check is exact. A boxed Double 2.5 is converted and formatted, but
                    ' a boxed Integer 2 or a string fails it, falls out of the Select and yields
                    ' the error text.
                    If TypeOf value Is Double Then
                        Dim retVal = convert(CDbl(value), isProjectMetric)
                        Return formatColumnValue(retVal, isProjectMetric)
                    End If
                Case PerExplosiveTableHeader.TableField.Blank
                    Return String.Empty
                ' Explosive cells accept only strings, returned unconverted. Any other object, or
                ' a field outside the enum, reaches the error text.
                Case PerExplosiveTableHeader.TableField.Explosive
                    If TypeOf (value) Is String Then
                        Return CStr(value)
                    End If
            End Select
        Catch ex As Exception

        End Try
        ' Reached on a type mismatch, an unknown field or a caught exception.
        Return My.Resources.UI_Strings.str_Err
    End Function

    Public Overrides Function ToString() As String
        ' Both branches give the explosive-data label, so any column without header text shows it,
        ' whatever its field.
        If String.IsNullOrEmpty(Me._headerText) AndAlso Me.Value = TableField.Blank Then
            Return My.Resources.UI_Strings.str_Explosive_Data
        ElseIf Me._headerText Is Nothing OrElse (Me._headerText = String.Empty) Then
            Return My.Resources.UI_Strings.str_Explosive_Data
        End If
        Return Me._headerText
    End Function

    ''' <summary>
    ''' Returns raw objects for GetFormattedValue: the explosive's ID, the mass as a Double that
    ''' passes the Weight type check, or an empty string. The explosive is read only for Explosive
    ''' columns, and an undefined field gives Nothing.
    ''' </summary>
    Public Function getValue(explosive As Explosive, mass As Double) As Object
        Select Case Me.Value
            Case TableField.Explosive : Return explosive.ID
            Case TableField.Weight : Return mass
            Case TableField.Blank : Return String.Empty
            Case Else : Return Nothing
        End Select
    End Function


    Private Function getColumnPropertyNames(ByVal field As TableField) As List(Of String)
        Dim KeepPropertyList = GetBasicProperties()
        Select Case field
            ' All three defined fields keep the same groups on top of the basic ones. A Value
            ' outside the enum is left with the basic list alone.
            Case TableField.Explosive, TableField.Weight, TableField.Blank
                keepPropertyList.AddRange(GetRoundingProperties(False))
                keepPropertyList.AddRange(GetUnitProperties())
                KeepPropertyList.AddRange(GetStartProperties())
                keepPropertyList.AddRange(GetSequencingProperties())
        End Select

        Return KeepPropertyList
    End Function
    Protected Function GetFilteredProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection
        Dim originalPropertyDescriptors As PropertyDescriptorCollection
        ' True bypasses this type's own descriptor, so the query reaches reflection instead of
        ' looping back into GetProperties.
        originalPropertyDescriptors = TypeDescriptor.GetProperties(Me, attributes, True)
        ' A one-element array followed by RemoveAt gives an empty collection that still allows
        ' Add, unlike the shared read-only empty collection.
        Dim filteredPropertyDescriptor = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        filteredPropertyDescriptor.RemoveAt(0)
        Dim propertyDisplayNames = getColumnPropertyNames(ColumnValue)
        For Each propertyDescriptor As PropertyDescriptor In originalPropertyDescriptors
            ' Matching is on the descriptor Name, so the kept list must hold property names rather
            ' than display names.
            If propertyDisplayNames.Contains(propertyDescriptor.Name) Then filteredPropertyDescriptor.Add(propertyDescriptor)
        Next
        Return filteredPropertyDescriptor
    End Function
    ''' <summary>
    ''' Each non-property member hands off to TypeDescriptor with True, giving the default reflected
    ''' answer.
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

    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' Without attributes the reflected list is unrestricted, and only the field-based name
        ' filter trims it.
        Return GetFilteredProperties(New Attribute() {})
    End Function
    Public Function GetProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        ' Returning this instance makes the grid get and set every property on the column itself.
        Return Me
    End Function

End Class
