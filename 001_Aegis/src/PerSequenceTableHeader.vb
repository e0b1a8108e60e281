' Defines one column of a per-charge table: the TableField chosen through ColumnValue decides
' which value GetValue reads from a Charge, how GetFormattedValue turns that raw value into text,
' and which unit converter and rounding apply. GetValue sorts the charge's priming points by
' distance to collar, so the list fields come back in the same order for a given charge. Sorting
' and filtering go through FormatValue, which reuses GetFormattedValue except for Breakthrough.
' The ICustomTypeDescriptor members make a property grid show only the properties that suit the
' current field, so ColumnValue should be set before the header is edited or formatted.
Imports System.ComponentModel
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units

Public Class PerSequenceTableHeader
    Inherits TableHeader
    Implements ICustomTypeDescriptor

#Region "Fields"
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"
#End Region

    ''' <summary>
    ''' Typed view of the base Value; the CType maps it to TableField by Integer value.
    ''' </summary>
    Public Property ColumnValue As TableField
        Get
            Return CType(Value, TableField)
        End Get
        Set(value As TableField)
            ' Setting the same field again returns early, so no change notification is raised and
            ' RoundTo is left alone.
            If (Me.Value = value) Then Return
            ' Delay columns get RoundTo 1 before the field changes, so any earlier rounding choice
            ' is replaced.
            If (value = TableField.Delay OrElse value = TableField.UniqueDelays) Then
                RoundTo = 1
            End If
            Me.Value = value
            ' Must run after Value is assigned because SetUnitConverter switches on Value, not on
            ' the new argument.
            SetUnitConverter()
            OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
        End Set
    End Property

    ''' <summary>
    ''' Chooses the converter pair for the current field, metric unit first and imperial second;
    ''' fields with no unit (Sequence, Ring, Hole, Deck, Breakthrough, Explosive, Blank,
    ''' DelayNumber) end with Nothing.
    ''' </summary>
    Private Sub SetUnitConverter()
        '...Just set using the value -- if none is to be used (or needed), then don't set an UnitConverter.

        Select Case Value
            Case TableField.Delay, TableField.UniqueDelays
                ' Delays use milliseconds on both sides, so a converter exists but the unit stays
                ' the same.
                _unitConverter = New TimeConverter(Time.unit.ms, Time.unit.ms)

            Case TableField.Position, TableField.DistanceToCollar, TableField.DetonatorLegLength,
                TableField.ChargeLength, TableField.DeckFrom, TableField.DeckTo
                _unitConverter = New LengthConverter(Length.Unit.m, Length.Unit.ft)

            Case TableField.ChargeWeight
                _unitConverter = New WeightConverter(Weight.unit.kg, Weight.unit.lb)

            ' Diameter is shown in mm or inches, unlike the other lengths which use m or ft.
            Case TableField.ChargeDiameter
                _unitConverter = New LengthConverter(Length.Unit.mm, Length.Unit.inch)

            Case Else
                _unitConverter = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Falls back to the blast-data caption whenever no header text is set; otherwise the header
    ''' text is returned as is.
    ''' </summary>
    Public Overrides Function ToString() As String
        If (String.IsNullOrEmpty(_headerText) AndAlso Value = TableField.Blank) Then Return My.Resources.UI_Strings.str_Blast_Data '...see UUT-120.

        If (String.IsNullOrEmpty(_headerText)) Then Return My.Resources.UI_Strings.str_Blast_Data
        Return _headerText
    End Function

    ''' <summary>
    ''' Sorting and filtering share FormatValue, so both compare the same value a cell shows.
    ''' </summary>
    Public Overrides Function GetValueForSorting(value As Object, dataSource As Object, isProjectMetric As Boolean) As Object
        Return FormatValue(value, dataSource, isProjectMetric)
    End Function
    Public Overrides Function GetValueForFiltering(value As Object, dataSource As Object, isProjectMetric As Boolean) As Object
        Return FormatValue(value, dataSource, isProjectMetric)
    End Function
    ''' <summary>
    ''' Returns an empty string for Nothing, a Boolean for Breakthrough so that column sorts and
    ''' filters as true or false, and the formatted text otherwise; any exception gives the error
    ''' caption.
    ''' </summary>
    Private Function FormatValue(value As Object, dataSource As Object, isProjectMetric As Boolean) As Object
        Try

            If (value Is Nothing) Then
                Return String.Empty
            End If

            Dim tf = Me.Value

            If tf = TableField.Breakthrough Then
                Return CBool(value)
            End If

            Return GetFormattedValue(value, dataSource, isProjectMetric)

        Catch exp As Exception
        End Try

        Return My.Resources.UI_Strings.str_Err

    End Function
    ''' <summary>
    ''' Each Exit Try jumps past End Try to the error caption, so a value of the wrong type for the
    ''' field, or a field not listed, shows as the error text rather than throwing.
    ''' </summary>
    Public Overrides Function GetFormattedValue(value As Object, dataSource As Object, isProjectMetric As Boolean) As String

        Try
            If value Is Nothing Then
                Return String.Empty
            End If

            Select Case Me.Value

                Case TableField.Position, TableField.DistanceToCollar, TableField.DetonatorLegLength
                    ' Position, distance-to-collar and leg-length values come from GetValue as a
                    ' sequence of doubles, one per priming point, and each element is converted
                    ' and formatted on its own before joining with the comma resource.
                    Dim v = TryCast(value, IEnumerable(Of Double))
                    If v Is Nothing Then Exit Try
                    Dim vList = v.Select(Function(p) formatColumnValue(convert(p, isProjectMetric), isProjectMetric))
                    Return String.Join(My.Resources.UI_Strings.str_Comma, vList)

                Case TableField.Delay, TableField.UniqueDelays
                    Dim v = TryCast(value, IEnumerable(Of Double))
                    If v Is Nothing Then Exit Try
                    '...assume the values are in milli seconds.
                    Dim vList = v.Select(Function(d) formatColumnValue(d, isProjectMetric))
                    Return String.Join(My.Resources.UI_Strings.str_Comma, vList)

                Case TableField.DelayNumber
                    Dim v = TryCast(value, IEnumerable(Of Double))
                    If v Is Nothing Then Exit Try
                    ' Delay numbers are joined as they are, with no rounding or unit formatting.
                    Return String.Join(My.Resources.UI_Strings.str_Comma, v)

                Case TableField.Sequence, TableField.Ring, TableField.Hole, TableField.Deck, TableField.Explosive, TableField.Blank
                    Return value.ToString

                Case TableField.Breakthrough
                    ' Only a true flag shows text; false shows an empty cell.
                    If (CBool(value) = True) Then
                        Return True
                    End If
                    Return String.Empty

                Case TableField.ChargeLength, TableField.ChargeDiameter, TableField.ChargeWeight, TableField.DeckFrom, TableField.DeckTo
                    ' Scalar charge fields must arrive as a Double; an Integer or Single here ends
                    ' in the error caption.
                    If (TypeOf (value) IsNot Double) Then Exit Try

                    Dim v As Double = convert(CDbl(value), isProjectMetric)
                    Return formatColumnValue(v, isProjectMetric)

                Case Else
                    Exit Try

            End Select

        Catch exp As Exception
        End Try

        Return My.Resources.UI_Strings.str_Err

    End Function

#Region "Value"
    ''' <summary>
    ''' Reads the raw value for this column from one charge; the result type depends on the field:
    ''' text, Integer, Boolean, Double, a list of doubles or a lazy sequence of doubles, which
    ''' GetFormattedValue then expects.
    ''' </summary>
    Public Function GetValue(charge As Charge, projectIsBaseUnits As Boolean) As Object
        Dim val As Object = Nothing

        ' Copies the priming points so sorting does not reorder the charge's own collection.
        Dim pp As New List(Of PrimingPoint)()
        pp.AddRange(charge.primingPoints)
        ' Nothing entries sort first, then points go in ascending distanceToCollar; this keeps
        ' Delay, Position and leg-length lists aligned point by point.
        pp.Sort(Function(x, y)
                    If x Is Nothing AndAlso y Is Nothing Then
                        Return 0
                    ElseIf x Is Nothing Then
                        Return -1
                    ElseIf y Is Nothing Then
                        Return 1
                    End If
                    Return x.distanceToCollar.CompareTo(y.distanceToCollar)
                End Function)

        Select Case Value
            Case TableField.Blank
                val = String.Empty

            Case TableField.Sequence
                Dim seq As Integer = charge.Sequence
                val = seq.ToString

            Case TableField.Ring
                val = charge.Hole.Ring.Id

            Case TableField.Hole
                val = charge.Hole.Id

            Case TableField.Delay
                '...This will return the extended pattern - just need to map to text.
                val = pp.Select(Function(p As PrimingPoint) 1000 * p.PrimeTime)

            Case TableField.UniqueDelays
                ' Distinct drops repeated delays after conversion, so two points primed at 0.025 s
                ' give a single 25.
                val = pp.Select(Function(p As PrimingPoint) Time.Convert(p.PrimeTime, Time.unit.s, Time.unit.ms)).Distinct()

            Case TableField.DelayNumber
                Dim del As New List(Of Double)
                For Each p In pp
                    ' Points without a detonator, or whose detonator is not pyrotechnic, add no
                    ' delay number.
                    If (Not ((p.Detonator?.IsPyrotechnic)).GetValueOrDefault) Then Continue For
                    Dim delays = p.Detonator.PyrotechnicDelays

                    For Each delay In delays
                        If Double.IsNaN(p.PrimeTime) = True Then Continue For
                        ' A delay number is taken when the prime time in whole milliseconds equals
                        ' its DelayTime; for PrimeTime 0.025, CInt gives 25 and a delay with
                        ' DelayTime 25 adds its number once, because numbers already in the list
                        ' are skipped.
                        If (CInt(p.PrimeTime * 1000) <> delay.DelayTime OrElse del.Contains(delay.DelayNumber) = True) Then Continue For
                        del.Add(delay.DelayNumber)

                    Next delay

                Next p

                val = del

            Case TableField.Position
                val = pp.Select(Function(p) p.relativePosition)

            Case TableField.DistanceToCollar
                val = pp.Select(Function(p) p.distanceToCollar)

            Case (TableField.DetonatorLegLength)
                Dim legLengths = New List(Of Double)()

                For Each pp2 In pp
                    ' One priming point without a detonator makes the whole cell the error string
                    ' instead of a partial list.
                    If (pp2.Detonator Is Nothing) Then
                        val = My.Resources.UI_Strings.str_Error
                        Return val
                    End If

                    ' Leg length depends on where the point sits in the hole, so each point's
                    ' distance to collar is passed in.
                    legLengths.Add(pp2.Detonator.GetLegLength(pp2.distanceToCollar))
                Next pp2

                val = legLengths

            Case TableField.Deck
                ' One-based position of the charge within its hole's charges, so the first deck
                ' shows 1.
                val = charge.Hole.Charges.IndexOf(charge) + 1

            Case TableField.ChargeLength
                val = charge.length

            Case TableField.ChargeDiameter
                ' Doubles the radius and scales by 1000, so a Radius of 0.0508 gives 101.6, the
                ' figure the ChargeDiameter converter treats as millimetres.
                val = charge.Radius * 2000 ' Data is stored as Radiuses.

            Case TableField.ChargeWeight
                val = charge.mass

            Case TableField.Breakthrough
                val = charge.Hole.Breakthrough

            Case TableField.DeckFrom
                val = charge.From

            Case TableField.DeckTo
                val = charge.To

            Case TableField.Explosive
                val = charge.Explosive.Name
            Case Else
                val = String.Empty

        End Select
        Return val
    End Function
#End Region

#Region " UI "
    ''' <summary>
    ''' Builds the list of property names a grid may show for a field: delays add the unit postfix,
    ''' measured fields add rounding and unit properties, and Blank drops the header text property
    ''' since a blank column shows no caption of its own.
    ''' </summary>
    Private Function GetProperties(field As TableField) As List(Of String)
        Dim propList As List(Of String) = GetBasicProperties()
        Select Case (field)
            Case TableField.Delay, TableField.UniqueDelays
                propList.Add(UNIT_POSTFIX_PROPERTY_IDENTIFIER)

            Case TableField.Position, TableField.DistanceToCollar, TableField.DetonatorLegLength,
                    TableField.ChargeLength, TableField.ChargeDiameter, TableField.ChargeWeight,
                    TableField.DeckFrom, TableField.DeckTo
                propList.AddRange(GetRoundingProperties(False))
                propList.AddRange(GetUnitProperties())

            Case TableField.Blank
                propList.Remove(HEADER_TEXT_PROPERTY_IDENTIFIER)

        End Select
        Return propList
    End Function
    Protected Function GetFilteredProperties(attributes As Attribute()) As PropertyDescriptorCollection
        Dim propertyValues = TypeDescriptor.GetProperties(Me, attributes, True)
        Dim filteredValues As PropertyDescriptorCollection

        ' Seeding a one-slot array and removing the slot yields an empty collection that Add can
        ' extend.
        filteredValues = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})
        filteredValues.RemoveAt(0)
        Dim propList = GetProperties(ColumnValue)

        ' Keeps only descriptors whose names appear in the list for the current ColumnValue, so
        ' the grid hides properties that do not apply to this field.
        For Each prop As PropertyDescriptor In propertyValues
            If propList.Contains(prop.Name) = False Then Continue For
            filteredValues.Add(prop)
        Next prop

        Return filteredValues
    End Function
    Public Function GetAttributes() As AttributeCollection _
        Implements ICustomTypeDescriptor.GetAttributes
        Return TypeDescriptor.GetAttributes(Me, True)
    End Function

    Public Function GetClassName() As String _
        Implements ICustomTypeDescriptor.GetClassName
        Return TypeDescriptor.GetClassName(Me, True)
    End Function

    Public Function GetComponentName() As String _
        Implements ICustomTypeDescriptor.GetComponentName
        Return TypeDescriptor.GetComponentName(Me, True)
    End Function

    Public Function GetConverter() As TypeConverter _
    Implements ICustomTypeDescriptor.GetConverter
        Return TypeDescriptor.GetConverter(Me, True)
    End Function

    Public Function GetDefaultEvent() As EventDescriptor _
        Implements ICustomTypeDescriptor.GetDefaultEvent
        Return TypeDescriptor.GetDefaultEvent(Me, True)
    End Function

    Public Function GetDefaultProperty() As PropertyDescriptor _
        Implements ICustomTypeDescriptor.GetDefaultProperty
        Return TypeDescriptor.GetDefaultProperty(Me, True)
    End Function

    Public Function GetEditor(editorBaseType As Type) As Object _
        Implements ICustomTypeDescriptor.GetEditor
        Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
    End Function

    Public Function GetEvents() As EventDescriptorCollection _
        Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, True)
    End Function

    Public Function GetEvents(attributes As Attribute()) As EventDescriptorCollection _
      Implements ICustomTypeDescriptor.GetEvents
        Return TypeDescriptor.GetEvents(Me, attributes, True)
    End Function

    ''' <summary>
    ''' Both GetProperties overloads route through the filter, so every caller of the type
    ''' descriptor sees the reduced property set.
    ''' </summary>
    Public Function GetProperties() As PropertyDescriptorCollection _
        Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(New Attribute() {})
    End Function

    Public Function GetProperties(attributes As Attribute()) As PropertyDescriptorCollection _
       Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function

    ''' <summary>
    ''' All properties are declared on this header itself, so it is returned as the owner for every
    ''' descriptor.
    ''' </summary>
    Public Function GetPropertyOwner(pd As PropertyDescriptor) As Object _
        Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

