Imports System.IO
Imports UUBase.Common.DataStructures

Namespace Common.Core

    ''' <summary>
    ''' A rock or ore of the database: density and wave velocities (each the mean of its
    ''' measurements), strengths, rock mass ratings, and the elastic moduli and in-situ strengths
    ''' that UpdateCalculations derives. Base units: g/cc, m/s, MPa (moduli in GPa).
    ''' </summary>
    <Serializable>
    Public Class Rock
        Inherits CoreEntity

        ''' <summary>The share of the P-wave velocity at which cracks run through the rock.</summary>
        Public Const CrackVelocityToPWaveRatio As Double = 0.38

        ''' <summary>
        ''' The text fields start empty, and their setters turn Nothing into an empty string.
        ''' </summary>
        Private _name As String = String.Empty
        Private _rockAlias As String = String.Empty
        Private _rockType As String = String.Empty
        Private _dataSource As String = String.Empty
        Private _comments As String = String.Empty
        ''' <summary>
        ''' Kept apart from the density data set. The seven-argument constructor sets both, but
        ''' UpdateCalculations and Density read only the data set.
        ''' </summary>
        Private _specificDensity As Double
        ''' <summary>
        ''' The three measurement sets start empty. Their setters replace Nothing with a new empty
        ''' set, so the getters return a set after any assignment through them.
        ''' </summary>
        Private _densityDataSet As New AnnotatedDataSet()
        Private _pWaveDataSet As New AnnotatedDataSet()
        Private _sWaveDataSet As New AnnotatedDataSet()
        Private _staticCompressiveStrength, _staticTensileStrength As Double
        Private _dynamicCompressiveStrength, _dynamicTensileStrength As Double
        Private _insituCompressiveStrength, _insituTensileStrength As Double
        Private _crackVelocity, _fractureIndex As Double
        Private _bulkModulus, _shearModulus, _youngsModulus, _poissonsRatio As Double
        ''' <summary>
        ''' NaN here means "not given". The parameterless constructor sets it, because 0 is a valid
        ''' rating.
        ''' </summary>
        Private _jrc, _rmr, _rqd As Double
        Private _inSituBlockSize, _blockSizeVariance As Double

        ''' <summary>
        ''' Every other numeric field starts at 0.
        ''' </summary>
        Public Sub New()
            _jrc = Double.NaN : _rmr = Double.NaN : _rqd = Double.NaN
        End Sub

        ''' <summary>
        ''' Seeds each measurement set with its single given value, then derives moduli, crack
        ''' velocity and in-situ strengths from them.
        ''' </summary>
        Public Sub New(id As String, name As String, density As Double, pWaveVelocity As Double, sWaveVelocity As Double,
                       staticCompressiveStrength As Double, staticTensileStrength As Double)
            Me.New()
            Me.ID = id
            _name = name
            _specificDensity = density
            _densityDataSet.TrySetValue(density)
            _pWaveDataSet.TrySetValue(pWaveVelocity)
            _sWaveDataSet.TrySetValue(sWaveVelocity)
            _staticCompressiveStrength = staticCompressiveStrength
            _staticTensileStrength = staticTensileStrength
            UpdateCalculations(Me)
            ' UpdateCalculations writes through the property setters. Resetting IsDirty afterwards
            ' makes a freshly built rock count as unchanged.
            IsDirty = False
        End Sub

        ''' <summary>
        ''' Exposes the base entity's UniqueID under an ore-specific name.
        ''' </summary>
        Public ReadOnly Property OreID As Integer
            Get
                Return UniqueID
            End Get
        End Property

        Public Property Name As String
            Get
                Return _name
            End Get
            Set(value As String)
                SetField(_name, If(value, String.Empty), NameOf(Name))
            End Set
        End Property

        Public Property RockAlias As String
            Get
                Return _rockAlias
            End Get
            Set(value As String)
                SetField(_rockAlias, If(value, String.Empty), NameOf(RockAlias))
            End Set
        End Property

        Public Property RockType As String
            Get
                Return _rockType
            End Get
            Set(value As String)
                SetField(_rockType, If(value, String.Empty), NameOf(RockType))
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

        Public Property Comments As String
            Get
                Return _comments
            End Get
            Set(value As String)
                SetField(_comments, If(value, String.Empty), NameOf(Comments))
            End Set
        End Property

        Public Property SpecificDensity As Double
            Get
                Return _specificDensity
            End Get
            Set(value As Double)
                SetField(_specificDensity, value, NameOf(SpecificDensity))
            End Set
        End Property

        ''' <summary>
        ''' A missing set gives NaN, which the empty checks below treat as no value.
        ''' </summary>
        Private Shared Function Representative(data As AnnotatedDataSet) As Double
            Return If(data Is Nothing, Double.NaN, data.RepresentativeValue)
        End Function

        ''' <summary>The rock's density (g/cc): the mean of the measured densities.</summary>
        Public ReadOnly Property Density As Double
            Get
                Return Representative(_densityDataSet)
            End Get
        End Property

        Public ReadOnly Property PWaveVelocity As Double
            Get
                Return Representative(_pWaveDataSet)
            End Get
        End Property

        Public ReadOnly Property SWaveVelocity As Double
            Get
                Return Representative(_sWaveDataSet)
            End Get
        End Property

        ''' <summary>
        ''' Setting a set raises the change for the derived Density value rather than for the set
        ''' property. It bypasses SetField, so no equality check is made.
        ''' </summary>
        Public Property DensityDataSet As AnnotatedDataSet
            Get
                Return _densityDataSet
            End Get
            Set(value As AnnotatedDataSet)
                _densityDataSet = If(value, New AnnotatedDataSet())
                OnPropertyChanged(NameOf(Density))
            End Set
        End Property

        ''' <summary>
        ''' As with the density set, the change raised is for PWaveVelocity.
        ''' </summary>
        Public Property PWaveVelocityDataSet As AnnotatedDataSet
            Get
                Return _pWaveDataSet
            End Get
            Set(value As AnnotatedDataSet)
                _pWaveDataSet = If(value, New AnnotatedDataSet())
                OnPropertyChanged(NameOf(PWaveVelocity))
            End Set
        End Property

        ''' <summary>
        ''' As with the density set, the change raised is for SWaveVelocity.
        ''' </summary>
        Public Property SWaveVelocityDataSet As AnnotatedDataSet
            Get
                Return _sWaveDataSet
            End Get
            Set(value As AnnotatedDataSet)
                _sWaveDataSet = If(value, New AnnotatedDataSet())
                OnPropertyChanged(NameOf(SWaveVelocity))
            End Set
        End Property

        Public Property StaticCompressiveStrength As Double
            Get
                Return _staticCompressiveStrength
            End Get
            Set(value As Double)
                SetField(_staticCompressiveStrength, value, NameOf(StaticCompressiveStrength))
            End Set
        End Property

        Public Property StaticTensileStrength As Double
            Get
                Return _staticTensileStrength
            End Get
            Set(value As Double)
                SetField(_staticTensileStrength, value, NameOf(StaticTensileStrength))
            End Set
        End Property

        Public Property DynamicCompressiveStrength As Double
            Get
                Return _dynamicCompressiveStrength
            End Get
            Set(value As Double)
                SetField(_dynamicCompressiveStrength, value, NameOf(DynamicCompressiveStrength))
            End Set
        End Property

        Public Property DynamicTensileStrength As Double
            Get
                Return _dynamicTensileStrength
            End Get
            Set(value As Double)
                SetField(_dynamicTensileStrength, value, NameOf(DynamicTensileStrength))
            End Set
        End Property

        Public Property InsituCompressiveStrength As Double
            Get
                Return _insituCompressiveStrength
            End Get
            Set(value As Double)
                SetField(_insituCompressiveStrength, value, NameOf(InsituCompressiveStrength))
            End Set
        End Property

        Public Property InsituTensileStrength As Double
            Get
                Return _insituTensileStrength
            End Get
            Set(value As Double)
                SetField(_insituTensileStrength, value, NameOf(InsituTensileStrength))
            End Set
        End Property

        Public Property CrackVelocity As Double
            Get
                Return _crackVelocity
            End Get
            Set(value As Double)
                SetField(_crackVelocity, value, NameOf(CrackVelocity))
            End Set
        End Property

        Public Property FractureIndex As Double
            Get
                Return _fractureIndex
            End Get
            Set(value As Double)
                SetField(_fractureIndex, value, NameOf(FractureIndex))
            End Set
        End Property

        ''' <summary>Bulk modulus (GPa).</summary>
        Public Property BulkModulus As Double
            Get
                Return _bulkModulus
            End Get
            Set(value As Double)
                SetField(_bulkModulus, value, NameOf(BulkModulus))
            End Set
        End Property

        ''' <summary>Shear modulus (GPa).</summary>
        Public Property ShearModulus As Double
            Get
                Return _shearModulus
            End Get
            Set(value As Double)
                SetField(_shearModulus, value, NameOf(ShearModulus))
            End Set
        End Property

        ''' <summary>Young's modulus (GPa).</summary>
        Public Property YoungsModulus As Double
            Get
                Return _youngsModulus
            End Get
            Set(value As Double)
                SetField(_youngsModulus, value, NameOf(YoungsModulus))
            End Set
        End Property

        Public Property PoissonsRatio As Double
            Get
                Return _poissonsRatio
            End Get
            Set(value As Double)
                SetField(_poissonsRatio, value, NameOf(PoissonsRatio))
            End Set
        End Property

        ''' <summary>Joint roughness coefficient, 0 to 20; NaN when not given.</summary>
        Public Property JRC As Double
            Get
                Return _jrc
            End Get
            Set(value As Double)
                SetField(_jrc, value, NameOf(JRC))
            End Set
        End Property

        ''' <summary>Rock mass rating, 0 to 100; NaN when not given.</summary>
        Public Property RMR As Double
            Get
                Return _rmr
            End Get
            Set(value As Double)
                SetField(_rmr, value, NameOf(RMR))
            End Set
        End Property

        ''' <summary>Rock quality designation (%), 0 to 100; NaN when not given.</summary>
        Public Property RQD As Double
            Get
                Return _rqd
            End Get
            Set(value As Double)
                SetField(_rqd, value, NameOf(RQD))
            End Set
        End Property

        ''' <summary>The mean size (m) of the blocks the rock's joints cut it into in place.</summary>
        Public Property InSituBlockSize As Double
            Get
                Return _inSituBlockSize
            End Get
            Set(value As Double)
                SetField(_inSituBlockSize, value, NameOf(InSituBlockSize))
            End Set
        End Property

        ''' <summary>How widely the in-situ block sizes spread about their mean.</summary>
        Public Property BlockSizeVariance As Double
            Get
                Return _blockSizeVariance
            End Get
            Set(value As Double)
                SetField(_blockSizeVariance, value, NameOf(BlockSizeVariance))
            End Set
        End Property

        ''' <summary>
        ''' Derives from the density and wave velocities the elastic moduli (G = ρVs²,
        ''' ν = (Vp² − 2Vs²) / (2(Vp² − Vs²)), E = 2G(1 + ν), K = ρ(Vp² − 4/3·Vs²)), the crack
        ''' velocity, and from the static strengths and the RMR the in-situ strengths
        ''' (σ·exp((RMR − 100) / 18), the static strength where no RMR is given).
        ''' </summary>
        Public Shared Sub UpdateCalculations(rock As Rock)
            ' Density is in g/cc, so multiplying by 1000 gives kg/m³ and the moduli come out in
            ' Pa, then divide by 1e9 for GPa. Example: 2.7 g/cc, Vp 5000, Vs 3000 gives G 24.3
            ' GPa, ν 7e6/32e6 = 0.21875, E 59.2 GPa, K 35.1 GPa.
            If rock Is Nothing Then Return
            Dim rho = rock.Density * 1000.0
            Dim vp = rock.PWaveVelocity
            Dim vs = rock.SWaveVelocity
            ' Moduli are derived only when all three inputs are positive and Vp exceeds Vs.
            ' Otherwise the earlier moduli are left as they were, which also avoids dividing by
            ' zero at Vp = Vs.
            If rho > 0 AndAlso vp > 0 AndAlso vs > 0 AndAlso vp > vs Then
                Dim g = rho * vs * vs
                Dim nu = (vp * vp - 2 * vs * vs) / (2 * (vp * vp - vs * vs))
                rock.ShearModulus = g / 1000000000.0
                rock.PoissonsRatio = nu
                rock.YoungsModulus = 2 * g * (1 + nu) / 1000000000.0
                rock.BulkModulus = rho * (vp * vp - 4.0 / 3.0 * vs * vs) / 1000000000.0
            End If
            ' Example: Vp 5000 m/s gives a crack velocity of 1900 m/s. With no P-wave value the
            ' old crack velocity is kept.
            If vp > 0 Then rock.CrackVelocity = CrackVelocityToPWaveRatio * vp
            ' Example: an RMR of 64 gives exp(−36/18) ≈ 0.135, so 100 MPa becomes 13.5 MPa in
            ' situ. Unlike the moduli, the in-situ strengths are recomputed on every call.
            Dim massFactor = If(Double.IsNaN(rock._rmr), 1.0, System.Math.Exp((rock._rmr - 100.0) / 18.0))
            rock.InsituCompressiveStrength = rock._staticCompressiveStrength * massFactor
            rock.InsituTensileStrength = rock._staticTensileStrength * massFactor
        End Sub

        ''' <summary>The rock's acoustic impedance: ρ·Vp (kg/m²s).</summary>
        Public Function CalculateRockImpedance() As Double
            ' The factor 1000 turns g/cc into kg/m³. Example: 2.7 g/cc at 5000 m/s gives 13.5e6.
            ' An empty measurement set gives NaN.
            Return Density * 1000.0 * PWaveVelocity
        End Function

        ''' <summary>Compressive over tensile static strength.</summary>
        Public Function CalculateStrengthRatio() As Double
            ' The negated test also catches NaN, as well as zero and negative tensile strengths,
            ' and returns NaN for all of them.
            If Not (_staticTensileStrength > 0) Then Return Double.NaN
            Return _staticCompressiveStrength / _staticTensileStrength
        End Function

        ''' <summary>
        ''' For measured values both NaN and 0 mean no data. The rating checks below treat only NaN
        ''' as empty, since 0 is a real rating.
        ''' </summary>
        Private Shared Function IsEmptyValue(v As Double) As Boolean
            Return Double.IsNaN(v) OrElse v = 0
        End Function

        Public Function isDensityEmpty() As Boolean
            Return IsEmptyValue(Density)
        End Function
        Public Function isPWaveEmpty() As Boolean
            Return IsEmptyValue(PWaveVelocity)
        End Function
        Public Function isSWaveEmpty() As Boolean
            Return IsEmptyValue(SWaveVelocity)
        End Function
        Public Function isSTSEmpty() As Boolean
            Return IsEmptyValue(_staticTensileStrength)
        End Function
        Public Function isRMREmpty() As Boolean
            Return Double.IsNaN(_rmr)
        End Function
        Public Function isRQDEmpty() As Boolean
            Return Double.IsNaN(_rqd)
        End Function
        Public Function isJRCEmpty() As Boolean
            Return Double.IsNaN(_jrc)
        End Function

        Public Function isDensityValid() As Boolean
            Return RockValidationObject.IsInRange(Density, RockValidationObject.DensityRange)
        End Function
        Public Function isPWaveValid() As Boolean
            Return RockValidationObject.IsInRange(PWaveVelocity, RockValidationObject.PWaveRange)
        End Function
        ''' <summary>The S-wave velocity is in range and below the P-wave velocity.</summary>
        Public Function isSWaveValid() As Boolean
            Return RockValidationObject.IsInRange(SWaveVelocity, RockValidationObject.SWaveRange) AndAlso
                (isPWaveEmpty() OrElse SWaveVelocity < PWaveVelocity)
        End Function
        Public Function isSTSValid() As Boolean
            Return RockValidationObject.IsInRange(_staticTensileStrength, RockValidationObject.TensileStrengthRange)
        End Function
        Public Function isRMRValid() As Boolean
            Return RockValidationObject.IsInRange(_rmr, RockValidationObject.RatingRange)
        End Function
        Public Function isRQDValid() As Boolean
            Return RockValidationObject.IsInRange(_rqd, RockValidationObject.RatingRange)
        End Function
        Public Function isJRCValid() As Boolean
            Return RockValidationObject.IsInRange(_jrc, RockValidationObject.JRCRange)
        End Function

        ''' <summary>True while the rock holds no name and none of the values a break model needs.</summary>
        Public Function isEmptyRock() As Boolean
            ' The ID counts too, so a rock that has only an id is not empty.
            Return String.IsNullOrEmpty(_name) AndAlso String.IsNullOrEmpty(ID) AndAlso isDensityEmpty() AndAlso isPWaveEmpty() AndAlso
                isSWaveEmpty() AndAlso isSTSEmpty()
        End Function

        ''' <summary>
        ''' Shadows the base Clone to return a Rock. The copy is whatever the base Clone makes.
        ''' </summary>
        Public Shadows Function Clone() As Rock
            Return DirectCast(MyBase.Clone(), Rock)
        End Function

        ''' <summary>Version 2 adds the in-situ block size and its variance.</summary>
        Protected Overrides ReadOnly Property FieldsVersion As Integer
            Get
                Return 2
            End Get
        End Property

        ''' <summary>
        ''' The field order here is the stream layout, and ReadFields must follow it exactly. New
        ''' fields go at the end and need a FieldsVersion increase.
        ''' </summary>
        Protected Overrides Sub WriteFields(writer As BinaryWriter)
            For Each s In {_name, _rockAlias, _rockType, _dataSource, _comments}
                writer.WriteText(s)
            Next
            writer.WriteDataSet(_densityDataSet)
            writer.WriteDataSet(_pWaveDataSet)
            writer.WriteDataSet(_sWaveDataSet)
            ' Ratings are written as stored, so a NaN "not given" value survives the round trip.
            For Each v In {_specificDensity, _staticCompressiveStrength, _staticTensileStrength, _dynamicCompressiveStrength, _dynamicTensileStrength,
                           _insituCompressiveStrength, _insituTensileStrength, _crackVelocity, _fractureIndex,
                           _bulkModulus, _shearModulus, _youngsModulus, _poissonsRatio, _jrc, _rmr, _rqd,
                           _inSituBlockSize, _blockSizeVariance}
                writer.Write(v)
            Next
        End Sub

        Protected Overrides Sub ReadFields(reader As BinaryReader, version As Integer)
            _name = reader.ReadString() : _rockAlias = reader.ReadString() : _rockType = reader.ReadString()
            _dataSource = reader.ReadString() : _comments = reader.ReadString()
            _densityDataSet = reader.ReadDataSet() : _pWaveDataSet = reader.ReadDataSet() : _sWaveDataSet = reader.ReadDataSet()
            _specificDensity = reader.ReadDouble()
            _staticCompressiveStrength = reader.ReadDouble() : _staticTensileStrength = reader.ReadDouble()
            _dynamicCompressiveStrength = reader.ReadDouble() : _dynamicTensileStrength = reader.ReadDouble()
            _insituCompressiveStrength = reader.ReadDouble() : _insituTensileStrength = reader.ReadDouble()
            _crackVelocity = reader.ReadDouble() : _fractureIndex = reader.ReadDouble()
            _bulkModulus = reader.ReadDouble() : _shearModulus = reader.ReadDouble() : _youngsModulus = reader.ReadDouble()
            _poissonsRatio = reader.ReadDouble()
            _jrc = reader.ReadDouble() : _rmr = reader.ReadDouble() : _rqd = reader.ReadDouble()
            ' In a single-line If both statements depend on the condition. Version-1 data leaves
            ' block size and variance at 0.
            If version >= 2 Then _inSituBlockSize = reader.ReadDouble() : _blockSizeVariance = reader.ReadDouble()
        End Sub

    End Class

End Namespace
