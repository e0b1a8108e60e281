' Defines one column of a comparison results table. Each column holds a TableField choice, and
' getValue turns a Comparison into that column's cell text. Setting ColumnValue stores the field
' in the inherited Value and picks a length, volume or weight converter for the inherited
' _unitConverter field. Numeric cells are handed, with the caller's projectIsBaseUnits flag, to
' the inherited formatColumnValue. The class is its own ICustomTypeDescriptor, so a property grid
' sees only a filtered set of TableHeader properties, and a nested CollectionEditor lets a
' designer list add new columns of this type.
Imports System.ComponentModel

Partial Public Class ComparisonTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>A column as the collection editor adds it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>A column read back from the stream, as TableHeader writes it.</summary>
    Public Sub New(inputStream As IO.Stream)
        ' All reading from the stream is done by TableHeader's stream constructor; nothing further
        ' is read or set here.
        MyBase.New(inputStream)
    End Sub

    ''' <summary>
    ''' Evaluates to "ColumnValue", the name of the property below; NameOf keeps the constant in
    ''' step if that property is renamed.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = NameOf(ComparisonTableHeader.ColumnValue)

    ''' <summary>
    ''' Typed view of the inherited Value. Reading casts it back to TableField, and writing also
    ''' keeps the unit converter matched to the chosen field.
    ''' </summary>
    Public Property ColumnValue As TableField
        Get
            Return CType(Me.Value, TableField)
        End Get
        Set(newValue As TableField)
            ' Assigning the field the column already has returns early, so the converter is not
            ' rebuilt and no change notification is raised.
            If Me.Value = newValue Then Return

            Me.Value = newValue

            ' Must come after the assignment, because UpdateUnitConverter reads Me.Value to
            ' choose; called first, it would pick the converter for the old field.
            Me.UpdateUnitConverter()

            ' Raised last, so listeners see both the new field and its matching converter.
            OnPropertyChanged("ColumnValue")
        End Set
    End Property

    ''' <summary>
    ''' Chooses _unitConverter from the kind of field: Resolution gets a length converter between m
    ''' and mm, the twelve volume fields one between m3 and cy, the twelve tonnage fields one
    ''' between T and lbs, and every other field none. These case lists match the volume and tonnage
    ''' cases in getValue, so a new numeric field must be added in both places.
    ''' </summary>
    Private Sub UpdateUnitConverter()
        Select Case Me.Value
            Case TableField.Resolution
                Me._unitConverter = New UUBase.Common.Math.Units.LengthConverter(
                    UUBase.Common.Math.Units.Length.Unit.m,
                    UUBase.Common.Math.Units.Length.Unit.mm)

            Case TableField.LeftMinusRightVolume,
                TableField.LeftMinusRightOreVolume,
                TableField.LeftMinusRightHostVolume,
                TableField.RightMinusLeftVolume,
                TableField.RightMinusLeftOreVolume,
                TableField.RightMinusLeftHostVolume,
                TableField.TotalOreVolumeDifference,
                TableField.TotalHostVolumeDifference,
                TableField.IntersectionVolume,
                TableField.IntersectionOreVolume,
                TableField.IntersectionHostVolume,
                TableField.TotalVolumeDifference
                Me._unitConverter = New UUBase.Common.Math.Units.VolumeConverter(
                    UUBase.Common.Math.Units.Volume.Unit.m3,
                    UUBase.Common.Math.Units.Volume.Unit.cy)

            Case TableField.LeftMinusRightTonnage,
                TableField.LeftMinusRightOreTonnage,
                TableField.LeftMinusRightHostTonnage,
                TableField.RightMinusLeftTonnage,
                TableField.RightMinusLeftOreTonnage,
                TableField.RightMinusLeftHostTonnage,
                TableField.IntersectionTonnage,
                TableField.IntersectionOreTonnage,
                TableField.IntersectionHostTonnage,
                TableField.TotalOreTonnageDifference,
                TableField.TotalHostTonnageDifference,
                TableField.TotalTonnageDifference
                Me._unitConverter = New UUBase.Common.Math.Units.WeightConverter(
                    UUBase.Common.Math.Units.Weight.unit.T,
                    UUBase.Common.Math.Units.Weight.unit.lbs)

            Case Else
                ' Text fields, voxel counts, MatchPercent and Blank have no unit, so a converter
                ' left from an earlier field is cleared. For example, switching from
                ' IntersectionVolume to MatchPercent drops the volume converter.
                Me._unitConverter = Nothing

        End Select
    End Sub

    ''' <summary>
    ''' Custom header text wins; without it, a column falls back to a localised default caption,
    ''' except a Blank column.
    ''' </summary>
    Public Overrides Function ToString() As String
        If String.IsNullOrEmpty(_headerText) Then
            If Value = TableField.Blank Then
                ' A Blank column with no text of its own returns that empty text (or Nothing), so
                ' its header stays empty instead of showing the default caption.
                Return _headerText
            Else
                ' Any other field without custom text shows the shared caption. For example, an
                ' IntersectionVolume column whose _headerText is "" displays str_Comparison_Data.
                Return My.Resources.UI_Strings.str_Comparison_Data
            End If
        Else
            Return _headerText
        End If
    End Function

    ''' <summary>
    ''' Builds the cell text for one comparison. Name, scenario and blast IDs, prior blast equality
    ''' and voxel counts return straight from their case and are never unit formatted. MatchPercent,
    ''' Resolution, volumes and tonnages fall through to formatColumnValue, and Blank or any
    ''' unmatched field gives String.Empty.
    ''' </summary>
    Public Function getValue(comparison As Comparison, projectIsBaseUnits As Boolean) As String
        ' NaN is only the starting value; every case that reaches formatColumnValue overwrites it
        ' first.
        Dim resultAsDouble As Double = Double.NaN
        Dim resultAsLong As Long

        Select Case Me.Value
            Case TableField.Name
                Return comparison.ID

            Case TableField.MatchPercent
                resultAsDouble = comparison.MatchPercent

            Case TableField.LeftScenarioId
                ' Reads the scenario of the first left blast, so LeftBlasts must hold at least one
                ' entry; index 0 of an empty array throws.
                Return comparison.LeftBlasts(0).Scenario.ID

            Case TableField.RightScenarioId
                ' Same rule for the right side: RightBlasts needs at least one blast.
                Return comparison.RightBlasts(0).Scenario.ID

            Case TableField.LeftBlastIds,
                    TableField.RightBlastIds
                Dim blastIdBuilder As New Text.StringBuilder()
                ' One branch serves both sides; the field only chooses which blast array is
                ' walked.
                Dim relevantBlasts As Blast() = If(Me.Value = TableField.LeftBlastIds, comparison.LeftBlasts, comparison.RightBlasts)
                For Each currentBlast In relevantBlasts
                    ' AppendLine puts each ID on its own line, so two blasts with IDs A and B give
                    ' "A", a line break, "B" and a trailing line break.
                    blastIdBuilder.AppendLine(currentBlast.Id)
                Next

                Return blastIdBuilder.ToString()

            Case TableField.PriorBlastEquality
                ' The cell shows whatever PreBlastVoidEquality.ToString yields, with no unit
                ' formatting.
                Return comparison.PreBlastVoidEquality.ToString()

            Case TableField.LeftMinusRightVolume
                resultAsDouble = comparison.LeftMinusRightVolume

            Case TableField.LeftMinusRightOreVolume
                resultAsDouble = comparison.LeftMinusRightOreVolume

            Case TableField.LeftMinusRightHostVolume
                resultAsDouble = comparison.LeftMinusRightHostVolume

            Case TableField.RightMinusLeftVolume
                resultAsDouble = comparison.RightMinusLeftVolume

            Case TableField.RightMinusLeftOreVolume
                resultAsDouble = comparison.RightMinusLeftOreVolume

            Case TableField.RightMinusLeftHostVolume
                resultAsDouble = comparison.RightMinusLeftHostVolume

            Case TableField.TotalOreVolumeDifference
                resultAsDouble = comparison.TotalOreVolumeDifference

            Case TableField.TotalHostVolumeDifference
                resultAsDouble = comparison.TotalHostVolumeDifference

            Case TableField.IntersectionVolume
                resultAsDouble = comparison.IntersectionVolume

            Case TableField.IntersectionOreVolume
                resultAsDouble = comparison.IntersectionOreVolume

            Case TableField.IntersectionHostVolume
                resultAsDouble = comparison.IntersectionHostVolume

            Case TableField.TotalVolumeDifference
                resultAsDouble = comparison.TotalDifferenceVolume

            ' Voxel counts are whole numbers and return at once as plain Long text, skipping
            ' formatColumnValue and any converter; a count of 1500 gives "1500".
            Case TableField.LeftMinusRightVoxelCount
                resultAsLong = comparison.LeftMinusRightCount
                Return resultAsLong.ToString()

            Case TableField.LeftMinusRightOreVoxelCount
                resultAsLong = comparison.LeftMinusRightOreCount
                Return resultAsLong.ToString()

            Case TableField.LeftMinusRightHostVoxelCount
                resultAsLong = comparison.LeftMinusRightHostCount
                Return resultAsLong.ToString()

            Case TableField.RightMinusLeftVoxelCount
                resultAsLong = comparison.RightMinusLeftCount
                Return resultAsLong.ToString()

            Case TableField.RightMinusLeftOreVoxelCount
                resultAsLong = comparison.RightMinusLeftOreCount
                Return resultAsLong.ToString()

            Case TableField.RightMinusLeftHostVoxelCount
                resultAsLong = comparison.RightMinusLeftHostCount
                Return resultAsLong.ToString()

            Case TableField.IntersectionVoxelCount
                resultAsLong = comparison.IntersectionCount
                Return resultAsLong.ToString()

            Case TableField.IntersectionOreVoxelCount
                resultAsLong = comparison.IntersectionOreCount
                Return resultAsLong.ToString()

            Case TableField.IntersectionHostVoxelCount
                resultAsLong = comparison.IntersectionHostCount
                Return resultAsLong.ToString()

            Case TableField.TotalDifferenceVoxelCount
                resultAsLong = comparison.TotalDifferenceCount
                Return resultAsLong.ToString()

            Case TableField.Resolution
                ' Resolution is the one length field, matching the m/mm converter set by
                ' UpdateUnitConverter.
                resultAsDouble = comparison.Resolution

            Case TableField.LeftMinusRightTonnage
                resultAsDouble = comparison.LeftMinusRightTonnage

            Case TableField.LeftMinusRightOreTonnage
                resultAsDouble = comparison.LeftMinusRightOreTonnage

            Case TableField.LeftMinusRightHostTonnage
                resultAsDouble = comparison.LeftMinusRightHostTonnage

            Case TableField.RightMinusLeftTonnage
                resultAsDouble = comparison.RightMinusLeftTonnage

            Case TableField.RightMinusLeftOreTonnage
                resultAsDouble = comparison.RightMinusLeftOreTonnage

            Case TableField.RightMinusLeftHostTonnage
                resultAsDouble = comparison.RightMinusLeftHostTonnage

            Case TableField.IntersectionTonnage
                resultAsDouble = comparison.IntersectionTonnage

            Case TableField.IntersectionOreTonnage
                resultAsDouble = comparison.IntersectionOreTonnage

            Case TableField.IntersectionHostTonnage
                resultAsDouble = comparison.IntersectionHostTonnage

            Case TableField.TotalOreTonnageDifference
                resultAsDouble = comparison.TotalOreTonnageDifference

            Case TableField.TotalHostTonnageDifference
                resultAsDouble = comparison.TotalHostTonnageDifference

            Case TableField.TotalTonnageDifference
                resultAsDouble = comparison.TotalTonnageDifference

            Case Else
                Return String.Empty

        End Select

        ' Reached only by cases that set a double. Formatting is left to the inherited
        ' formatColumnValue, which also receives projectIsBaseUnits unchanged from the caller.
        Return formatColumnValue(resultAsDouble, projectIsBaseUnits)
    End Function

#Region "Table Header Type Descriptor"
    ' Organizes the properties of TableHeader:
    Private Function GetRelevantPropertyNames(field As TableField) As List(Of String)
        ' Name groups come from TableHeader helpers and are appended in a fixed order, with
        ' rounding names requested with False.
        Dim propertyNameList As List(Of String) = GetBasicProperties()
        propertyNameList.AddRange(GetRoundingProperties(False))
        propertyNameList.AddRange(GetUnitProperties())
        propertyNameList.AddRange(GetSequencingProperties())
        propertyNameList.AddRange(GetStartProperties())

        Return propertyNameList
    End Function

    ' Filters the list of properties to be identified for the table header.
    Protected Function GetFilteredProperties(attributes As Attribute()) As PropertyDescriptorCollection
        Dim properties As PropertyDescriptorCollection
        ' True tells TypeDescriptor to skip this object's own ICustomTypeDescriptor and return the
        ' reflected properties; otherwise it would call back into GetProperties here and recurse
        ' without end.
        properties = System.ComponentModel.TypeDescriptor.GetProperties(Me, attributes, True)

        ' Building from a one-element array and removing that element yields an empty collection
        ' that still accepts Add, unlike the read-only PropertyDescriptorCollection.Empty.
        Dim filteredPropertyCollection As New PropertyDescriptorCollection(New PropertyDescriptor() {Nothing})
        filteredPropertyCollection.RemoveAt(0)

        ' The name list is requested for the column's current field, read through the ColumnValue
        ' getter.
        Dim relevantProperties As List(Of String) = GetRelevantPropertyNames(Me.ColumnValue)

        ' The result keeps TypeDescriptor's order, not the list's. A name listed twice still gives
        ' one descriptor, since the loop runs over the reflected properties, and listed names with
        ' no matching property are dropped.
        For Each descriptor As PropertyDescriptor In properties
            If relevantProperties.Contains(descriptor.Name) Then filteredPropertyCollection.Add(descriptor)
        Next

        Return filteredPropertyCollection
    End Function

    ''' <summary>
    ''' This member and the ones after it delegate to TypeDescriptor with noCustomTypeDesc True and
    ''' so give the default reflected metadata; only the two GetProperties overloads filter.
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
        ' An empty attribute array applies no attribute filter, so only the name list decides what
        ' is shown.
        Return GetFilteredProperties(New System.Attribute(-1) {})
    End Function

    Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' Attribute filtering happens first in TypeDescriptor; the name filter then runs on what
        ' remains.
        Return GetFilteredProperties(attributes)
    End Function

    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        ' Property descriptors read and write their values on this header itself.
        Return Me
    End Function
