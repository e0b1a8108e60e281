' Defines one column of a per-ring report table that a property grid can edit, turning a chosen
' ring measure into each ring's cell text and into totals per ring set or per scenario. Setting
' ColumnValue picks a metric/imperial unit converter and changes which properties the grid shows,
' because the ICustomTypeDescriptor members filter the property list by the chosen field. A
' custom-formula column keeps its text in Tag and compiles it once into an NCalc Expression. It
' refills the formula parameters from each ring before evaluating and points _currentRingEntity at
' that ring, so the formula's function callbacks read the same ring. The nested editor lets a
' collection dialog create new headers of this type.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Text
Imports calmeZo.Utilities
Imports calmeZo.GlobalResources.Nonlocalizable
Imports ErrorMessages = calmeZo.GlobalResources.Localizable.Reports.ErrorMessages
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math
Imports UUBase.Common.Math.Units
Imports UUBase.Extensions
Imports NCalc
Imports UUBase.Common.Math.Geometry
Imports Aegis.Extensions
Imports Aegis.Reporting

''' <summary>
''' Extends TableHeader with a ring-specific field choice. Value, Tag, _headerText, _unitConverter,
''' _roundingProvider, RoundTo, Units, UnitPostfix and the convert/format helpers come from the base
''' class, and this class reads and writes them.
''' </summary>
Public Class PerRingTableHeader

    Inherits TableHeader
    Implements ICustomTypeDescriptor

    ''' <summary>A column as the collection editor adds it.</summary>
    Public Sub New()
    End Sub

    ''' <summary>A column read back from the stream, as TableHeader writes it.</summary>
    Public Sub New(inputStream As IO.Stream)
        ' Stream reading is left wholly to TableHeader. UpdateUnitConverter is not called here, so
        ' _unitConverter is whatever the base class restores until ColumnValue or CustomFormula is
        ' next changed.
        MyBase.New(inputStream)
    End Sub

    ''' <summary>
    ''' Holds the same text as NameOf(ColumnValue), so callers can name the property as a string
    ''' without a reference to it.
    ''' </summary>
    Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"
    ''' <summary>
    ''' Holds the same text as NameOf(CustomFormula), the name AllFieldsAsListOfStrings adds to the
    ''' visible property list for formula columns.
    ''' </summary>
    Public Const CUSTOM_FORMULA_PROPERTY_IDENTIFIER As String = "CustomFormula"

#Region "Public enums"
    ''' <summary>
    ''' Specify what type of data should be shown in the column under this header
    ''' </summary>
    <TypeConverter(GetType(LocalizableEnumDescriptionTypeConverter))>
    Public Enum TableField
        ''' <summary>
        ''' The numbers are given explicitly because ColumnValue casts the integer Value straight to
        ''' this enum. A header read back from a stream maps to a field only through these numbers,
        ''' so they must not be renumbered.
        ''' </summary>
        <LocalizableDescription("str_per_ring_table_ringid")> RingId = 0
        <LocalizableDescription("str_Dump2")> Dump = 1
        <LocalizableDescription("str_Azimuth")> Azimuth = 2
        <LocalizableDescription("str_per_ring_table_totallengthdrilled")> TotalLengthDrilled = 3
        <LocalizableDescription("str_per_ring_table_totalchargelength")> TotalChargeLength = 4
        <LocalizableDescription("str_per_ring_table_totalchargeweight")> TotalChargeWeight = 5
        <LocalizableDescription("str_per_ring_table_breakthroughcount")> BreakThroughCount = 6
        <LocalizableDescription("str_per_ring_table_pivotcount")> PivotCount = 7
        <LocalizableDescription("str_per_ring_table_chargecount")> ChargeCount = 8
        <LocalizableDescription("str_per_ring_table_primercount")> PrimerCount = 9
        <LocalizableDescription("str_per_ring_table_detonatorcount")> DetonatorCount = 10
        <LocalizableDescription("str_per_ring_table_holecount")> HoleCount = 11
        ''' <summary>
        ''' Blank has no case in getValue, so its cells fall to Case Else and come out empty.
        ''' ToString also gives it its own dialog caption.
        ''' </summary>
        <LocalizableDescription("str_Blank")> Blank = 17
        <LocalizableDescription("str_per_ring_table_distancetopreviousring")> DistanceToPreviousRing = 18
        <LocalizableDescription("str_per_ring_table_distancetonextring")> DistanceToNextRing = 19
        ''' <summary>
        ''' This is the only field whose cells come from the NCalc formula in Tag rather than from a
        ''' fixed ring measure.
        ''' </summary>
        <LocalizableDescription("str_Custom_Formula")> CustomFormula = 20
        <LocalizableDescription("str_Surveyed_Hole_Count")> SurveyedHoleCount = 21
        <LocalizableDescription("str_per_ring_table_evaluation_volume")> Evaluation_Volume = 22
        <LocalizableDescription("str_per_ring_table_evaluation_tonnage")> Evaluation_Tonnage = 23
        <LocalizableDescription("str_per_ring_table_evaluation_density")> Evaluation_Density = 24
        <LocalizableDescription("str_per_ring_table_evaluation_results")> Evaluation_results = 25
        <LocalizableDescription("str_per_ring_table_referencex")> ReferenceX = 26
        <LocalizableDescription("str_per_ring_table_referencey")> ReferenceY = 27
        <LocalizableDescription("str_per_ring_table_referencez")> ReferenceZ = 28
        <LocalizableDescription("str_per_ring_table_length_drilled_total")> Length_Drilled_Total = 29
        <LocalizableDescription("str_per_ring_table_length_drilled_slot")> Length_Drilled_Slot = 30
        <LocalizableDescription("str_per_ring_table_length_drilled_no_slot")> Length_Drilled_No_Slot = 31
        <LocalizableDescription("str_per_ring_table_length_remaining_no_slot")> Length_Remaining_No_Slot = 32
        <LocalizableDescription("str_per_ring_table_length_remaining")> Length_Remaining = 33
        <LocalizableDescription("str_per_ring_table_tons_remaining")> Tons_Remaining = 34
        <LocalizableDescription("str_per_ring_table_drillid")> DrillID = 35
        <LocalizableDescription("str_per_ring_table_referencelineid")> ReferenceLineID = 36
        <LocalizableDescription("str_per_ring_table_stopename")> StopeName = 37
        <LocalizableDescription("str_Hole_Diameter")> HoleDiameter = 38
        <LocalizableDescription("str_per_ring_table_centroid_collar_x")> Centroid_Collar_x = 39
        <LocalizableDescription("str_per_ring_table_centroid_collar_y")> Centroid_Collar_y = 40
        <LocalizableDescription("str_per_ring_table_centroid_collar_z")> Centroid_Collar_z = 41
        <LocalizableDescription("str_per_ring_table_uniquedetonatornames")> UniqueDetonatorNames = 42
        <LocalizableDescription("str_Explosive")> Explosive = 43
        <LocalizableDescription("str_distance_to_start_of_reference_lines")> DistanceToStartOfReferenceLine = 44
        <LocalizableDescription("str_distance_to_end_of_reference_lines")> DistanceToEndOfReferenceLine = 45
        <LocalizableDescription("str_Unique_Primer_Names")> UniquePrimerNames = 46
    End Enum
#End Region

    ''' <summary>
    ''' The compiled formula, built on first use by InitializeCustomFormula. It is cleared whenever
    ''' the formula text changes, so the next evaluation recompiles it.
    ''' </summary>
    Private _customFormula As Expression
    ''' <summary>
    ''' Once set by a failed evaluation, this flag makes GetCustomFormulaString return the stored
    ''' error for every later ring without evaluating again. Only the CustomFormula setter or
    ''' InitializeCustomFormula clears it.
    ''' </summary>
    Private _customFormulaHasError As Boolean
    ''' <summary>
    ''' The message of the first exception that set _customFormulaHasError. It is reused in every
    ''' later error cell until the formula text changes.
    ''' </summary>
    Private _customFormulaErrorMessage As String
    ''' <summary>
    ''' Shared by every header instance and keyed by ring entity. The centroid cases add an entity
    ''' and then read its point back from this dictionary.
    ''' </summary>
    Private Shared _unspecifiedDumpAzimuthPositions As RingEntityDictionary(Of Point3)
    ''' <summary>
    ''' The ring whose values the formula is being evaluated for right now. EvaluationResultsOf and
    ''' TotalOfRingSetEvaluationResultsOf read it, because NCalc passes them only the function
    ''' arguments and no ring.
    ''' </summary>
    Private _currentRingEntity As RingEntity

#Region "Public Properties for reflection-based grid"


    ''' <summary>
    ''' Grid item property corresponding to the same property in ColumnHeaderGroup
    ''' </summary>
    <LocalizableDescription("str_Select_the_type_of_data_that_the_column")>
    <LocalizableDisplayName("str_Column_Value")>
    Public Property ColumnValue() As TableField
        Get
            ' Value is stored as an integer by the base class, so any integer that is not a listed
            ' number converts to an unnamed TableField and falls to Case Else in getValue.
            Return CType(Value, TableField)
        End Get
        Set(ByVal newValue As TableField)
            ' Skipping equal values avoids rebuilding the converter and raising PropertyChanged
            ' when the grid writes back the same choice.
            If Value <> newValue Then
                Me.Value = newValue
                ' The converter must follow the field before PropertyChanged is raised, so that
                ' listeners that redraw see the unit pair of the new field.
                UpdateUnitConverter()
                OnPropertyChanged(NameOf(ColumnValue))
            End If
        End Set
    End Property
    <LocalizableDisplayName("str_Custom_Formula")>
    <LocalizableDescription("str_Display_the_results_of_custom_formula")>
    Public Property CustomFormula() As String
        Get
            ' The formula text is stored in the base Tag member, not in a field of its own.
            Return Tag
        End Get
        Set(ByVal value As String)
            ' String.Compare treats Nothing and an empty string as different, so clearing a
            ' formula from Nothing to empty still counts as a change and drops the cached
            ' Expression.
            If String.Compare(Tag, value) <> 0 Then
                Tag = value
                ' Dropping the compiled expression and the error flag together makes the next
                ' GetCustomFormulaString compile the new text from scratch. Without this, an old
                ' error or an old expression would survive an edit.
                _customFormula = Nothing
                _customFormulaHasError = False
                UpdateUnitConverter()
                OnPropertyChanged(NameOf(CustomFormula))
            End If
        End Set
    End Property

