' Describes one column of a per-scenario table: the TableField held in ColumnValue decides which
' figure getValue reads from a Scenario and which unit converter setConverter puts in the base
' class. Setting ColumnValue stores the field as an integer in the base Value, rebuilds the
' converter and then raises a change notice. As an ICustomTypeDescriptor, the header shows a
' property grid only the basic properties, plus rounding and unit properties for the nine measured
' fields. The nested CollectionEditor makes the designer create new columns of this type.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports UUBase
Imports UUBase.Common.Math.Units
Imports UUBase.Common.Utility

Public Class PerScenarioTableHeader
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
    ''' Name passed to OnPropertyChanged when ColumnValue changes; it matches the property's own
    ''' name.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

    ''' <summary>
    ''' The field is kept as its integer in the base Value, so DetonatorCount is stored as 29 and
    ''' cast back on read.
    ''' </summary>
    Public Property ColumnValue As TableField
        Get
            Return CType(MyBase.Value, TableField)
        End Get
        Set(newValue As TableField)
            ' Reassigning the same field returns here, so the converter is not rebuilt and no
            ' change notice is raised.
            If MyBase.Value = CInt(newValue) Then Return
            MyBase.Value = CInt(newValue)
            ' The converter is replaced before the notice, so handlers that read it see the one
            ' that matches the new field.
            setConverter()
            OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' Picks the converter pair for the current field: volumes use m3 and ft3, tonnages tonne and
    ''' ushort, charge weight kg and lb, and the two lengths m and Feet. Counts, Id and Blank get
    ''' none.
    ''' </summary>
    Private Sub setConverter()
        Select Case ColumnValue
            Case TableField.BreakThroughCount,
                 TableField.ChargeCount,
                 TableField.DetonatorCount,
                 TableField.HoleCount,
                 TableField.PivotCount,
                 TableField.PrimerCount,
                 TableField.RingSetCount,
                 TableField.BlastCount,
                 TableField.RingCount
                ' Counts are unitless, so any converter left from a previous field is cleared.
                MyBase._unitConverter = Nothing
            Case TableField.OreVolume,
                 TableField.HostRockVolume,
                 TableField.TotalVolume
                MyBase._unitConverter = New VolumeConverter(Volume.Unit.m3, Volume.Unit.ft3)
            Case TableField.OreTonnage,
                 TableField.HostRockTonnage,
                 TableField.TotalTonnage
                MyBase._unitConverter = New WeightConverter(Weight.unit.tonne, Weight.unit.ushort)
            Case TableField.TotalChargeWeight
                MyBase._unitConverter = New WeightConverter(Weight.unit.kg, Weight.unit.lb)
            Case TableField.TotalLengthDrilled,
                 TableField.TotalChargeLength
                MyBase._unitConverter = New LengthConverter(Length.Unit.m, Length.Unit.Feet)
            Case Else
                MyBase._unitConverter = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Custom header text wins. Without it, Blank gives an empty header and every other field gives
    ''' the str_Ring_Data resource text.
    ''' </summary>
    Public Overrides Function ToString() As String
        If String.IsNullOrEmpty(_headerText) Then
            If ColumnValue = TableField.Blank Then Return ""
            Return My.Resources.UI_Strings.str_Ring_Data
        End If
        Return _headerText
    End Function

    ''' <summary>
    ''' Counts return their integer text straight away and Id returns scenario.ID, so none of them
    ''' are formatted. Measured fields pass their raw value through convert with projectIsBaseUnits
    ''' and fall through to formatColumnValue. NaN is only a starting value: every branch that falls
    ''' through assigns numericValue.
    ''' </summary>
    Public Function getValue(scenario As Scenario, projectIsBaseUnits As Boolean) As String
        Dim numericValue As Double
        Dim intValue As Integer
        numericValue = Double.NaN
        Select Case CType(Value, TableField)
            Case TableField.BreakThroughCount
                intValue = scenario.GetBreakthroughCount
                Return intValue.ToString
            Case TableField.ChargeCount
                intValue = scenario.GetChargeCount
                Return intValue.ToString
            Case TableField.DetonatorCount
                ' Detonators are read as a Double, so the text comes from Double.ToString: 12
                ' gives "12", but a fractional value would show its decimals.
                Dim detonators As Double = scenario.GetDetonatorCount
                Return detonators.ToString
            Case TableField.HoleCount
                intValue = scenario.GetHoleCount
                Return intValue.ToString
            Case TableField.HostRockVolume
                numericValue = convert(scenario.CalculateHostRockVolumeBroken, projectIsBaseUnits)
            Case TableField.HostRockTonnage
                ' Host rock tonnage needs host rock material on the project; without it the cell
                ' shows the String1147 resource text instead of a number.
                If scenario.Project.HostRock Is Nothing Then
                    Return My.Resources.UI_Strings.String1147
                Else
                    numericValue = convert(scenario.CalculateHostRockTonnage, projectIsBaseUnits)
                End If
            Case TableField.TotalLengthDrilled
                numericValue = convert(scenario.CalculateLengthDrilled, projectIsBaseUnits)
            Case TableField.TotalChargeWeight
                numericValue = convert(scenario.CalculateMassOfExplosives, projectIsBaseUnits)
            Case TableField.OreVolume
                numericValue = convert(scenario.CalculateOreVolumeBroken, projectIsBaseUnits)
            Case TableField.OreTonnage
                ' Same placeholder rule as host rock tonnage, applied to the ore material.
                If scenario.Project.Ore Is Nothing Then
                    Return My.Resources.UI_Strings.String1147
                Else
                    numericValue = convert(scenario.CalculateOreTonnage, projectIsBaseUnits)
                End If
            Case TableField.PivotCount
                intValue = scenario.GetPivotCount
                Return intValue.ToString
            Case TableField.PrimerCount
                intValue = scenario.GetPrimerCount
                Return intValue.ToString
            Case TableField.RingCount
                intValue = scenario.GetRingCount
                Return intValue.ToString
            Case TableField.TotalVolume
                ' Ore and host rock volumes are summed before one convert call, so the total is
                ' converted once, not per part.
                numericValue = convert((scenario.CalculateOreVolumeBroken + scenario.CalculateHostRockVolumeBroken), projectIsBaseUnits)
            Case TableField.TotalChargeLength
                numericValue = convert(scenario.CalculateTotalChargeLength, projectIsBaseUnits)
            Case TableField.TotalTonnage
                ' Or evaluates both checks; if either material is missing, the placeholder is
                ' returned instead of a total.
                If scenario.Project.Ore Is Nothing Or scenario.Project.HostRock Is Nothing Then
                    Return My.Resources.UI_Strings.String1147
                Else
                    numericValue = convert(scenario.CalculateTotalTonnage, projectIsBaseUnits)
                End If
            Case TableField.Id
                Return scenario.ID
            Case TableField.RingSetCount
                intValue = scenario.GetRingSetCount
                Return intValue.ToString
            Case TableField.BlastCount
                intValue = scenario.GetBlastCount
                Return intValue.ToString
            ' Any other value gets an empty cell, for example Blank (16).
            Case Else
                Return String.Empty
        End Select
        ' Only the measured, converted fields reach this line.
        Return formatColumnValue(numericValue, projectIsBaseUnits)
    End Function

    ''' <summary>
    ''' Returns the property names the grid may show. The base's basic properties are always
    ''' included. The nine measured fields also get rounding properties (called with False) and unit
    ''' properties. These are the same nine fields that get a converter in setConverter, so the two
    ''' lists must stay in step.
    ''' </summary>
    Private Function getPropertiesForColumn(fixedColumnValue As TableField) As List(Of String)
        Dim propList = MyBase.GetBasicProperties()
        Select Case fixedColumnValue
            Case TableField.TotalLengthDrilled,
                 TableField.TotalChargeLength,
                 TableField.TotalChargeWeight,
                 TableField.OreVolume,
                 TableField.HostRockVolume,
                 TableField.TotalVolume,
                 TableField.OreTonnage,
                 TableField.HostRockTonnage,
                 TableField.TotalTonnage
                propList.AddRange(GetRoundingProperties(False))
                propList.AddRange(GetUnitProperties())
        End Select
        Return propList
    End Function

    ''' <summary>
    ''' Reads the full property set with noCustomTypeDesc True, so TypeDescriptor does not call back
    ''' into this class's GetProperties. It then keeps only descriptors whose names are on the
    ''' column's list, in their original order.
    ''' </summary>
    Protected Overloads Function GetFilteredProperties(ByVal attributes As System.Attribute()) As PropertyDescriptorCollection
        Dim ps As PropertyDescriptorCollection
        Dim filtered As PropertyDescriptorCollection
        ps = TypeDescriptor.GetProperties(Me, attributes, True)
        ' Built from a one-slot array whose slot is then removed, leaving an empty collection that
        ' Add can fill.
        filtered = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        filtered.RemoveAt(0)
        Dim listOfStrings = getPropertiesForColumn(ColumnValue)
        For Each p As PropertyDescriptor In ps
            If Not listOfStrings.Contains(p.Name) Then Continue For
            filtered.Add(p)
        Next
        Return filtered
    End Function

    ''' <summary>
    ''' This and the other ICustomTypeDescriptor members below pass noCustomTypeDesc True and return
    ''' TypeDescriptor's default information. Only GetProperties is filtered by field.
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

    Public Overloads Function GetEditor(editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Overloads Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Overloads Function GetEvents(attributes As Attribute()) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    Public Overloads Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' An empty attribute array means no attribute filter, so only the per-field name list
        ' decides what is shown.
        Return GetFilteredProperties(New Attribute(-1) {})
    End Function

    Public Overloads Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Returns Me, so the grid reads and writes every shown property on this header instance.
    ''' </summary>
    Public Overloads Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

    ''' <summary>
    ''' Display names come from the localized description keys through
    ''' LocalizableEnumDescriptionTypeConverter. Because a column holds its field as an integer,
    ''' renumbering or reordering members changes which field a stored value means.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        ''' <summary>
        ''' Implicit numbering runs from Id = 0 to Blank = 16.
        ''' </summary>
        <LocalizableDescription("str_per_scenario_table_id")>
        Id

        <LocalizableDescription("str_per_scenario_table_ringcount")>
        RingCount

        <LocalizableDescription("str_per_scenario_table_totallengthdrilled")>
        TotalLengthDrilled

        <LocalizableDescription("str_per_scenario_table_totalchargelength")>
        TotalChargeLength

        <LocalizableDescription("str_per_scenario_table_totalchargeweight")>
        TotalChargeWeight

        <LocalizableDescription("str_per_scenario_table_breakthroughcount")>
        BreakThroughCount

        <LocalizableDescription("str_per_scenario_table_pivotcount")>
        PivotCount

        <LocalizableDescription("str_per_scenario_table_chargecount")>
        ChargeCount

        <LocalizableDescription("str_per_scenario_table_primercount")>
        PrimerCount

        <LocalizableDescription("str_per_scenario_table_holecount")>
        HoleCount

        <LocalizableDescription("str_per_scenario_table_orevolume")>
        OreVolume

        <LocalizableDescription("str_per_scenario_table_hostrockvolume")>
        HostRockVolume

        <LocalizableDescription("str_per_scenario_table_totalvolume")>
        TotalVolume

        <LocalizableDescription("str_per_scenario_table_oretonnage")>
        OreTonnage

        <LocalizableDescription("str_per_scenario_table_hostrocktonnage")>
        HostRockTonnage

        <LocalizableDescription("str_per_scenario_table_totaltonnage")>
        TotalTonnage

        <LocalizableDescription("str_per_scenario_table_blank")>
        Blank

        <LocalizableDescription("str_per_scenario_table_ringsetcount")>
        RingSetCount = 23

        <LocalizableDescription("str_per_scenario_table_blastcount")>
        BlastCount = 24

        <LocalizableDescription("str_per_scenario_table_detonatorcount")>
        DetonatorCount = 29
    End Enum

    ''' <summary>
    ''' Lets the designer's collection editor add columns of this class.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor
        Public Sub New(type As Type)
            ' The collection type is handed to the base editor unchanged.
            MyBase.New(type)
        End Sub

        ''' <summary>
        ''' A single type is returned, so the editor's Add creates only PerScenarioTableHeader,
        ''' through its parameterless constructor.
        ''' </summary>
        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type() {GetType(PerScenarioTableHeader)}
        End Function
    End Class
End Class
