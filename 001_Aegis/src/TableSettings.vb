' Builds a remote drilling report table from the enabled remote drilling boundaries in the report
' settings. Each RemoteDrillingTableHeader is one column: ColumnValue picks the boundary field it
' shows, and the header formats that field's value with unit conversion and rounding.
' RemoteDrillingTable.populate asks every header for its title and then for one value per enabled
' boundary, stores the rows in _data and hands off to the base populate. Through
' ICustomTypeDescriptor, the property grid sees only the header settings that fit the selected
' field. TableItemRow holds a row's data lists and an optional link to the object the row came
' from.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.IO
Imports calmeZo.Aegis.Base
Imports calmeZo.Utilities.Serialization.Binary
Imports UUBase
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Units

Partial Public Class RemoteDrillingTableHeader : Inherits TableHeader
    Implements ICustomTypeDescriptor

    'These column names are used in the customizing popup and the drop down to customize.
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField As Integer
        ''' <summary>
        ''' Blank must stay 0, because ToString tests the literal 0 to choose the blank placeholder.
        ''' </summary>
        <LocalizableDescription("str_Blank")>
        Blank = 0
        <LocalizableDescription("str_wireframe_type")>
        WireframeType = 1
        <LocalizableDescription("str_Remote_Drilling_Distance")>
        RemoteDrillingDistance = 2
    End Enum

    'This constant must be added so the property browser and the filtered filteredListWrapper's GetProperties()
    'methods can locate the correct identifier when trying to display properties based on what is selected in the
    'column name drop down.
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    <LocalizableDescription("str_Select_the_type_of_data_that_the_column"),
    LocalizableDisplayName("str_Column_Value")>
    Public Property ColumnValue() As TableField
        Get
            ' The selection is kept in the base class's Value, and this cast reads it back as the
            ' enum.
            Return DirectCast(Value, TableField)
        End Get
        Set(ByVal newValue As TableField)
            ' Selecting the field that is already set does nothing, so the postfix, the converter
            ' and any listeners are left as they are.
            If Not Me.Value = newValue Then
                Me.Value = newValue
                'needed to re-arrange column properties after changing the drop down selection in property editor.
                Me.UnitPostfix = PostfixOptions.Header
                ' The converter must match the new field before getValue runs: switching to
                ' RemoteDrillingDistance creates a meters-to-feet converter, and switching to any
                ' other field clears it.
                _ResetUnitConverter()
                ' The filtered property list depends on ColumnValue, so listeners are told that it
                ' changed.
                OnPropertyChanged("ColumnValue")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Header text wins whenever it is set. Otherwise the placeholder tells a Blank column (value
    ''' 0) apart from any other column that has no name.
    ''' </summary>
    Public Overrides Function ToString() As String
        Select Case Value
            Case 0
                If String.IsNullOrEmpty(_headerText) Then
                    Return "<bl>"
                Else
                    Return _headerText
                End If
            Case Else
                If String.IsNullOrEmpty(_headerText) Then

                    Return "<new column>"
                Else
                    Return _headerText
                End If
        End Select
    End Function

    Private Sub _ResetUnitConverter()
        'This will reset the converter appropriate to the selected column.
        Dim tmpValue As Integer = Value
        ' Only the distance field needs a converter, so every other field leaves it Nothing.
        Select Case tmpValue
            Case TableField.RemoteDrillingDistance
                _unitConverter = New LengthConverter(Length.Unit.Meters, Length.Unit.Feet)
            Case Else
                _unitConverter = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' Returns one cell's text for a boundary: the mesh class name for WireframeType, a formatted
    ''' distance for RemoteDrillingDistance, and an empty string for Blank or any other value.
    ''' </summary>
    Public Function getValue(RDB As RemoteDrillingBoundary, project_is_metric As Boolean) As String
        Dim unitString As String = ""
        Dim rVal As String
        Select Case ColumnValue
            Case TableField.WireframeType
                rVal = RDB.MeshClassName
            Case TableField.RemoteDrillingDistance
                ' The distance branch uses the converter, so it is created here if it has not been
                ' set yet.
                If _unitConverter Is Nothing Then
                    _ResetUnitConverter()
                End If
                Dim UseProjectUnits As Boolean
                ' Project follows the project's metric flag, Metric keeps the stored value, and
                ' Imperial always converts. For example, Project units in a non-metric project
                ' give False, so the stored value goes through ConvertFromBase. Any other Units
                ' value leaves the Boolean at its default of False.
                Select Case Units
                    Case UnitType.Project
                        UseProjectUnits = project_is_metric
                    Case UnitType.Metric
                        UseProjectUnits = True
                    Case UnitType.Imperial
                        UseProjectUnits = False
                End Select
                Dim drilling_distance As Double
                If UseProjectUnits = True Then
                    drilling_distance = RDB.DrillingDistance
                Else
                    drilling_distance = _unitConverter.ConvertFromBase(RDB.DrillingDistance)
                End If
                ' NaN skips rounding and the unit suffix and is returned as the plain Double text.
                If Double.IsNaN(drilling_distance) Then
                    Return drilling_distance.ToString
                Else
                    ' The "n" format adds group separators and the current culture's default
                    ' decimal digits. For example, a rounded 1234.5 gives 1,234.50 under a US
                    ' culture, and the unit label is appended in parentheses only when the postfix
                    ' is Values.
                    Dim roundedValueString As String = _roundingProvider.Round(drilling_distance).ToString("n")
                    If _unitPostfix = PostfixOptions.Values Then
                        If UseProjectUnits Then
                            unitString = _unitConverter.BaseUnit
                        Else
                            unitString = _unitConverter.TargetUnit
                        End If
                        rVal = $"{roundedValueString} ({unitString})"
                    Else
                        rVal = $"{roundedValueString}"
                    End If
                End If

            Case Else
                rVal = String.Empty
        End Select
        Return rVal
    End Function

    'This will build the default list of properties which can be edited in the PropertyEditor for this class.
    Private Function _buildColumnPropertyList(ByVal ColumnValue As TableField) As List(Of String)
        ' These names are matched against PropertyDescriptor.Name, so they must equal the property
        ' names exactly. Only the distance field adds the rounding and unit settings on top of the
        ' basic ones.
        Dim Properties As List(Of String) = MyBase.GetBasicProperties
        Select Case ColumnValue
            Case TableField.RemoteDrillingDistance
                Properties.AddRange(GetRoundingProperties(False))
                Properties.AddRange(MyBase.GetUnitProperties)
        End Select
        Return Properties
    End Function

    'This method must be provided for every class that subclasses TableHeader. It controls what order 
    'settings are shown in the Property Browser and allows further filtering, so that only the settings desired are
    'displayed at any given time.
    Protected Function GetFilteredProperties(ByVal attributes() As System.Attribute) As System.ComponentModel.PropertyDescriptorCollection
        Dim pdc As System.ComponentModel.PropertyDescriptorCollection
        ' Passing True skips this class's own ICustomTypeDescriptor, which would otherwise call
        ' back into this method without end.
        pdc = TypeDescriptor.GetProperties(Me, attributes, True)

        ' Building from a one-element array and removing that element gives an empty collection
        ' that still accepts Add.
        Dim pdc_filtered As New PropertyDescriptorCollection(New System.ComponentModel.PropertyDescriptor(0) {})
        pdc_filtered.RemoveAt(0)
        'Get the list of applicable properties to build the PropertyEditor for this class
        Dim filteredProperties = _buildColumnPropertyList(ColumnValue)
        ' The result keeps the order in which TypeDescriptor returned the properties, not the
        ' order of the name list.
        For Each prop As PropertyDescriptor In pdc
            If filteredProperties.Contains(prop.Name) Then pdc_filtered.Add(prop)
        Next
        Return pdc_filtered
    End Function

#Region "ICustomTypeDescriptor implementation"
    'Don't forget to add these methods for this code to work. No changes should be required in any of these methods
    'The TypeDescriptor calls here are required in order for the declarative .ctype/.ctor settings to work properly
    'The filtering of the property grid/browser control are invoked in the GetProperties(attributes()) method
    'specific to this class. 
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

    Public Function GetEvents(ByVal attributes() As System.Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    ''' <summary>
    ''' With no filter, an empty attribute array is passed, so only the name list narrows the
    ''' result.
    ''' </summary>
    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(New Attribute() {})
    End Function

    Public Function GetProperties(ByVal attributes() As System.Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function
#End Region

    ''' <summary>
    ''' Limits the editor's Add button to creating RemoteDrillingTableHeader items.
    ''' </summary>
    Public Class CollectionEditor : Inherits System.ComponentModel.Design.CollectionEditor
        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            Return {GetType(RemoteDrillingTableHeader)}
        End Function

    End Class