#End Region

#Region "ToString override -- used for display in table headers collection dialog"

    Public Overrides Function ToString() As String
        ' Explicit header text always wins. Only headers without text fall back to a caption based
        ' on the field.
        If Not String.IsNullOrEmpty(_headerText) Then
            Return _headerText
        End If

        ' For example, a Blank column with no header text is listed under the Display caption,
        ' while every other field without text is listed under the Ring Data caption.
        If Value = TableField.Blank Then
            Return My.Resources.UI_Strings.str_Display
        End If

        If _headerText IsNot Nothing AndAlso _headerText <> String.Empty Then
            Return _headerText
        Else
            Return My.Resources.UI_Strings.str_Ring_Data
        End If
    End Function

#End Region

#Region "Internals -- set up prop descriptor things"

    ''' <summary>
    ''' Maps the current field to a base/target unit pair. For example, TotalChargeWeight gets
    ''' kilograms and pounds, and HoleDiameter gets millimetres and inches. Fields that hold counts,
    ''' names, identifiers or angles fall to Case Else and get no converter.
    ''' </summary>
    Private Sub UpdateUnitConverter()
        Select Case ColumnValue
            Case TableField.Evaluation_Tonnage, TableField.Tons_Remaining
                ' Evaluation_Tonnage and Tons_Remaining share the tonne/short-ton pair, so their
                ' cells and totals convert in the same way.
                _unitConverter = New WeightConverter(Weight.unit.Tonnes, Weight.unit.ShortTons)
            Case TableField.Evaluation_Density
                _unitConverter = New DensityConverter(Density.unit.TonnesPerCubicMeter, Density.unit.ShortTonsPerCubicYard)
            Case TableField.HoleDiameter
                _unitConverter = New LengthConverter(Length.Unit.Millimeters, Length.Unit.Inches)
            Case TableField.TotalChargeWeight
                _unitConverter = New WeightConverter(Weight.unit.Kilograms, Weight.unit.Pounds)
            Case TableField.Evaluation_Volume
                _unitConverter = New VolumeConverter(Volume.Unit.CubicMeters, Volume.Unit.CubicFeet)
            Case TableField.TotalLengthDrilled,
                TableField.TotalChargeLength,
                TableField.DistanceToPreviousRing,
                TableField.DistanceToNextRing,
                TableField.ReferenceX,
                TableField.ReferenceY,
                TableField.ReferenceZ,
                TableField.Length_Drilled_Total,
                TableField.Length_Drilled_Slot,
                TableField.Length_Drilled_No_Slot,
                TableField.Length_Remaining_No_Slot,
                TableField.Length_Remaining,
                TableField.DistanceToStartOfReferenceLine,
                TableField.DistanceToEndOfReferenceLine
                ' Every distance and length field shares the metre/foot pair, so adding a new
                ' length field here is enough to give it imperial conversion.
                _unitConverter = New LengthConverter(Length.Unit.Meters, Length.Unit.Feet)
            Case Else
                ' Nothing is the sign CalculateTotal checks for a custom formula. With no
                ' converter it sums the raw parsed results.
                _unitConverter = Nothing
        End Select
    End Sub

#End Region

#Region "Cell Value"

    ''' <summary>
    ''' Produces the display text of one cell for one ring entity, based on the current field.
    ''' Missing data gives an empty string rather than zero for most fields. Numeric fields go
    ''' through convert and then formatColumnValue, and both receive projectIsBaseUnits so unit
    ''' choice and rounding follow the project setting.
    ''' </summary>
    Public Function getValue(ringEntity As RingEntity, projectIsBaseUnits As Boolean) As String
        ' Taken once up front because the remaining-length, tonnage and reference-line cases pass
        ' the ring set to the calculation helpers.
        Dim parentRingSet As RingSet = ringEntity.RingSet

        Select Case ColumnValue

            Case TableField.SurveyedHoleCount
                If ringEntity.Ring Is Nothing Then
                    Return String.Empty
                End If
                Return ringEntity.Ring.GetSurveyedHoleCount().ToString
            Case TableField.Dump
                ' A drill with a dump angular convention formats the dump its own way, with the
                ' shared rounding provider. Otherwise the dump falls back to plain degrees.
                If ringEntity.RingSet IsNot Nothing _
                        AndAlso ringEntity.RingSet.Drill IsNot Nothing _
                        AndAlso ringEntity.RingSet.Drill.DumpAngularConvention IsNot Nothing Then
                    Return ringEntity.RingSet.Drill.DumpAngularConvention.ConvertRotationRadianToRotationFormat(ringEntity.Dump, True, _roundingProvider, False)
                Else
                    ' Dump is held in radians. For example, a dump of π/2 becomes 90 before
                    ' formatting, and no unit conversion is applied to it.
                    Return formatColumnValue(ringEntity.Dump / Math.PI * 180, projectIsBaseUnits)
                End If
            Case TableField.Azimuth
                ' Azimuth always takes the plain degree path. For example, π radians gives 180. No
                ' drill convention is consulted for azimuth.
                Return formatColumnValue(ringEntity.Azimuth / Math.PI * 180, projectIsBaseUnits)

            Case TableField.Evaluation_results
                ' Rings without evaluations give an empty cell rather than an empty attribute
                ' list.
                If Not ringEntity.HasEvaluations() Then
                    Return String.Empty
                End If
                ' Unlike the other evaluation fields, this one returns the entity's own text
                ' listing, built with the column's rounding provider, not a single converted
                ' number.
                Return ringEntity.ListEvaluationAttributes(_roundingProvider)

            Case TableField.ReferenceX
                ' A ring without a reference point leaves all three coordinate cells empty instead
                ' of showing zero.
                If ringEntity.ReferencePoint Is Nothing Then
                    Return String.Empty
                End If
                Return formatColumnValue(convert(ringEntity.ReferencePoint.x, projectIsBaseUnits), projectIsBaseUnits)
            Case TableField.ReferenceY
                If ringEntity.ReferencePoint Is Nothing Then
                    Return String.Empty
                End If
                Return formatColumnValue(convert(ringEntity.ReferencePoint.y, projectIsBaseUnits), projectIsBaseUnits)
            Case TableField.ReferenceZ
                If ringEntity.ReferencePoint Is Nothing Then
                    Return String.Empty
                End If
                Return formatColumnValue(convert(ringEntity.ReferencePoint.z, projectIsBaseUnits), projectIsBaseUnits)

            Case TableField.Length_Drilled_Total
                ' A missing ring counts as 0.0 drilled, so the cell shows a formatted zero rather
                ' than staying empty. The same holds for the slot and no-slot variants below.
                Return formatColumnValue(convert(If(ringEntity.Ring IsNot Nothing, ringEntity.Ring.CalculateTotalLengthDrilled, 0.0), projectIsBaseUnits), projectIsBaseUnits)
            Case TableField.Length_Drilled_No_Slot
                Return formatColumnValue(convert(If(ringEntity.Ring IsNot Nothing, ringEntity.Ring.CalculateLengthDrilledInHoles, 0.0), projectIsBaseUnits), projectIsBaseUnits)
            Case TableField.Length_Drilled_Slot
                Return formatColumnValue(convert(If(ringEntity.Ring IsNot Nothing, ringEntity.Ring.CalculateLengthDrilledInSlot, 0.0), projectIsBaseUnits), projectIsBaseUnits)
            Case TableField.Length_Remaining
                ' Remaining length and tonnage are worked out by RingsetCalculations from the
                ' whole ring set and this entity, not from the ring alone.
                Return formatColumnValue(convert(RingsetCalculations.CalculateTotalLengthRemaining(parentRingSet, ringEntity), projectIsBaseUnits), projectIsBaseUnits)
            Case TableField.Length_Remaining_No_Slot
                Return formatColumnValue(convert(RingsetCalculations.CalculateTotalLengthRemaining_NoSlot(parentRingSet, ringEntity), projectIsBaseUnits), projectIsBaseUnits)
            Case TableField.Tons_Remaining
                Return formatColumnValue(convert(RingsetCalculations.CalculateTonsRemaining(parentRingSet, ringEntity), projectIsBaseUnits), projectIsBaseUnits)

            Case TableField.DrillID
                ' Only a missing drill is checked here, so the ring set itself must be present for
                ' this case.
                If ringEntity.RingSet.Drill Is Nothing Then
                    Return String.Empty
                End If
                Return ringEntity.RingSet.Drill.ID
            Case TableField.ReferenceLineID
                ' Reads the reference line's Id directly, with no check that the ring set or its
                ' reference line exists.
                Return ringEntity.RingSet.ReferenceLine.Id
            Case TableField.StopeName
                Return ringEntity.RingSet.ID

            Case TableField.HoleDiameter
                ' List each distinct hole diameter of the ring in ascending order
                Dim holeRadii = New HashSet(Of Double)
                ' A missing ring gives an empty cell.
                If ringEntity.Ring IsNot Nothing Then

                    For Each hole In ringEntity.Ring.Holes
                        ' Each value added is twice the radius, so the set holds diameters in
                        ' metres despite its name. The HashSet also drops duplicates, so holes of
                        ' equal size are listed once.
                        holeRadii.Add(hole.Radius * 2)
                    Next

                    ' Slot holes are merged into the same set, so a diameter used in both the ring
                    ' and the slot appears once.
                    If ringEntity.Ring.Slot IsNot Nothing Then

                        For Each hole In ringEntity.Ring.Slot.Holes
                            holeRadii.Add(hole.Radius * 2)
                        Next

                    End If

                    ' The set is copied into a list because HashSet has no order and the output
                    ' must be sorted.
                    Dim radii = New List(Of Double)
                    For Each radius In holeRadii
                        radii.Add(radius)
                    Next

                    ' After sorting, the last element is the largest diameter. The loop below
                    ' relies on that to leave the trailing comma off the last entry.
                    radii.Sort()
                    Dim s As New StringBuilder

                    For Each diameter In radii
                        ' Converts metres to millimetres first, then hands the result to convert
                        ' with the header's converter, then rounds to as many decimals as RoundTo
                        ' implies. For example, RoundTo 0.1 gives Abs(Log10(0.1)) = 1 decimal, and
                        ' 0.0889 m becomes 88.9 mm.
                        Dim roundedDiameter As Double = Math.Round(convert(Length.Convert(diameter, Length.Unit.Meters, Length.Unit.Millimeters), projectIsBaseUnits), System.Convert.ToInt32(Math.Abs(Math.Log10(RoundTo))))
                        ' A fresh converter is built here only to supply the two unit labels, so
                        ' the labels do not depend on _unitConverter.
                        Dim diameterConverter = New LengthConverter(Length.Unit.Millimeters, Length.Unit.Inches)
                        Dim useBaseUnit As Boolean
                        ' The column's own Units setting overrides the project for the label:
                        ' Metric forces the base label and Imperial forces the target label. Any
                        ' other setting follows projectIsBaseUnits.
                        If Units = UnitType.Metric Then
                            useBaseUnit = True
                        ElseIf Units = UnitType.Imperial Then
                            useBaseUnit = False
                        Else
                            useBaseUnit = projectIsBaseUnits
                        End If

                        ' The value is compared with the last sorted element. Because the set
                        ' holds no duplicates, only the largest diameter matches, so every earlier
                        ' entry is followed by a comma. For example, two diameters give "89
                        ' <unit>,102 <unit>" when unit postfixes are on.
                        If diameter <> radii(holeRadii.Count - 1) Then
                            ' When UnitPostfix is not Values, the label is empty but the space
                            ' before it stays, so entries read "89 ,102 ".
                            s.Append(String.Format("{0} {1},", roundedDiameter, If(UnitPostfix = PostfixOptions.Values, If(useBaseUnit, diameterConverter.BaseUnit, diameterConverter.TargetUnit), String.Empty)))
                        Else
                            s.Append(String.Format("{0} {1}", roundedDiameter, If(UnitPostfix = PostfixOptions.Values, If(useBaseUnit, diameterConverter.BaseUnit, diameterConverter.TargetUnit), String.Empty)))
                        End If
                    Next

                    ' The text joins every diameter of the ring and slot into one cell, not a
                    ' single value.
                    Return s.ToString

                Else
                    Return String.Empty
                End If

            Case TableField.Centroid_Collar_x
                ' The entity and its ring are both checked before the shared dictionary is
                ' touched. A missing one of either gives an empty cell.
                If ringEntity Is Nothing Then
                    Return String.Empty
                End If
                If ringEntity.Ring Is Nothing Then
                    Return String.Empty
                End If
                ' Adds the entity to the shared dictionary and then reads its point back. If the
                ' stored point is Nothing, the cell stays empty. The y and z cases below repeat
                ' these steps and pick a different coordinate.
                _unspecifiedDumpAzimuthPositions.Add(ringEntity)
                If _unspecifiedDumpAzimuthPositions(ringEntity) Is Nothing Then
                    Return String.Empty
                End If

                ' The coordinate is formatted without going through convert, unlike the
                ' reference-point coordinates above.
                Return formatColumnValue(_unspecifiedDumpAzimuthPositions(ringEntity).x, projectIsBaseUnits)

            Case TableField.Centroid_Collar_y
                If ringEntity Is Nothing Then
                    Return String.Empty
                End If
                If ringEntity.Ring Is Nothing Then
                    Return String.Empty
                End If
                _unspecifiedDumpAzimuthPositions.Add(ringEntity)
                If _unspecifiedDumpAzimuthPositions(ringEntity) Is Nothing Then
                    Return String.Empty
                End If
                Return formatColumnValue(_unspecifiedDumpAzimuthPositions(ringEntity).y, projectIsBaseUnits)

            Case TableField.Centroid_Collar_z
                If ringEntity Is Nothing Then
                    Return String.Empty
                End If
                If ringEntity.Ring Is Nothing Then
                    Return String.Empty
                End If
                _unspecifiedDumpAzimuthPositions.Add(ringEntity)
                If _unspecifiedDumpAzimuthPositions(ringEntity) Is Nothing Then
                    Return String.Empty
                End If

                Return formatColumnValue(_unspecifiedDumpAzimuthPositions(ringEntity).z, projectIsBaseUnits)

            Case TableField.UniqueDetonatorNames
                If ringEntity Is Nothing Then
                    Return String.Empty
                End If
                If ringEntity.Ring Is Nothing Then
                    Return String.Empty
                End If

                ' The helper returns a set, so each detonator name appears once in the cell.
                Dim uniqueDetonatorName As HashSet(Of String) = RingEntityAccessors.GetUniqueDetonatorNames(ringEntity)
                ' Nothing from the helper is shown as the error text, which keeps a failure apart
                ' from a ring that simply has no detonators (an empty set gives an empty cell).
                If uniqueDetonatorName Is Nothing Then
                    Return My.Resources.UI_Strings.str_Error
                End If
                If uniqueDetonatorName.Count = 0 Then
                    Return String.Empty
                End If

                ' The names are joined with a bare comma. The order is whatever the HashSet
                ' enumerates.
                Return String.Join(",", uniqueDetonatorName)

            Case TableField.UniquePrimerNames
                ' Primer names are joined by the accessor itself, with a comma as separator.
                Return RingEntityAccessors.GetUniquePrimerNamesList(ringEntity, ",")
            Case TableField.Explosive
                ' The separator passed is a comma wrapped in double quotes, so the list reads as
                ' separate quoted-looking items. The formula parameter for explosives uses the
                ' same separator.
                Return RingEntityAccessors.GetDelimitedExplosives(ringEntity, """,""")

            Case TableField.DistanceToStartOfReferenceLine
                ' The single-line guard returns before any distance is worked out. Both
                ' reference-line distances need the entity and its ring set.
                If ringEntity Is Nothing OrElse parentRingSet Is Nothing Then Return String.Empty
                Dim distance = RingEntityCalculations.GetDistanceFromBeginningOfReferenceLine(ringEntity, parentRingSet)
                Return formatColumnValue(convert(distance, projectIsBaseUnits), projectIsBaseUnits)

            Case TableField.DistanceToEndOfReferenceLine
                If ringEntity Is Nothing OrElse parentRingSet Is Nothing Then Return String.Empty
                Dim distance = RingEntityCalculations.GetDistanceFromEndOfReferenceLine(ringEntity, parentRingSet)
                Return formatColumnValue(convert(distance, projectIsBaseUnits), projectIsBaseUnits)

            Case TableField.CustomFormula
                ' Goes through the shared formula path, which may return a number as text, a
                ' string result, an empty string or a formatted error message.
                Dim formulaResult As String = GetCustomFormulaString(ringEntity)
                Dim parsedValue As Double = 0
                ' Only results that parse as numbers are formatted, and always with True for base
                ' units, because formula values are not unit-converted here. Text results and
                ' error messages are shown as they are.
                If Double.TryParse(formulaResult, parsedValue) Then
                    Return formatColumnValue(parsedValue, True)
                End If
                Return formulaResult
            Case TableField.TotalLengthDrilled
                ' Computes the same value as Length_Drilled_Total, but it is totalled differently:
                ' CalculateTotal uses the ring set's LengthDrilled rather than TotalLengthDrilled.
                Return formatColumnValue(convert(If(ringEntity.Ring IsNot Nothing, ringEntity.Ring.CalculateTotalLengthDrilled, 0.0), projectIsBaseUnits), projectIsBaseUnits)
            Case TableField.TotalChargeLength
                Return formatColumnValue(convert(If(ringEntity.Ring IsNot Nothing, ringEntity.Ring.CalculateTotalChargeLength, 0.0), projectIsBaseUnits), projectIsBaseUnits)
            Case TableField.TotalChargeWeight
                Return formatColumnValue(convert(If(ringEntity.Ring IsNot Nothing, ringEntity.Ring.CalculateMassOfExplosives, 0.0), projectIsBaseUnits), projectIsBaseUnits)
            Case TableField.ChargeCount
                ' The count cases below give an empty cell for a missing ring rather than "0",
                ' although the formula parameters use 0 in that case.
                If ringEntity.Ring IsNot Nothing Then
                    Return ringEntity.Ring.GetChargeCount().ToString
                End If

                Return String.Empty
            Case TableField.PrimerCount
                If ringEntity.Ring IsNot Nothing Then
                    Return ringEntity.Ring.GetPrimerCount().ToString
                End If

                Return String.Empty
            Case TableField.DetonatorCount
                If ringEntity.Ring IsNot Nothing Then
                    Return ringEntity.Ring.GetDetonatorCount().ToString
                End If

                Return String.Empty
            Case TableField.PivotCount

                If ringEntity.Ring IsNot Nothing Then
                    Return ringEntity.Ring.PivotPoints.Count.ToString
                End If

                Return String.Empty
            Case TableField.HoleCount
                If ringEntity.Ring IsNot Nothing Then
                    Return ringEntity.Ring.Holes.Count.ToString
                End If

                Return String.Empty

            Case TableField.BreakThroughCount
                If ringEntity.Ring IsNot Nothing Then
                    Return ringEntity.Ring.GetBreakthroughCount().ToString
                End If

                Return String.Empty

            Case TableField.DistanceToNextRing
                ' The conversion runs before the NaN check. A NaN distance stays NaN after
                ' conversion, so the check still catches an entity with no next ring distance.
                Dim distance As Double = convert(ringEntity.DistanceToNextRing, projectIsBaseUnits)
                ' NaN gives an empty cell. The formula parameters instead map the same NaN to -1.
                If Double.IsNaN(distance) Then
                    Return String.Empty
                End If

                Return formatColumnValue(distance, projectIsBaseUnits)
            Case TableField.DistanceToPreviousRing
                Dim distance As Double = convert(ringEntity.DistanceToPreviousRing, projectIsBaseUnits)
                If Double.IsNaN(distance) Then
                    Return String.Empty
                End If

                Return formatColumnValue(distance, projectIsBaseUnits)

            ' The id is returned as it is, with no formatting or conversion.
            Case TableField.RingId
                Return ringEntity.Id

            Case TableField.Evaluation_Volume
                ' The three evaluation number fields give empty cells for rings without
                ' evaluations, instead of zero.
                If Not ringEntity.HasEvaluations() Then
                    Return String.Empty
                End If
                Return formatColumnValue(convert(ringEntity.GetEvaluationVolume(), projectIsBaseUnits), projectIsBaseUnits)
            Case TableField.Evaluation_Tonnage
                If Not ringEntity.HasEvaluations() Then
                    Return String.Empty
                End If
                Return formatColumnValue(convert(ringEntity.GetEvaluationTonnage(), projectIsBaseUnits), projectIsBaseUnits)
            Case TableField.Evaluation_Density
                If Not ringEntity.HasEvaluations() Then
                    Return String.Empty
                End If

                Return formatColumnValue(convert(ringEntity.GetEvaluationDensity(), projectIsBaseUnits), projectIsBaseUnits)

            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Returns one ring's formula result as text. Empty formulas and the placeholder prompt give an
    ''' empty string, and a sticky error gives its message. Otherwise it compiles once, then
    ''' refreshes every parameter from this ring and evaluates. getValue and CalculateTotal both
    ''' call it, so a failure on any ring marks the column as failed for every ring until the
    ''' formula text changes.
    ''' </summary>
    Private Function GetCustomFormulaString(ringEntity As RingEntity) As String

        ' No formula text means an empty cell, not an error.
        If String.IsNullOrEmpty(CustomFormula) Then
            Return String.Empty
        End If

        ' The error check comes before the placeholder check, so a stored error is reported even
        ' if the text has since been set back to the prompt. The setter clears the error in that
        ' case anyway.
        If _customFormulaHasError Then
            Return String.Format(My.Resources.UI_Strings.str_Formula_error, _customFormulaErrorMessage)
        End If

        ' Compares the trimmed text with the localized prompt shown to users. A column still
        ' holding the prompt is treated as having no formula rather than being parsed.
        If String.Compare(CustomFormula.Trim(), My.Resources.UI_Strings.str_click_here_to_define_formula, StringComparison.InvariantCulture) = 0 Then
            Return String.Empty
        End If

        ' Must be set before Evaluate, because the function callbacks have no other way to learn
        ' which ring they are serving.
        _currentRingEntity = ringEntity

        ' Compiles on first use only. Later rings reuse the Expression and only get new parameter
        ' values.
        If _customFormula Is Nothing Then
            InitializeCustomFormula(ringEntity)
        End If

        Try
            ' Parameters are rewritten for every ring, because the cached Expression still holds
            ' the values of the ring evaluated before.
            AddCustomFormulaParameters(_customFormula, ringEntity)
            Return _customFormula.Evaluate().ToString
        Catch ex As ArgumentException
            _customFormulaHasError = True
            _customFormulaErrorMessage = ex.Message
            Return String.Format(My.Resources.UI_Strings.str_Formula_error, ex.Message)
        Catch ex As Exception
            _customFormulaHasError = True
            _customFormulaErrorMessage = ex.Message
            Return String.Format(My.Resources.UI_Strings.str_Formula_error, ex.Message)
        End Try

    End Function


    ''' <summary>
    ''' Builds the Expression from the current formula text, clears the error flag and loads the
    ''' first ring's parameters. It then subscribes EvaluateFunction so the custom function names
    ''' can be resolved.
    ''' </summary>
    Private Sub InitializeCustomFormula(ringEntity As RingEntity)
        Me._customFormula = New Expression(Me.CustomFormula)

        _customFormulaHasError = False

        AddCustomFormulaParameters(_customFormula, ringEntity)

        ' Removing before adding keeps exactly one subscription to the handler, so a custom
        ' function is never answered twice for one call.
        RemoveHandler Me._customFormula.EvaluateFunction, AddressOf EvaluateFunction
        AddHandler Me._customFormula.EvaluateFunction, AddressOf EvaluateFunction
    End Sub

    ''' <summary>
    ''' Publishes this ring's values under the parameter names from CustomFormulas, so formulas can
    ''' refer to them by name. Missing rings give 0 for numbers and counts, missing distances give
    ''' -1, and NaN lengths give an empty string. Lengths and coordinates go through
    ''' formatColumnValuesWithoutUnits, not convert, so they are not unit-converted like the cell
    ''' values.
    ''' </summary>
    Private Sub AddCustomFormulaParameters(ByVal customFormula As Expression, ringEntity As RingEntity)

        Dim ringSet As RingSet

        ringSet = ringEntity.RingSet

        ' With a drill convention, the dump is formatted without a rounding provider and then
        ' parsed back. If it parses, the formula gets a number. If the convention yields
        ' non-numeric text, the formula gets that text instead.
        If ringEntity.RingSet IsNot Nothing AndAlso ringEntity.RingSet.Drill IsNot Nothing AndAlso ringEntity.RingSet.Drill.DumpAngularConvention IsNot Nothing Then
            Dim dumpAngularString As String = ringEntity.RingSet.Drill.DumpAngularConvention.ConvertRotationRadianToRotationFormat(ringEntity.Dump, True, Nothing, True)
            Dim dumpAngularValue As Double
            If Double.TryParse(dumpAngularString, dumpAngularValue) = True Then
                customFormula.Parameters(CustomFormulas.ParameterNameDump) = dumpAngularValue
            Else
                customFormula.Parameters(CustomFormulas.ParameterNameDump) = dumpAngularString
            End If
        Else
            ' Without a convention, the dump parameter is plain degrees. For example, a dump of
            ' π/4 gives 45.
            customFormula.Parameters(CustomFormulas.ParameterNameDump) = ringEntity.Dump / Math.PI * 180
        End If

        ' The raw radian value is always published as well, so formulas can use trigonometry
        ' without converting back from degrees.
        customFormula.Parameters(CustomFormulas.ParameterNameDumpRadians) = ringEntity.Dump

        customFormula.Parameters(CustomFormulas.ParameterNameAzimuth) = ringEntity.Azimuth / Math.PI * 180
        ' Counts and charge figures for a missing ring are 0, so arithmetic in the formula still
        ' works.
        customFormula.Parameters(CustomFormulas.ParameterNameTotalChargeLength) = If(ringEntity.Ring IsNot Nothing, ringEntity.Ring.CalculateTotalChargeLength, 0.0)
        customFormula.Parameters(CustomFormulas.ParameterNameTotalChargeWeight) = If(ringEntity.Ring IsNot Nothing, ringEntity.Ring.CalculateMassOfExplosives, 0.0)
        customFormula.Parameters(CustomFormulas.ParameterNameBreakThroughCount) = If(ringEntity.Ring IsNot Nothing, ringEntity.Ring.GetBreakthroughCount, 0)
        customFormula.Parameters(CustomFormulas.ParameterNamePivotCount) = If(ringEntity.Ring IsNot Nothing, ringEntity.Ring.GetPivotCount, 0)
        customFormula.Parameters(CustomFormulas.ParameterNameChargeCount) = If(ringEntity.Ring IsNot Nothing, ringEntity.Ring.GetChargeCount, 0)
        customFormula.Parameters(CustomFormulas.ParameterNamePrimerCount) = If(ringEntity.Ring IsNot Nothing, ringEntity.Ring.GetPrimerCount, 0)
        customFormula.Parameters(CustomFormulas.ParameterNameDetonatorCount) = If(ringEntity.Ring IsNot Nothing, ringEntity.Ring.GetDetonatorCount, 0)
        customFormula.Parameters(CustomFormulas.ParameterNameHoleCount) = If(ringEntity.Ring IsNot Nothing, ringEntity.Ring.GetHoleCount, 0)

        ' -1 is used for a missing previous distance, so the parameter stays numeric. A cell for
        ' the same ring would be empty instead.
        If Double.IsNaN(ringEntity.DistanceToPreviousRing) Then
            customFormula.Parameters(CustomFormulas.ParameterNameDistanceToPreviousRing) = -1
        Else
            customFormula.Parameters(CustomFormulas.ParameterNameDistanceToPreviousRing) = ringEntity.DistanceToPreviousRing
        End If

        If Not Double.IsNaN(ringEntity.DistanceToNextRing) Then
            customFormula.Parameters(CustomFormulas.ParameterNameDistanceToNextRing) = ringEntity.DistanceToNextRing
        Else
            customFormula.Parameters(CustomFormulas.ParameterNameDistanceToNextRing) = -1
        End If

        ' Without a reference point, all three coordinates become empty strings rather than
        ' numbers, so arithmetic on them may fail and set the sticky formula error.
        If ringEntity.ReferencePoint IsNot Nothing Then
            customFormula.Parameters(CustomFormulas.ParameterNameReferenceX) = formatColumnValuesWithoutUnits(ringEntity.ReferencePoint.x)
            customFormula.Parameters(CustomFormulas.ParameterNameReferenceY) = formatColumnValuesWithoutUnits(ringEntity.ReferencePoint.y)
            customFormula.Parameters(CustomFormulas.ParameterNameReferenceZ) = formatColumnValuesWithoutUnits(ringEntity.ReferencePoint.z)
        Else
            customFormula.Parameters(CustomFormulas.ParameterNameReferenceX) = String.Empty
            customFormula.Parameters(CustomFormulas.ParameterNameReferenceY) = String.Empty
            customFormula.Parameters(CustomFormulas.ParameterNameReferenceZ) = String.Empty
        End If

        Dim valueDouble As Double

        ' A missing ring gives 0.0, and a NaN from the ring gives an empty string. The
        ' drilled-length parameters below follow the same rule.
        valueDouble = If(ringEntity.Ring Is Nothing, 0.0, ringEntity.Ring.CalculateTotalLengthDrilled)
        If Double.IsNaN(valueDouble) Then
            customFormula.Parameters(CustomFormulas.ParameterNameTotalLengthDrilled) = String.Empty
        Else
            customFormula.Parameters(CustomFormulas.ParameterNameTotalLengthDrilled) = formatColumnValuesWithoutUnits(valueDouble)
        End If

        valueDouble = If(ringEntity.Ring Is Nothing, 0.0, ringEntity.Ring.CalculateLengthDrilledInHoles)
        If Double.IsNaN(valueDouble) Then
            customFormula.Parameters(CustomFormulas.ParameterNameHole_Length) = String.Empty
        Else
            customFormula.Parameters(CustomFormulas.ParameterNameHole_Length) = formatColumnValuesWithoutUnits(valueDouble)
        End If

        valueDouble = If(ringEntity.Ring Is Nothing, 0.0, ringEntity.Ring.CalculateLengthDrilledInSlot)
        If Double.IsNaN(valueDouble) Then
            customFormula.Parameters(CustomFormulas.ParameterNameSlot_Length) = String.Empty
        Else
            customFormula.Parameters(CustomFormulas.ParameterNameSlot_Length) = formatColumnValuesWithoutUnits(valueDouble)
        End If

        ' Unlike getValue, there is no check that the ring set exists before the reference-line
        ' distances are asked for.
        valueDouble = If(ringEntity IsNot Nothing, RingEntityCalculations.GetDistanceFromBeginningOfReferenceLine(ringEntity, ringSet), 0.0)
        If Double.IsNaN(valueDouble) Then
            customFormula.Parameters(CustomFormulas.ParameterNameDistance_To_Start_Reference_Line) = String.Empty
        Else
            customFormula.Parameters(CustomFormulas.ParameterNameDistance_To_Start_Reference_Line) = formatColumnValuesWithoutUnits(valueDouble)
        End If

        valueDouble = If(ringEntity IsNot Nothing, RingEntityCalculations.GetDistanceFromEndOfReferenceLine(ringEntity, ringSet), 0.0)
        If Double.IsNaN(valueDouble) Then
            customFormula.Parameters(CustomFormulas.ParameterNameDistance_To_End_Reference_Line) = String.Empty
        Else
            customFormula.Parameters(CustomFormulas.ParameterNameDistance_To_End_Reference_Line) = formatColumnValuesWithoutUnits(valueDouble)
        End If

        ' The remaining-length and tonnage values come from the ring set calculations, with NaN
        ' mapped to an empty string like the lengths above.
        valueDouble = RingsetCalculations.CalculateTotalLengthRemaining(ringSet, ringEntity)
        If Double.IsNaN(valueDouble) Then
            customFormula.Parameters(CustomFormulas.ParameterNameLength_Remaining) = String.Empty
        Else
            customFormula.Parameters(CustomFormulas.ParameterNameLength_Remaining) = formatColumnValuesWithoutUnits(valueDouble)
        End If

        valueDouble = RingsetCalculations.CalculateTotalLengthRemaining_NoSlot(ringSet, ringEntity)
        If Double.IsNaN(valueDouble) Then
            customFormula.Parameters(CustomFormulas.ParameterNameLength_Remaining_No_Slot) = String.Empty
        Else
            customFormula.Parameters(CustomFormulas.ParameterNameLength_Remaining_No_Slot) = formatColumnValuesWithoutUnits(valueDouble)
        End If

        valueDouble = RingsetCalculations.CalculateTonsRemaining(ringSet, ringEntity)
        If Double.IsNaN(valueDouble) Then
            customFormula.Parameters(CustomFormulas.ParameterNameTons_Remaining) = String.Empty
        Else
            customFormula.Parameters(CustomFormulas.ParameterNameTons_Remaining) = formatColumnValuesWithoutUnits(valueDouble)
        End If

        ' Evaluation volume and tonnage are added last, by their own routine, which also handles
        ' rings without evaluations.
        AddEvaluationParameters(customFormula, ringEntity)

        ' Uses the same quoted-comma separator as the Explosive cell, so string functions in the
        ' formula see the same text the table shows.
        customFormula.Parameters(CustomFormulas.ParameterNameExplosive) = RingEntityAccessors.GetDelimitedExplosives(ringEntity, """,""")

    End Sub

    ''' <summary>
    ''' Sets the volume and tonnage parameters. Rings without evaluations get NaN rather than an
    ''' empty string, so both parameters stay numeric. A Nothing expression or entity leaves the
    ''' parameters untouched, which can keep the previous ring's values in a reused Expression.
    ''' </summary>
    Private Sub AddEvaluationParameters(ByVal customFormula As Expression, ByVal ringEntity As RingEntity)

        If customFormula Is Nothing Then
            Exit Sub
        End If

        If ringEntity Is Nothing Then
            Exit Sub
        End If

        ' The Nothing test here repeats the one above, so only the HasEvaluations part decides
        ' between NaN and the real values.
        If ringEntity Is Nothing OrElse Not ringEntity.HasEvaluations Then
            customFormula.Parameters(CustomFormulas.ParameterNameTonnage) = Double.NaN
            customFormula.Parameters(CustomFormulas.ParameterNameVolume) = Double.NaN
        Else
            customFormula.Parameters(CustomFormulas.ParameterNameVolume) = formatColumnValuesWithoutUnits(ringEntity.GetEvaluationVolume())
            customFormula.Parameters(CustomFormulas.ParameterNameTonnage) = formatColumnValuesWithoutUnits(ringEntity.GetEvaluationTonnage())
        End If


    End Sub

    ''' <summary>
    ''' NCalc raises this event for function names it does not know. The name is matched exactly and
    ''' case-sensitively against three names from CustomFormulas, and each handler writes its answer
    ''' into args. Any other name sets no result.
    ''' </summary>
    Private Sub EvaluateFunction(ByVal name As String, ByVal args As FunctionArgs)
        If String.Equals(name, CustomFormulas.FunctionNameConcatenation, StringComparison.InvariantCulture) Then
            NCalcExtensions.Concat(args)
        ElseIf String.Equals(name, CustomFormulas.FunctionNameEvaluationResultOf, StringComparison.InvariantCulture) Then
            EvaluationResultsOf(args)
        ElseIf String.Equals(name, CustomFormulas.TotalRingSetEvaluationResultOf, StringComparison.InvariantCulture) Then
            TotalOfRingSetEvaluationResultsOf(args)
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Evaluates the "EvaluationResultOf(attributeName)" function in an NCalc formula
    ''' and sets the result or error message into the arguments object passed in.
    ''' </summary>
    ''' <param name="args">the incoming arguments -- containing the parameter(s) for the 
    ''' function call, including the attribute name.
    ''' </param>
    Public Sub EvaluationResultsOf(ByVal args As FunctionArgs)

        ' The null-conditional chain allows a missing current ring, ring set or scenario. Any of
        ' these gives the invalid-project message rather than an exception.
        Dim currentScenario As Scenario = _currentRingEntity?.RingSet?.Scenario
        If currentScenario Is Nothing Then
            args.Result = ErrorMessages.str_invalid_project
            Return
        End If

        ' A scenario that has not been evaluated against a block model gives an empty result, not
        ' an error.
        If currentScenario.BlockModelEvaluation Is Nothing Then
            args.Result = String.Empty
            Return
        End If


        ' A ring with no mesh results gives an empty result.
        Dim meshes As List(Of MeshResults) = _currentRingEntity.GetAllMeshResults()
        If meshes Is Nothing OrElse Not meshes.Any() Then
            args.Result = String.Empty
            Exit Sub
        End If

        ' Check if we're being asked for density, tonnage, volume, or a specific evaluation attribute
        Dim attributeName As String = args.Parameters(0).Evaluate()
        ' The three built-in names are matched without regard to case and answered from the block
        ' model's totals for this ring. Any other name is treated as an evaluation attribute key.
        If attributeName.Equals(CustomFormulas.ParameterNameDensity, StringComparison.InvariantCultureIgnoreCase) Then

            args.Result = currentScenario.BlockModelEvaluation.GetTotalDensity(_currentRingEntity.Ring)
            Return

        ElseIf attributeName.Equals(CustomFormulas.ParameterNameTonnage, StringComparison.InvariantCultureIgnoreCase) Then

            args.Result = currentScenario.BlockModelEvaluation.GetTotalTonnage(_currentRingEntity.Ring)
            Return

        ElseIf attributeName.Equals(CustomFormulas.ParameterNameVolume, StringComparison.InvariantCultureIgnoreCase) Then

            args.Result = currentScenario.BlockModelEvaluation.GetTotalVolume(_currentRingEntity.Ring)
            Return

        End If

        ' The key must exist on the first mesh result, or the formula gets the not-found message
        ' as its value.
        If Not meshes.First().Attributes.ContainsKey(attributeName) Then
            args.Result = ErrorMessages.str_Evaluation_attribute_not_found
            Return
        End If


        ' With more than one mesh result for the ring, a single attribute value is ambiguous, so
        ' the formula gets a message rather than one value picked at random.
        If meshes.Count > 1 Then
            args.Result = ErrorMessages.str_Ring_contains_multiple_evaluation_results_for_this_attribute
            Return
        End If

        ' Exactly one mesh remains at this point, so its value for the attribute is the answer.
        args.Result = meshes.First().Attributes(attributeName)
    End Sub

    ''' <summary>
    ''' Evaluates the total of the values of the specified "TotalRingSetEvaluationResultOf(attributeName)" function in an NCalc formula
    ''' and sets the result or error message into the arguments object passed in.
    ''' </summary>
    ''' <param name="args">the incoming arguments -- containing the parameter(s) for the 
    ''' function call, including the attribute name.
    ''' </param>
    Public Sub TotalOfRingSetEvaluationResultsOf(ByVal args As FunctionArgs)

        ' Uses the same guards and order as EvaluationResultsOf, but answers from every ring
        ' entity in the current ring set rather than from the current ring alone.
        Dim currentScenario As Scenario = _currentRingEntity?.RingSet?.Scenario
        If currentScenario Is Nothing Then
            args.Result = ErrorMessages.str_invalid_project
            Return
        End If

        If currentScenario.BlockModelEvaluation Is Nothing Then
            args.Result = String.Empty
            Return
        End If

        ' Flattens the mesh results of every entity in the ring set into one list, so totals run
        ' over the whole set.
        Dim meshes = _currentRingEntity.RingSet.RingEntities.
            SelectMany(Function(re) re.GetAllMeshResults()).ToList()

        If meshes Is Nothing OrElse Not meshes.Any() Then
            args.Result = String.Empty
            Exit Sub
        End If

        ' Check if we're being asked for density, tonnage, volume, or a specific evaluation attribute
        Dim attributeName As String = args.Parameters(0).Evaluate()

        ' The density of the whole set is total tonnage over total volume. For example, 270 t over
        ' 100 m³ gives 2.7. Averaging the densities of each mesh would give a different answer
        ' when meshes differ in size.
        If attributeName.Equals(CustomFormulas.ParameterNameDensity, StringComparison.InvariantCultureIgnoreCase) Then

            args.Result = meshes.Sum(Function(v) v.Tonnage) / meshes.Sum(Function(v) v.Volume)
            Return

        ElseIf attributeName.Equals(CustomFormulas.ParameterNameTonnage, StringComparison.InvariantCultureIgnoreCase) Then

            ' Tonnage and volume are plain sums over every mesh in the set.
            args.Result = meshes.Sum(Function(v) v.Tonnage)
            Return

        ElseIf attributeName.Equals(CustomFormulas.ParameterNameVolume, StringComparison.InvariantCultureIgnoreCase) Then

            args.Result = meshes.Sum(Function(v) v.Volume)
            Return

        End If

        ' The attribute is looked up only on the first mesh, and the sum below reads the same key
        ' from every mesh that has it.
        If Not meshes.First().Attributes.ContainsKey(attributeName) Then
            args.Result = ErrorMessages.str_Evaluation_attribute_not_found
            Return
        End If


        ' Meshes without the key are skipped, so the total covers only meshes that carry the
        ' attribute. For example, values 3 and 5 on two of three meshes give 8.
        args.Result = meshes.Where(Function(m) m.Attributes.ContainsKey(attributeName)).Sum(Function(m) m.Attributes(attributeName))
    End Sub

