' Defines a table column header that turns one chosen field (rings, weight, delay, sequence or
' explosive) into cell text and totals for a per-weight-per-delay table. Setting ColumnValue
' resets where the unit label goes, rebuilds the unit converter and then raises a change
' notification. getValue formats one row from its prime times and charges, while getTotal formats
' a blast-wide figure, but only for the weight field. The ICustomTypeDescriptor members hand most
' lookups to TypeDescriptor, and only the property list is narrowed to a set of names from the
' base class. A nested collection editor lets the designer create new items of this header type
' only.
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units

Public Class PerWeightPerDelayTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>A column as the collection editor adds it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>A column read back from the stream, as TableHeader writes it.</summary>
    Public Sub New(inputStream As IO.Stream)
        MyBase.New(inputStream)
    End Sub

#Region "Column Properties"

#Region "Column Names"
    ''' <summary>
    ''' Passed to OnPropertyChanged when the field changes, so it has to match the ColumnValue
    ''' property name that listeners bind to.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"
#End Region

    <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    <LocalizableDisplayName("str_Column_Value")>
    Public Property ColumnValue As TableField
        Get
            ' The field is held in the base class Value and cast back to the enum here, so Blank
            ' reads as 0.
            Return CType(MyBase.Value, TableField)
        End Get
        Set(newField As TableField)
            ' Assigning the field that is already set does nothing, so the postfix setting is kept
            ' and no change event fires.
            If Not MyBase.Value = newField Then
                MyBase.Value = newField
                ' Picking a new field moves the unit label back to the header, which drops any
                ' per-value postfix the user chose for the old field.
                UnitPostfix = PostfixOptions.Header
                ' The converter is rebuilt before the event is raised, so listeners already see a
                ' converter that matches the new field.
                UpdateUnitConverter()
                OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Weight gets a converter from kilogram (base) to metric ton (target), and Delay gets
    ''' millisecond to millisecond. Every other field sets the converter to Nothing, so code that
    ''' reads _unitConverter must allow for that.
    ''' </summary>
    Private Sub UpdateUnitConverter()
        Dim columnArrangement As Integer = Me.Value

        Select Case columnArrangement
            Case TableField.Weight
                _unitConverter = New WeightConverter(Weight.unit.kilogram, Weight.unit.ton_metric)
                Exit Select
            Case TableField.Delay
                ' Both units are milliseconds, so this converter only supplies a unit label and
                ' does no scaling.
                _unitConverter = New TimeConverter(Time.unit.millisecond, Time.unit.millisecond)
                Exit Select
            Case Else
                _unitConverter = Nothing
        End Select

    End Sub

    ''' <summary> This method returns the name of the given item in the datagrid </summary>
    ''' <returns> String </returns>
    Public Overrides Function ToString() As String
        Dim str As String
        ' Own header text comes first. A Blank field (value 0) shows an empty string, and any
        ' other field falls back to the localized table name.
        If Not String.IsNullOrEmpty(_headerText) Then
            str = _headerText
        ElseIf Me.Value = 0 Then
            str = ""
        ElseIf String.IsNullOrEmpty(_headerText) Then
            str = My.Resources.UI_Strings.str_Weight_Per_Delay_Table
        End If
        Return str
    End Function

    ''' <summary>
    ''' Formats one table row for the current field. Fields that are not handled, including Blank,
    ''' give an empty string.
    ''' </summary>
    Public Function getValue(primeTime As List(Of Double), current_blast As Blast, projectIsBaseUnits As Boolean, ByRef charges As List(Of Charge), separate_summation_of_mass As Boolean) As String
        Dim metricIsBase As Boolean = projectIsBaseUnits
        ' A column unit setting other than Project overrides the project's choice: Metric means
        ' base units, and any other setting means the value is converted.
        If Units <> UnitType.Project Then
            metricIsBase = Units = UnitType.Metric
        End If

        Select Case Me.Value
            Case TableField.Rings
                If charges Is Nothing OrElse charges.Count = 0 Then
                    Return String.Empty
                Else
                    ' Charges without a hole or ring are skipped. Ring ids keep the order in which
                    ' they first appear and are not sorted.
                    Dim rings = charges.Where(Function(charge) charge.Hole IsNot Nothing AndAlso charge.Hole.Ring IsNot Nothing).Select(Function(charge) charge.Hole.Ring.Id).Distinct()
                    Return String.Join(", ", rings)
                End If
            Case TableField.Weight
                If charges Is Nothing OrElse charges.Count = 0 Then
                    Return String.Empty
                Else
                    ' Charges are grouped by explosive and mass is summed per group, skipping null
                    ' charges and charges with no explosive. For example, A at 10 kg and 15 kg
                    ' plus B at 5 kg gives groups A=25 and B=5, or 30 when combined.
                    Dim data = charges.Where(Function(charge) charge IsNot Nothing AndAlso charge.Explosive IsNot Nothing).GroupBy(Function(charge) charge.Explosive, Function(explosiveKey, chargeGroup) New With {.Explosive = explosiveKey, .Group = chargeGroup, .Sum = chargeGroup.Sum(Function(charge) charge.mass)})
                    If separate_summation_of_mass Then
                        Dim list = New List(Of String)
                        Dim weightConverter As New WeightConverter(Weight.unit.kilogram, Weight.unit.ton_metric)
                        For Each item In data
                            ' In base units the kilogram sum is shown as it is. Otherwise it goes
                            ' through ConvertFromBase to the converter's target unit before
                            ' rounding.
                            Dim valueText = _roundingProvider.RoundToString(If(metricIsBase, item.Sum, weightConverter.ConvertFromBase(item.Sum)))
                            ' A unit label is added to the value only when the postfix is set to
                            ' Values. With a header postfix the number stays bare.
                            valueText = If(_unitPostfix = PostfixOptions.Values, $"{valueText} {If(metricIsBase, weightConverter.BaseUnit, weightConverter.TargetUnit)}", valueText)
                            valueText = $"{item.Explosive.ID}: {valueText}"
                            list.Add(valueText)
                        Next
                        Return String.Join(", ", list)
                    Else
                        Dim weightConverter As New WeightConverter(Weight.unit.kilogram, Weight.unit.ton_metric)
                        ' If no charge has an explosive, the sum is 0 and is still rounded and
                        ' returned rather than left empty.
                        Dim sum = data.Sum(Function(m) m.Sum)
                        Dim valueText = _roundingProvider.RoundToString(If(metricIsBase, sum, weightConverter.ConvertFromBase(sum)))
                        valueText = If(_unitPostfix = PostfixOptions.Values, $"{valueText} {If(metricIsBase, weightConverter.BaseUnit, weightConverter.TargetUnit)}", valueText)
                        Return valueText
                    End If
                End If
            Case TableField.Delay
                ' Prime times are multiplied by 1000, so 0.0257 becomes 25.7 in milliseconds. An
                ' empty list gives an empty string.
                Dim list = primeTime.Select(Function(d) d * 1000).ToList()
                Dim returnList As List(Of String) = New List(Of String)()
                For Each delayValue As Double In list
                    ' With unit postfixes on values the full value is printed with the unit, e.g.
                    ' 25.7; otherwise it is rounded by the column's rounding settings.
                    Dim newValue As String = If(Me._unitPostfix = PostfixOptions.Values, String.Format("{0} {1}", delayValue, New TimeConverter(Time.unit.millisecond, Time.unit.millisecond).BaseUnit), _roundingProvider.RoundToString(delayValue))
                    returnList.Add(newValue)
                Next

                Return String.Join(", ", returnList)
            Case TableField.Sequence
                If charges Is Nothing OrElse charges.Count = 0 Then
                    Return String.Empty
                Else
                    ' Unlike the weight and explosive cases, this uses every charge whether or not
                    ' it has an explosive. Sequences are made distinct and then sorted ascending.
                    Dim sequences = charges.Select(Function(c As Charge) c.Sequence).Distinct().ToList()
                    sequences.Sort()
                    Return String.Join(", ", sequences)
                End If
            Case TableField.Explosive
                If charges Is Nothing OrElse charges.Count = 0 Then
                    Return String.Empty
                Else
                    ' Distinct keeps the first-seen order of an already ordered sequence, so the
                    ' IDs stay sorted. The count check catches a list where no charge has an
                    ' explosive.
                    Dim Explosives = charges.Where(Function(charge) charge.Explosive IsNot Nothing).Select(Function(charge) charge.Explosive.ID).OrderBy(Function(ID) ID).Distinct()
                    If Explosives Is Nothing OrElse Explosives.Count = 0 Then
                        Return String.Empty
                    Else
                        Return String.Join(", ", Explosives)
                    End If
                End If
            Case Else
                Return String.Empty
        End Select

    End Function

    ''' <summary>
    ''' Only the weight field produces a total, and it reads blast-wide figures instead of the row's
    ''' charges. Rings returns empty on purpose, and every other field falls through to the empty
    ''' string at the end.
    ''' </summary>
    Public Function getTotal(current_blast As Blast, projectIsBaseUnits As Boolean, separate_summation_of_mass As Boolean) As String
        Dim metricIsBase As Boolean = projectIsBaseUnits
        If Units <> UnitType.Project Then
            metricIsBase = Units = UnitType.Metric
        End If

        Select Case Me.Value
            Case TableField.Rings
                Return String.Empty
            Case TableField.Weight

                Dim weightConverter As New WeightConverter(Weight.unit.kilogram, Weight.unit.ton_metric)
                ' Keys are explosives. A Nothing key is skipped below, so mass that has no
                ' explosive is left out of the separate listing.
                Dim massByExplosive = current_blast.GetMassByExplosive()

                If separate_summation_of_mass Then
                    Dim strings As New List(Of String)()
                    For Each explosiveKey In massByExplosive.Keys
                        If explosiveKey IsNot Nothing Then
                            Dim mass = If(metricIsBase, massByExplosive(explosiveKey), weightConverter.ConvertFromBase(massByExplosive(explosiveKey)))
                            Dim valueText = _roundingProvider.RoundToString(mass)
                            valueText = If(_unitPostfix = PostfixOptions.Values, $"{valueText} {If(metricIsBase, weightConverter.BaseUnit, weightConverter.TargetUnit)}", valueText)

                            valueText = $"{explosiveKey.ID}: {valueText}"
                            strings.Add(valueText)
                        End If
                    Next
                    Return String.Join(", ", strings)
                Else
                    ' The combined total comes from MassOfExplosives, not from adding up the
                    ' per-explosive dictionary.
                    Dim mass As Double = If(metricIsBase, current_blast.MassOfExplosives, weightConverter.ConvertFromBase(current_blast.MassOfExplosives))
                    Dim valueText = _roundingProvider.RoundToString(mass)
                    valueText = If(_unitPostfix = PostfixOptions.Values, $"{valueText} {If(metricIsBase, weightConverter.BaseUnit, weightConverter.TargetUnit)}", valueText)

                    Return valueText
                End If

            Case Else

        End Select

        Return String.Empty
    End Function

    ''' <summary>
    ''' Builds the property names the grid may show: the basic, rounding, unit, sequencing and start
    ''' groups from the base class.
    ''' </summary>
    Private Function GetProperties(columnArrangement As TableField) As List(Of String)
        Dim properties = GetBasicProperties()
        properties.AddRange(GetRoundingProperties(False))
        properties.AddRange(GetUnitProperties())
        properties.AddRange(GetSequencingProperties())
        properties.AddRange(GetStartProperties())

        Return properties
    End Function

#End Region
    Protected Function GetFilteredProperties(attributes As Attribute()) As PropertyDescriptorCollection
        ' Passing True skips this class's own descriptor and uses reflection, which stops the
        ' lookup from calling back into GetProperties forever.
        Dim filteredCollection = TypeDescriptor.GetProperties(Me, attributes, True)
        ' A one-slot array followed by RemoveAt(0) gives an empty collection that can still be
        ' added to.
        Dim newCollection = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        newCollection.RemoveAt(0)
        Dim include = GetProperties(Me.ColumnValue)
        For Each descriptor As PropertyDescriptor In filteredCollection
            If include.Contains(descriptor.Name) Then
                newCollection.Add(descriptor)
            End If
        Next

        Return newCollection
    End Function

    ''' <summary>
    ''' This and the members below pass True so that TypeDescriptor uses reflection defaults instead
    ''' of calling back into this class.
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
        ' An empty attribute array means properties are filtered by name only, not by attribute.
        Return Me.GetFilteredProperties(New Attribute(-1) {})
    End Function

    Public Function GetProperties(attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return Me.GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' Descriptors always act on this header itself, not on some wrapped object.
    ''' </summary>
    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

    ''' <summary>
    ''' The converter shows the localized descriptions in the editor dropdown. Blank must stay first
    ''' because ToString treats value 0 as blank.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        <LocalizableDescription("str_Blank")> Blank
        <LocalizableDescription("str_Delay")> Delay
        <LocalizableDescription("str_Explosive")> Explosive
        <LocalizableDescription("str_Rings")> Rings
        <LocalizableDescription("str_Sequence")> Sequence
        <LocalizableDescription("str_Weight")> Weight
    End Enum

    ''' <summary>
    ''' Lets a collection property open an editor whose Add command offers only this header type,
    ''' built with the parameterless constructor.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor
        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub
        Protected Overrides Function CreateNewItemTypes() As Type()
            Return {GetType(PerWeightPerDelayTableHeader)}
        End Function
    End Class


End Class
