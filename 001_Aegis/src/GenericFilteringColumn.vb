' Holds one column filter for a property grid: a column value of type TableField, which is treated
' as an enum, plus primary and secondary operation and value settings for text, number and boolean
' filtering, and an And/Or choice between them. FilterType reads a TableFieldTypeAttribute from
' the selected column's enum member. The ICustomTypeDescriptor methods use FilterType so that a
' grid shows only the properties that fit that column type. Each setter raises PropertyChanged
' with its PI_ name, and GetFilteredProperties matches on the same name. Write and Read keep a
' versioned binary layout, and Read must consume fields in exactly the order Write emits them.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase
<LocalizableDescription("str_Filtering_Column")> _
Public Class GenericFilteringColumn(Of TableField)
    Implements INotifyPropertyChanged, ICustomTypeDescriptor


    ''' <summary>
    ''' The setters pass their PI_ names here, so listeners receive the same strings that
    ''' GetFilteredProperties uses to pick descriptors.
    ''' </summary>
    Public Sub OnPropertyChanged(ByVal str As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(str))
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Leaves every field at its default. Each operation is the enum's zero member, so Contains,
    ''' Equals and None. The nullable values are empty and the strings are Nothing.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>A filter read back from a stream written by Write.</summary>
    Public Sub New(ByVal inputStream As Stream)
        ' Read assigns only what the stored version contains, so any field from a newer layout
        ' section keeps its default.
        Read(inputStream)
    End Sub


    ''' <summary>
    ''' Write stores these enum members by their Int32 value and Read casts them back. Reordering or
    ''' inserting members therefore changes the meaning of filters that are already saved.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))> _
    Public Enum SecondaryFilterApplication
        <LocalizableDescription("str_None1")> None
        <LocalizableDescription("str_And")> booleanAnd
        <LocalizableDescription("str_Or")> booleanOr
    End Enum

    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))> _
    Public Enum TextFilterOperations
        <LocalizableDescription("str_Contains")> Contains
        <LocalizableDescription("str_DoesNotContain")> DoesNotContain
        <LocalizableDescription("str_Equals")> Equals
        <LocalizableDescription("str_DoesNotEqual")> DoesNotEqual
    End Enum

    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))> _
    Public Enum NumberFilterOperations
        <LocalizableDescription("str_Equals")> Equals
        <LocalizableDescription("str_DoesNotEqual")> DoesNotEqual
        <LocalizableDescription("str_LessThan")> LessThan
        <LocalizableDescription("str_LessThanOrEqualTo")> LessThanOrEqualTo
        <LocalizableDescription("str_GreaterThan")> GreaterThan
        <LocalizableDescription("str_GreaterThanOrEqualTo")> GreaterThanOrEqualTo
    End Enum

    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))> _
    Public Enum BooleanFilterOperations
        <LocalizableDescription("str_Equals")> Equals
        <LocalizableDescription("str_DoesNotEqual")> DoesNotEquals
    End Enum

    ''' <summary>
    ''' Looks up the public field of Column's runtime type that carries Column's name, and returns
    ''' the ValueType of its first TableFieldTypeAttribute. Example: if Column is a member Price
    ''' that carries a Numeric attribute, GetField("Price") succeeds and Numeric is returned. A
    ''' value with no named member makes ToString give a number, so GetField finds nothing and the
    ''' result is None; a member without the attribute also gives None.
    ''' </summary>
    Public ReadOnly Property FilterType() As TableFieldTypeAttribute.TableFieldType
        Get
            Dim filteredSectionIndex As Type
            Dim info As FieldInfo
            Dim attributes As TableFieldTypeAttribute()

            filteredSectionIndex = Column.GetType()
            info = filteredSectionIndex.GetField(Column.ToString())
            If info Is Nothing Then
                Return TableFieldTypeAttribute.TableFieldType.None
            End If

            ' Inherit is False, so only attributes placed directly on the member count.
            attributes = CType(info.GetCustomAttributes(GetType(TableFieldTypeAttribute), False), TableFieldTypeAttribute())
            If attributes Is Nothing OrElse attributes.Count = 0 Then
                Return TableFieldTypeAttribute.TableFieldType.None
            End If

            Return attributes(0).ValueType
        End Get
    End Property

    Private _coltoFilter As TableField

    <LocalizableDisplayName("str_Column")> _
    <LocalizableDescription("str_Filter_Column_Description")> _
    <UUBase.LocalizableCategory("str_Options")> _
       Public Overridable Property Column() As TableField
        Get
            Return _coltoFilter
        End Get
        Set(ByVal coltoFilter As TableField)
            _coltoFilter = coltoFilter
            OnPropertyChanged(PI_COLUMN)
        End Set
    End Property
    ''' <summary>
    ''' This is an instance field, unlike the other PI_ names, but it plays the same part: it is the
    ''' name sent with PropertyChanged and matched in GetFilteredProperties.
    ''' </summary>
    Public PI_COLUMN As String = "Column"

    Private _secFilap As SecondaryFilterApplication

    <LocalizableDisplayName("str_Secondary")> _
    <LocalizableDescription("str_Secondary_Filter_Description")> _
  <UUBase.LocalizableCategory("str_Options")> _
    Public Overridable Property Secondary() As SecondaryFilterApplication
        Get
            Return _secFilap
        End Get
        Set(ByVal value As SecondaryFilterApplication)
            ' This is the only setter that compares before storing, so assigning the current value
            ' raises no event.
            If _secFilap <> value Then
                _secFilap = value
                OnPropertyChanged(PI_SECONDARY)
            End If
        End Set
    End Property
    Public Const PI_SECONDARY As String = "Secondary"

    Private _filterTextValue As String

    <LocalizableDisplayName("str_Primary_Value")> _
    <LocalizableDescription("str_Filter_Value_Description")> _
 <UUBase.LocalizableCategory("str_Options")> _
    Public Overridable Property PrimaryTextValue() As String
        Get
            Return _filterTextValue
        End Get
        Set(ByVal filterstringValue As String)
            _filterTextValue = filterstringValue
            OnPropertyChanged(PI_PRIMARY_TEXT_VALUE)
        End Set
    End Property
    Public Const PI_PRIMARY_TEXT_VALUE As String = "PrimaryTextValue"

    ''' <summary>
    ''' Nothing means no number has been entered. Write records that case as a False presence flag
    ''' with no value after it.
    ''' </summary>
    Private _filterNumberValue As Double?

    <LocalizableDisplayName("str_Primary_Value")> _
    <LocalizableDescription("str_Filter_Value_Description")> _
   <UUBase.LocalizableCategory("str_Options")> _
    Public Overridable Property PrimaryNumberValue() As Double?
        Get
            Return _filterNumberValue
        End Get
        Set(ByVal filterDoubleValue As Double?)
            _filterNumberValue = filterDoubleValue
            OnPropertyChanged(PI_PRIMARY_NUMBER_VALUE)
        End Set
    End Property
    Public Const PI_PRIMARY_NUMBER_VALUE As String = "PrimaryNumberValue"

    ''' <summary>
    ''' As with the number value, Nothing is written as a False flag and no payload.
    ''' </summary>
    Private _filterBooleanValue As Boolean?

    <LocalizableDisplayName("str_Primary_Value")> _
    <LocalizableDescription("str_Filter_Value_Description")> _
   <UUBase.LocalizableCategory("str_Options")> _
    Public Overridable Property PrimaryBooleanValue() As Boolean?
        Get
            Return _filterBooleanValue
        End Get
        Set(ByVal filterBooleanValue As Boolean?)
            _filterBooleanValue = filterBooleanValue
            OnPropertyChanged(PI_PRIMARY_BOOLEAN_VALUE)
        End Set
    End Property
    Public Const PI_PRIMARY_BOOLEAN_VALUE As String = "PrimaryBooleanValue"

    Private _filterTextoperation As TextFilterOperations

    <LocalizableDisplayName("str_Primary_Filter")> _
 <LocalizableDescription("str_Filter_Operation_Description")> _
  <UUBase.LocalizableCategory("str_Options")> _
    Public Overridable Property PrimaryTextFilterOperation() As TextFilterOperations
        Get
            Return _filterTextoperation
        End Get
        Set(ByVal filterTextoperation As TextFilterOperations)
            _filterTextoperation = filterTextoperation
            OnPropertyChanged(PI_PRIMARY_TEXT_FILTER)
        End Set
    End Property
    Public Const PI_PRIMARY_TEXT_FILTER As String = "PrimaryTextFilterOperation"

    Private _filterNumberOperation As NumberFilterOperations

    <LocalizableDisplayName("str_Primary_Filter")> _
