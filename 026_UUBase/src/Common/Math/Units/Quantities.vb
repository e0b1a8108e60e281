Namespace Common.Math.Units

    ''' <summary>The units of lengths; the reference unit is the metre.</summary>
    Public NotInheritable Class Length

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            Meter = 1
            Meters = Meter
            m = Meter
            Metre = Meter
            Metres = Meter
            SI = Meter
            UnitOfMeters = Meter
            Base = Meter
            translate = Meter
            u = Meter
            green_m = Meter
            Foot = 3
            Feet = Foot
            ft = Foot
            LengthFeet = Foot
            FeetAndInches = Foot
            Millimeter = 0
            Millimeters = Millimeter
            mm = Millimeter
            Millimetre = Millimeter
            Milimeter = Millimeter
            UnitOfMillimeters = Millimeter
            Inch = 2
            Inches = Inch
            [In] = Inch
            D_INCH = Inch
            UnitOfInches = Inch
            LengthInches = Inch
            Centimeter = 4
            Centimeters = Centimeter
            Centimetres = Centimeter
            cm = Centimeter
            CMT = Centimeter
            USSurveyFoot = 5
            USSurveyFeet = USSurveyFoot
            Decimeter = 6
            kft = 7
            Kilofoot = kft
            ThirtySecond = 8
            MicroNewtonMeter = 9
            MilliNewtonMeter = 10
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("mm", 0.001),
            New UnitDefinition("m", 1.0),
            New UnitDefinition("in", 0.0254),
            New UnitDefinition("ft", 0.3048),
            New UnitDefinition("cm", 0.01),
            New UnitDefinition("ft (US)", 0.3048006096012192),
            New UnitDefinition("dm", 0.1),
            New UnitDefinition("kft", 304.8),
            New UnitDefinition("1/32 in", 0.00079375),
            New UnitDefinition("µN·m", 1E-06),
            New UnitDefinition("mN·m", 0.001)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts lengths; indices as Length.Unit. By default the base is Meter and the target Foot.</summary>
    <Serializable>
    Public Class LengthConverter
        Inherits UnitConverter

        Public Const IDX_mm As Integer = 0
        Public Const IDX_m As Integer = 1
        Public Const IDX_inch As Integer = 2
        Public Const IDX_ft As Integer = 3

        ''' <summary>The metric units a length column may default to, by converter index.</summary>
        Public Enum EnumMetricUnit
            m = IDX_m
            mm = IDX_mm
        End Enum

        ''' <summary>The imperial units a length column may default to, by converter index.</summary>
        Public Enum EnumImperialUnit
            ft = IDX_ft
            inch = IDX_inch
        End Enum


        Public Sub New()
            Me.New(IDX_m, IDX_ft)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(IDX_m, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(Length.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of densities; the reference unit is kg/m³.</summary>
    Public NotInheritable Class Density

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            SPEC = 0
            SpecificGravity = SPEC
            SG = SPEC
            GramsPerCubicCentimetre = 1
            g_cc = GramsPerCubicCentimetre
            g_cm3 = GramsPerCubicCentimetre
            gcm = GramsPerCubicCentimetre
            gm_per_cc = GramsPerCubicCentimetre
            g_per_cubicCm = GramsPerCubicCentimetre
            GramsPerCentimeterCubed = GramsPerCubicCentimetre
            gr_cm3 = GramsPerCubicCentimetre
            glcm3 = GramsPerCubicCentimetre
            GramliterPerML = GramsPerCubicCentimetre
            KilogramsPerCubicMetre = 2
            Kg_m3 = KilogramsPerCubicMetre
            kgperm3 = KilogramsPerCubicMetre
            kg_p_m3 = KilogramsPerCubicMetre
            kg_per_cubicM = KilogramsPerCubicMetre
            KilogramsPerMeterCubed = KilogramsPerCubicMetre
            kgm3 = KilogramsPerCubicMetre
            PoundPerCubicFoot = 3
            lbscf = PoundPerCubicFoot
            lb_per_cu_ft = PoundPerCubicFoot
            TonnesPerCubicMeter = 4
            t_m3 = TonnesPerCubicMeter
            ShortTonsPerCubicYard = 5
            Ton_yd3 = ShortTonsPerCubicYard
            short_ton_net__cy = ShortTonsPerCubicYard
            ton_p_yrd3 = ShortTonsPerCubicYard
            short_ton_net__cm = ShortTonsPerCubicYard
            GrainsPerCC = 6
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("SG", 1000.0),
            New UnitDefinition("g/cc", 1000.0),
            New UnitDefinition("kg/m³", 1.0),
            New UnitDefinition("lb/ft³", 16.018463373960138),
            New UnitDefinition("t/m³", 1000.0),
            New UnitDefinition("st/yd³", 1186.552842515566),
            New UnitDefinition("gr/cc", 64.79890999999999)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts densities; indices as Density.Unit. By default the base is SPEC and the target GramsPerCubicCentimetre.</summary>
    <Serializable>
    Public Class DensityConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(Density.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of masses; the reference unit is the kilogram.</summary>
    Public NotInheritable Class Weight

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            Kilogram = 0
            Kilograms = Kilogram
            kg = Kilogram
            kgs = Kilogram
            Pound = 1
            Pounds = Pound
            lb = Pound
            lbs = Pound
            Gram = 2
            grams = Gram
            g = Gram
            Grain = 3
            gr = Grain
            ShortTons = 4
            short_us = ShortTons
            ton_us = ShortTons
            [UShort] = ShortTons
            ton = ShortTons
            tons_imperial = ShortTons
            ShortTon = ShortTons
            MetricTons = 5
            Tonne = MetricTons
            Tonnes = MetricTons
            T = MetricTons
            tonn = MetricTons
            ton_metric = MetricTons
            metric_ton = MetricTons
            tons_metric = MetricTons
            toe = MetricTons
            LongTons = 6
            long_us = LongTons
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("kg", 1.0),
            New UnitDefinition("lb", 0.45359237),
            New UnitDefinition("g", 0.001),
            New UnitDefinition("gr", 6.479891E-05),
            New UnitDefinition("US ton", 907.18474),
            New UnitDefinition("t", 1000.0),
            New UnitDefinition("long ton", 1016.0469088)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts masses; indices as Weight.Unit. By default the base is Kilogram and the target Pound.</summary>
    <Serializable>
    Public Class WeightConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(Weight.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of times; the reference unit is the second.</summary>
    Public NotInheritable Class Time

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            Second = 0
            s = Second
            sec = Second
            seconds = Second
            [Sub] = Second
            Millisecond = 1
            ms = Millisecond
            milliseconds = Millisecond
            Minute = 2
            Hour = 3
            Microsecond = 4
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("s", 1.0),
            New UnitDefinition("ms", 0.001),
            New UnitDefinition("min", 60.0),
            New UnitDefinition("h", 3600.0),
            New UnitDefinition("µs", 1E-06)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts times; indices as Time.Unit. By default the base is Second and the target Millisecond.</summary>
    <Serializable>
    Public Class TimeConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(Time.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of velocities; the reference unit is m/s.</summary>
    Public NotInheritable Class Velocity

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            MetersPerSecond = 0
            m_s = MetersPerSecond
            mps = MetersPerSecond
            mPerSec = MetersPerSecond
            METERS_PER_SECOND = MetersPerSecond
            ms = MetersPerSecond
            FeetPerSecond = 1
            ft_s = FeetPerSecond
            Feet_per_Second = FeetPerSecond
            ftus = FeetPerSecond
            MillimetersPerSecond = 2
            MILLIMETERS_PER_SECOND = MillimetersPerSecond
            mmPerSec = MillimetersPerSecond
            InchesPerSecond = 3
            Inches_per_Second = InchesPerSecond
            KilometersPerSecond = 4
            kmps = KilometersPerSecond
            MPH = 5
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("m/s", 1.0),
            New UnitDefinition("ft/s", 0.3048),
            New UnitDefinition("mm/s", 0.001),
            New UnitDefinition("in/s", 0.0254),
            New UnitDefinition("km/s", 1000.0),
            New UnitDefinition("mph", 0.44704)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts velocities; indices as Velocity.Unit. By default the base is MetersPerSecond and the target FeetPerSecond.</summary>
    <Serializable>
    Public Class VelocityConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(Velocity.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of volumes; the reference unit is the cubic metre.</summary>
    Public NotInheritable Class Volume

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            CubicMeters = 0
            CubicMeter = CubicMeters
            m3 = CubicMeters
            Meter3 = CubicMeters
            cubic_meters = CubicMeters
            CubicFeet = 1
            CubicFoot = CubicFeet
            ft3 = CubicFeet
            cubic_feet = CubicFeet
            CubicCentimeters = 2
            cc = CubicCentimeters
            cm3 = CubicCentimeters
            CubicYard = 3
            cy = CubicYard
            ya3 = CubicYard
            Liter = 4
            L = Liter
            CubicInch = 5
            inch3 = CubicInch
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("m³", 1.0),
            New UnitDefinition("ft³", 0.028316846592000004),
            New UnitDefinition("cc", 1E-06),
            New UnitDefinition("yd³", 0.764554857984),
            New UnitDefinition("L", 0.001),
            New UnitDefinition("in³", 1.6387064E-05)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts volumes; indices as Volume.Unit. By default the base is CubicMeters and the target CubicFeet.</summary>
    <Serializable>
    Public Class VolumeConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(Volume.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of areas; the reference unit is the square metre.</summary>
    Public NotInheritable Class Area

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            SquareMeter = 0
            M2 = SquareMeter
            SquareMeters = SquareMeter
            SquareFeet = 1
            cm2 = 2
            SquareCentimeter = cm2
            SquareMillimeter = 3
            mm2 = SquareMillimeter
            SquareInches = 4
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("m²", 1.0),
            New UnitDefinition("ft²", 0.09290304),
            New UnitDefinition("cm²", 0.0001),
            New UnitDefinition("mm²", 1E-06),
            New UnitDefinition("in²", 0.00064516)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts areas; indices as Area.Unit. By default the base is SquareMeter and the target SquareFeet.</summary>
    <Serializable>
    Public Class AreaConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(Area.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of pressures and stresses; the reference unit is the pascal.</summary>
    Public NotInheritable Class Pressure

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            Pa = 0
            PASCALS = Pa
            Pascal = Pa
            ppv = Pa
            bar = 1
            psi = 2
            poundsPerSquareInch = psi
            kPa = 3
            KILOPASCALS = kPa
            kilopascal = kPa
            MilliPaKilo = kPa
            kbar = 4
            kiloBar = kbar
            GPa = 5
            atm = 6
            MPa = 7
            megaPascals = MPa
            megapascal = MPa
            MilliPaMega = MPa
            Mpsi = 8
            PsiMega = Mpsi
            feet = 9
            ftus = feet
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("Pa", 1.0),
            New UnitDefinition("bar", 100000.0),
            New UnitDefinition("psi", 6894.757293168),
            New UnitDefinition("kPa", 1000.0),
            New UnitDefinition("kbar", 100000000.0),
            New UnitDefinition("GPa", 1000000000.0),
            New UnitDefinition("atm", 101325.0),
            New UnitDefinition("MPa", 1000000.0),
            New UnitDefinition("Mpsi", 6894757293.168),
            New UnitDefinition("ft H2O", 2989.0669)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts pressures and stresses; indices as Pressure.Unit. By default the base is MPa and the target psi.</summary>
    <Serializable>
    Public Class PressureConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(7, 2)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(7, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(Pressure.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of energies; the reference unit is the joule.</summary>
    Public NotInheritable Class Energy

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            MJ = 0
            kcal = 1
            J = 2
            kJ = 3
            btu = 4
            footPoundForces = 5
            inchPoundForces = 6
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("MJ", 1000000.0),
            New UnitDefinition("kcal", 4184.0),
            New UnitDefinition("J", 1.0),
            New UnitDefinition("kJ", 1000.0),
            New UnitDefinition("BTU", 1055.05585262),
            New UnitDefinition("ft·lbf", 1.3558179483314003),
            New UnitDefinition("in·lbf", 0.1129848290276167)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts energies; indices as Energy.Unit. By default the base is MJ and the target kcal.</summary>
    <Serializable>
    Public Class EnergyConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(Energy.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of energies per volume; the reference unit is J/m³ (per-mass units are taken at 1 t/m³).</summary>
    Public NotInheritable Class BulkEnergy

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            MJ_m3 = 0
            Jperml = MJ_m3
            MJ_p_t = MJ_m3
            MJ__Mg = MJ_m3
            KJ_PER_KG = MJ_m3
            BtupoundPerCubicFoot = 1
            cal_g_cm3 = 2
            J_m3 = 3
            kJ_p_m3 = 4
            kilojoulesPerCubicMeter = kJ_p_m3
            kilobar = 5
            MJ_PER_KG = 6
            kW__tonph = 7
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("MJ/m³", 1000000.0),
            New UnitDefinition("BTU/ft³", 37258.94580783128),
            New UnitDefinition("cal/cm³", 4184000.0),
            New UnitDefinition("J/m³", 1.0),
            New UnitDefinition("kJ/m³", 1000.0),
            New UnitDefinition("kbar", 100000000.0),
            New UnitDefinition("MJ/kg", 1000000000.0),
            New UnitDefinition("kW/(t/h)", 3600000.0)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts energies per volume; indices as BulkEnergy.Unit. By default the base is MJ_m3 and the target BtupoundPerCubicFoot.</summary>
    <Serializable>
    Public Class BulkEnergyConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(BulkEnergy.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of powder factors; the reference unit is kg/t.</summary>
    Public NotInheritable Class PowderFactor

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            SI = 0
            kg__t = SI
            lb__ton_net = 1
            relative_to_ANFO = 2
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("kg/t", 1.0),
            New UnitDefinition("lb/st", 0.5),
            New UnitDefinition("rel. ANFO", 1.0)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts powder factors; indices as PowderFactor.Unit. By default the base is SI and the target lb__ton_net.</summary>
    <Serializable>
    Public Class PowderFactorConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(PowderFactor.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of powder factors by volume; the reference unit is kg/m³.</summary>
    Public NotInheritable Class HyperbolicPowderFactorByVolume

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            kg_m3 = 0
            SI = kg_m3
            Metric = kg_m3
            lb_ft3 = 1
            Imperial = lb_ft3
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("kg/m³", 1.0),
            New UnitDefinition("lb/ft³", 16.018463373960138)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts powder factors by volume; indices as HyperbolicPowderFactorByVolume.Unit. By default the base is kg_m3 and the target lb_ft3.</summary>
    <Serializable>
    Public Class HyperbolicPowderFactorByVolumeConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(HyperbolicPowderFactorByVolume.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of proportions; the reference is the plain fraction.</summary>
    Public NotInheritable Class Percent

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            Percent = 0
            PERC = Percent
            cm_m = Percent
            green_percent = Percent
            Fraction = 1
            [Decimal] = Fraction
            NoUnit = Fraction
            mm_mm = Fraction
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("%", 0.01),
            New UnitDefinition("ratio", 1.0)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts proportions; indices as Percent.Unit. By default the base is Percent and the target Fraction; given a target alone, the base is the fraction.</summary>
    <Serializable>
    Public Class PercentConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(Percent.Unit.Fraction, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(Percent.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of energy factors by mass; the reference unit is J/kg.</summary>
    Public NotInheritable Class HyperbolicEnergyFactorByMass

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            MJ_kg = 0
            SI = MJ_kg
            cal_g = 1
            imperial = cal_g
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("MJ/kg", 1000000.0),
            New UnitDefinition("cal/g", 4184.0)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts energy factors by mass; indices as HyperbolicEnergyFactorByMass.Unit. By default the base is MJ_kg and the target cal_g.</summary>
    <Serializable>
    Public Class HyperbolicEnergyFactorByMassConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(HyperbolicEnergyFactorByMass.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of energies per mass; the reference unit is J/kg.</summary>
    Public NotInheritable Class WeightEnergy

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            MJ_kg = 0
            MJperkg = MJ_kg
            MJ_to_kg = MJ_kg
            kcal_lb = 1
            cal_g = 2
            kcal_g_legacy = cal_g
            J_g = 3
            MJ_t = 4
            kcal_t = 5
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("MJ/kg", 1000000.0),
            New UnitDefinition("kcal/lb", 9224.141049815278),
            New UnitDefinition("cal/g", 4184.0),
            New UnitDefinition("J/g", 1000.0),
            New UnitDefinition("MJ/t", 1000.0),
            New UnitDefinition("kcal/t", 4.184)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts energies per mass; indices as WeightEnergy.Unit. By default the base is MJ_kg and the target kcal_lb.</summary>
    <Serializable>
    Public Class WeightEnergyConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(WeightEnergy.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of specific volumes; the reference unit is m³/kg.</summary>
    Public NotInheritable Class SpecificVolume

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            sv = 0
            cc_per_g = 1
            mLkg = cc_per_g
            cc_g = cc_per_g
            m3_kg = 2
            ft3_lb = 3
            m3_t = 4
            ft3_st = 5
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("SV", 0.001),
            New UnitDefinition("cc/g", 0.001),
            New UnitDefinition("m³/kg", 1.0),
            New UnitDefinition("ft³/lb", 0.062427960576144616),
            New UnitDefinition("m³/t", 0.001),
            New UnitDefinition("ft³/st", 3.121398028807231E-05)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts specific volumes; indices as SpecificVolume.Unit. By default the base is sv and the target cc_per_g.</summary>
    <Serializable>
    Public Class SpecificVolumeConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(SpecificVolume.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of masses per length; the reference unit is kg/m.</summary>
    Public NotInheritable Class LinearMassDensity

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            kg_m = 0
            g_per_m = 1
            g_m = g_per_m
            gr_ft = 2
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("kg/m", 1.0),
            New UnitDefinition("g/m", 0.001),
            New UnitDefinition("gr/ft", 0.0002125948490813648)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts masses per length; indices as LinearMassDensity.Unit. By default the base is kg_m and the target g_per_m.</summary>
    <Serializable>
    Public Class LinearMassDensityConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(LinearMassDensity.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of temperatures; the reference unit is the kelvin.</summary>
    Public NotInheritable Class Temperature

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            degC = 0
            degF = 1
            K = 2
            Kelvin = K
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("°C", 1.0, 273.15),
            New UnitDefinition("°F", 0.5555555555555556, 255.3722222222222),
            New UnitDefinition("K", 1.0)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts temperatures; indices as Temperature.Unit. By default the base is degC and the target degF.</summary>
    <Serializable>
    Public Class TemperatureConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(Temperature.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of spherically scaled distances (distance over the cube root of the charge mass); the reference unit is m/kg^⅓.</summary>
    Public NotInheritable Class SphericalScaledDistance

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            mPerCubicRootKg = 0
            Metric = mPerCubicRootKg
            ftPerCubicRootLb = 1
            Imperial = ftPerCubicRootLb
            mmPerCubicRootKg = 2
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("m/kg^⅓", 1.0),
            New UnitDefinition("ft/lb^⅓", 0.39669773042950635),
            New UnitDefinition("mm/kg^⅓", 0.001)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts spherically scaled distances (distance over the cube root of the charge mass); indices as SphericalScaledDistance.Unit. By default the base is mPerCubicRootKg and the target ftPerCubicRootLb.</summary>
    <Serializable>
    Public Class SphericalScaledDistanceConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(SphericalScaledDistance.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of spherically scaled distances by energy (distance over the cube root of the energy); the reference unit is m/J^⅓.</summary>
    Public NotInheritable Class SphericalScaledDistanceByEnergy

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            mPerCubicRootJ = 0
            Metric = mPerCubicRootJ
            ftPerCubicRootFtLbf = 1
            Imperial = ftPerCubicRootFtLbf
            mmPerCubicRootJ = 2
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("m/J^⅓", 1.0),
            New UnitDefinition("ft/(ft·lbf)^⅓", 0.27538979096816485),
            New UnitDefinition("mm/J^⅓", 0.001)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts spherically scaled distances by energy (distance over the cube root of the energy); indices as SphericalScaledDistanceByEnergy.Unit. By default the base is mPerCubicRootJ and the target ftPerCubicRootFtLbf.</summary>
    <Serializable>
    Public Class SphericalScaledDistanceByEnergyConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(SphericalScaledDistanceByEnergy.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of cylindrically scaled distances (distance over the square root of the charge mass); the reference unit is m/kg^½.</summary>
    Public NotInheritable Class CylindricalScaledDistance

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            MetersPerKilogramRooted = 0
            Metric = MetersPerKilogramRooted
            mPerCubicRootKg = MetersPerKilogramRooted
            meter_per_kg_cubed_root = MetersPerKilogramRooted
            FeetPerLbRooted = 1
            Imperial = FeetPerLbRooted
            foot_per_kg_cubed_root = FeetPerLbRooted
            mmPerCubicRootKg = 2
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("m/kg^½", 1.0),
            New UnitDefinition("ft/lb^½", 0.45256617595940785),
            New UnitDefinition("mm/kg^½", 0.001)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts cylindrically scaled distances (distance over the square root of the charge mass); indices as CylindricalScaledDistance.Unit. By default the base is MetersPerKilogramRooted and the target FeetPerLbRooted.</summary>
    <Serializable>
    Public Class CylindricalScaledDistanceConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(CylindricalScaledDistance.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of cylindrically scaled distances by energy (distance over the square root of the energy); the reference unit is m/J^½.</summary>
    Public NotInheritable Class CylindricalScaledDistanceByEnergy

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            mPerCubicRootJ = 0
            Metric = mPerCubicRootJ
            meter_per_kj_cubed_root = mPerCubicRootJ
            FeetPerFtLbfRooted = 1
            Imperial = FeetPerFtLbfRooted
            foot_per_kj_cubed_root_over_5 = FeetPerFtLbfRooted
            mmPerCubicRootJ = 2
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("m/J^½", 1.0),
            New UnitDefinition("ft/(ft·lbf)^½", 0.2617666247954306),
            New UnitDefinition("mm/J^½", 0.001)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts cylindrically scaled distances by energy (distance over the square root of the energy); indices as CylindricalScaledDistanceByEnergy.Unit. By default the base is mPerCubicRootJ and the target FeetPerFtLbfRooted.</summary>
    <Serializable>
    Public Class CylindricalScaledDistanceByEnergyConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(CylindricalScaledDistanceByEnergy.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of square roots of masses; the reference unit is kg^½.</summary>
    Public NotInheritable Class SqrtWeight

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            KilogramsRooted = 0
            LBSRooted = 1
            GramsRooted = 2
            GrainsRooted = 3
            ShortTonsRooted = 4
            TonnesRooted = 5
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("kg^½", 1.0),
            New UnitDefinition("lb^½", 0.673492665141945),
            New UnitDefinition("g^½", 0.03162277660168379),
            New UnitDefinition("gr^½", 0.008049777015545214),
            New UnitDefinition("US ton^½", 30.11950763209784),
            New UnitDefinition("t^½", 31.622776601683793)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts square roots of masses; indices as SqrtWeight.Unit. By default the base is KilogramsRooted and the target LBSRooted.</summary>
    <Serializable>
    Public Class SqrtWeightConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(SqrtWeight.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of impulses; the reference unit is N·s.</summary>
    Public NotInheritable Class ForceSecond

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            NewtonSecond = 0
            PoundForceSecond = 1
            PoundPerMinuteTimesSquareInch = PoundForceSecond
            PoundalSecond = 2
            KiloNewtonSecond = 3
            MilliNewtonSecond = 4
            GigaNewtonSecond = 5
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("N·s", 1.0),
            New UnitDefinition("lbf·s", 4.4482216152605),
            New UnitDefinition("pdl·s", 0.138254954376),
            New UnitDefinition("kN·s", 1000.0),
            New UnitDefinition("mN·s", 0.001),
            New UnitDefinition("GN·s", 1000000000.0)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts impulses; indices as ForceSecond.Unit. By default the base is NewtonSecond and the target PoundForceSecond.</summary>
    <Serializable>
    Public Class ForceSecondUnitConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(0, 1)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(0, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(ForceSecond.Table, baseIndex, targetIndex)
        End Sub

    End Class

    ''' <summary>The units of angles; the reference unit is the radian.</summary>
    Public NotInheritable Class AngleConvention

        Private Sub New()
        End Sub

        ''' <summary>The units, numbered as the converter's unit table; the later names are other spellings of the same unit.</summary>
        Public Enum Unit
            Degrees = 0
            Deg = Degrees
            Degree = Degrees
            AngularDegree = Degrees
            DegreeMathematicPositive_x0z_zAxis = Degrees
            Radian = 1
            Radians = Radian
            RadianMathematicPositive_x0z_zAxis = Radian
        End Enum

        ''' <summary>What an angle input measures, as the index of the unit it is shown in: rotations in degrees.</summary>
        Public Enum Dimension
            Rotation = Unit.Degrees
        End Enum

        Friend Shared ReadOnly Table As UnitDefinition() = {
            New UnitDefinition("°", 0.017453292519943295),
            New UnitDefinition("rad", 1.0)}

        Public Shared Function Convert(value As Double, fromUnit As Unit, toUnit As Unit) As Double
            Return UnitDefinition.Convert(value, Table, fromUnit, toUnit)
        End Function

        Public Shared Function getName(u As Unit) As String
            Return Table(u).Name
        End Function

    End Class

    ''' <summary>Converts angles; indices as AngleConvention.Unit. By default the base is Radian and the target Degrees.</summary>
    <Serializable>
    Public Class AngleConventionConverter
        Inherits UnitConverter

        Public Sub New()
            Me.New(1, 0)
        End Sub

        Public Sub New(targetIndex As Integer)
            Me.New(1, targetIndex)
        End Sub

        Public Sub New(baseIndex As Integer, targetIndex As Integer)
            MyBase.New(AngleConvention.Table, baseIndex, targetIndex)
        End Sub

    End Class

End Namespace