#Region "Totals"

    ''' <summary>
    ''' Totals the column over a whole scenario by adding each ring set's total. The totalization
    ''' method decides whether a total exists and whether it is formatted as a measure or printed as
    ''' a plain count.
    ''' </summary>
    Public Function getTotal(scenario As Scenario, projectIsBaseUnits As Boolean) As String
        Dim method As TotalizationMethod = DetermineTotalizationMethod()
        Dim total As Double = 0

        If method = TotalizationMethod.None Then
            Return String.Empty
        End If

        ' Both sum methods use the same per-ring-set calculation. The method only changes how the
        ' result is printed.
        If method = TotalizationMethod.DoubleSum OrElse method = TotalizationMethod.IntegerSum Then
            For Each ringSet In scenario.RingSets
                Dim ringSetTotal As Double = CalculateTotal(ringSet, projectIsBaseUnits)
                total += ringSetTotal
            Next
        End If

        ' A NaN from any one ring set spreads to the sum. For example, an Evaluation_Volume column
        ' where one ring set has no evaluations leaves the whole scenario total empty.
        If Double.IsNaN(total) Then
            Return String.Empty
        End If

        ' Measure totals go through formatColumnValue for rounding and unit text. Counts skip it.
        If method = TotalizationMethod.DoubleSum Then
            Return formatColumnValue(total, projectIsBaseUnits)
        End If

        ' Integer sums print with Double.ToString. For example, a total of 12 prints as "12" with
        ' no decimals.
        Return total.ToString
    End Function

    ''' <summary>
    ''' Totals the column over one ring set and prints it the same way as the scenario overload.
    ''' </summary>
    Public Function getTotal(ringSet As RingSet, projectIsBaseUnits As Boolean) As String
        Dim method As TotalizationMethod = DetermineTotalizationMethod()

        If method = TotalizationMethod.None Then
            Return String.Empty
        End If

        ' CalculateTotal returns NaN for fields it does not handle and for evaluation fields with
        ' no evaluated rings. Both give an empty total.
        Dim total As Double = CalculateTotal(ringSet, projectIsBaseUnits)
        If Double.IsNaN(total) Then
            Return String.Empty
        End If

        If method = TotalizationMethod.DoubleSum Then
            Return formatColumnValue(total, projectIsBaseUnits)
        Else
            Return total.ToString
        End If
    End Function

    ''' <summary>
    ''' Decides whether a field can be totalled and how the total is printed. Fields not listed
    ''' return None, so getTotal leaves them empty. This includes Dump, Azimuth, the distances,
    ''' Evaluation_Density and the remaining-length fields.
    ''' </summary>
    Public Function DetermineTotalizationMethod() As TotalizationMethod
        ' The enum values are stored as integers to match the type of Value. A new field needs an
        ' entry here and a case in CalculateTotal to get a total.
        If New List(Of Integer) From {TableField.CustomFormula,
                                      TableField.Evaluation_Volume,
                                      TableField.Evaluation_Tonnage,
                                      TableField.Length_Drilled_Total,
                                      TableField.Length_Drilled_No_Slot,
                                      TableField.Length_Drilled_Slot,
                                      TableField.TotalLengthDrilled,
                                      TableField.TotalChargeLength,
                                      TableField.TotalChargeWeight}.Contains(Value) Then
            Return TotalizationMethod.DoubleSum
        End If

        ' These count fields are summed as doubles but printed as whole numbers.
        If New List(Of Integer) From {TableField.PivotCount,
                                      TableField.BreakThroughCount,
                                      TableField.ChargeCount,
                                      TableField.PrimerCount,
                                      TableField.DetonatorCount,
                                      TableField.HoleCount,
                                      TableField.SurveyedHoleCount}.Contains(Value) Then
            Return TotalizationMethod.IntegerSum
        End If

        ' Every field not in either list, including Blank and the text fields, has no total.
        Return TotalizationMethod.None
    End Function

    ''' <summary>
    ''' Works out the raw total of the current field for one ring set. Measures are passed through
    ''' convert with projectIsBaseUnits, and counts are not. The starting NaN is returned for any
    ''' field without a case.
    ''' </summary>
    Private Function CalculateTotal(ringSet As RingSet, projectIsBaseUnits As Boolean) As Double
        ' NaN, not zero, marks "no total", so getTotal can tell a missing total from a real zero.
        Dim total As Double = Double.NaN

        Select Case ColumnValue
            Case TableField.Evaluation_Volume
                Dim volumes = New List(Of Double)
                For Each ringEntity In ringSet.RingEntities
                    If ringEntity.HasEvaluations() Then
                        volumes.Add(ringEntity.GetEvaluationVolume())
                    End If
                Next
                ' The total is NaN when no entity has evaluations. For example, volumes 10 and 15
                ' from two evaluated rings give convert(25).
                If volumes.Count > 0 Then
                    total = convert(volumes.Sum(), projectIsBaseUnits)
                Else
                    total = Double.NaN
                End If
            Case TableField.Evaluation_Tonnage
                Dim tonnages = New List(Of Double)
                For Each ringEntity In ringSet.RingEntities
                    If ringEntity.HasEvaluations() Then
                        tonnages.Add(ringEntity.GetEvaluationTonnage())
                    End If
                Next
                If tonnages.Count > 0 Then
                    total = convert(tonnages.Sum(), projectIsBaseUnits)
                Else
                    total = Double.NaN
                End If
            Case TableField.Length_Drilled_Total
                ' Length totals come from the ring set's own aggregates, not from summing the
                ' cells.
                total = convert(ringSet.TotalLengthDrilled, projectIsBaseUnits)
            Case TableField.Length_Drilled_No_Slot
                total = convert(ringSet.TotalLengthDrilled_NoSlot, projectIsBaseUnits)
            Case TableField.Length_Drilled_Slot
                total = convert(ringSet.TotalLengthDrilled_Slot, projectIsBaseUnits)
            Case TableField.TotalLengthDrilled
                total = convert(ringSet.LengthDrilled, projectIsBaseUnits)
            Case TableField.TotalChargeLength
                total = convert(ringSet.TotalChargeLength, projectIsBaseUnits)
            Case TableField.TotalChargeWeight
                total = convert(ringSet.MassOfExplosives, projectIsBaseUnits)
            Case TableField.PivotCount
                ' Counts are copied from the ring set without conversion.
                total = ringSet.PivotCount
            Case TableField.BreakThroughCount
                total = ringSet.BreakthroughCount
            Case TableField.ChargeCount
                total = ringSet.ChargeCount
            Case TableField.PrimerCount
                total = ringSet.PrimerCount
            Case TableField.DetonatorCount
                total = ringSet.DetonatorCount
            Case TableField.HoleCount
                total = ringSet.HoleCount
            Case TableField.SurveyedHoleCount
                total = ringSet.SurveyedHoleCount
            ' Each ring's formula is evaluated again here. Rings whose result does not parse as a
            ' number, including error messages, add nothing. For example, results "2.5", an error
            ' and "1.5" give 4.0.
            Case TableField.CustomFormula
                Dim formulaValues = New List(Of Double)
                For Each ringEntity In ringSet.RingEntities
                    Dim formulaResult As String = GetCustomFormulaString(ringEntity)
                    Dim parsedValue As Double = 0
                    ' Parsing uses the current culture, the same as the cell path in getValue, so
                    ' a result that shows as a number there is counted here too.
                    If Double.TryParse(formulaResult, parsedValue) Then
                        formulaValues.Add(parsedValue)
                    End If
                Next
                ' With no unit converter, the sum is returned as it is. Otherwise it is converted
                ' like other measures.
                If _unitConverter Is Nothing Then
                    total = formulaValues.Sum()
                Else
                    total = convert(formulaValues.Sum(), projectIsBaseUnits)
                End If
        End Select

        Return total
    End Function

