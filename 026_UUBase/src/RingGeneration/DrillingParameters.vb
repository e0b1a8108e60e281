Imports System.IO

Namespace RingGeneration

    ''' <summary>
    ''' How the holes of a ring are drilled: their diameter, the spacing of their toes and collars,
    ''' the sweep of the fan about the drill direction, the lengths allowed, the interval of the
    ''' drill region used, and how contacts and breakthroughs are treated. Angles are in radians
    ''' (with degree forms for the screens), lengths in metres, the diameter in millimetres.
    ''' </summary>
    <Serializable>
    Public Class DrillingParameters
        Inherits GenerationParameters

        Private Const StreamVersion As Integer = 1

        Private _spacing As Double = 1.0
        Private _holeDiameter As Double = 100.0
        Private _minAngle As Double = -System.Math.PI / 2
        Private _maxAngle As Double = System.Math.PI / 2
        Private _rotation As Double
        Private _minCollarSpacing As Double = 0.25
        Private _minHoleLength As Double = 1.5
        Private _maxHoleLength As Double = 60.0
        Private _useInterval As Boolean
        Private _intervalWidth As Double = 1.0
        Private _intervalOffset As Double
        Private _useOffsetLine As Boolean
        Private _offsetToContact As Double
        Private _parallelHoles As Boolean
        Private _ignoreContacts As Boolean
        Private _extendToBreakthrough As Boolean
        Private _dicingParameter As Integer = -1
        Private _isDrillRegionAlignedReferencePoint As Boolean
        Private _useTrueOffset As Boolean
        Private _useTrueBurdens As Boolean

        Public Sub New()
        End Sub

        ''' <summary>Reads parameters written by writeToStream.</summary>
        Public Sub New(inputStream As Stream)
            Dim r As New BinaryReader(inputStream)
            ReadVersion(r, StreamVersion, NameOf(DrillingParameters))
            _spacing = r.ReadDouble() : _holeDiameter = r.ReadDouble()
            _minAngle = r.ReadDouble() : _maxAngle = r.ReadDouble() : _rotation = r.ReadDouble()
            _minCollarSpacing = r.ReadDouble() : _minHoleLength = r.ReadDouble() : _maxHoleLength = r.ReadDouble()
            _useInterval = r.ReadBoolean() : _intervalWidth = r.ReadDouble() : _intervalOffset = r.ReadDouble()
            _useOffsetLine = r.ReadBoolean() : _offsetToContact = r.ReadDouble()
            _parallelHoles = r.ReadBoolean() : _ignoreContacts = r.ReadBoolean() : _extendToBreakthrough = r.ReadBoolean()
            _dicingParameter = r.ReadInt32() : _isDrillRegionAlignedReferencePoint = r.ReadBoolean()
            _useTrueOffset = r.ReadBoolean() : _useTrueBurdens = r.ReadBoolean()
        End Sub

        Public Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim w As New BinaryWriter(outputStream)
            w.Write(StreamVersion)
            w.Write(_spacing) : w.Write(_holeDiameter)
            w.Write(_minAngle) : w.Write(_maxAngle) : w.Write(_rotation)
            w.Write(_minCollarSpacing) : w.Write(_minHoleLength) : w.Write(_maxHoleLength)
            w.Write(_useInterval) : w.Write(_intervalWidth) : w.Write(_intervalOffset)
            w.Write(_useOffsetLine) : w.Write(_offsetToContact)
            w.Write(_parallelHoles) : w.Write(_ignoreContacts) : w.Write(_extendToBreakthrough)
            w.Write(_dicingParameter) : w.Write(_isDrillRegionAlignedReferencePoint)
            w.Write(_useTrueOffset) : w.Write(_useTrueBurdens)
            w.Flush()
        End Sub

        Public Function Clone() As DrillingParameters
            Return DirectCast(CopyFields(), DrillingParameters)
        End Function

        ''' <summary>The spacing of the toes of neighbouring holes (m).</summary>
        Public Property Spacing As Double
            Get
                Return _spacing
            End Get
            Set(value As Double)
                SetField(_spacing, value, NameOf(Spacing), NameOf(MinContactSpacing))
            End Set
        End Property

        ''' <summary>The toe spacing, under the name the ring set screen binds.</summary>
        Public Property MinContactSpacing As Double
            Get
                Return Spacing
            End Get
            Set(value As Double)
                Spacing = value
            End Set
        End Property

        ''' <summary>The hole diameter (mm).</summary>
        Public Property HoleDiameter As Double
            Get
                Return _holeDiameter
            End Get
            Set(value As Double)
                SetField(_holeDiameter, value, NameOf(HoleDiameter), NameOf(HoleRadius))
            End Set
        End Property

        ''' <summary>The hole radius (m): half the diameter.</summary>
        Public Property HoleRadius As Double
            Get
                Return _holeDiameter / 2000.0
            End Get
            Set(value As Double)
                HoleDiameter = value * 2000.0
            End Set
        End Property

        ''' <summary>The first hole of the fan, turned from the drill direction (rad, -π to 0).</summary>
        Public Property MinAngle As Double
            Get
                Return _minAngle
            End Get
            Set(value As Double)
                SetField(_minAngle, value, NameOf(MinAngle), NameOf(MinAngleDegrees))
            End Set
        End Property

        Public Property MinAngleDegrees As Double
            Get
                Return Degrees(_minAngle)
            End Get
            Set(value As Double)
                MinAngle = Radians(value)
            End Set
        End Property

        ''' <summary>The last hole of the fan, turned from the drill direction (rad, 0 to π).</summary>
        Public Property MaxAngle As Double
            Get
                Return _maxAngle
            End Get
            Set(value As Double)
                SetField(_maxAngle, value, NameOf(MaxAngle), NameOf(MaxAngleDegrees))
            End Set
        End Property

        Public Property MaxAngleDegrees As Double
            Get
                Return Degrees(_maxAngle)
            End Get
            Set(value As Double)
                MaxAngle = Radians(value)
            End Set
        End Property

        ''' <summary>The turn of the drill direction about the ring's normal (rad).</summary>
        Public Property Rotation As Double
            Get
                Return _rotation
            End Get
            Set(value As Double)
                SetField(_rotation, value, NameOf(Rotation), NameOf(RotationDegrees))
            End Set
        End Property

        Public Property RotationDegrees As Double
            Get
                Return Degrees(_rotation)
            End Get
            Set(value As Double)
                Rotation = Radians(value)
            End Set
        End Property

        ''' <summary>The least distance between the collars of neighbouring holes (m).</summary>
        Public Property MinCollarSpacing As Double
            Get
                Return _minCollarSpacing
            End Get
            Set(value As Double)
                SetField(_minCollarSpacing, value, NameOf(MinCollarSpacing), NameOf(CollarSpacing))
            End Set
        End Property

        Public Property CollarSpacing As Double
            Get
                Return MinCollarSpacing
            End Get
            Set(value As Double)
                MinCollarSpacing = value
            End Set
        End Property

        ''' <summary>Holes shorter than this are not drilled (m).</summary>
        Public Property MinHoleLength As Double
            Get
                Return _minHoleLength
            End Get
            Set(value As Double)
                SetField(_minHoleLength, value, NameOf(MinHoleLength))
            End Set
        End Property

        ''' <summary>Holes are drilled no longer than this (m).</summary>
        Public Property MaxHoleLength As Double
            Get
                Return _maxHoleLength
            End Get
            Set(value As Double)
                SetField(_maxHoleLength, value, NameOf(MaxHoleLength))
            End Set
        End Property

        ''' <summary>Whether the holes start within an interval of the drill region across the drill direction.</summary>
        Public Property UseInterval As Boolean
            Get
                Return _useInterval
            End Get
            Set(value As Boolean)
                SetField(_useInterval, value, NameOf(UseInterval))
            End Set
        End Property

        ''' <summary>The width of that interval (m).</summary>
        Public Property IntervalWidth As Double
            Get
                Return _intervalWidth
            End Get
            Set(value As Double)
                SetField(_intervalWidth, value, NameOf(IntervalWidth), NameOf(WidthInterval))
            End Set
        End Property

        Public Property WidthInterval As Double
            Get
                Return IntervalWidth
            End Get
            Set(value As Double)
                IntervalWidth = value
            End Set
        End Property

        ''' <summary>The offset of the interval's middle from the reference point, across the drill direction (m).</summary>
        Public Property IntervalOffset As Double
            Get
                Return _intervalOffset
            End Get
            Set(value As Double)
                SetField(_intervalOffset, value, NameOf(IntervalOffset), NameOf(OffsetInterval))
            End Set
        End Property

        Public Property OffsetInterval As Double
            Get
                Return IntervalOffset
            End Get
            Set(value As Double)
                IntervalOffset = value
            End Set
        End Property

        ''' <summary>Whether the ring is placed from the ring set's offset line.</summary>
        Public Property UseOffsetLine As Boolean
            Get
                Return _useOffsetLine
            End Get
            Set(value As Boolean)
                SetField(_useOffsetLine, value, NameOf(UseOffsetLine))
            End Set
        End Property

        ''' <summary>How far short of a contact a hole stops (m).</summary>
        Public Property OffsetToContact As Double
            Get
                Return _offsetToContact
            End Get
            Set(value As Double)
                SetField(_offsetToContact, value, NameOf(OffsetToContact), NameOf(OreContactOffset))
            End Set
        End Property

        Public Property OreContactOffset As Double
            Get
                Return OffsetToContact
            End Get
            Set(value As Double)
                OffsetToContact = value
            End Set
        End Property

        ''' <summary>Whether the holes run parallel to the drill direction instead of fanning out.</summary>
        Public Property ParallelHoles As Boolean
            Get
                Return _parallelHoles
            End Get
            Set(value As Boolean)
                SetField(_parallelHoles, value, NameOf(ParallelHoles))
            End Set
        End Property

        ''' <summary>Whether holes are drilled through contacts instead of stopping short of them.</summary>
        Public Property IgnoreContacts As Boolean
            Get
                Return _ignoreContacts
            End Get
            Set(value As Boolean)
                SetField(_ignoreContacts, value, NameOf(IgnoreContacts))
            End Set
        End Property

        ''' <summary>Whether a hole that ends short of a void is drilled on to break through into it.</summary>
        Public Property ExtendToBreakthrough As Boolean
            Get
                Return _extendToBreakthrough
            End Get
            Set(value As Boolean)
                SetField(_extendToBreakthrough, value, NameOf(ExtendToBreakthrough), NameOf(ShouldExtendRingsToDrillRegion))
            End Set
        End Property

        Public Property ShouldExtendRingsToDrillRegion As Boolean
            Get
                Return ExtendToBreakthrough
            End Get
            Set(value As Boolean)
                ExtendToBreakthrough = value
            End Set
        End Property

        ''' <summary>
        ''' The dicing of the ring: -1 when the rings are not diced; 0 and 1 alternate from ring to
        ''' ring, and a ring of 1 has its toes moved half a spacing along the fan.
        ''' </summary>
        Public Property DicingParameter As Integer
            Get
                Return _dicingParameter
            End Get
            Set(value As Integer)
                SetField(_dicingParameter, value, NameOf(DicingParameter))
            End Set
        End Property

        ''' <summary>Whether the drill region (and its fixed pivots) is placed from the reference point instead of the drift's middle.</summary>
        Public Property IsDrillRegionAlignedReferencePoint As Boolean
            Get
                Return _isDrillRegionAlignedReferencePoint
            End Get
            Set(value As Boolean)
                SetField(_isDrillRegionAlignedReferencePoint, value, NameOf(IsDrillRegionAlignedReferencePoint))
            End Set
        End Property

        Public Property UseTrueOffset As Boolean
            Get
                Return _useTrueOffset
            End Get
            Set(value As Boolean)
                SetField(_useTrueOffset, value, NameOf(UseTrueOffset))
            End Set
        End Property

        Public Property UseTrueBurdens As Boolean
            Get
                Return _useTrueBurdens
            End Get
            Set(value As Boolean)
                SetField(_useTrueBurdens, value, NameOf(UseTrueBurdens))
            End Set
        End Property

        ''' <summary>
        ''' Mirrors the parameters for a ring turned half round: the sweep changes sides (the first
        ''' hole's angle becomes the last's, negated) and the rotation and interval offset change sign.
        ''' </summary>
        Public Sub FlipOrientation()
            Dim oldMin = _minAngle
            MinAngle = -_maxAngle
            MaxAngle = -oldMin
            Rotation = -_rotation
            IntervalOffset = -_intervalOffset
        End Sub

        ''' <summary>The values of the parameters as a saved ring set template keeps them.</summary>
        <Serializable>
        Public Class DataSaveClass
            Public Property Spacing As Double
            Public Property HoleDiameter As Double
            Public Property MinAngle As Double
            Public Property MaxAngle As Double
            Public Property Rotation As Double
            Public Property MinCollarSpacing As Double
            Public Property MinHoleLength As Double
            Public Property MaxHoleLength As Double
            Public Property UseInterval As Boolean
            Public Property IntervalWidth As Double
            Public Property IntervalOffset As Double
            Public Property UseOffsetLine As Boolean
            Public Property OffsetToContact As Double
            Public Property ParallelHoles As Boolean
            Public Property IgnoreContacts As Boolean
            Public Property ExtendToBreakthrough As Boolean
            Public Property IsDrillRegionAlignedReferencePoint As Boolean

            Public Sub New()
            End Sub

            Public Sub New(p As DrillingParameters)
                Spacing = p.Spacing : HoleDiameter = p.HoleDiameter
                MinAngle = p.MinAngle : MaxAngle = p.MaxAngle : Rotation = p.Rotation
                MinCollarSpacing = p.MinCollarSpacing : MinHoleLength = p.MinHoleLength : MaxHoleLength = p.MaxHoleLength
                UseInterval = p.UseInterval : IntervalWidth = p.IntervalWidth : IntervalOffset = p.IntervalOffset
                UseOffsetLine = p.UseOffsetLine : OffsetToContact = p.OffsetToContact
                ParallelHoles = p.ParallelHoles : IgnoreContacts = p.IgnoreContacts : ExtendToBreakthrough = p.ExtendToBreakthrough
                IsDrillRegionAlignedReferencePoint = p.IsDrillRegionAlignedReferencePoint
            End Sub

            Public Function ToParameters() As DrillingParameters
                Return New DrillingParameters With {
                    .Spacing = Spacing, .HoleDiameter = HoleDiameter,
                    .MinAngle = MinAngle, .MaxAngle = MaxAngle, .Rotation = Rotation,
                    .MinCollarSpacing = MinCollarSpacing, .MinHoleLength = MinHoleLength, .MaxHoleLength = MaxHoleLength,
                    .UseInterval = UseInterval, .IntervalWidth = IntervalWidth, .IntervalOffset = IntervalOffset,
                    .UseOffsetLine = UseOffsetLine, .OffsetToContact = OffsetToContact,
                    .ParallelHoles = ParallelHoles, .IgnoreContacts = IgnoreContacts, .ExtendToBreakthrough = ExtendToBreakthrough,
                    .IsDrillRegionAlignedReferencePoint = IsDrillRegionAlignedReferencePoint}
            End Function
        End Class

    End Class

End Namespace
