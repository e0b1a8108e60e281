' Drives a grid of sixteen blast-break result rows, each a value wrapper holding five statistics
' for one quantity such as a zone radius, a tonnage, a powder factor or a rock strength.
' UpdateCalculations takes a dictionary of five break models, keyed by resource strings for lower
' limit, upper limit, mean, NR and RSD, and loads the matching property of each model into every
' row; Clear empties the rows instead. Display settings (unit selector visibility, displayed
' digits, trailing zeros, base or alternate units) are held on the controller and pushed to all
' rows whenever they change. Rows are created lazily by CheckForNullReferences, which most entry
' points call first, so a controller built with the parameterless constructor becomes usable on
' its first call. IsDataEquivalent compares two controllers by the comments and means of their
' rows.
Imports UUBase.Common.Core.Break
Imports UUBase.Common.Math.Units

''' <summary>
''' Fulfils the two interfaces by keeping one copy of each display setting and copying it onto every
''' row, so the rows never hold settings that differ from each other.
''' </summary>
Public Class StrengthVariationGridController
    Implements CalteNor.IDisplayDecimals
    Implements CalteNor.IProdiveUnitSelection

    ''' <summary>
    ''' Each public row wrapper is Nothing until InitializeVariationWrappers runs, and outside code
    ''' may read or replace it directly; the fields from here through equivalent_pattern are the
    ''' fourteen that CheckForNullReferences tests.
    ''' </summary>
    Public pattern_break_radius As StrengthVariationDoubleValueWrapper
    Public pattern_break_tonnage As StrengthVariationDoubleValueWrapper
    Public pattern_break_powder_factor_volume As StrengthVariationDoubleValueWrapper
    Public pattern_break_powder_factor_mass As StrengthVariationDoubleValueWrapper
    Public pattern_break_energy_factor As StrengthVariationDoubleValueWrapper
    Public shatter_zone_radius As StrengthVariationDoubleValueWrapper
    Public shatter_zone_tonnage As StrengthVariationDoubleValueWrapper
    Public crush_zone_radius As StrengthVariationDoubleValueWrapper
    Public crush_zone_tonnage As StrengthVariationDoubleValueWrapper
    Public minimum_radius As StrengthVariationDoubleValueWrapper
    Public minimum_tonnage As StrengthVariationDoubleValueWrapper
    Public maximum_radius As StrengthVariationDoubleValueWrapper
    Public maximum_tonnage As StrengthVariationDoubleValueWrapper
    ''' <summary>
    ''' Uses the pattern wrapper type rather than the double wrapper, so it is filled through
    ''' UpdateData instead of LoadData.
    ''' </summary>
    Public equivalent_pattern As StrengthVariationPatternValueWrapper
    ''' <summary>
    ''' The two in-situ strength rows are not part of the null test in CheckForNullReferences; they
    ''' are only rebuilt when one of the other fourteen rows is missing.
    ''' </summary>
    Public insitu_tensile_strength As StrengthVariationDoubleValueWrapper
    Public insitu_compressive_strength As StrengthVariationDoubleValueWrapper

    ''' <summary>
    ''' Leaves every row Nothing; the first call to Clear, InitializeRowUnitConverters, an UpdateRow
    ''' method, or a setter that reaches one of them, creates the rows.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>The grid's rows with the comments a saved workbook kept for each of them.</summary>
    Public Sub New(patternBreakRadiusComment As String, patternBreakTonnageComment As String, patternBreakPowderFactorVolumeComment As String,
                   patternBreakPowderFactorMassComment As String, patternBreakEnergyFactorComment As String, shatterZoneRadiusComment As String,
                   shatterZoneTonnageComment As String, crushZoneRadiusComment As String, crushZoneTonnageComment As String,
                   minimumRadiusComment As String, minimumTonnageComment As String, maximumRadiusComment As String,
                   maximumTonnageComment As String, equivalentPatternComment As String, insituTensileStrengthComment As String,
                   insituCompressiveStrengthComment As String)
        ' The rows must exist before their comments can be set. Unit converters and display units
        ' are not assigned here, and CheckForNullReferences will not assign them later because
        ' every row already exists, so they stay unset until InitializeRowUnitConverters runs
        ' directly or through the DisplayBaseUnits setter.
        InitializeVariationWrappers()
        pattern_break_radius.Comments = patternBreakRadiusComment
        pattern_break_tonnage.Comments = patternBreakTonnageComment
        pattern_break_powder_factor_volume.Comments = patternBreakPowderFactorVolumeComment
        pattern_break_powder_factor_mass.Comments = patternBreakPowderFactorMassComment
        pattern_break_energy_factor.Comments = patternBreakEnergyFactorComment
        shatter_zone_radius.Comments = shatterZoneRadiusComment
        shatter_zone_tonnage.Comments = shatterZoneTonnageComment
        crush_zone_radius.Comments = crushZoneRadiusComment
        crush_zone_tonnage.Comments = crushZoneTonnageComment
        minimum_radius.Comments = minimumRadiusComment
        minimum_tonnage.Comments = minimumTonnageComment
        maximum_radius.Comments = maximumRadiusComment
        maximum_tonnage.Comments = maximumTonnageComment
        equivalent_pattern.Comments = equivalentPatternComment
        insitu_tensile_strength.Comments = insituTensileStrengthComment
        insitu_compressive_strength.Comments = insituCompressiveStrengthComment
    End Sub

