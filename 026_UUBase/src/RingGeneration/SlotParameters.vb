Imports System.IO
Imports UUBase.Common.Core

Namespace RingGeneration

    ''' <summary>
    ''' How the slot of a ring is drilled and charged: the slot pattern, its explosive and charge
    ''' rules (collar length, shortest and longest charge, inert decks, toe plug), its length (up to
    ''' the stope or a maximum) and how it treats contacts and breakthroughs. Made from a ring's
    ''' loading and drilling parameters. Lengths in metres.
    ''' </summary>
    <Serializable>
    Public Class SlotParameters
        Inherits GenerationParameters

        ''' <summary>
        ''' Written as the first value of the stream and passed to ReadVersion with the class name
        ''' on reading, so this number and the field order below must change together.
        ''' </summary>
        Private Const StreamVersion As Integer = 1

        Private _slotPattern As SlotPattern
        Private _explosive As Explosive
        ''' <summary>
        ''' LoadSlotDecks charges each hole at the smaller of this and the hole's radius: a hole of
        ''' radius 0.0445 with this default 0.05 gets a 0.0445 charge.
        ''' </summary>
        Private _chargeRadius As Double = 0.05
        ''' <summary>
        ''' SetupSlotDecks starts the first deck this far past the shallowest collar along the
        ''' slot's direction: a collar at 1 gives a column starting at 3.
        ''' </summary>
        Private _minCollarLength As Double = 2.0
        ''' <summary>
        ''' Used twice: SetupSlotDecks drops a deck shorter than this, and LoadSlotDecks drops a
        ''' hole's share of a deck shorter than this.
        ''' </summary>
        Private _minChargeLength As Double = 1.0
        ''' <summary>
        ''' Only splits the column when MaxChargeLength is above zero. Example: column 3 to 25,
        ''' longest charge 10, inert 1 gives decks 3–13 and 14–24. The next start, 25, leaves 0 m,
        ''' which is under the minimum, so splitting stops.
        ''' </summary>
        Private _addInertDecks As Boolean
        Private _maxChargeLength As Double = 10.0
        Private _inertDeckLength As Double = 1.0
        ''' <summary>
        ''' Taken off the deepest toe to find where the charged column ends; the default 0 charges
        ''' to the toe.
        ''' </summary>
        Private _plugDistance As Double
        ''' <summary>
        ''' Neither the default nor the loading and drilling constructor sets this, so a slot is
        ''' capped only by the drill's maximum hole length until it is switched on.
        ''' </summary>
        Private _useMaxLength As Boolean
        ''' <summary>
        ''' Passed to the slot's drilling rules as the longest hole only while UseMaxLength is set;
        ''' otherwise 0 is passed in its place.
        ''' </summary>
        Private _maxLength As Double = 60.0
        Private _ignoreContacts As Boolean
        Private _oreContactOffset As Double
        ''' <summary>
        ''' Also decides Breakthrough on the holes, which is set only when the centre line broke
        ''' through and no fixed length was asked for.
        ''' </summary>
        Private _extendToBreakthrough As Boolean = True
        Private _useTrueOffset As Boolean

        ''' <summary>
        ''' Leaves every field at its default above, with no slot pattern or explosive.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>Slot parameters taking the charge rules of the loading parameters and the limits of the drilling parameters.</summary>
        Public Sub New(loading As LoadingParameters, drilling As DrillingParameters)
            ' A missing argument leaves its group of fields at their defaults. The slot pattern,
            ' UseMaxLength and ExtendToBreakthrough never come from either argument.
            If loading IsNot Nothing Then
                _explosive = loading.Explosive
                _chargeRadius = loading.ChargeRadius
                _minCollarLength = loading.MinCollarLength
                _minChargeLength = loading.MinChargeLength
                ' The loading parameters' Decked flag becomes AddInertDecks.
                _addInertDecks = loading.Decked
                _maxChargeLength = loading.MaxChargeLength
                _inertDeckLength = loading.InertDeckLength
                _plugDistance = loading.PlugDistance
            End If
            If drilling IsNot Nothing Then
                ' Copies the limit but not the switch, so the copied value takes effect only once
                ' UseMaxLength is set.
                _maxLength = drilling.MaxHoleLength
                _ignoreContacts = drilling.IgnoreContacts
                _oreContactOffset = drilling.OffsetToContact
                _useTrueOffset = drilling.UseTrueOffset
            End If
        End Sub

        ''' <summary>
        ''' Reads the values in exactly the order writeToStream writes them. The slot pattern sits
        ''' behind a presence flag, and the explosive goes through ReadEntity.
        ''' </summary>
        Public Sub New(inputStream As Stream)
            Dim r As New BinaryReader(inputStream)
            ReadVersion(r, StreamVersion, NameOf(SlotParameters))
            ' The pattern reads from the underlying stream itself, between the flag and the
            ' explosive.
            If r.ReadBoolean() Then _slotPattern = SlotPattern.Read(inputStream)
            _explosive = ReadEntity(Of Explosive)(r)
            _chargeRadius = r.ReadDouble() : _minCollarLength = r.ReadDouble() : _minChargeLength = r.ReadDouble()
            _addInertDecks = r.ReadBoolean() : _maxChargeLength = r.ReadDouble() : _inertDeckLength = r.ReadDouble()
            _plugDistance = r.ReadDouble() : _useMaxLength = r.ReadBoolean() : _maxLength = r.ReadDouble()
            _ignoreContacts = r.ReadBoolean() : _oreContactOffset = r.ReadDouble() : _extendToBreakthrough = r.ReadBoolean()
            _useTrueOffset = r.ReadBoolean()
        End Sub

        Public Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim w As New BinaryWriter(outputStream)
            w.Write(StreamVersion)
            ' Flushed before the pattern writes to the raw stream, so the flag's byte lands ahead
            ' of the pattern's bytes.
            w.Write(_slotPattern IsNot Nothing)
            w.Flush()
            If _slotPattern IsNot Nothing Then _slotPattern.Write(outputStream)
            WriteEntity(w, _explosive, saveAsReleaseVersion)
            ' These writes must stay in the same order as the reads in the stream constructor; a
            ' swap would shift every later value.
            w.Write(_chargeRadius) : w.Write(_minCollarLength) : w.Write(_minChargeLength)
            w.Write(_addInertDecks) : w.Write(_maxChargeLength) : w.Write(_inertDeckLength)
            w.Write(_plugDistance) : w.Write(_useMaxLength) : w.Write(_maxLength)
            w.Write(_ignoreContacts) : w.Write(_oreContactOffset) : w.Write(_extendToBreakthrough)
            w.Write(_useTrueOffset)
            w.Flush()
        End Sub

        ''' <summary>A copy sharing the slot pattern and explosive.</summary>
        Public Function Clone() As SlotParameters
            Return DirectCast(CopyFields(), SlotParameters)
        End Function

        Public Property SlotPattern As SlotPattern
            Get
                Return _slotPattern
            End Get
            Set(value As SlotPattern)
                ' Compared by reference: assigning the same instance raises no change notice,
                ' while an equal but distinct pattern does.
                If value Is _slotPattern Then Return
                _slotPattern = value
                OnPropertyChanged(NameOf(SlotPattern))
            End Set
        End Property

        Public Property Explosive As Explosive
            Get
                Return _explosive
            End Get
            Set(value As Explosive)
                If value Is _explosive Then Return
                _explosive = value
                OnPropertyChanged(NameOf(Explosive))
            End Set
        End Property

        Public Property ChargeRadius As Double
            Get
                Return _chargeRadius
            End Get
            Set(value As Double)
                SetField(_chargeRadius, value, NameOf(ChargeRadius))
            End Set
        End Property

        ''' <summary>The length of the slot left uncharged at its collar.</summary>
        Public Property MinCollarLength As Double
            Get
                Return _minCollarLength
            End Get
            Set(value As Double)
                SetField(_minCollarLength, value, NameOf(MinCollarLength))
            End Set
        End Property

        ''' <summary>The shortest deck that is charged.</summary>
        Public Property MinChargeLength As Double
            Get
                Return _minChargeLength
            End Get
            Set(value As Double)
                SetField(_minChargeLength, value, NameOf(MinChargeLength))
            End Set
        End Property

        ''' <summary>Whether the slot's column is split into decks of at most MaxChargeLength with inert decks between.</summary>
        Public Property AddInertDecks As Boolean
            Get
                Return _addInertDecks
            End Get
            Set(value As Boolean)
                SetField(_addInertDecks, value, NameOf(AddInertDecks))
            End Set
        End Property

        Public Property MaxChargeLength As Double
            Get
                Return _maxChargeLength
            End Get
            Set(value As Double)
                SetField(_maxChargeLength, value, NameOf(MaxChargeLength))
            End Set
        End Property

        Public Property InertDeckLength As Double
            Get
                Return _inertDeckLength
            End Get
            Set(value As Double)
                ' Passes MinimumInertDeckLength's name as well as its own, since that property
                ' reads this same field.
                SetField(_inertDeckLength, value, NameOf(InertDeckLength), NameOf(MinimumInertDeckLength))
            End Set
        End Property

        ''' <summary>
        ''' Has no field of its own: both reading and writing go through InertDeckLength.
        ''' </summary>
        Public Property MinimumInertDeckLength As Double
            Get
                Return InertDeckLength
            End Get
            Set(value As Double)
                InertDeckLength = value
            End Set
        End Property

        ''' <summary>The length left uncharged at the slot's toe.</summary>
        Public Property PlugDistance As Double
            Get
                Return _plugDistance
            End Get
            Set(value As Double)
                SetField(_plugDistance, value, NameOf(PlugDistance))
            End Set
        End Property

        ''' <summary>Whether the slot holes are no longer than MaxLength.</summary>
        Public Property UseMaxLength As Boolean
            Get
                Return _useMaxLength
            End Get
            Set(value As Boolean)
                SetField(_useMaxLength, value, NameOf(UseMaxLength))
            End Set
        End Property

        Public Property MaxLength As Double
            Get
                Return _maxLength
            End Get
            Set(value As Double)
                ' SlotModule also passes the drill's MaximumHoleLength to the cast separately from
                ' this value.
                SetField(_maxLength, value, NameOf(MaxLength))
            End Set
        End Property

        Public Property IgnoreContacts As Boolean
            Get
                Return _ignoreContacts
            End Get
            Set(value As Boolean)
                SetField(_ignoreContacts, value, NameOf(IgnoreContacts))
            End Set
        End Property

        ''' <summary>How far short of a contact the slot stops.</summary>
        Public Property OreContactOffset As Double
            Get
                Return _oreContactOffset
            End Get
            Set(value As Double)
                ' Passed to the slot's drilling rules as OffsetToContact, alongside
                ' IgnoreContacts.
                SetField(_oreContactOffset, value, NameOf(OreContactOffset))
            End Set
        End Property

        ''' <summary>Whether the slot is drilled on into a void it reaches.</summary>
        Public Property ExtendToBreakthrough As Boolean
            Get
                Return _extendToBreakthrough
            End Get
            Set(value As Boolean)
                SetField(_extendToBreakthrough, value, NameOf(ExtendToBreakthrough))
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

    End Class

End Namespace