#End Region

#Region "CollectionEditor"
    ''' <summary>
    ''' Collection editor for lists of these headers; new items it creates are always
    ''' ComparisonTableHeader, which uses the parameterless constructor.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            ' The edited collection type is passed straight to the base editor.
            MyBase.New(type)
        End Sub

        Protected Overrides Function CreateNewItemTypes() As Type()
            ' Offering a single type means the editor's Add button creates a ComparisonTableHeader
            ' without asking which type to add.
            Return New Type() {GetType(ComparisonTableHeader)}
        End Function

    End Class
#End Region

    ''' <summary>
    ''' Each member is paired with a localised resource key through LocalizableDescription and this
    ''' converter. Members take implicit values in declaration order, from Name = 0 to Blank = 42,
    ''' so inserting or moving one renumbers every member after it.
    ''' </summary>
    <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        <LocalizableDescription("str_Name1")>
        Name

        <LocalizableDescription("str_Resolution3")>
        Resolution

        ''' <summary>
        ''' Shown as a number through formatColumnValue but given no unit converter.
        ''' </summary>
        <LocalizableDescription("str_Match")>
        MatchPercent

        <LocalizableDescription("str_Left_Scenario_ID")>
        LeftScenarioId

        <LocalizableDescription("str_Right_Scenario_ID")>
        RightScenarioId

        <LocalizableDescription("str_Left_Blast_IDs")>
        LeftBlastIds

        <LocalizableDescription("str_Right_Blast_IDs")>
        RightBlastIds

        <LocalizableDescription("str_Prior_Blast_Equality")>
        PriorBlastEquality

        ''' <summary>
        ''' Volume group, values 8 to 19: each of the twelve gets the m3/cy converter and has its
        ''' cell formatted by formatColumnValue.
        ''' </summary>
        <LocalizableDescription("str_Left_Minus_Right_Volume")>
        LeftMinusRightVolume
        <LocalizableDescription("str_Left_Minus_Right_Ore_Volume")>
        LeftMinusRightOreVolume
        <LocalizableDescription("str_Left_Minus_Right_Host_Volume")>
        LeftMinusRightHostVolume

        <LocalizableDescription("str_Right_Minus_Left_Volume")>
        RightMinusLeftVolume
        <LocalizableDescription("str_Right_Minus_Left_Ore_Volume")>
        RightMinusLeftOreVolume
        <LocalizableDescription("str_Right_Minus_Left_Host_Volume")>
        RightMinusLeftHostVolume

        <LocalizableDescription("str_Total_Ore_Volume_Difference")>
        TotalOreVolumeDifference
        <LocalizableDescription("str_Total_Host_Rock_Volume_Difference")>
        TotalHostVolumeDifference

        <LocalizableDescription("str_Intersection_Volume")>
        IntersectionVolume
        <LocalizableDescription("str_Intersection_Ore_Volume")>
        IntersectionOreVolume
        <LocalizableDescription("str_Intersection_Host_Rock_Volume")>
        IntersectionHostVolume

        <LocalizableDescription("str_Total_Volume_Difference")>
        TotalVolumeDifference

        ''' <summary>
        ''' Voxel-count group, values 20 to 29: cells are plain whole numbers with no converter.
        ''' </summary>
        <LocalizableDescription("str_Left_Minus_Right_Voxel_Count")>
        LeftMinusRightVoxelCount
        <LocalizableDescription("str_Left_Minus_Right_Ore_Voxel_Count")>
        LeftMinusRightOreVoxelCount
        <LocalizableDescription("str_Left_Minus_Right_Host_Rock_Voxel_Count")>
        LeftMinusRightHostVoxelCount

        <LocalizableDescription("str_Right_Minus_Left_Voxel_Count")>
        RightMinusLeftVoxelCount
        <LocalizableDescription("str_Right_Minus_Left_Ore_Voxel_Count")>
        RightMinusLeftOreVoxelCount
        <LocalizableDescription("str_Right_Minus_Left_Host_Rock_Voxel_Count")>
        RightMinusLeftHostVoxelCount

        <LocalizableDescription("str_Intersection_Voxel_Count")>
        IntersectionVoxelCount
        <LocalizableDescription("str_Intersection_Ore_Voxel_Count")>
        IntersectionOreVoxelCount
        <LocalizableDescription("str_Intersection_Host_Rock_Voxel_Count")>
        IntersectionHostVoxelCount

        <LocalizableDescription("str_Total_Difference_Voxel_Count")>
        TotalDifferenceVoxelCount

        ''' <summary>
        ''' Tonnage group, values 30 to 41: each of the twelve gets the T/lbs converter and has its
        ''' cell formatted by formatColumnValue.
        ''' </summary>
        <LocalizableDescription("str_Left_Minus_Right_Tonnage")>
        LeftMinusRightTonnage
        <LocalizableDescription("str_Left_Minus_Right_Ore_Tonnage")>
        LeftMinusRightOreTonnage
        <LocalizableDescription("str_Left_Minus_Right_Host_Rock_Tonnage")>
        LeftMinusRightHostTonnage

        <LocalizableDescription("str_Right_Minus_Left_Tonnage")>
        RightMinusLeftTonnage
        <LocalizableDescription("str_Right_Minus_Left_Ore_Tonnage")>
        RightMinusLeftOreTonnage
        <LocalizableDescription("str_Right_Minus_Left_Host_Rock_Tonnage")>
        RightMinusLeftHostTonnage

        <LocalizableDescription("str_Intersection_Tonnage")>
        IntersectionTonnage
        <LocalizableDescription("str_Intersection_Ore_Tonnage")>
        IntersectionOreTonnage
        <LocalizableDescription("str_Intersection_Host_Rock_Tonnage")>
        IntersectionHostTonnage

        <LocalizableDescription("str_Total_Ore_Tonnage_Difference")>
        TotalOreTonnageDifference
        <LocalizableDescription("str_Total_Host_Rock_Tonnage_Difference")>
        TotalHostTonnageDifference
        <LocalizableDescription("str_Total_Tonnage_Difference")>
        TotalTonnageDifference
        ''' <summary>
        ''' Blank gives an empty cell, and an empty header when no custom text is set.
        ''' </summary>
        <LocalizableDescription("str_Blank")>
        Blank
    End Enum
End Class