#Region "Private fields"

    ''' <summary>
    ''' Backing fields for the display properties; they start as False and 0, so the alternate units
    ''' apply the first time converters are built unless DisplayBaseUnits was set to True
    ''' beforehand.
    ''' </summary>
    Private _DisplayUnitSelector As Boolean
    Private _DisplayBaseUnits As Boolean
    Private _DisplayedDigits As Integer
    Private _DisplayTrailingZeros As Boolean

#End Region

#Region "Methods"

    ''' <summary>
    ''' Rebuilds all rows and their converters when any of the fourteen tested rows is missing, and
    ''' does nothing when they all exist.
    ''' </summary>
    Public Sub CheckForNullReferences()

        If pattern_break_radius Is Nothing OrElse
           pattern_break_tonnage Is Nothing OrElse
           pattern_break_powder_factor_volume Is Nothing OrElse
           pattern_break_powder_factor_mass Is Nothing OrElse
           pattern_break_energy_factor Is Nothing OrElse
           shatter_zone_radius Is Nothing OrElse
           shatter_zone_tonnage Is Nothing OrElse
           crush_zone_radius Is Nothing OrElse
           crush_zone_tonnage Is Nothing OrElse
           minimum_radius Is Nothing OrElse
           minimum_tonnage Is Nothing OrElse
           maximum_radius Is Nothing OrElse
           maximum_tonnage Is Nothing OrElse
           equivalent_pattern Is Nothing Then

            ' Rebuilding replaces every row, including ones that were not missing, so their
            ' comments and loaded values are lost.
            InitializeVariationWrappers()

            ' InitializeRowUnitConverters calls back into this method, but the nested call finds
            ' every row present and returns, so the recursion stops after one level.
            InitializeRowUnitConverters()
        End If

    End Sub

    ''' <summary>
    ''' Creates a new wrapper for all sixteen rows unconditionally, discarding any existing ones;
    ''' the second resource string is shared by related rows, for example every pattern row and the
    ''' equivalent pattern row use str_Pattern_Extent.
    ''' </summary>
    Public Sub InitializeVariationWrappers()

        shatter_zone_tonnage = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Shatter_Extent_Tonnage, My.Resources.UI_Strings.str_Shatter_Extent)
        crush_zone_radius = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Crush_Extent_Radius, My.Resources.UI_Strings.str_Crush_Extent)
        crush_zone_tonnage = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Crush_Extent_Tonnage, My.Resources.UI_Strings.str_Crush_Extent)
        minimum_radius = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Minimum_Extent_Radius, My.Resources.UI_Strings.str_Minimum_Break)
        minimum_tonnage = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Minimum_Break_Tonnage, My.Resources.UI_Strings.str_Minimum_Break)
        maximum_radius = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Maximum_Extent_Radius, My.Resources.UI_Strings.str_Maximum_Break)
        maximum_tonnage = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Maximum_Break_Tonnage, My.Resources.UI_Strings.str_Maximum_Break)

        insitu_tensile_strength = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Insitu_Tensile_Strength1, My.Resources.UI_Strings.str_Rock_Strengths)
        insitu_compressive_strength = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Insitu_Compressive_Strength1, My.Resources.UI_Strings.str_Rock_Strengths)

        pattern_break_radius = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Pattern_Extent_Radius, My.Resources.UI_Strings.str_Pattern_Extent)
        pattern_break_tonnage = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Pattern_Extent_Tonnage, My.Resources.UI_Strings.str_Pattern_Extent)
        pattern_break_powder_factor_volume = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Pattern_Extent_Powder_Factor_Volume, My.Resources.UI_Strings.str_Pattern_Extent)
        pattern_break_powder_factor_mass = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Pattern_Extent_Powder_Factor_Mass, My.Resources.UI_Strings.str_Pattern_Extent)
        pattern_break_energy_factor = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Pattern_Extent_Energy_Factor, My.Resources.UI_Strings.str_Pattern_Extent)

        ' The equivalent pattern row sits with the pattern rows through the shared
        ' str_Pattern_Extent resource string, even though it is built with a different wrapper
        ' type.
        equivalent_pattern = New StrengthVariationPatternValueWrapper(My.Resources.UI_Strings.str_Equivalent_Pattern_Spacing_and, My.Resources.UI_Strings.str_Pattern_Extent)
        shatter_zone_radius = New StrengthVariationDoubleValueWrapper(My.Resources.UI_Strings.str_Shatter_Extent_Radius, My.Resources.UI_Strings.str_Shatter_Extent)

    End Sub

    ''' <summary>
    ''' Gives every row a fresh converter built on its base unit and picks the display unit from
    ''' DisplayBaseUnits: True shows the base unit, False the alternate one. Existing converters are
    ''' replaced each time, and missing rows are created first by the call below.
    ''' </summary>
    Public Sub InitializeRowUnitConverters()

        CheckForNullReferences()

        ' Length rows share inches as the base unit, and feet is the alternate; with
        ' DisplayBaseUnits False, a radius of 120 inches corresponds to 10 feet on screen.
        shatter_zone_radius.UnitConverter = New LengthConverter(Length.unit.inch)
        shatter_zone_radius.DisplayUnit = If(DisplayBaseUnits, Length.unit.inch, Length.unit.foot)

        crush_zone_radius.UnitConverter = New LengthConverter(Length.unit.inch)
        crush_zone_radius.DisplayUnit = If(DisplayBaseUnits, Length.unit.inch, Length.unit.foot)

        minimum_radius.UnitConverter = New LengthConverter(Length.unit.inch)
        minimum_radius.DisplayUnit = If(DisplayBaseUnits, Length.unit.inch, Length.unit.foot)

        pattern_break_radius.UnitConverter = New LengthConverter(Length.unit.inch)
        pattern_break_radius.DisplayUnit = If(DisplayBaseUnits, Length.unit.inch, Length.unit.foot)

        maximum_radius.UnitConverter = New LengthConverter(Length.unit.inch)
        maximum_radius.DisplayUnit = If(DisplayBaseUnits, Length.unit.inch, Length.unit.foot)

        equivalent_pattern.UnitConverter = New LengthConverter(Length.unit.inch)
        equivalent_pattern.DisplayUnit = If(DisplayBaseUnits, Length.unit.inch, Length.unit.foot)

        ' Tonnage rows use short_us as the base weight unit and long_us as the alternate,
        ' following the same True and False rule as the length rows.
        shatter_zone_tonnage.UnitConverter = New WeightConverter(Weight.unit.short_us)
        shatter_zone_tonnage.DisplayUnit = If(DisplayBaseUnits, Weight.unit.short_us, Weight.unit.long_us)

        crush_zone_tonnage.UnitConverter = New WeightConverter(Weight.unit.short_us)
        crush_zone_tonnage.DisplayUnit = If(DisplayBaseUnits, Weight.unit.short_us, Weight.unit.long_us)

        minimum_tonnage.UnitConverter = New WeightConverter(Weight.unit.short_us)
        minimum_tonnage.DisplayUnit = If(DisplayBaseUnits, Weight.unit.short_us, Weight.unit.long_us)

        pattern_break_tonnage.UnitConverter = New WeightConverter(Weight.unit.short_us)
        pattern_break_tonnage.DisplayUnit = If(DisplayBaseUnits, Weight.unit.short_us, Weight.unit.long_us)

        maximum_tonnage.UnitConverter = New WeightConverter(Weight.unit.short_us)
        maximum_tonnage.DisplayUnit = If(DisplayBaseUnits, Weight.unit.short_us, Weight.unit.long_us)

        ' The volume powder factor row uses a density converter and keeps the short_ton_net__cy
        ' base and short_ton_net__cm alternate units as the library names them.
        pattern_break_powder_factor_volume.UnitConverter = New DensityConverter(Density.unit.short_ton_net__cy)
        pattern_break_powder_factor_volume.DisplayUnit = If(DisplayBaseUnits, Density.unit.short_ton_net__cy, Density.unit.short_ton_net__cm)

        ' The mass powder factor row uses lb__ton_net as the base unit and kg__t as the alternate.
        pattern_break_powder_factor_mass.UnitConverter = New PowderFactorConverter(PowderFactor.unit.lb__ton_net)
        pattern_break_powder_factor_mass.DisplayUnit = If(DisplayBaseUnits, PowderFactor.unit.lb__ton_net, PowderFactor.unit.kg__t)

        ' The energy factor row uses MJ__Mg as the base unit and kW__tonph as the alternate.
        pattern_break_energy_factor.UnitConverter = New BulkEnergyConverter(BulkEnergy.unit.MJ__Mg)
        pattern_break_energy_factor.DisplayUnit = If(DisplayBaseUnits, BulkEnergy.unit.MJ__Mg, BulkEnergy.unit.kW__tonph)

        ' Tensile strength uses psi as the base unit and MPa as the alternate.
        insitu_tensile_strength.UnitConverter = New PressureConverter(Pressure.unit.psi)
        insitu_tensile_strength.DisplayUnit = If(DisplayBaseUnits, Pressure.unit.psi, Pressure.unit.MPa)
        ' The compressive strength converter is built with MPa as a second unit argument, unlike
        ' the tensile converter above, but its display unit follows the same psi or MPa rule.
        insitu_compressive_strength.UnitConverter = New PressureConverter(Pressure.unit.psi, Pressure.unit.MPa)
        insitu_compressive_strength.DisplayUnit = If(DisplayBaseUnits, Pressure.unit.psi, Pressure.unit.MPa)

    End Sub

    ''' <summary>
    ''' Calls Clear on all sixteen rows, creating them first if needed, so a new controller can be
    ''' cleared safely.
    ''' </summary>
    Public Sub Clear()

        CheckForNullReferences()

        pattern_break_radius.Clear()
        pattern_break_tonnage.Clear()
        pattern_break_powder_factor_volume.Clear()
        pattern_break_powder_factor_mass.Clear()
        pattern_break_energy_factor.Clear()
        shatter_zone_radius.Clear()
        shatter_zone_tonnage.Clear()
        crush_zone_radius.Clear()
        crush_zone_tonnage.Clear()
        minimum_radius.Clear()
        minimum_tonnage.Clear()
        maximum_radius.Clear()
        maximum_tonnage.Clear()
        equivalent_pattern.Clear()
        insitu_compressive_strength.Clear()
        insitu_tensile_strength.Clear()

    End Sub

    ''' <summary>
    ''' Loads one set of results into the rows. The rows must already exist, because this method
    ''' does not call CheckForNullReferences.
    ''' </summary>
    Public Sub UpdateCalculations(models As Dictionary(Of String, BreakModel2))

        ' A missing dictionary empties the grid instead of loading anything.
        If models Is Nothing Then
            Clear()
            Return
        End If

        ' All five keys must be present, or the dictionary indexer throws KeyNotFoundException;
        ' each model, and the RadialBreakModel and Rock objects read below, must also be non-null.
        Dim sp As BreakModel2 = models(My.Resources.UI_Strings.str_Lower_Limit)
        Dim pp As BreakModel2 = models(My.Resources.UI_Strings.str_Upper_Limit)
        Dim md As BreakModel2 = models(My.Resources.UI_Strings.str_Mean)
        Dim nr As BreakModel2 = models(My.Resources.UI_Strings.str_NR)
        Dim rsd As BreakModel2 = models(My.Resources.UI_Strings.str_RSD)


        ' Every row receives five values in the same order, taken from the lower limit, upper
        ' limit, mean, NR and RSD models; radii come from each model's RadialBreakModel, while
        ' tonnages are read from the model itself.
        shatter_zone_radius.LoadData(sp.RadialBreakModel.ShatterZoneRadius, pp.RadialBreakModel.ShatterZoneRadius, md.RadialBreakModel.ShatterZoneRadius, nr.RadialBreakModel.ShatterZoneRadius, rsd.RadialBreakModel.ShatterZoneRadius)
        shatter_zone_tonnage.LoadData(sp.ShatterZoneTonnage, pp.ShatterZoneTonnage, md.ShatterZoneTonnage, nr.ShatterZoneTonnage, rsd.ShatterZoneTonnage)

        crush_zone_radius.LoadData(sp.RadialBreakModel.CrushZoneRadius, pp.RadialBreakModel.CrushZoneRadius, md.RadialBreakModel.CrushZoneRadius, nr.RadialBreakModel.CrushZoneRadius, rsd.RadialBreakModel.CrushZoneRadius)
        crush_zone_tonnage.LoadData(sp.CrushZoneTonnage, pp.CrushZoneTonnage, md.CrushZoneTonnage, nr.CrushZoneTonnage, rsd.CrushZoneTonnage)

        minimum_radius.LoadData(sp.RadialBreakModel.MinimumBreakRadius, pp.RadialBreakModel.MinimumBreakRadius, md.RadialBreakModel.MinimumBreakRadius, nr.RadialBreakModel.MinimumBreakRadius, rsd.RadialBreakModel.MinimumBreakRadius)
        minimum_tonnage.LoadData(sp.MinimumBreakTonnage, pp.MinimumBreakTonnage, md.MinimumBreakTonnage, nr.MinimumBreakTonnage, rsd.MinimumBreakTonnage)

        pattern_break_radius.LoadData(sp.RadialBreakModel.PatternBreakRadius, pp.RadialBreakModel.PatternBreakRadius, md.RadialBreakModel.PatternBreakRadius, nr.RadialBreakModel.PatternBreakRadius, rsd.RadialBreakModel.PatternBreakRadius)
        pattern_break_tonnage.LoadData(sp.PatternBreakTonnage, pp.PatternBreakTonnage, md.PatternBreakTonnage, nr.PatternBreakTonnage, rsd.PatternBreakTonnage)
        ' The mass and volume powder factor rows are loaded here in the reverse of their field
        ' order; they are independent, so the order does not matter.
        pattern_break_powder_factor_mass.LoadData(sp.PatternBreakMassPowderFactor, pp.PatternBreakMassPowderFactor, md.PatternBreakMassPowderFactor, nr.PatternBreakMassPowderFactor, rsd.PatternBreakMassPowderFactor)
        pattern_break_powder_factor_volume.LoadData(sp.PatternBreakVolumePowderFactor, pp.PatternBreakVolumePowderFactor, md.PatternBreakVolumePowderFactor, nr.PatternBreakVolumePowderFactor, rsd.PatternBreakVolumePowderFactor)
        pattern_break_energy_factor.LoadData(sp.PatternBreakBreakEnergy, pp.PatternBreakBreakEnergy, md.PatternBreakBreakEnergy, nr.PatternBreakBreakEnergy, rsd.PatternBreakBreakEnergy)
        ' The equivalent pattern takes the same five models in the same order but goes through the
        ' pattern wrapper's UpdateData.
        equivalent_pattern.UpdateData(sp.PatternBreakEquivalentPattern, pp.PatternBreakEquivalentPattern, md.PatternBreakEquivalentPattern, nr.PatternBreakEquivalentPattern, rsd.PatternBreakEquivalentPattern)

        maximum_radius.LoadData(sp.RadialBreakModel.MaximumBreakRadius, pp.RadialBreakModel.MaximumBreakRadius, md.RadialBreakModel.MaximumBreakRadius, nr.RadialBreakModel.MaximumBreakRadius, rsd.RadialBreakModel.MaximumBreakRadius)
        maximum_tonnage.LoadData(sp.MaximumBreakTonnage, pp.MaximumBreakTonnage, md.MaximumBreakTonnage, nr.MaximumBreakTonnage, rsd.MaximumBreakTonnage)

        ' Rock strengths come from each model's Rock object rather than from the break results.
        insitu_tensile_strength.LoadData(sp.Rock.InsituTensileStrength, pp.Rock.InsituTensileStrength, md.Rock.InsituTensileStrength, nr.Rock.InsituTensileStrength, rsd.Rock.InsituTensileStrength)
        insitu_compressive_strength.LoadData(sp.Rock.InsituCompressiveStrength, pp.Rock.InsituCompressiveStrength, md.Rock.InsituCompressiveStrength, nr.Rock.InsituCompressiveStrength, rsd.Rock.InsituCompressiveStrength)

    End Sub

    ''' <summary>
    ''' Copies DisplayUnitSelector onto every row. The property setter calls it only on a change, so
    ''' call it directly after rows have been replaced to bring them back in line.
    ''' </summary>
    Public Sub UpdateRowUnitSelectors()

        CheckForNullReferences()

        pattern_break_radius.DisplayUnitSelector = DisplayUnitSelector
        pattern_break_tonnage.DisplayUnitSelector = DisplayUnitSelector
        pattern_break_powder_factor_volume.DisplayUnitSelector = DisplayUnitSelector
        pattern_break_powder_factor_mass.DisplayUnitSelector = DisplayUnitSelector
        pattern_break_energy_factor.DisplayUnitSelector = DisplayUnitSelector
        shatter_zone_radius.DisplayUnitSelector = DisplayUnitSelector
        shatter_zone_tonnage.DisplayUnitSelector = DisplayUnitSelector
        crush_zone_radius.DisplayUnitSelector = DisplayUnitSelector
        crush_zone_tonnage.DisplayUnitSelector = DisplayUnitSelector
        minimum_radius.DisplayUnitSelector = DisplayUnitSelector
        minimum_tonnage.DisplayUnitSelector = DisplayUnitSelector
        maximum_radius.DisplayUnitSelector = DisplayUnitSelector
        maximum_tonnage.DisplayUnitSelector = DisplayUnitSelector
        equivalent_pattern.DisplayUnitSelector = DisplayUnitSelector
        insitu_compressive_strength.DisplayUnitSelector = DisplayUnitSelector
        insitu_tensile_strength.DisplayUnitSelector = DisplayUnitSelector

    End Sub

    ''' <summary>
    ''' Copies DisplayedDigits onto every row, creating the rows first if needed; rows rebuilt later
    ''' do not get the value until this runs again.
    ''' </summary>
    Public Sub UpdateRowDisplayDigits()

        CheckForNullReferences()

        pattern_break_radius.DisplayedDigits = DisplayedDigits
        pattern_break_tonnage.DisplayedDigits = DisplayedDigits
        pattern_break_powder_factor_volume.DisplayedDigits = DisplayedDigits
        pattern_break_powder_factor_mass.DisplayedDigits = DisplayedDigits
        pattern_break_energy_factor.DisplayedDigits = DisplayedDigits
        shatter_zone_radius.DisplayedDigits = DisplayedDigits
        shatter_zone_tonnage.DisplayedDigits = DisplayedDigits
        crush_zone_radius.DisplayedDigits = DisplayedDigits
        crush_zone_tonnage.DisplayedDigits = DisplayedDigits
        minimum_radius.DisplayedDigits = DisplayedDigits
        minimum_tonnage.DisplayedDigits = DisplayedDigits
        maximum_radius.DisplayedDigits = DisplayedDigits
        maximum_tonnage.DisplayedDigits = DisplayedDigits
        equivalent_pattern.DisplayedDigits = DisplayedDigits
        insitu_compressive_strength.DisplayedDigits = DisplayedDigits
        insitu_tensile_strength.DisplayedDigits = DisplayedDigits

    End Sub

    ''' <summary>
    ''' Copies DisplayTrailingZeros onto every row, with the same rule as UpdateRowDisplayDigits for
    ''' rows rebuilt later.
    ''' </summary>
    Public Sub UpdateRowTrailingZeros()

        CheckForNullReferences()

        pattern_break_radius.DisplayTrailingZeros = DisplayTrailingZeros
        pattern_break_tonnage.DisplayTrailingZeros = DisplayTrailingZeros
        pattern_break_powder_factor_volume.DisplayTrailingZeros = DisplayTrailingZeros
        pattern_break_powder_factor_mass.DisplayTrailingZeros = DisplayTrailingZeros
        pattern_break_energy_factor.DisplayTrailingZeros = DisplayTrailingZeros
        shatter_zone_radius.DisplayTrailingZeros = DisplayTrailingZeros
        shatter_zone_tonnage.DisplayTrailingZeros = DisplayTrailingZeros
        crush_zone_radius.DisplayTrailingZeros = DisplayTrailingZeros
        crush_zone_tonnage.DisplayTrailingZeros = DisplayTrailingZeros
        minimum_radius.DisplayTrailingZeros = DisplayTrailingZeros
        minimum_tonnage.DisplayTrailingZeros = DisplayTrailingZeros
        maximum_radius.DisplayTrailingZeros = DisplayTrailingZeros
        maximum_tonnage.DisplayTrailingZeros = DisplayTrailingZeros
        equivalent_pattern.DisplayTrailingZeros = DisplayTrailingZeros
        insitu_compressive_strength.DisplayTrailingZeros = DisplayTrailingZeros
        insitu_tensile_strength.DisplayTrailingZeros = DisplayTrailingZeros

    End Sub

    ''' <summary>
    ''' Two controllers count as equivalent when every row has the same Comments and the same Mean.
    ''' The lower limit, upper limit, NR, RSD and display settings play no part in the result. Both
    ''' controllers need all sixteen rows present.
    ''' </summary>
    Public Function IsDataEquivalent(other As StrengthVariationGridController) As Boolean

        If other Is Nothing Then
            Return False
        End If

        ' The same instance is equivalent to itself, so both row-by-row checks are skipped.
        If Not Me Is other Then
            ' Comments are compared first, so a single different comment returns False without
            ' looking at any values.
            If pattern_break_radius.Comments <> other.pattern_break_radius.Comments OrElse
            pattern_break_tonnage.Comments <> other.pattern_break_tonnage.Comments OrElse
            pattern_break_powder_factor_volume.Comments <> other.pattern_break_powder_factor_volume.Comments OrElse
            pattern_break_powder_factor_mass.Comments <> other.pattern_break_powder_factor_mass.Comments OrElse
            pattern_break_energy_factor.Comments <> other.pattern_break_energy_factor.Comments OrElse
            shatter_zone_radius.Comments <> other.shatter_zone_radius.Comments OrElse
            shatter_zone_tonnage.Comments <> other.shatter_zone_tonnage.Comments OrElse
            crush_zone_radius.Comments <> other.crush_zone_radius.Comments OrElse
            crush_zone_tonnage.Comments <> other.crush_zone_tonnage.Comments OrElse
            minimum_radius.Comments <> other.minimum_radius.Comments OrElse
            minimum_tonnage.Comments <> other.minimum_tonnage.Comments OrElse
            maximum_radius.Comments <> other.maximum_radius.Comments OrElse
            maximum_tonnage.Comments <> other.maximum_tonnage.Comments OrElse
            equivalent_pattern.Comments <> other.equivalent_pattern.Comments OrElse
            insitu_tensile_strength.Comments <> other.insitu_tensile_strength.Comments OrElse
            insitu_compressive_strength.Comments <> other.insitu_compressive_strength.Comments Then

                Return False
            End If

            ' Only the mean statistic is compared; two controllers whose rows differ only in their
            ' limits or other statistics still return True.
            If pattern_break_radius.Mean <> other.pattern_break_radius.Mean OrElse
            pattern_break_tonnage.Mean <> other.pattern_break_tonnage.Mean OrElse
            pattern_break_powder_factor_volume.Mean <> other.pattern_break_powder_factor_volume.Mean OrElse
            pattern_break_powder_factor_mass.Mean <> other.pattern_break_powder_factor_mass.Mean OrElse
            pattern_break_energy_factor.Mean <> other.pattern_break_energy_factor.Mean OrElse
            shatter_zone_radius.Mean <> other.shatter_zone_radius.Mean OrElse
            shatter_zone_tonnage.Mean <> other.shatter_zone_tonnage.Mean OrElse
            crush_zone_radius.Mean <> other.crush_zone_radius.Mean OrElse
            crush_zone_tonnage.Mean <> other.crush_zone_tonnage.Mean OrElse
            minimum_radius.Mean <> other.minimum_radius.Mean OrElse
            minimum_tonnage.Mean <> other.minimum_tonnage.Mean OrElse
            maximum_radius.Mean <> other.maximum_radius.Mean OrElse
            maximum_tonnage.Mean <> other.maximum_tonnage.Mean OrElse
            equivalent_pattern.Mean <> other.equivalent_pattern.Mean OrElse
            insitu_tensile_strength.Mean <> other.insitu_tensile_strength.Mean OrElse
            insitu_compressive_strength.Mean <> other.insitu_compressive_strength.Mean Then

                Return False
            Else
                Return True
            End If
        End If

        ' Reached only when other is this same instance.
        Return True

    End Function