#End Region

#Region "ICustomTypeDescriptor implementation"

#Region "ModelListTypeConverter.StandardValuesCollection"

    ''' <summary>
    ''' Returns the names of the properties the grid should show for a field. Every field gets the
    ''' base set, measures add rounding and unit properties, formula columns add rounding and the
    ''' formula text, and angles add only rounding. All other fields show just the base set.
    ''' </summary>
    Private Function AllFieldsAsListOfStrings(thisField As TableField) As List(Of String)
        ' The base list comes from TableHeader and is extended in place, so the field cases below
        ' only add to it.
        Dim stringList = GetBasicProperties()

        Select Case thisField

            Case TableField.TotalLengthDrilled,
                TableField.TotalChargeLength,
                TableField.TotalChargeWeight,
                TableField.DistanceToPreviousRing,
                TableField.DistanceToNextRing,
                TableField.Evaluation_Volume,
                TableField.Evaluation_Tonnage,
                TableField.Evaluation_Density,
                TableField.Evaluation_results,
                TableField.ReferenceX,
                TableField.ReferenceY,
                TableField.ReferenceZ,
                TableField.Length_Drilled_Total,
                TableField.Length_Drilled_Slot,
                TableField.Length_Drilled_No_Slot,
                TableField.Length_Remaining_No_Slot,
                TableField.Length_Remaining,
                TableField.Tons_Remaining,
                TableField.HoleDiameter,
                TableField.Centroid_Collar_x,
                TableField.Centroid_Collar_y,
                TableField.Centroid_Collar_z,
                TableField.DistanceToStartOfReferenceLine,
                TableField.DistanceToEndOfReferenceLine

                ' Rounding is asked for with False for every field that has a case here.
                stringList.AddRange(GetRoundingProperties(False))
                stringList.AddRange(GetUnitProperties())
            ' Only formula columns expose the CustomFormula property, so the formula box appears
            ' only when this field is chosen.
            Case TableField.CustomFormula
                stringList.AddRange(GetRoundingProperties(False))
                stringList.Add(NameOf(CustomFormula))
            ' Angles can be rounded but have no unit properties, since getValue shows them in
            ' degrees without conversion.
            Case TableField.Dump, TableField.Azimuth
                stringList.AddRange(GetRoundingProperties(False))
        End Select

        Return stringList
    End Function

#End Region

#Region "TypeDescriptor.GetProperties"

    ''' <summary>
    ''' Builds the property list the grid shows. It takes the normal reflected properties and keeps
    ''' only those whose names the current field allows, so changing ColumnValue changes the visible
    ''' properties.
    ''' </summary>
    Protected Function GetFilteredProperties(attributes() As Attribute) As PropertyDescriptorCollection

        ' Passing True tells TypeDescriptor to ignore this class's own ICustomTypeDescriptor,
        ' which avoids calling back into GetProperties without end.
        Dim props As PropertyDescriptorCollection = TypeDescriptor.GetProperties(Me, attributes, True)
        ' The collection is built from a one-element array so that it can be added to. The
        ' placeholder element is removed right away.
        Dim filteredProps As PropertyDescriptorCollection = New PropertyDescriptorCollection(New PropertyDescriptor(0) {})

        ' Removes the placeholder slot, leaving an empty collection that accepts Add.
        filteredProps.RemoveAt(0)

        ' The allowed names depend on the current field, so they are worked out again on every
        ' call.
        Dim list = AllFieldsAsListOfStrings(ColumnValue)

        For Each prop As PropertyDescriptor In props
            ' Matching is by exact property name. Renaming a property without updating the name
            ' lists hides it from the grid.
            If list.Contains(prop.Name) Then
                filteredProps.Add(prop)
            End If
        Next

        Return filteredProps

    End Function
