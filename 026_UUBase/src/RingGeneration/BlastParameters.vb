Imports System.IO

Namespace RingGeneration

    ''' <summary>
    ''' The order in which the charges of a blast fire. DeckOrder: 0 from the toe to the collar, 1
    ''' from the collar to the toe. FirstHole: 0 the longest hole, 1 the middle hole by number, 2 the
    ''' hole in the middle of the ring's charge weight, 3 the longest breakthrough hole; the other
    ''' holes follow outwards from it. NumberOfHolesAtOnce: 0 one hole on each delay, 1 two (one
    ''' either side), 3 NumberOfUserDefinedCharges charges. RingOrder: 0 the rings in their order in
    ''' the blast, 1 in reverse.
    ''' </summary>
    <Serializable>
    Public Class SequencingParameters
        Inherits GenerationParameters

        Private Const StreamVersion As Integer = 1

        Private _deckOrder As Integer
        Private _firstHole As Integer
        Private _numberOfHolesAtOnce As Integer
        Private _numberOfUserDefinedCharges As Integer = 3
        Private _ringOrder As Integer
        Private _usePreselectedRing As Boolean
        Private _maximumWeightPerDelay As Double

        Public Sub New()
        End Sub

        Public Sub New(inputStream As Stream)
            Dim r As New BinaryReader(inputStream)
            ReadVersion(r, StreamVersion, NameOf(SequencingParameters))
            _deckOrder = r.ReadInt32() : _firstHole = r.ReadInt32() : _numberOfHolesAtOnce = r.ReadInt32()
            _numberOfUserDefinedCharges = r.ReadInt32() : _ringOrder = r.ReadInt32()
            _usePreselectedRing = r.ReadBoolean() : _maximumWeightPerDelay = r.ReadDouble()
        End Sub

        Public Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim w As New BinaryWriter(outputStream)
            w.Write(StreamVersion)
            w.Write(_deckOrder) : w.Write(_firstHole) : w.Write(_numberOfHolesAtOnce)
            w.Write(_numberOfUserDefinedCharges) : w.Write(_ringOrder)
            w.Write(_usePreselectedRing) : w.Write(_maximumWeightPerDelay)
            w.Flush()
        End Sub

        Public Function Clone() As SequencingParameters
            Return DirectCast(CopyFields(), SequencingParameters)
        End Function

        Public Property DeckOrder As Integer
            Get
                Return _deckOrder
            End Get
            Set(value As Integer)
                SetField(_deckOrder, value, NameOf(DeckOrder))
            End Set
        End Property

        Public Property FirstHole As Integer
            Get
                Return _firstHole
            End Get
            Set(value As Integer)
                SetField(_firstHole, value, NameOf(FirstHole))
            End Set
        End Property

        Public Property NumberOfHolesAtOnce As Integer
            Get
                Return _numberOfHolesAtOnce
            End Get
            Set(value As Integer)
                SetField(_numberOfHolesAtOnce, value, NameOf(NumberOfHolesAtOnce))
            End Set
        End Property

        Public Property NumberOfUserDefinedCharges As Integer
            Get
                Return _numberOfUserDefinedCharges
            End Get
            Set(value As Integer)
                SetField(_numberOfUserDefinedCharges, value, NameOf(NumberOfUserDefinedCharges))
            End Set
        End Property

        Public Property RingOrder As Integer
            Get
                Return _ringOrder
            End Get
            Set(value As Integer)
                SetField(_ringOrder, value, NameOf(RingOrder))
            End Set
        End Property

        ''' <summary>Whether only the rings picked beforehand are timed.</summary>
        Public Property UsePreselectedRing As Boolean
            Get
                Return _usePreselectedRing
            End Get
            Set(value As Boolean)
                SetField(_usePreselectedRing, value, NameOf(UsePreselectedRing))
            End Set
        End Property

        ''' <summary>The most explosive (kg) that may fire on one delay; 0 for no limit.</summary>
        Public Property MaximumWeightPerDelay As Double
            Get
                Return _maximumWeightPerDelay
            End Get
            Set(value As Double)
                SetField(_maximumWeightPerDelay, value, NameOf(MaximumWeightPerDelay))
            End Set
        End Property

    End Class

    ''' <summary>
    ''' The delays between the charges of a blast (s): before the first charge (StartDelay), between
    ''' decks of a hole, between holes of a ring, between rings, and the insurance delay added to a
    ''' ring's holes after the first. A ring starts InterrowDelay after the start of the ring before it
    ''' (TimeAtBeginningOfPreviousRing) or after its last charge. The Calculate flags say which
    ''' delays are worked out for the detonators.
    ''' </summary>
    <Serializable>
    Public Class TimingParameters
        Inherits GenerationParameters

        Private Const StreamVersion As Integer = 1

        Private _startDelay As Double
        Private _interdeckDelay As Double = 0.005
        Private _interholeDelay As Double = 0.015
        Private _interrowDelay As Double = 0.045
        Private _insuranceDelayTime As Double
        Private _timeAtBeginningOfPreviousRing As Boolean
        Private _calculateChargeDelay As Boolean
        Private _calculateHoleDelay As Boolean
        Private _calculatePrimerDelay As Boolean

        Public Sub New()
        End Sub

        Public Sub New(inputStream As Stream)
            Dim r As New BinaryReader(inputStream)
            ReadVersion(r, StreamVersion, NameOf(TimingParameters))
            _startDelay = r.ReadDouble() : _interdeckDelay = r.ReadDouble() : _interholeDelay = r.ReadDouble()
            _interrowDelay = r.ReadDouble() : _insuranceDelayTime = r.ReadDouble()
            _timeAtBeginningOfPreviousRing = r.ReadBoolean()
            _calculateChargeDelay = r.ReadBoolean() : _calculateHoleDelay = r.ReadBoolean() : _calculatePrimerDelay = r.ReadBoolean()
        End Sub

        Public Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim w As New BinaryWriter(outputStream)
            w.Write(StreamVersion)
            w.Write(_startDelay) : w.Write(_interdeckDelay) : w.Write(_interholeDelay)
            w.Write(_interrowDelay) : w.Write(_insuranceDelayTime)
            w.Write(_timeAtBeginningOfPreviousRing)
            w.Write(_calculateChargeDelay) : w.Write(_calculateHoleDelay) : w.Write(_calculatePrimerDelay)
            w.Flush()
        End Sub

        Public Function Clone() As TimingParameters
            Return DirectCast(CopyFields(), TimingParameters)
        End Function

        Public Property StartDelay As Double
            Get
                Return _startDelay
            End Get
            Set(value As Double)
                SetField(_startDelay, value, NameOf(StartDelay))
            End Set
        End Property

        Public Property InterdeckDelay As Double
            Get
                Return _interdeckDelay
            End Get
            Set(value As Double)
                SetField(_interdeckDelay, value, NameOf(InterdeckDelay))
            End Set
        End Property

        Public Property InterholeDelay As Double
            Get
                Return _interholeDelay
            End Get
            Set(value As Double)
                SetField(_interholeDelay, value, NameOf(InterholeDelay))
            End Set
        End Property

        Public Property InterrowDelay As Double
            Get
                Return _interrowDelay
            End Get
            Set(value As Double)
                SetField(_interrowDelay, value, NameOf(InterrowDelay))
            End Set
        End Property

        Public Property InsuranceDelayTime As Double
            Get
                Return _insuranceDelayTime
            End Get
            Set(value As Double)
                SetField(_insuranceDelayTime, value, NameOf(InsuranceDelayTime))
            End Set
        End Property

        Public Property TimeAtBeginningOfPreviousRing As Boolean
            Get
                Return _timeAtBeginningOfPreviousRing
            End Get
            Set(value As Boolean)
                SetField(_timeAtBeginningOfPreviousRing, value, NameOf(TimeAtBeginningOfPreviousRing))
            End Set
        End Property

        Public Property CalculateChargeDelay As Boolean
            Get
                Return _calculateChargeDelay
            End Get
            Set(value As Boolean)
                SetField(_calculateChargeDelay, value, NameOf(CalculateChargeDelay))
            End Set
        End Property

        Public Property CalculateHoleDelay As Boolean
            Get
                Return _calculateHoleDelay
            End Get
            Set(value As Boolean)
                SetField(_calculateHoleDelay, value, NameOf(CalculateHoleDelay))
            End Set
        End Property

        Public Property CalculatePrimerDelay As Boolean
            Get
                Return _calculatePrimerDelay
            End Get
            Set(value As Boolean)
                SetField(_calculatePrimerDelay, value, NameOf(CalculatePrimerDelay))
            End Set
        End Property

    End Class

End Namespace
