Imports System.IO
Imports UUBase.Common.Core.Calculations

Namespace Common.Core

    ''' <summary>
    ''' An explosive product of the database: its density, energy and strengths, its VOD curve and
    ''' the VODs measured at its charge diameters. Base units: metres, g/cc, m/s, MJ/kg, MPa, kg, °C;
    ''' strengths in percent of ANFO.
    ''' </summary>
    <Serializable>
    Public Class Explosive
        Inherits CoreEntity

        ''' <summary>
        ''' The four constants equal the names of the curve-point properties below, and those
        ''' setters raise change notifications with these strings. A listener that filters on these
        ''' names sees the same text whether it uses the constant or NameOf.
        ''' </summary>
        Public Const CriticalDiameterPropertyName As String = "CriticalDiameter"
        Public Const CriticalVelocityPropertyName As String = "CriticalVelocity"
        Public Const IdealDiameterPropertyName As String = "IdealDiameter"
        Public Const IdealVelocityPropertyName As String = "IdealVelocity"

        ''' <summary>Which of the energy and the two strengths the user gave: the other two follow from it.</summary>
        Public Enum EnergySource
            ThermochemicalEnergy
            WeightStrength
            BulkStrength
        End Enum

        Private _name As String = String.Empty
        Private _manufacturerName As String = String.Empty
        Private _miningMethod As String = String.Empty
        Private _dataSource As String = String.Empty
        Private _fumeClass As String = String.Empty
        Private _primerNotes As String = String.Empty
        Private _comments As String = String.Empty
        Private _color As Color = Color.Orange
        Private _loadedDensity As Double
        Private _specificDensity As Double
        Private _thermoChemicalEnergy As Double
        Private _weightStrength As Double
        Private _bulkStrength As Double
        ''' <summary>
        ''' The source starts as the thermochemical energy. UpdateCalculations on a new explosive
        ''' therefore derives both strengths from its energy until one of the UserEntered methods
        ''' picks another source.
        ''' </summary>
        Private _energySource As EnergySource = EnergySource.ThermochemicalEnergy
        Private _cordSensitivity As Double
        Private _detonatorSensitivity As Double
        Private _requiredPrimerWeight As Double
        Private _useableLowTemperature As Double
        Private _useableHighTemperature As Double
        Private _isBulkProduct As Boolean
        Private _isPrimerRequired As Boolean
        Private _isWaterResistant As Boolean
        ''' <summary>
        ''' The default curve is VODParameters.ANFO_LD. The field can later become Nothing through
        ''' the VODParameters setter or ReadFields; then the curve getters return NaN, the curve
        ''' setters do nothing, and GetVOD and GetUnclampedVOD throw MissingVODException.
        ''' </summary>
        Private _vodParameters As VODParameters = VODParameters.ANFO_LD
        ''' <summary>
        ''' The list is never left as Nothing by the ChargeDiameters setter or ReadFields. This lets
        ''' MinimumManufacturedDiameter, MaximumManufacturedDiameter and the charge-diameter methods
        ''' use it without a null check.
        ''' </summary>
        Private _chargeDiameters As New List(Of ExplosiveChargeDiameter)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Loaded density is copied into specific density as well. A Nothing curve keeps the
        ''' ANFO_LD default. UpdateCalculations then fills both strengths from the energy, since the
        ''' source is still the thermochemical energy. IsDirty is cleared last, so the new object
        ''' counts as unchanged even though the strengths went through their setters.
        ''' </summary>
        Public Sub New(id As String, name As String, loadedDensity As Double, thermoChemicalEnergy As Double, vodParameters As VODParameters)
            Me.ID = id
            _name = name
            _loadedDensity = loadedDensity
            _specificDensity = loadedDensity
            _thermoChemicalEnergy = thermoChemicalEnergy
            If vodParameters IsNot Nothing Then _vodParameters = vodParameters
            UpdateCalculations(Me)
            IsDirty = False
        End Sub

        ''' <summary>An explosive with no values: what a view shows before one is chosen.</summary>
        Public Shared Function EmptyExplosive() As Explosive
            ' The parameterless constructor runs no UpdateCalculations. The result has zero
            ' density, energy and strengths, the ANFO_LD curve and an empty diameter list, and it
            ' is marked as not dirty.
            Return New Explosive() With {.IsDirty = False}
        End Function

        ''' <summary>True while the explosive holds no name, density or energy.</summary>
        Public ReadOnly Property IsEmpty As Boolean
            Get
                ' All four tests must hold. Not (x > 0) counts 0, negative values and NaN as
                ' empty. An explosive with a name but no density is therefore not empty.
                Return String.IsNullOrEmpty(ID) AndAlso String.IsNullOrEmpty(_name) AndAlso Not (_loadedDensity > 0) AndAlso Not (_thermoChemicalEnergy > 0)
            End Get
        End Property

        Public ReadOnly Property ExplosiveID As Integer
            Get
                ' This returns the base entity's UniqueID, which is separate from the string ID
                ' that IsEmpty and MissingVODException use.
                Return UniqueID
            End Get
        End Property

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                ' A Nothing value is stored as String.Empty. The same holds for every string
                ' setter below, so the strings WriteFields writes from a set value are never
                ' Nothing.
                SetField(_name, If(value, String.Empty), NameOf(Name))
            End Set
        End Property

        Public Property ManufacturerName As String
            Get
                Return _manufacturerName
            End Get
            Set(value As String)
                SetField(_manufacturerName, If(value, String.Empty), NameOf(ManufacturerName))
            End Set
        End Property

        Public ReadOnly Property Manufacturer As String
            Get
                ' This returns the same field as ManufacturerName. It has no setter and raises no
                ' notification of its own.
                Return _manufacturerName
            End Get
        End Property

        Public Property MiningMethod As String
            Get
                Return _miningMethod
            End Get
            Set(value As String)
                SetField(_miningMethod, If(value, String.Empty), NameOf(MiningMethod))
            End Set
        End Property

        Public Property DataSource As String
            Get
                Return _dataSource
            End Get
            Set(value As String)
                SetField(_dataSource, If(value, String.Empty), NameOf(DataSource))
            End Set
        End Property

        Public Property FumeClass As String
            Get
                Return _fumeClass
            End Get
            Set(value As String)
                SetField(_fumeClass, If(value, String.Empty), NameOf(FumeClass))
            End Set
        End Property

        Public Property PrimerNotes As String
            Get
                Return _primerNotes
            End Get
            Set(value As String)
                SetField(_primerNotes, If(value, String.Empty), NameOf(PrimerNotes))
            End Set
        End Property

        Public Property Comments As String
            Get
                Return _comments
            End Get
            Set(value As String)
                SetField(_comments, If(value, String.Empty), NameOf(Comments))
            End Set
        End Property

        Public Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                SetField(_color, value, NameOf(Color))
            End Set
        End Property

        ''' <summary>The density of the explosive as loaded in the hole (g/cc).</summary>
        Public Property LoadedDensity As Double
            Get
                Return _loadedDensity
            End Get
            Set(value As Double)
                ' Changing the density does not rerun UpdateCalculations. BulkStrength keeps its
                ' old value until a caller runs UpdateCalculations. GetVOD, GetUnclampedVOD, the
                ' derived IdealVelocity and the bulk energy use the new density at once.
                SetField(_loadedDensity, value, NameOf(LoadedDensity))
            End Set
        End Property

        ''' <summary>The loaded density under the name the lists show.</summary>
        Public ReadOnly Property Density As Double
            Get
                Return _loadedDensity
            End Get
        End Property

        ''' <summary>The density the maker gives for the product (g/cc).</summary>
        Public Property SpecificDensity As Double
            Get
                Return _specificDensity
            End Get
            Set(value As Double)
                SetField(_specificDensity, value, NameOf(SpecificDensity))
            End Set
        End Property

        ''' <summary>The energy the explosive releases per kilogram (MJ/kg).</summary>
        Public Property ThermoChemicalEnergy As Double
            Get
                Return _thermoChemicalEnergy
            End Get
            Set(value As Double)
                ' Like the two strength setters, this only stores the value. The other two values
                ' follow only when UpdateCalculations is called, and it reads whichever one the
                ' energy source names.
                SetField(_thermoChemicalEnergy, value, NameOf(ThermoChemicalEnergy))
            End Set
        End Property

        ''' <summary>Relative weight strength: energy per kilogram against ANFO's, in percent.</summary>
        Public Property WeightStrength As Double
            Get
                Return _weightStrength
            End Get
            Set(value As Double)
                SetField(_weightStrength, value, NameOf(WeightStrength))
            End Set
        End Property

        ''' <summary>Relative bulk strength: energy per volume against ANFO's, in percent.</summary>
        Public Property BulkStrength As Double
            Get
                Return _bulkStrength
            End Get
            Set(value As Double)
                SetField(_bulkStrength, value, NameOf(BulkStrength))
            End Set
        End Property

        Public Sub UserEnteredThermochemicalEnergy()
            ' These three methods only record which value the user typed. They recompute nothing,
            ' so the caller runs UpdateCalculations afterwards to bring the other two values into
            ' line.
            _energySource = EnergySource.ThermochemicalEnergy
        End Sub

        Public Sub UserEnteredWeightStrength()
            _energySource = EnergySource.WeightStrength
        End Sub

        Public Sub UserEnteredBulkStrength()
            _energySource = EnergySource.BulkStrength
        End Sub

        ''' <summary>
        ''' Works out the energy and the two strengths from the one the user gave last, and the
        ''' loaded density: RWS = E / E(ANFO), RBS = RWS · ρ / ρ(ANFO).
        ''' </summary>
        Public Shared Sub UpdateCalculations(explosive As Explosive)
            If explosive Is Nothing Then Return
            ' With zero density the ratio is 0, so the bulk strength comes out as 0. In the
            ' bulk-strength case the guard below sets the weight strength to 0 instead of dividing
            ' by zero.
            Dim densityRatio = explosive._loadedDensity / ExplosiveCalculations.ANFODensity
            Select Case explosive._energySource
                Case EnergySource.ThermochemicalEnergy
                    ' The weight strength is stored through its setter before the next line reads
                    ' _weightStrength. Reversing the two lines would scale the old strength. For
                    ' example, with the energy equal to ANFO's and the density twice ANFO's, RWS =
                    ' 100 and then RBS = 100 · 2 = 200.
                    explosive.WeightStrength = explosive._thermoChemicalEnergy / ExplosiveCalculations.ANFOThermochemicalEnergy * 100.0
                    explosive.BulkStrength = explosive._weightStrength * densityRatio
                Case EnergySource.WeightStrength
                    explosive.ThermoChemicalEnergy = explosive._weightStrength / 100.0 * ExplosiveCalculations.ANFOThermochemicalEnergy
                    explosive.BulkStrength = explosive._weightStrength * densityRatio
                Case EnergySource.BulkStrength
                    ' This is the reverse path: RBS 200 at twice ANFO's density gives RWS 100. The
                    ' energy line must follow, because it reads the _weightStrength just stored. A
                    ' zero or negative ratio gives RWS 0 and therefore energy 0. An energy source
                    ' value outside the three cases matches no branch and leaves all three values
                    ' as they were.
                    explosive.WeightStrength = If(densityRatio > 0, explosive._bulkStrength / densityRatio, 0.0)
                    explosive.ThermoChemicalEnergy = explosive._weightStrength / 100.0 * ExplosiveCalculations.ANFOThermochemicalEnergy
            End Select
        End Sub

        Public Property CordSensitivity As Double
            Get
                Return _cordSensitivity
            End Get
            Set(value As Double)
                SetField(_cordSensitivity, value, NameOf(CordSensitivity))
            End Set
        End Property

        Public Property DetonatorSensitivity As Double
            Get
                Return _detonatorSensitivity
            End Get
            Set(value As Double)
                SetField(_detonatorSensitivity, value, NameOf(DetonatorSensitivity))
            End Set
        End Property

        ''' <summary>The primer mass the explosive needs (kg).</summary>
        Public Property RequiredPrimerWeight As Double
            Get
                Return _requiredPrimerWeight
            End Get
            Set(value As Double)
                SetField(_requiredPrimerWeight, value, NameOf(RequiredPrimerWeight))
            End Set
        End Property

        Public Property UseableLowTemperature As Double
            Get
                Return _useableLowTemperature
            End Get
            Set(value As Double)
                SetField(_useableLowTemperature, value, NameOf(UseableLowTemperature))
            End Set
        End Property

        Public Property UseableHighTemperature As Double
            Get
                Return _useableHighTemperature
            End Get
            Set(value As Double)
                SetField(_useableHighTemperature, value, NameOf(UseableHighTemperature))
            End Set
        End Property

        Public Property IsBulkProduct As Boolean
            Get
                Return _isBulkProduct
            End Get
            Set(value As Boolean)
                SetField(_isBulkProduct, value, NameOf(IsBulkProduct))
            End Set
        End Property

        Public Property IsPrimerRequired As Boolean
            Get
                Return _isPrimerRequired
            End Get
            Set(value As Boolean)
                SetField(_isPrimerRequired, value, NameOf(IsPrimerRequired))
            End Set
        End Property

        Public Property IsWaterResistant As Boolean
            Get
                Return _isWaterResistant
            End Get
            Set(value As Boolean)
                SetField(_isWaterResistant, value, NameOf(IsWaterResistant))
            End Set
        End Property

        Public Property VODParameters As VODParameters
            Get
                Return _vodParameters
            End Get
            Set(value As VODParameters)
                SetField(_vodParameters, value, NameOf(VODParameters))
            End Set
        End Property

        Public Property ChargeDiameters As List(Of ExplosiveChargeDiameter)
            Get
                Return _chargeDiameters
            End Get
            Set(value As List(Of ExplosiveChargeDiameter))
                ' A Nothing list is replaced by an empty one. Unlike the SetField properties, this
                ' setter raises the change every time, even when the same list is assigned again.
                _chargeDiameters = If(value, New List(Of ExplosiveChargeDiameter))
                OnPropertyChanged(NameOf(ChargeDiameters))
            End Set
        End Property

        Private Function CurveProperty(getter As Func(Of VODParameters, Double)) As Double
            ' With no curve the getters return NaN instead of throwing, so bound views can read
            ' every curve property of any explosive.
            Return If(_vodParameters Is Nothing, Double.NaN, getter(_vodParameters))
        End Function

        Public Property CriticalDiameter As Double
            Get
                Return CurveProperty(Function(p) p.CriticalDiameter)
            End Get
            Set(value As Double)
                ' The value is written into the current VODParameters object rather than replacing
                ' it. Only the matching constant's name is raised, not VODParameters. Equal values
                ' and a missing curve return without any notification.
                If _vodParameters Is Nothing OrElse _vodParameters.CriticalDiameter = value Then Return
                _vodParameters.CriticalDiameter = value
                OnPropertyChanged(CriticalDiameterPropertyName)
            End Set
        End Property

        Public Property CriticalVelocity As Double
            Get
                Return CurveProperty(Function(p) p.CriticalVelocity)
            End Get
            Set(value As Double)
                If _vodParameters Is Nothing OrElse _vodParameters.CriticalVelocity = value Then Return
                _vodParameters.CriticalVelocity = value
                OnPropertyChanged(CriticalVelocityPropertyName)
            End Set
        End Property

        Public Property IdealDiameter As Double
            Get
                Return CurveProperty(Function(p) p.IdealDiameter)
            End Get
            Set(value As Double)
                If _vodParameters Is Nothing OrElse _vodParameters.IdealDiameter = value Then Return
                _vodParameters.IdealDiameter = value
                OnPropertyChanged(IdealDiameterPropertyName)
            End Set
        End Property

        ''' <summary>The VOD of the explosive in an infinitely wide charge (m/s).</summary>
        Public Property IdealVelocity As Double
            Get
                ' Only a CriticalToIdealLine curve returns the stored ideal VOD. Any other curve
                ' type computes the VOD from the loaded density, so the value this setter stores
                ' may differ from what the getter then returns.
                Return CurveProperty(Function(p) If(p.CurveType = VODParameters.VODCurveType.CriticalToIdealLine, p.IdealVelocity, p.GetIdealVOD(_loadedDensity)))
            End Get
            Set(value As Double)
                If _vodParameters Is Nothing OrElse _vodParameters.IdealVelocity = value Then Return
                _vodParameters.IdealVelocity = value
                OnPropertyChanged(IdealVelocityPropertyName)
            End Set
        End Property

        ''' <summary>The explosive's nominal VOD: its ideal VOD.</summary>
        Public ReadOnly Property DetonationVelocity As Double
            Get
                ' This is NaN when there is no curve, like IdealVelocity.
                Return IdealVelocity
            End Get
        End Property

        Public ReadOnly Property IdealVelocityDiameter As Double
            Get
                Return IdealDiameter
            End Get
        End Property

        Public ReadOnly Property MinimumManufacturedDiameter As Double
            Get
                ' Every entry counts here, valid or not, and an empty list gives 0. For diameters
                ' 0.089, 0.165 and 0.311 the minimum is 0.089 and the maximum is 0.311.
                Return If(_chargeDiameters.Count = 0, 0.0, _chargeDiameters.Min(Function(d) d.ChargeDiameter))
            End Get
        End Property

        Public ReadOnly Property MaximumManufacturedDiameter As Double
            Get
                Return If(_chargeDiameters.Count = 0, 0.0, _chargeDiameters.Max(Function(d) d.ChargeDiameter))
            End Get
        End Property

        Public ReadOnly Property MaximumVelocityDiameter As Double
            Get
                Return MaximumManufacturedDiameter
            End Get
        End Property

        ''' <summary>The VOD at the widest charge the explosive is made in.</summary>
        Public ReadOnly Property MaximumVelocity As Double
            Get
                ' This returns NaN instead of the exception GetVOD would throw without a curve.
                ' With no charge diameters, GetVOD is asked for diameter 0.
                If _vodParameters Is Nothing Then Return Double.NaN
                Return GetVOD(MaximumManufacturedDiameter)
            End Get
        End Property

        ''' <summary>Thrown when a VOD is asked of an explosive that has no VOD curve.</summary>
        <Serializable>
        Public Class MissingVODException
            Inherits Exception

            Public Sub New(explosive As Explosive)
                ' The message names the explosive by its ID, not its Name.
                MyBase.New(String.Format("The explosive '{0}' has no VOD curve.", explosive.ID))
            End Sub
        End Class

        ''' <summary>The VOD (m/s) of a charge of this diameter (m); 0 below the critical diameter.
        ''' An explosive without a VOD curve throws MissingVODException.</summary>
        Public Function GetVOD(diameter As Double) As Double
            If _vodParameters Is Nothing Then Throw New MissingVODException(Me)
            ' The loaded density is passed along so that the curve can take it into account.
            Return _vodParameters.GetVOD(diameter, _loadedDensity)
        End Function

        Public Function GetUnclampedVOD(diameter As Double) As Double
            If _vodParameters Is Nothing Then Throw New MissingVODException(Me)
            ' This mirrors GetVOD but calls the curve's GetUnclampedVOD. It throws the same
            ' exception when there is no curve.
            Return _vodParameters.GetUnclampedVOD(diameter, _loadedDensity)
        End Function

        ''' <summary>The share of the energy released at this VOD (see ExplosiveCalculations).</summary>
        Public Function CalculateReactionExtent(velocity As Double) As Double
            ' The extent is taken against IdealVelocity, so with no curve it follows whatever
            ' CalculateReactionExtent returns for a NaN ideal VOD.
            Return ExplosiveCalculations.CalculateReactionExtent(velocity, IdealVelocity)
        End Function

        ''' <summary>The energy per volume of loaded explosive released at this VOD (MJ/m³).</summary>
        Public Function CalculateBulkInternalEnergy(velocity As Double) As Double
            ' g/cc × 1000 gives kg/m³, and MJ/kg × kg/m³ gives MJ/m³. For example, 3.7 MJ/kg at
            ' 0.8 g/cc with an extent of 1 gives 3.7 · 800 = 2960 MJ/m³.
            Return _thermoChemicalEnergy * _loadedDensity * 1000.0 * CalculateReactionExtent(velocity)
        End Function

        Public ReadOnly Property BulkInternalEnergyAtIdealVelocity As Double
            Get
                Return CalculateBulkInternalEnergy(IdealVelocity)
            End Get
        End Property

        ''' <summary>The detonation pressure (MPa) at the ideal VOD.</summary>
        Public ReadOnly Property IdealDiameterDetonationPressure As Double
            Get
                ' The pressure uses the loaded density, not the specific density, together with
                ' the ideal VOD of the curve.
                Return ExplosiveCalculations.CalculateDetonationPressure(_loadedDensity, IdealVelocity)
            End Get
        End Property

        ''' <summary>Takes the critical point from the narrowest valid measured diameter and the
        ''' ideal point from the widest.</summary>
        Public Sub SetCriticalAndIdealDiameterFromChargeDiameters()
            ' Invalid entries are dropped before sorting by diameter. For valid entries 0.1 m at
            ' 4000 m/s and 0.3 m at 5500 m/s, the critical point becomes 0.1/4000 and the ideal
            ' point 0.3/5500. A single valid entry supplies both points.
            Dim valid = _chargeDiameters.Where(Function(d) d.IsValid).OrderBy(Function(d) d.ChargeDiameter).ToList()
            ' With no valid entry the curve keeps its current points.
            If valid.Count = 0 Then Return
            ' The four assignments go through the property setters. Without a curve they change
            ' nothing, and each one that changes a point raises its own notification.
            CriticalDiameter = valid.First().ChargeDiameter
            CriticalVelocity = valid.First().DetonationVelocity
            IdealDiameter = valid.Last().ChargeDiameter
            IdealVelocity = valid.Last().DetonationVelocity
        End Sub

        ''' <summary>Drops the charge diameters whose diameter or VOD is not above 0.001.</summary>
        Public Shared Sub RemoveInvalidChargeDiameters(explosive As Explosive)
            If explosive Is Nothing Then Return
            ' RemoveAll returns how many entries it dropped, so the change is raised only when the
            ' list really shrank.
            If explosive._chargeDiameters.RemoveAll(Function(d) Not d.IsValid) > 0 Then explosive.OnPropertyChanged(NameOf(ChargeDiameters))
        End Sub

        Public Shadows Function Clone() As Explosive
            ' This relies on the base Clone returning an Explosive. The cast throws if it does
            ' not.
            Return DirectCast(MyBase.Clone(), Explosive)
        End Function

        ''' <summary>
        ''' The write order must match ReadFields field for field: seven strings, the colour, ten
        ''' doubles, the energy source, three flags, the curve and then the charge diameters. Adding
        ''' or moving a field means changing both methods together.
        ''' </summary>
        Protected Overrides Sub WriteFields(writer As BinaryWriter)
            For Each s In {_name, _manufacturerName, _miningMethod, _dataSource, _fumeClass, _primerNotes, _comments}
                writer.WriteText(s)
            Next
            writer.WriteColor(_color)
            For Each v In {_loadedDensity, _specificDensity, _thermoChemicalEnergy, _weightStrength, _bulkStrength, _cordSensitivity,
                           _detonatorSensitivity, _requiredPrimerWeight, _useableLowTemperature, _useableHighTemperature}
                writer.Write(v)
            Next
            ' The enum goes out as an Int32 so that ReadFields can read it back with ReadInt32.
            writer.Write(CInt(_energySource))
            writer.Write(_isBulkProduct)
            writer.Write(_isPrimerRequired)
            writer.Write(_isWaterResistant)
            ' A presence flag goes before the curve so the reader knows whether a curve follows. A
            ' missing curve writes only False.
            writer.Write(_vodParameters IsNot Nothing)
            If _vodParameters IsNot Nothing Then _vodParameters.Write(writer)
            ' The count goes first so that ReadFields knows how many diameter records to read.
            ' Each record holds the diameter, the selection flag and the VOD data set, in that
            ' order.
            writer.Write(_chargeDiameters.Count)
            For Each d In _chargeDiameters
                writer.Write(d.ChargeDiameter)
                writer.Write(d.IsSelected)
                writer.WriteDataSet(d.DetonationVelocityDataSet)
            Next
        End Sub

        Protected Overrides Sub ReadFields(reader As BinaryReader, version As Integer)
            _name = reader.ReadString() : _manufacturerName = reader.ReadString() : _miningMethod = reader.ReadString()
            _dataSource = reader.ReadString() : _fumeClass = reader.ReadString() : _primerNotes = reader.ReadString()
            _comments = reader.ReadString()
            _color = reader.ReadColor()
            _loadedDensity = reader.ReadDouble() : _specificDensity = reader.ReadDouble() : _thermoChemicalEnergy = reader.ReadDouble()
            _weightStrength = reader.ReadDouble() : _bulkStrength = reader.ReadDouble() : _cordSensitivity = reader.ReadDouble()
            _detonatorSensitivity = reader.ReadDouble() : _requiredPrimerWeight = reader.ReadDouble()
            _useableLowTemperature = reader.ReadDouble() : _useableHighTemperature = reader.ReadDouble()
            ' CType does no range check on the stored integer. A value outside the three sources
            ' is kept as read.
            _energySource = CType(reader.ReadInt32(), EnergySource)
            _isBulkProduct = reader.ReadBoolean() : _isPrimerRequired = reader.ReadBoolean() : _isWaterResistant = reader.ReadBoolean()
            ' The flag written by WriteFields decides whether to call VODParameters.Read, so an
            ' explosive saved without a curve reloads with Nothing rather than the ANFO_LD
            ' default.
            _vodParameters = If(reader.ReadBoolean(), VODParameters.Read(reader), Nothing)
            ' A fresh list replaces the current one directly, so no ChargeDiameters notification
            ' is raised while reading.
            _chargeDiameters = New List(Of ExplosiveChargeDiameter)
            Dim n = reader.ReadInt32()
            For i = 1 To n
                ' The initializer reads the diameter before the selection flag, in the order
                ' WriteFields wrote them. The data set must be read after both.
                Dim d As New ExplosiveChargeDiameter() With {.ChargeDiameter = reader.ReadDouble(), .IsSelected = reader.ReadBoolean()}
                d.DetonationVelocityDataSet = reader.ReadDataSet()
                _chargeDiameters.Add(d)
            Next
        End Sub

    End Class

End Namespace