#End Region

#Region "ICustomTypeDescriptor"
    ''' <summary>
    ''' These members hand each request back to TypeDescriptor with True, so the defaults apply
    ''' without recursion. Only the property members filter anything.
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

    ''' <summary>
    ''' Both overloads go through the filter. An empty attribute array is passed when the caller
    ''' gives no attributes.
    ''' </summary>
    Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        ' Passes an empty attribute array, so no filter by attribute is applied before the filter
        ' by name.
        Return GetFilteredProperties(New Attribute(-1) {})
    End Function

    Public Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
        Return GetFilteredProperties(attributes)
    End Function
    ''' <summary>
    ''' Returns this header for every descriptor, since the filtered properties are all declared on
    ''' this object or its base.
    ''' </summary>
    Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
        Return Me
    End Function

#End Region

#End Region

    ''' <summary>
    ''' This methods returns the unspecified dump position for any ringentity.
    ''' </summary>
    Private Function GetUnspecifiedDumpPosition(ByVal ringEntity As RingEntity) As Point3
        ' A Nothing entity gives Nothing rather than an exception.
        If ringEntity Is Nothing Then
            Return Nothing
        End If
        ' Collects every Void-type mesh in the project and projects the collar centroid of this
        ' ring against them. The entity's ring set, scenario and project must all be present for
        ' this call.
        Return ringEntity.RingSet.Scenario.Project.GetAllMeshesOfType(AegisMesh.MeshType.Void).CalculateProjectedCollarCentroid(ringEntity.Ring)
    End Function


    ''' <summary>
    ''' A collection editor for the column list of a per-ring table. It creates new columns of this
    ''' type and opens the matching help topic.
    ''' </summary>
    Public Class CollectionEditor
        Inherits System.ComponentModel.Design.CollectionEditor

        Public Sub New(type As Type)
            MyBase.New(type)
        End Sub

        ''' <summary>
        ''' Limits the editor's Add button to one item type, so every new column is a
        ''' PerRingTableHeader.
        ''' </summary>
        Protected Overrides Function CreateNewItemTypes() As Type()
            Return New Type() {GetType(PerRingTableHeader)}
        End Function

        ''' <summary>
        ''' Replaces the default help with the topic for the ring table column editor window.
        ''' </summary>
        Protected Overrides Sub ShowHelp()
            AegisHelp.ShowHelpTopicByID(TopicIds.HelpTopicIds.IDH_TOPIC_RING_TABLE_COLUMN_EDITOR_WINDOW)
        End Sub

    End Class


End Class