#End Region

#Region "IProdiveUnitSelection"

    ''' <summary>
    ''' Shows or hides the unit selector on every row.
    ''' </summary>
    Public Property DisplayUnitSelector As Boolean Implements CalteNor.IProdiveUnitSelection.DisplayUnitSelector
        Get
            Return _DisplayUnitSelector
        End Get
        Set

            ' Setting the current value again does nothing, so the rows are touched only on a real
            ' change.
            If Value = _DisplayUnitSelector Then Exit Property

            _DisplayUnitSelector = Value

            UpdateRowUnitSelectors()

        End Set
    End Property

#End Region

#Region "IDisplayDecimals"

    ''' <summary>
    ''' Chooses between each row's base unit and its alternate unit. Unlike the other display
    ''' properties, the setter has no equality check, so every assignment rebuilds the converters on
    ''' all rows and creates the rows if they are missing.
    ''' </summary>
    Public Property DisplayBaseUnits As Boolean
        Get
            Return _DisplayBaseUnits
        End Get
        Set(value As Boolean)
            _DisplayBaseUnits = value

            InitializeRowUnitConverters()
        End Set
    End Property


    Public Property DisplayedDigits As Integer Implements CalteNor.IDisplayDecimals.DisplayedDigits
        Get
            Return _DisplayedDigits
        End Get
        Set(value As Integer)
            ' Setting the current digit count again returns early, so the rows are not rewritten.
            If _DisplayedDigits = value Then Return

            _DisplayedDigits = value

            UpdateRowDisplayDigits()

        End Set
    End Property

    Public Property DisplayTrailingZeros As Boolean Implements CalteNor.IDisplayDecimals.DisplayTrailingZeros
        Get
            Return _DisplayTrailingZeros
        End Get
        Set(value As Boolean)

            ' Setting the current value again returns early; otherwise the new value is copied
            ' onto all sixteen rows.
            If _DisplayTrailingZeros = value Then Return

            _DisplayTrailingZeros = value

            UpdateRowTrailingZeros()

        End Set
    End Property

#End Region

End Class
