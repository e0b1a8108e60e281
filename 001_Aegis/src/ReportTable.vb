Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design
Imports UUBase
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Math.Units

Public Class PerReferenceLineInfoTableHeader
	Inherits TableHeader
	Implements ICustomTypeDescriptor

	Public Sub New()

	End Sub

	''' <summary>A column read back from the stream, as TableHeader writes it.</summary>
	Public Sub New(inputStream As IO.Stream)
		MyBase.New(inputStream)
	End Sub


	''' <summary>
	''' Gets or sets the kind of data that the column is meant to display. Setting this automatically sets the unit prefix/postfix setting for the column.
	''' </summary>
	''' <value>The type of data that this column shows.</value>
	<LocalizableDisplayName("str_Column_Value"), LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
	Public Property ColumnValue As TableField
		Get
			Return Value
		End Get
		Set(value As TableField)
			If (Me.Value <> value) Then
				Me.Value = value
				' Changing the column type resets the unit placement to the header before the
				' converter is chosen.
				UnitPostfix = PostfixOptions.Header

				setUnitConversion()
				OnPropertyChanged("ColumnValue")
			End If
		End Set
	End Property

	Private Sub setUnitConversion()
		Select Case Value
			Case TableField.StartX, TableField.StartY, TableField.StartZ, TableField.EndX, TableField.EndY, TableField.EndZ, TableField.SegmentLength
				' Only coordinate and length columns convert between metres and feet. Azimuth
				' and segment number are unitless, so they get no converter.
				_unitConverter = New LengthConverter(Length.Unit.m, Length.Unit.ft)
			Case Else
				_unitConverter = Nothing
		End Select
	End Sub


	''' <summary>
	''' Returns a header for this table based on the <see cref="PerReferenceLineInfoTableHeader.TableField">column value type.</see> unless it was specified using <see cref="TableHeader.HeaderText">HeaderText</see> property.
	''' </summary>
	''' <returns></returns>
	Public Overrides Function ToString() As String
		' A header text entered by the user takes precedence over the default caption.
		If (Not String.IsNullOrEmpty(_headerText)) Then
			Return _headerText
		ElseIf (Value = TableField.Blank) Then
			Return "Blank"
		End If
		Return My.Resources.UI_Strings.str_Reference_Line_Info_Table
	End Function


	''' <summary>
	''' Returns the value that should be displayed on the table for one reference line from a <see cref="RingSet">RingSet</see>.
	''' </summary>
	''' <param name="ringSet">The ring set object that will hold the reference line.</param>
	''' <param name="segment">Specific segment index for which data must be output.</param>
	''' <param name="projectIsBaseUnits">The bool value indicating the unit system of the project.</param>
	''' <returns></returns>
	Public Function getValue(ringSet As RingSet, segment As Integer, projectIsBaseUnits As Boolean) As String
		Dim outputValue As Double = Double.NaN
		Select Case Value
			Case TableField.ReferenceLineID
				' Identifier columns return the raw ID and skip rounding and unit formatting.
				Return ringSet.ReferenceLine.Id
			Case TableField.StartX
				' The reference line must be a PiecewiseLinearPath3, or CType throws. The
				' segment index must be below PointCount − 1 so that segment + 1 stays in
				' range.
				outputValue = convert(CType(ringSet.ReferenceLine, PiecewiseLinearPath3).points(segment).x, projectIsBaseUnits)
			Case TableField.StartY
				outputValue = convert(CType(ringSet.ReferenceLine, PiecewiseLinearPath3).points(segment).y, projectIsBaseUnits)
			Case TableField.StartZ
				outputValue = convert(CType(ringSet.ReferenceLine, PiecewiseLinearPath3).points(segment).z, projectIsBaseUnits)
			Case TableField.EndX
				outputValue = convert(CType(ringSet.ReferenceLine, PiecewiseLinearPath3).points(segment + 1).x, projectIsBaseUnits)
			Case TableField.EndY
				outputValue = convert(CType(ringSet.ReferenceLine, PiecewiseLinearPath3).points(segment + 1).y, projectIsBaseUnits)
			Case TableField.EndZ
				outputValue = convert(CType(ringSet.ReferenceLine, PiecewiseLinearPath3).points(segment + 1).z, projectIsBaseUnits)
			Case TableField.SegmentLength
				outputValue = convert(Point3.distanceBetween(CType(ringSet.ReferenceLine, PiecewiseLinearPath3).points(segment), CType(ringSet.ReferenceLine, PiecewiseLinearPath3).points(segment + 1)), projectIsBaseUnits)
			Case TableField.SegmentAzimuth
				Dim segmentDirection As Vector3 = CType(ringSet.ReferenceLine, PiecewiseLinearPath3).points(segment) - CType(ringSet.ReferenceLine, PiecewiseLinearPath3).points(segment + 1)
				' segmentDirection runs from end to start, so adding π turns it 180° to face
				' start-to-end, and the result is converted from radians to degrees. Mod binds
				' looser than * and /, so it wraps the whole degree value. For example, if
				' azimuth() gives 0.5π for the reversed vector, the result is 1.5π / π × 180 =
				' 270°.
				outputValue = (segmentDirection.azimuth() + Math.PI) / Math.PI * 180.0 Mod 360.0
			Case TableField.Scenario
				Return ringSet.Scenario.ID
			Case TableField.RingSet
				Return ringSet.ID
			Case TableField.SegmentNumber
				' Segment numbers shown in the table start at 1, while the segment index
				' starts at 0.
				outputValue = segment + 1
			Case Else
				Return String.Empty
		End Select
		Return formatColumnValue(outputValue, projectIsBaseUnits)
	End Function

	''' <summary>
	''' Returns the total that should be displayed on the table for the column of a reference line.
	''' </summary>
	''' <param name="RefLine">The path that holds the reference line.</param>
	''' <param name="projectIsBaseUnits">The bool value indicating the unit system of the project.</param>
	''' <returns></returns>
	Public Function getTotal(RefLine As AegisPath, projectIsBaseUnits As Boolean) As String
		Dim outputValue As Double = Double.NaN
		Select Case Value
			Case TableField.StartX, TableField.StartY, TableField.StartZ, TableField.SegmentLength
				Return formatColumnValue(outputValue, projectIsBaseUnits)
		End Select
		Return String.Empty
	End Function


	''' <summary>
	''' Every listed field gets the same extra groups. A value outside this list, such as an
	''' unset 0, gets only the basic properties.
	''' </summary>
	Private Function getAllowedProperties(columnValueType As TableField) As List(Of String)
		Dim allowedProperties As List(Of String) = GetBasicProperties()

		Select Case columnValueType
			Case TableField.StartX, TableField.StartY, TableField.StartZ, TableField.EndX, TableField.EndY, TableField.EndZ,
			 TableField.SegmentLength, TableField.ReferenceLineID, TableField.SegmentAzimuth,
			 TableField.Scenario, TableField.RingSet, TableField.SegmentNumber, TableField.Blank

				allowedProperties.AddRange(GetStartProperties())
				allowedProperties.AddRange(GetSequencingProperties())
				allowedProperties.AddRange(GetRoundingProperties(False))
				allowedProperties.AddRange(GetUnitProperties())
		End Select

		Return allowedProperties
	End Function


	Protected Function GetFilteredProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection
		' Passing True bypasses this class's own ICustomTypeDescriptor. Without it,
		' TypeDescriptor would call back into GetProperties and recurse.
		Dim returnedDescriptors As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Me, attributes, True)
		' The collection has to accept Add. Starting from a one-slot array and removing that
		' slot leaves it empty and writable.
		Dim filteredDescriptors As New PropertyDescriptorCollection(New PropertyDescriptor(0) {})

		filteredDescriptors.RemoveAt(0)
		' The visible properties depend on the current ColumnValue, so the property grid shows
		' a different set when the column type changes.
		Dim allowedProperties As List(Of String) = getAllowedProperties(ColumnValue)

		For Each propertyDescriptor As PropertyDescriptor In returnedDescriptors
			If (allowedProperties.Contains(propertyDescriptor.Name)) Then
				filteredDescriptors.Add(propertyDescriptor)
			End If
		Next
		Return filteredDescriptors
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
		Return GetFilteredProperties(New Attribute(-1) {})
	End Function
	Public Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
		Return GetFilteredProperties(attributes)
	End Function

	''' <summary>
	''' The descriptors come from this instance, so property edits apply to it.
	''' </summary>
	Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
		Return Me
	End Function

	Public Class CollectionEditor
		Inherits System.ComponentModel.Design.CollectionEditor


		Public Sub New(type As Type)
			MyBase.New(type)
		End Sub


		''' <summary>
		''' The collection editor can only add this header type, which the cast in getRows
		''' relies on.
		''' </summary>
		Protected Overrides Function CreateNewItemTypes() As Type()
			Return {GetType(PerReferenceLineInfoTableHeader)}
		End Function
	End Class

	<TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
	Public Enum TableField
		<LocalizableDescription("str_Start2")>
		StartX = 1
		<LocalizableDescription("str_Start1")>
		StartY = 2
		<LocalizableDescription("str_Start")>
		StartZ = 3
		<LocalizableDescription("str_End_X")>
		EndX = 4
		<LocalizableDescription("str_End_Y")>
		EndY = 5
		<LocalizableDescription("str_End_Z")>
		EndZ = 6
		<LocalizableDescription("str_Segment_Length")>
		SegmentLength = 7
		<LocalizableDescription("str_Reference_Line_ID")>
		ReferenceLineID = 8
		<LocalizableDescription("str_Segment_Azimuth")>
		SegmentAzimuth = 9
		<LocalizableDescription("str_Scenario")>
		Scenario = 10
		<LocalizableDescription("str_Ringset1")>
		RingSet = 11
		<LocalizableDescription("str_Segment_Number")>
		SegmentNumber = 12
		<LocalizableDescription("str_Blank")>
		Blank = 13
	End Enum

	''' <summary>
	''' This value must match the property name passed to OnPropertyChanged in the ColumnValue
	''' setter.
	''' </summary>
	Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER = "ColumnValue"

End Class

''' <summary>
''' Represents a table that contains one row per segment of the reference line of each ring set.
''' The <see cref="TableHeader">header objects</see> contained in this object specify what kind of data should be held in the columns.
''' </summary>
Public Class ReferenceLineInfoTable
	Inherits CustomTableWithTotalsItem

    Public Sub New()
        MyBase.New(True)
    End Sub

    ''' <summary>The item read from the stream (as the report page reads its items).</summary>
    Public Sub New(inputStream As IO.Stream)
        Me.New()
        ReadFromStream(inputStream)
    End Sub

    ''' <summary>Its headers are read back as PerReferenceLineInfoTableHeader, as it casts them.</summary>
    Public Overrides Sub ReadFromStream(inputStream As IO.Stream)
        ReadFromStreamAndReadHeaders(inputStream, GetType(PerReferenceLineInfoTableHeader))
    End Sub

	Private _context As IReportItem.ItemContext
	Private Const contextPropertyIdentifier As String = "Context"


	''' <summary>
	''' Compiles all the data needed to fill the table.
	''' </summary>
	''' <returns></returns>
	Protected Overrides Function getRows() As String()()
		Dim rows As New List(Of String())
		Dim headerRow As String()
		' With no columns defined, the table has no rows.
		If (_headers Is Nothing) Then
			Return rows.ToArray()
		End If
		Dim ringSets As New List(Of RingSet)
		headerRow = New String(_headers.Count - 1) {}
		Select Case Context
			Case IReportItem.ItemContext.Scenario
				If (_scenario Is Nothing) Then
					Return rows.ToArray()
				End If
				For Each ringset As RingSet In _scenario.RingSets
					ringSets.Add(ringset)
				Next
			Case IReportItem.ItemContext.Blast
				If (_blast Is Nothing) Then
					Return rows.ToArray()
				End If

				For Each ringEntity As RingEntity In _blast.RingEntities
					' Several ring entities in a blast can share a ring set. Skipping ones
					' already collected keeps each ring set's segments listed once.
					If (ringSets.Contains(ringEntity.RingSet)) Then
						Continue For
					End If
					ringSets.Add(ringEntity.RingSet)
				Next
			Case IReportItem.ItemContext.RingSet
				If (_ringSet Is Nothing) Then Return rows.ToArray()
				ringSets.Add(_ringSet)
			Case IReportItem.ItemContext.Project
				If (_project Is Nothing) Then
					Return rows.ToArray()
				End If
				' Ring sets are collected from every scenario with no duplicate check here.
				For Each scenario As Scenario In _project.Scenarios
					For Each ringset As RingSet In scenario.RingSets
						ringSets.Add(ringset)

					Next

				Next
		End Select

		For Each ringSet As RingSet In ringSets
			' A path with n points has n − 1 segments, and VB's For bound is inclusive, hence
			' the two subtractions. For example, 4 points give segments 0..2 and three rows. A
			' line with fewer than two points adds no rows.
			For segment = 0 To CType(ringSet.ReferenceLine, PiecewiseLinearPath3).PointCount - 1 - 1
				' Each row needs its own array because rows keeps a reference to it. Reusing
				' one array would leave every row holding the last segment's values.
				headerRow = New String(_headers.Count - 1) {}
				For col = 0 To _headers.Count - 1
					headerRow(col) = CType(_headers(col), PerReferenceLineInfoTableHeader).getValue(ringSet, segment, _project.Metric)
				Next
				rows.Add(headerRow)
			Next
		Next
		Return rows.ToArray()
	End Function

	''' <summary>
	''' Checks whether a reference line with the same points is in the list.
	''' </summary>
	''' <param name="rLine"></param>
	''' <param name="refLines"></param>
	''' <returns></returns>
	Private Function referenceLineExists(rLine As AegisPath, refLines As List(Of PiecewiseLinearPath3)) As Boolean
		For Each refLine In refLines
			If (refLinesMatch(refLine, rLine)) Then
				Return True
			End If
		Next
		Return False
	End Function

	''' <summary>
	''' Compares two reference lines for equality (same points).
	''' </summary>
	''' <param name="rline1"></param>
	''' <param name="rLine2"></param>
	''' <returns></returns>
	Private Function refLinesMatch(rline1 As PiecewiseLinearPath3, rLine2 As AegisPath) As Boolean
		' Checking the counts first keeps the point loop inside both arrays. Points are
		' compared exactly with =, so two lines match only if every coordinate is identical.
		If (rline1.PointCount <> CType(rLine2, PiecewiseLinearPath3).PointCount) Then
			Return False
		End If
		For i = 0 To rline1.PointCount - 1
			If Not (rline1.points(i) = CType(rLine2, PiecewiseLinearPath3).points(i)) Then
				Return False
			End If
		Next
		Return True
	End Function

	Public Overrides Sub LaunchEditor()
		' The editor is looked up from the header collection type, which leads to the
		' CollectionEditor declared on Columns.
		Dim editor As UITypeEditor = TypeDescriptor.GetEditor(GetType(ObservableCollectionWithElementPropertyChanged(Of PerReferenceLineInfoTableHeader)), GetType(UITypeEditor))
		Dim provider As New RuntimeServiceProvider()
		editor.EditValue(provider, provider, _headers)
	End Sub

	<Editor(GetType(PerReferenceLineInfoTableHeader.CollectionEditor), GetType(UITypeEditor))>
	Public ReadOnly Property Columns As ObservableCollectionWithElementPropertyChanged(Of TableHeader)
		Get
			Return _headers
		End Get
	End Property

	Public Overrides ReadOnly Property tableName As String
		Get
			Return My.Resources.UI_Strings.str_ReferenceLineInfoTable
		End Get
	End Property

	Public Overrides ReadOnly Property Context As IReportItem.ItemContext
		Get
			Return _context
		End Get
	End Property

	Public Overrides ReadOnly Property ItemName As String
		Get
			Return My.Resources.UI_Strings.str_Reference_Line_Info_Table1
		End Get
	End Property
End Class
