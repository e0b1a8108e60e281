' Defines a column of the per-diameter table. Its field choice (diameter, length or blank) decides
' the unit converter, the cell and total text, and which properties a property grid shows. Setting
' ColumnValue stores the field in the inherited Value, rebuilds the converter and raises a change
' notice. getValue and getTotal then read Value to pick their input and pass it through the
' inherited convert and formatColumnValue. The ICustomTypeDescriptor members use the default
' TypeDescriptor lookup, except for properties, which GetFilteredProperties trims to the names
' getColumnPropertyNames lists for the current field.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports UUBase
Imports UUBase.Common.Core
Partial Public Class PerDiameterTableHeader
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
    ''' Matches the property name and the literal passed to OnPropertyChanged in the ColumnValue
    ''' setter, so renaming the property means updating both.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    ''' <summary>
    ''' Lets a collection editor add only this column type, and its Help button opens the
    ''' diameter-table column topic.
    ''' </summary>
    Public Class CollectionEditor : Inherits Global.System.ComponentModel.Design.CollectionEditor
        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub
        Protected Overrides Function CreateNewItemTypes() As Type()
            Return {GetType(PerDiameterTableHeader)}
        End Function
        Protected Overrides Sub ShowHelp()
            AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_DIAMETER_TABLE_COLUMN_EDITOR_WINDOW)
        End Sub
    End Class

    ''' <summary>
    ''' The inherited Value is compared with these numbers, not the names, so renumbering a member
    ''' changes which field an existing column resolves to. Each description is a resource key shown
    ''' through the type converter.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField

        <LocalizableDescription("str_Diameter1")>
        Diameter = 0

        <LocalizableDescription("str_Length")>
        Length = 3

        <LocalizableDescription("str_Blank")>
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
            ' Skips the converter rebuild and the change notice when the field is unchanged, so
            ' reassigning the same field raises nothing.
            If Me.Value = newValue Then Exit Property

            ' Value must be stored first because SetUnitConverter reads it. The notice comes last
            ' so listeners see the new converter.
            Me.Value = newValue

            SetUnitConverter()

            OnPropertyChanged("ColumnValue")
        End Set
    End Property

    ''' <summary>
    ''' Diameter pairs millimetre with inch, and Length pairs metre with foot. Blank and any other
    ''' value clear the converter, so such columns carry none.
    ''' </summary>
    Private Sub SetUnitConverter()
        ' Populate the unit converter based on the requested column.
        Select Case Me.Value
            Case TableField.Diameter
                Me._unitConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Millimeter, UUBase.Common.Math.Units.Length.Unit.Inch)
            Case TableField.Length
                Me._unitConverter = New UUBase.Common.Math.Units.LengthConverter(UUBase.Common.Math.Units.Length.Unit.Meter, UUBase.Common.Math.Units.Length.Unit.Foot)
            Case Else
                Me._unitConverter = Nothing
        End Select
    End Sub

    Public Overrides Function ToString() As String
        ' With no header text, Blank columns show the blank label and every other field shows the
        ' diameter-data label. For example, a Length column with empty text shows the
        ' diameter-data label, while one with text "L" shows "L".
        If String.IsNullOrEmpty(Me._headerText) AndAlso Me.Value = TableField.Blank Then
            Return My.Resources.UI_Strings.str_Per_Diameter_Table_blank
        ElseIf Me._headerText Is Nothing OrElse (Me._headerText = String.Empty) Then
            Return My.Resources.UI_Strings.str_Diameter_Data
        End If
        Return Me._headerText
    End Function


    ''' <summary>
    ''' Picks the argument that matches the field and runs it through convert and formatColumnValue.
    ''' Blank or an unknown field returns an empty string without converting. For a Length column
    ''' called with diameter 0.1 and length 12.5, only 12.5 is converted and formatted.
    ''' </summary>
    Public Function getValue(ByVal diameter As Double, ByVal length As Double, projectIsBaseUnits As Boolean) As String
        Dim retval As Double = Double.NaN
        Select Case Me.Value
            Case TableField.Diameter
                retval = convert(diameter, projectIsBaseUnits)
            Case TableField.Length
                retval = convert(length, projectIsBaseUnits)
            Case Else
                Return String.Empty
        End Select

        Return formatColumnValue(retval, projectIsBaseUnits)
    End Function

    ''' <summary>
    ''' Only Length columns have a total: the length drilled for the ring, from
    ''' RingEntityCalculations, converted and formatted like a cell. Diameter and Blank give an
    ''' empty string.
    ''' </summary>
    Public Function getTotal(ring As RingEntity, projectIsBaseUnits As Boolean) As String
        Dim retval As Double = Double.NaN
        Select Case Me.Value
            Case TableField.Length
                retval = convert(RingEntityCalculations.CalculateLengthDrilled(ring), projectIsBaseUnits)
            Case Else
                Return String.Empty
        End Select

        Return formatColumnValue(retval, projectIsBaseUnits)
    End Function

    ''' <summary>
    ''' Every defined field gets the basic list plus the rounding, unit, start and sequencing
    ''' groups. A Value outside the enum falls through and keeps only the basic properties.
    ''' </summary>
    Private Function getColumnPropertyNames(ByVal field As TableField) As List(Of String)
        Dim KeepPropertyList = GetBasicProperties()
        Select Case field
            Case TableField.Diameter, TableField.Length, TableField.Blank
                KeepPropertyList.AddRange(GetRoundingProperties(False))
                KeepPropertyList.AddRange(GetUnitProperties())
                KeepPropertyList.AddRange(GetStartProperties())
                KeepPropertyList.AddRange(GetSequencingProperties())
        End Select

        Return KeepPropertyList
    End Function
    Protected Function GetFilteredProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection
        Dim originalPropertyDescriptors As PropertyDescriptorCollection
        ' Passing True skips this class's ICustomTypeDescriptor, so the lookup uses reflection
        ' instead of calling back into GetProperties endlessly.
        originalPropertyDescriptors = TypeDescriptor.GetProperties(Me, attributes, True)
        ' Building from a one-slot array and then emptying it yields an empty collection that
        ' accepts Add, unlike the read-only empty instance.
        Dim filteredPropertyDescriptor = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        filteredPropertyDescriptor.RemoveAt(0)
        Dim propertyDisplayNames = getColumnPropertyNames(ColumnValue)
        For Each propertyDescriptor As PropertyDescriptor In originalPropertyDescriptors
            ' Compares the descriptor Name, not its display name, against the kept list, so the
            ' list must hold property names.
            If propertyDisplayNames.Contains(propertyDescriptor.Name) Then filteredPropertyDescriptor.Add(propertyDescriptor)
        Next
        Return filteredPropertyDescriptor
    End Function
    ''' <summary>
    ''' These members forward to TypeDescriptor with True for the same reason, so only the property
    ''' lists differ from the default description.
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
        ' Both overloads filter. With no attributes, the default lookup is unrestricted before the
        ' name filter applies.
        Return GetFilteredProperties(New Attribute() {})
    End Function
    Public Function GetProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        ' The grid reads and writes every property on this instance.
        Return Me
    End Function
End Class