<LocalizableDescription("str_Filter_Operation_Description")> _
 <UUBase.LocalizableCategory("str_Options")> _
    Public Overridable Property PrimaryNumberFilterOperation() As NumberFilterOperations
        Get
            Return _filterNumberOperation
        End Get
        Set(ByVal filterNumberOperation As NumberFilterOperations)
            _filterNumberOperation = filterNumberOperation
            OnPropertyChanged(PI_PRIMARY_NUMBER_FILTER)
        End Set
    End Property
    Public Const PI_PRIMARY_NUMBER_FILTER As String = "PrimaryNumberFilterOperation"

    Private _filterBooleanOperation As BooleanFilterOperations

    <LocalizableDisplayName("str_Primary_Filter")> _
    <LocalizableDescription("str_Filter_Operation_Description")> _
   <UUBase.LocalizableCategory("str_Options")> _
    Public Overridable Property PrimaryBooleanFilterOperation() As BooleanFilterOperations
        Get
            Return _filterBooleanOperation
        End Get
        Set(ByVal filterBooleanOperation As BooleanFilterOperations)
            _filterBooleanOperation = filterBooleanOperation
            OnPropertyChanged(PI_PRIMARY_BOOLEAN_FILTER)
        End Set
    End Property
    Public Const PI_PRIMARY_BOOLEAN_FILTER As String = "PrimaryBooleanFilterOperation"

    ''' <summary>
    ''' There is no secondary boolean operation or value, and the Bool branch of
    ''' GetFilteredProperties offers no Secondary choice.
    ''' </summary>
    Private _filterTextSecValue As String

    <LocalizableDisplayName("str_Secondary_Value")> _
     <LocalizableDescription("str_Filter_Value_Description")> _
