' Defines a column of a per-blast table. The column's TableField choice is kept as an integer in
' the inherited Value, and that choice decides which unit converter is used and how each cell is
' rendered. Setting ColumnValue stores the field, rebuilds the converter and raises a change
' notification. getValue renders one blast's row and getTotal renders a whole scenario's totals
' row. Each computes a raw quantity, passes it through convert and then formatColumnValue with the
' project's base-units flag, and returns a resource message when a needed material is missing.
Imports System.ComponentModel

Partial Public Class PerBlastTableHeader
  Inherits TableHeader

  ''' <summary>
  ''' Passed to OnPropertyChanged by the ColumnValue setter. It matches the property name so
  ''' bindings on ColumnValue see the change.
  ''' </summary>
  Public Const COLUMN_VALUE_PROPERTY_IDENTIFIER As String = "ColumnValue"

  ''' <summary>
  ''' Neither constructor here calls CreateUnitConverter. Within this class, the converter is only
  ''' rebuilt when the ColumnValue setter sees a new value.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>A column read back from the stream, as TableHeader writes it.</summary>
  Public Sub New(inputStream As IO.Stream)
    MyBase.New(inputStream)
  End Sub

  Public Property ColumnValue As TableField
    Get
      Return CType(MyBase.Value, TableField)
    End Get
    Set(value As TableField)
      ' Assigning the current field again skips both the converter rebuild and the notification.
      If MyBase.Value <> value Then
        MyBase.Value = CType(value, Integer)
        ' Runs after Value is stored, because CreateUnitConverter reads MyBase.Value to choose the
        ' converter.
        CreateUnitConverter()
        ' Raised last, so handlers already see the converter that matches the new field.
        OnPropertyChanged(COLUMN_VALUE_PROPERTY_IDENTIFIER)
      End If
    End Set
  End Property

  ''' <summary>
  ''' Maps the current field to a converter between an imperial and a metric unit, for example
  ''' OreVolume to inch3/m3 and ExplosiveMass to lb/kg. Fields with no unit, such as BlastId, the
  ''' counts, RingsInvolved and Blank, fall to Case Else and leave _unitConverter as Nothing.
  ''' </summary>
  Private Sub CreateUnitConverter()
    Select Case CType(MyBase.Value, TableField)
      Case TableField.OreVolume, TableField.HostRockVolume, TableField.TotalVolume
        _unitConverter = New UUBase.Common.Math.Units.VolumeConverter(UUBase.Common.Math.Units.Volume.Unit.inch3, UUBase.Common.Math.Units.Volume.Unit.m3)
      Case TableField.OreTonnage, TableField.HostRockTonnage, TableField.TotalTonnage
        _unitConverter = New UUBase.Common.Math.Units.WeightConverter(UUBase.Common.Math.Units.Weight.unit.tons_imperial, UUBase.Common.Math.Units.Weight.unit.tons_metric)
      Case TableField.ExplosiveMass
        _unitConverter = New UUBase.Common.Math.Units.WeightConverter(UUBase.Common.Math.Units.Weight.unit.lb, UUBase.Common.Math.Units.Weight.unit.kg)
      Case TableField.VolumePowderFactor, TableField.VolumePowderFactorRelativeToANFO
        _unitConverter = New UUBase.Common.Math.Units.DensityConverter(UUBase.Common.Math.Units.Density.unit.ton_p_yrd3, UUBase.Common.Math.Units.Density.unit.kg_p_m3)
      Case TableField.TonnagePowderFactor, TableField.TonnagePowderFactorRelativeToANFO
        _unitConverter = New UUBase.Common.Math.Units.PowderFactorConverter(UUBase.Common.Math.Units.PowderFactor.Unit.relative_to_ANFO, UUBase.Common.Math.Units.PowderFactor.Unit.SI)
      Case TableField.VolumeEnergyFactor
        _unitConverter = New UUBase.Common.Math.Units.BulkEnergyConverter(UUBase.Common.Math.Units.BulkEnergy.unit.kJ_p_m3, UUBase.Common.Math.Units.BulkEnergy.unit.MJ_p_t)
      Case TableField.TonnageEnergyFactor
        _unitConverter = New UUBase.Common.Math.Units.HyperbolicEnergyFactorByMassConverter(UUBase.Common.Math.Units.HyperbolicEnergyFactorByMass.unit.imperial, UUBase.Common.Math.Units.HyperbolicEnergyFactorByMass.unit.SI)
      Case Else
        _unitConverter = Nothing
    End Select
  End Sub

  ''' <summary>
  ''' Custom header text wins when set. Otherwise Blank shows as an empty header and every other
  ''' field shows the str_Ring_Data resource string.
  ''' </summary>
  Public Overrides Function ToString() As String
    If String.IsNullOrEmpty(MyBase._headerText) Then
      Select Case CType(MyBase.Value, TableField)
        Case TableField.Blank
          Return ""
        Case Else
          Return My.Resources.UI_Strings.str_Ring_Data
      End Select
    End If
    Return MyBase._headerText
  End Function

  ''' <summary>
  ''' Renders one blast's cell. BlastId and the count fields return raw text without formatting.
  ''' Measured fields set value and fall through to formatColumnValue. For TotalVolume, ore volume
  ''' 10 plus host rock volume 5 is converted once as 15.
  ''' </summary>
  Public Function getValue(blast As Blast, projectIsBaseUnits As Boolean) As String
    Dim value As Double
    Select Case CType(MyBase.Value, TableField)
      Case TableField.Blank
        Return String.Empty
      Case TableField.BlastId
        Return blast.Id
      Case TableField.ChargeCount
        Return blast.ChargeCount.ToString()
      Case TableField.OreVolume
        value = convert(blast.OreVolumeBroken, projectIsBaseUnits)
      Case TableField.HostRockVolume
        value = convert(blast.HostRockVolumeBroken, projectIsBaseUnits)
      Case TableField.TotalVolume
        value = convert(blast.OreVolumeBroken + blast.HostRockVolumeBroken, projectIsBaseUnits)
      Case TableField.OreTonnage
        ' With no ore defined in the project, the cell shows the String1147 resource text instead
        ' of a number.
        If blast.Scenario.Project.Ore Is Nothing Then
          Return My.Resources.UI_Strings.String1147
        End If
        ' Tonnage is broken volume times material density. For example, volume 2 times density 3
        ' gives 6 before conversion.
        value = convert(blast.OreVolumeBroken * blast.Scenario.Project.Ore.Density, projectIsBaseUnits)
      Case TableField.HostRockTonnage
        If blast.Scenario.Project.HostRock Is Nothing Then
          Return My.Resources.UI_Strings.String1147
        End If
        value = convert(blast.HostRockVolumeBroken * blast.Scenario.Project.HostRock.Density, projectIsBaseUnits)
      Case TableField.TotalTonnage
        ' Total tonnage needs both densities, so missing either material yields the resource text.
        If blast.Scenario.Project.Ore Is Nothing Or blast.Scenario.Project.HostRock Is Nothing Then
          Return My.Resources.UI_Strings.String1147
        End If
        value = convert(blast.OreVolumeBroken * blast.Scenario.Project.Ore.Density + blast.HostRockVolumeBroken * blast.Scenario.Project.HostRock.Density, projectIsBaseUnits)
      Case TableField.ExplosiveMass
        value = convert(blast.MassOfExplosives, projectIsBaseUnits)
      Case TableField.PrimerCount
        Return blast.PrimerCount.ToString()
      Case TableField.DetonatorCount
        Return blast.DetonatorCount.ToString()
      Case TableField.RingsInvolved
        Return blast.RingCount.ToString()
      Case TableField.VolumePowderFactor
        value = convert(blast.VolumePowderFactor, projectIsBaseUnits)
      Case TableField.TonnagePowderFactor
        value = convert(blast.TonnagePowderFactor, projectIsBaseUnits)
      Case TableField.VolumePowderFactorRelativeToANFO
        value = convert(blast.VolumePowderFactorRelativeToANFO, projectIsBaseUnits)
      Case TableField.TonnagePowderFactorRelativeToANFO
        value = convert(blast.TonnagePowderFactorRelativeToANFO, projectIsBaseUnits)
      Case TableField.VolumeEnergyFactor
        value = convert(blast.VolumeEnergyFactor, projectIsBaseUnits)
      Case TableField.TonnageEnergyFactor
        value = convert(blast.TonnageEnergyFactor, projectIsBaseUnits)
      ' Any field not listed, including values outside the enum, renders as an empty cell.
      Case Else
        Return String.Empty
    End Select
    Return formatColumnValue(value, projectIsBaseUnits)
  End Function

  ''' <summary>
  ''' Renders the totals cell for a whole scenario. Volumes and tonnages come from the scenario's
  ''' own Calculate methods rather than from summing getValue results. BlastId, RingsInvolved, Blank
  ''' and the powder and energy factor fields fall to Case Else and show an empty string.
  ''' </summary>
  Public Function getTotal(scenario As Scenario, projectIsBaseUnits As Boolean) As String
    Dim value As Double

    Select Case CType(MyBase.Value, TableField)
      Case TableField.ChargeCount
        Dim n As Integer = scenario.GetNumberOfChargesInBlasts()
        Return n.ToString()
      Case TableField.OreVolume
        value = convert(scenario.CalculateOreVolumeBroken(), projectIsBaseUnits)
      Case TableField.HostRockVolume
        value = convert(scenario.CalculateHostRockVolumeBroken(), projectIsBaseUnits)
      Case TableField.TotalVolume
        value = convert(scenario.CalculateOreVolumeBroken() + scenario.CalculateHostRockVolumeBroken(), projectIsBaseUnits)
      Case TableField.OreTonnage
        If scenario.Project.Ore Is Nothing Then
          Return My.Resources.UI_Strings.String1147
        End If
        value = convert(scenario.CalculateOreVolumeBroken() * scenario.Project.Ore.Density, projectIsBaseUnits)
      Case TableField.HostRockTonnage
        If scenario.Project.HostRock Is Nothing Then
          Return My.Resources.UI_Strings.String1147
        End If
        value = convert(scenario.CalculateHostRockVolumeBroken() * scenario.Project.HostRock.Density, projectIsBaseUnits)
      Case TableField.TotalTonnage
        If scenario.Project.Ore Is Nothing Or scenario.Project.HostRock Is Nothing Then
          Return My.Resources.UI_Strings.String1147
        End If
        value = convert(scenario.CalculateOreVolumeBroken() * scenario.Project.Ore.Density + scenario.CalculateHostRockVolumeBroken() * scenario.Project.HostRock.Density, projectIsBaseUnits)
      Case TableField.ExplosiveMass
        ' Sums each blast's explosive mass first, then converts the sum once. With no blasts the
        ' sum is 0.
        value = convert(scenario.Blasts.Select(Function(b) b.MassOfExplosives).Sum(), projectIsBaseUnits)
      Case TableField.PrimerCount
        ' Counts are summed as Double and returned through ToString without formatColumnValue. An
        ' empty Blasts collection gives "0".
        Dim n As Double = scenario.Blasts.Select(Function(b) b.PrimerCount).Sum()
        Return n.ToString()
      Case TableField.DetonatorCount
        Dim n As Double = scenario.Blasts.Select(Function(b) b.DetonatorCount).Sum()
        Return n.ToString()
      Case Else
        Return ""
    End Select

    Return formatColumnValue(value, projectIsBaseUnits)
  End Function

  ''' <summary>
  ''' The type converter shows each member by its localized description, which is looked up by the
  ''' key in its attribute.
  ''' </summary>
  <TypeConverter(GetType(UUBase.LocalizableEnumDescriptionTypeConverter))>
  Public Enum TableField
    <LocalizableDescription("str_per_blast_table_blastid")>
    BlastId = 0
    <LocalizableDescription("str_per_blast_table_chargecount")>
    ChargeCount
    <LocalizableDescription("str_per_blast_table_orevolume")>
    OreVolume
    <LocalizableDescription("str_per_blast_table_hostrockvolume")>
    HostRockVolume
    <LocalizableDescription("str_per_blast_table_totalvolume")>
    TotalVolume
    <LocalizableDescription("str_per_blast_table_oretonnage")>
    OreTonnage
    <LocalizableDescription("str_per_blast_table_hostrocktonnage")>
    HostRockTonnage
    <LocalizableDescription("str_per_blast_table_totaltonnage")>
    TotalTonnage
    <LocalizableDescription("str_per_blast_table_explosivemass")>
    ExplosiveMass
    <LocalizableDescription("str_per_blast_table_primercount")>
    PrimerCount
    <LocalizableDescription("str_per_blast_table_detonatorcount")>
    DetonatorCount
    ''' <summary>
    ''' The explicit 18 leaves 11 to 17 unused after DetonatorCount (10). Later members then
    ''' continue from it: Blank is 19, up to TonnageEnergyFactor at 25. The base Value holds these
    ''' integers, so renumbering changes which field a stored integer maps to.
    ''' </summary>
    <LocalizableDescription("str_per_blast_table_ringsinvolved")>
    RingsInvolved = 18
    <LocalizableDescription("str_per_blast_table_blank")>
    Blank
    <LocalizableDescription("str_per_blast_table_volumepowderfactor")>
    VolumePowderFactor
    <LocalizableDescription("str_per_blast_table_tonnagepowderfactor")>
    TonnagePowderFactor
    <LocalizableDescription("str_per_blast_table_volumepowderfactor_relativetoANFO")>
    VolumePowderFactorRelativeToANFO
    <LocalizableDescription("str_per_blast_table_tonnagepowderfactor_relativetoANFO")>
    TonnagePowderFactorRelativeToANFO
    <LocalizableDescription("str_per_blast_table_volumeenergyfactor")>
    VolumeEnergyFactor
    <LocalizableDescription("str_per_blast_table_tonnageenergyfactor")>
    TonnageEnergyFactor
  End Enum

  ''' <summary>
  ''' Editor for collections of headers. New entries created through it are always
  ''' PerBlastTableHeader.
  ''' </summary>
  Public Class CollectionEditor
    Inherits System.ComponentModel.Design.CollectionEditor
    Public Sub New(type As [Type])
      MyBase.New(type)
    End Sub

    ''' <summary>
    ''' Offering a single type means the editor creates new items directly, with no type picker.
    ''' </summary>
    Protected Overrides Function CreateNewItemTypes() As Type()
      Return {GetType(PerBlastTableHeader)}
    End Function
  End Class

End Class