#End Region

    ''' <summary>
    ''' Design-time collection editor for header collections.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor
        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        ''' <summary>
        ''' New items created in the editor are always PerSequenceTableHeader.
        ''' </summary>
        Protected Overrides Function CreateNewItemTypes() As Type()
            Return {GetType(PerSequenceTableHeader)}
        End Function
    End Class

    ''' <summary>
    ''' Members take Integer values in declaration order, Sequence 0 through UniqueDelays 17, so
    ''' inserting or reordering members changes which field an existing Value maps to.
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField As Integer

        <TableFieldType("Numeric")>
        <LocalizableDescription("str_Sequence")>
        Sequence

        <TableFieldType("Text")>
        <LocalizableDescription("str_Ring")>
        Ring

        <TableFieldType("Text")>
        <LocalizableDescription("str_Hole")>
        Hole

        <TableFieldType("Text")>
        <LocalizableDescription("str_Delay")>
        Delay

        <TableFieldType("Text")>
        <LocalizableDescription("str_Delay_Number")>
        DelayNumber

        <TableFieldType("Text")>
        <LocalizableDescription("str_Position")>
        Position

        <TableFieldType("Text")>
        <LocalizableDescription("str_per_sequence_table_distancetocollar")>
        DistanceToCollar

        <TableFieldType("Text")>
        <LocalizableDescription("str_per_sequence_table_detonatorleglength")>
        DetonatorLegLength

        <TableFieldType("Numeric")>
        <LocalizableDescription("str_Deck3")>
        Deck

        <TableFieldType("Numeric")>
        <LocalizableDescription("str_Charge_Length")>
        ChargeLength

        <TableFieldType("Numeric")>
        <LocalizableDescription("str_Charge_Diameter")>
        ChargeDiameter

        <TableFieldType("Numeric")>
        <LocalizableDescription("str_Charge_Weight")>
        ChargeWeight

        <TableFieldType("Bool")>
        <LocalizableDescription("str_Breakthrough")>
        Breakthrough

        <TableFieldType("Numeric")>
        <LocalizableDescription("str_Deck_From")>
        DeckFrom

        <TableFieldType("Numeric")>
        <LocalizableDescription("str_Deck_To")>
        DeckTo

        <TableFieldType("Text")>
        <LocalizableDescription("str_Explosive")>
        Explosive

        ''' <summary>
        ''' Blank is the only member without a TableFieldType attribute.
        ''' </summary>
        <LocalizableDescription("str_Blank")>
        Blank

        <TableFieldType("Text")>
        <LocalizableDescription("str_per_sequence_table_unique_delays")>
        UniqueDelays
    End Enum
End Class