End Class

Public Class RemoteDrillingTable : Inherits CustomTableItem
    ''' <summary>
    ''' The format version is written after the base table data and checked when the table is read
    ''' back.
    ''' </summary>
    Private _version As Integer = 1
    Public Overrides Sub ReadFromStream(ByVal inputStream As IO.Stream)
        ' The read order mirrors writeToStream: first the base data with headers created as
        ' RemoteDrillingTableHeader, then one Int32 version.
        MyBase.ReadFromStreamAndReadHeaders(inputStream, GetType(RemoteDrillingTableHeader))
        Dim saved_version As Integer = New BinaryReader(inputStream).ReadInt32
        VersionHelpers.CheckVersion(_version, saved_version, Me.GetType.Name)
    End Sub
    Public Overrides Sub writeToStream(ByVal outputStream As IO.Stream, ByVal saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
        MyBase.writeToStream(outputStream, saveAsReleaseVersion)
        Dim writer As New BinaryWriter(outputStream)
        ' Writing an Integer puts 4 bytes on the stream, which matches the ReadInt32 in
        ' ReadFromStream.
        writer.Write(_version)
        writer.Flush()
    End Sub
    Protected Overrides Sub buildPropertySettingsList()
        MyBase.buildPropertySettingsList()
    End Sub
    Public Overrides ReadOnly Property tableName As String
        Get
            Return My.Resources.UI_Strings.str_Remote_Drilling_Table
        End Get
    End Property
    Public Overrides Sub LaunchEditor()
        Dim propertyService As UITypeEditor = _
            TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of RemoteDrillingTableHeader)), GetType(UITypeEditor))
        Dim provider As New RuntimeServiceProvider
        propertyService.EditValue(provider, provider, _headers)
    End Sub

    Protected Overrides Sub populate()
        Dim table_data As New List(Of String())
        If _reportSettings IsNot Nothing Then
            ' Without a project, units default to metric.
            Dim project_is_metric As Boolean = True
            If _project IsNot Nothing Then project_is_metric = _project.Metric

            ' The array is sized to the header count, and num_columns is the last index. With 3
            ' headers the loop fills indexes 0 to 2, and with no headers the loop does not run and
            ' the row is empty.
            Dim tmp_row(Me._headers.Count - 1) As String
            Dim num_columns As Integer = Me._headers.Count - 1
            Dim column_index As Integer = 0
            For column_index = 0 To num_columns
                tmp_row(column_index) = CType(Me._headers(column_index), RemoteDrillingTableHeader).getHeader(project_is_metric)
            Next
            table_data.Add(tmp_row)

            For Each rdb In _reportSettings.RemoteDrillingSettings.RemoteDrillingBoundaries
                ' Disabled boundaries are skipped, so the table has one header row plus one row
                ' per enabled boundary.
                If rdb.Enabled Then
                    Dim tmp_row2(_headers.Count - 1) As String
                    num_columns = _headers.Count - 1
                    column_index = 0
                    For column_index = 0 To num_columns
                        tmp_row2(column_index) = CType(Me._headers(column_index), RemoteDrillingTableHeader).getValue(rdb, project_is_metric)
                    Next
                    table_data.Add(tmp_row2)
                End If
            Next
        End If

        ' When there are no report settings, _data becomes an empty array before the base populate
        ' runs.
        _data = table_data.ToArray
        MyBase.populate()

    End Sub
    ''' <summary>
    ''' The table is rebuilt each time the remote drilling settings raise their change event.
    ''' </summary>
    Private Sub _handleChangeInRemoteDrilling() Handles _reportSettings.RemoteDrillingChanged
        populate()
    End Sub

End Class

Partial Public Class TableItemRow
    Sub New(data As List(Of Object))
        Me.Data = data
    End Sub
    ''' <summary>
    ''' Chains to the data-only constructor and then keeps the source object for the row.
    ''' </summary>
    Sub New(data As List(Of Object), rowObject As Object)
        Me.New(data)
        ReferenceToRowObject = rowObject
    End Sub
    Property Data As List(Of Object)
    ''' <summary>
    ''' Neither constructor sets DisplayData, SortingData or FilteringData, so they stay Nothing
    ''' until assigned.
    ''' </summary>
    Property DisplayData As List(Of String)
    Property SortingData As List(Of Object)
    Property FilteringData As List(Of Object)
    Property ReferenceToRowObject As Object
End Class