<UUBase.LocalizableCategory("str_Options")> _
    Public Overridable Property SecondaryTextValue() As String
        Get
            Return _filterTextSecValue
        End Get
        Set(ByVal filterSecTextValue As String)
            _filterTextSecValue = filterSecTextValue
            OnPropertyChanged(PI_SECONDARY_TEXT_VALUE)
        End Set
    End Property
    Public Const PI_SECONDARY_TEXT_VALUE As String = "SecondaryTextValue"

    Private _filterNumberSecValue As Double?

    <LocalizableDisplayName("str_Secondary_Value")> _
 <LocalizableDescription("str_Filter_Value_Description")> _
  <UUBase.LocalizableCategory("str_Options")> _
    Public Overridable Property SecondaryNumberValue() As Double?
        Get
            Return _filterNumberSecValue
        End Get
        Set(ByVal filterSecNumberValue As Double?)
            _filterNumberSecValue = filterSecNumberValue
            OnPropertyChanged(PI_SECONDARY_NUMBER_VALUE)
        End Set
    End Property
    Public Const PI_SECONDARY_NUMBER_VALUE As String = "SecondaryNumberValue"

    Private _filterTextOperationSec As TextFilterOperations

    <LocalizableDisplayName("str_Secondary_Filter")> _
    <LocalizableDescription("str_Filter_Operation_Description")> _
   <UUBase.LocalizableCategory("str_Options")> _
    Public Overridable Property SecondaryTextFilterOperation() As TextFilterOperations
        Get
            Return _filterTextOperationSec
        End Get
        Set(ByVal filterTextOperationSec As TextFilterOperations)
            _filterTextOperationSec = filterTextOperationSec
            OnPropertyChanged(PI_SECONDARY_TEXT_FILTER)
        End Set
    End Property
    Public Const PI_SECONDARY_TEXT_FILTER As String = "SecondaryTextFilterOperation"

    Private _filterNumberOperationSec As NumberFilterOperations

    <LocalizableDisplayName("str_Secondary_Filter")> _
    <LocalizableDescription("str_Filter_Operation_Description")> _
   <UUBase.LocalizableCategory("str_Options")> _
    Public Overridable Property SecondaryNumberFilterOperation() As NumberFilterOperations
        Get
            Return _filterNumberOperationSec
        End Get
        Set(ByVal filterNumberOperationSec As NumberFilterOperations)
            _filterNumberOperationSec = filterNumberOperationSec
            OnPropertyChanged(PI_SECONDARY_NUMBER_FILTER)
        End Set
    End Property
    Public Const PI_SECONDARY_NUMBER_FILTER As String = "SecondaryNumberFilterOperation"

    ''' <summary>
    ''' Designer editor for collections of these filters. The override offers exactly one item type,
    ''' this closed generic class, so adding an item creates a filter over the same TableField.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor
        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type() {GetType(GenericFilteringColumn(Of TableField))}
        End Function
    End Class

    ''' <summary>
    ''' Produces the label for the column: its localizable description when the value is an Enum,
    ''' otherwise the member name. Any failure becomes an empty string.
    ''' </summary>
    Public Overloads Overrides Function ToString() As String
        ' Is True only when TableField is a reference type holding Nothing; a value-type column
        ' never matches.
        If (_coltoFilter Is Nothing) Then
            Return ""
        End If

        Try
            ' GetName returns Nothing for a value with no named member. Parse then throws, and the
            ' catch turns that into the empty string returned below.
            Dim name As String = [Enum].GetName(GetType(TableField), _coltoFilter)
            Dim enumObject As Object = [Enum].Parse(GetType(TableField), name)
            If TypeOf _coltoFilter Is [Enum] Then
                Return LocalizableDescriptionAttribute.GetEnumDescription(CType(enumObject, [Enum]), 0)
            Else
                Return name
            End If
        Catch e As System.Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Version 1 of the layout holds the column and the primary settings; version 2 appends the
    ''' secondary settings.
    ''' </summary>
    Const FilterVersion As Integer = 2

    ''' <summary>
    ''' Reads from the current stream position in Write's exact order. For version 2 that order is:
    ''' Int32 version, Int32 column, three Int32 primary operations, then for text, number and
    ''' boolean a Boolean presence flag followed by the value only when the flag is True. Then come
    ''' Int32 secondary application, two Int32 secondary operations, and the flagged secondary text
    ''' and number.
    ''' </summary>
    Public Sub Read(ByVal inputStream As Stream)
        ' The reader is not disposed, so the caller's stream stays open for data that follows this
        ' filter.
        Dim w As BinaryReader = New BinaryReader(inputStream)
        Dim version As Integer = w.ReadInt32
        VersionHelpers.CheckVersion(FilterVersion, version, Me.GetType().Name())
        If version >= 1 Then
            ' An integer with no matching member makes GetName return Nothing and Parse throw. The
            ' empty catch leaves Column unchanged and reading continues, so the stream position
            ' still lines up with the next field.
            Dim tableFieldName As String = [Enum].GetName(GetType(TableField), w.ReadInt32())
            Try
                Dim tableFieldObject As Object = [Enum].Parse(GetType(TableField), tableFieldName, True)
                ' Assigning through the property raises PropertyChanged for Column. The fields
                ' below are set directly and raise nothing.
                Column = CType(tableFieldObject, TableField)
            Catch e As System.Exception
            End Try
            ' The casts do not check range, so a stored number outside the enum becomes a value
            ' with no named member.
            _filterTextoperation = CType(w.ReadInt32(), GenericFilteringColumn(Of TableField).TextFilterOperations)
            _filterNumberOperation = CType(w.ReadInt32(), GenericFilteringColumn(Of TableField).NumberFilterOperations)
            _filterBooleanOperation = CType(w.ReadInt32(), GenericFilteringColumn(Of TableField).BooleanFilterOperations)
            ' When a flag is False the field keeps its current value; it is not reset to Nothing.
            If w.ReadBoolean() Then
                _filterTextValue = w.ReadString()
            End If
            If w.ReadBoolean() Then
                _filterNumberValue = w.ReadDouble()
            End If
            If w.ReadBoolean() Then
                _filterBooleanValue = w.ReadBoolean()
            End If
        End If
        If version >= 2 Then
            ' These secondary fields exist only from layout version 2, so a version-1 stream
            ' leaves them at their defaults.
            _secFilap = CType(w.ReadInt32(), GenericFilteringColumn(Of TableField).SecondaryFilterApplication)
            _filterTextOperationSec = CType(w.ReadInt32(), GenericFilteringColumn(Of TableField).TextFilterOperations)
            _filterNumberOperationSec = CType(w.ReadInt32(), GenericFilteringColumn(Of TableField).NumberFilterOperations)
            If w.ReadBoolean() Then
                _filterTextSecValue = w.ReadString()
            End If
            If w.ReadBoolean() Then
                _filterNumberSecValue = w.ReadDouble()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Emits the same layout Read consumes. The writer is not disposed, so outputStream remains
    ''' open. Convert.ToInt32 on Column relies on TableField converting to an integer, as an enum
    ''' value does.
    ''' </summary>
    Public Sub Write(ByVal outputStream As Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        Dim w As BinaryWriter = New BinaryWriter(outputStream)
        Dim version As Integer = FilterVersion
        ' Only layout version 2 is ever written; a release before Aegis_2022_2 is refused with an
        ' exception before any byte is written.
        If saveAsReleaseVersion >= calmeZo.Aegis.Base.Version.Aegis_2022_2 Then
            version = 2
        Else
            Throw New calmeZo.Utilities.Serialization.Binary.VersionToWriteNotSupportedException(Me)
        End If
        ' The version goes first so that Read can decide which blocks follow.
        w.Write(version)
        ' This is True in every case that reaches here, because version is 2 or the method has
        ' thrown. The nested checks keep each block aligned with the version that introduced it,
        ' matching Read.
        If version >= 1 Then
            w.Write(Convert.ToInt32(Column))
            w.Write(Convert.ToInt32(PrimaryTextFilterOperation))
            w.Write(Convert.ToInt32(PrimaryNumberFilterOperation))
            w.Write(Convert.ToInt32(PrimaryBooleanFilterOperation))
            ' The presence flag precedes the value, mirroring the If checks in Read, so a missing
            ' value costs only the one flag byte.
            w.Write(PrimaryTextValue IsNot Nothing)
            If PrimaryTextValue IsNot Nothing Then
                w.Write(PrimaryTextValue)
            End If
            w.Write(PrimaryNumberValue.HasValue)
            If PrimaryNumberValue.HasValue Then
                w.Write(PrimaryNumberValue.Value)
            End If
            w.Write(PrimaryBooleanValue.HasValue)
            If PrimaryBooleanValue.HasValue Then
                w.Write(PrimaryBooleanValue.Value)
            End If
        End If
        ' The secondary block carries no boolean operation or value, matching the fields Read
        ' fills for version 2.
        If version >= 2 Then
            w.Write(Convert.ToInt32(Me.Secondary))
            w.Write(Convert.ToInt32(SecondaryTextFilterOperation))
            w.Write(Convert.ToInt32(SecondaryNumberFilterOperation))
            w.Write(SecondaryTextValue IsNot Nothing)
            If SecondaryTextValue IsNot Nothing Then
                w.Write(SecondaryTextValue)
            End If
            w.Write(SecondaryNumberValue.HasValue)
            If SecondaryNumberValue.HasValue Then
                w.Write(SecondaryNumberValue.Value)
            End If
        End If
    End Sub

#Region "ICustomTypeDescriptor implementation"

    ''' <summary>
    ''' Picks visible properties by Column's FilterType. Column is always listed. Numeric adds the
    ''' number operations and values plus Secondary, Bool adds only the primary boolean pair, and
    ''' Text adds the text counterparts plus Secondary. Example: a Text column yields six
    ''' descriptors, a Bool column three, and a column whose FilterType is None yields Column alone.
    ''' </summary>
    Protected Function GetFilteredProperties(ByVal attributes As Attribute()) As PropertyDescriptorCollection
        Dim pdc As PropertyDescriptorCollection
        Dim filteredProperties As List(Of String)
        Dim pd As PropertyDescriptor

        ' The True argument bypasses this class's own ICustomTypeDescriptor. Without it the call
        ' would come back into GetFilteredProperties and recurse without end.
        pdc = TypeDescriptor.GetProperties(Me, attributes, True)
        filteredProperties = New List(Of String)()

        filteredProperties.Add(PI_COLUMN)

        If FilterType = TableFieldTypeAttribute.TableFieldType.Numeric Then
            filteredProperties.Add(PI_PRIMARY_NUMBER_FILTER)
            filteredProperties.Add(PI_PRIMARY_NUMBER_VALUE)
            filteredProperties.Add(PI_SECONDARY)
            filteredProperties.Add(PI_SECONDARY_NUMBER_FILTER)
            filteredProperties.Add(PI_SECONDARY_NUMBER_VALUE)
        ElseIf FilterType = TableFieldTypeAttribute.TableFieldType.Bool Then
            filteredProperties.Add(PI_PRIMARY_BOOLEAN_FILTER)
            filteredProperties.Add(PI_PRIMARY_BOOLEAN_VALUE)
        ElseIf FilterType = TableFieldTypeAttribute.TableFieldType.Text Then
            filteredProperties.Add(PI_PRIMARY_TEXT_FILTER)
            filteredProperties.Add(PI_PRIMARY_TEXT_VALUE)
            filteredProperties.Add(PI_SECONDARY)
            filteredProperties.Add(PI_SECONDARY_TEXT_FILTER)
            filteredProperties.Add(PI_SECONDARY_TEXT_VALUE)
        End If

        ' Building from a one-slot array gives a collection that accepts Add, and removing the
        ' empty slot leaves it empty but still writable.
        Dim result = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        result.RemoveAt(0)

        ' The result keeps pdc's order, not the order of filteredProperties. Names match by exact,
        ' case-sensitive string comparison.
        For Each pd In pdc
            If filteredProperties.Contains(pd.Name()) Then
                result.Add(pd)
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' This member and the others below it forward to TypeDescriptor with True, returning the
    ''' default reflection-based answers; only the GetProperties overloads filter.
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

    Public Overloads Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Overloads Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Overloads Function GetEvents(ByVal attributes() As System.Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Overloads Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' An empty attribute array applies no attribute filter, so every public property is a
        ' candidate before the name filter runs.
        Return GetFilteredProperties(New Attribute(-1) {})
    End Function

    Public Overloads Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Descriptors returned by GetProperties act on this same instance.
    ''' </summary>
    Public Overloads Function GetPropertyOwner(ByVal pd As System.ComponentModel.PropertyDescriptor) As Object Implements System.ComponentModel.ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

#End Region

End Class
