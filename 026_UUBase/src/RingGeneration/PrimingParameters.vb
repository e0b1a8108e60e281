Imports System.IO
Imports UUBase.Common.Core

Namespace RingGeneration

    ''' <summary>
    ''' How the charges of a ring are primed: the primer and detonator, how many of each make a
    ''' priming point, where the first point goes (see <see cref="PrimerPlacementStart"/>), the
    ''' longest gap between points, how far points keep from the charge's ends and from a void the
    ''' hole breaks through into, and the fractions of the charge length used by fractional spacing.
    ''' Lengths in metres.
    ''' </summary>
    <Serializable>
    Public Class PrimingParameters
        Inherits GenerationParameters

        Public Const START_POSITION_PROPERTY_IDENTIFIER As String = "StartPosition"
        Public Const PRIMER_PROPERTY_IDENTIFIER As String = "Primer"
        Public Const DETONATOR_PROPERTY_IDENTIFIER As String = "Detonator"
        Public Const MAX_PRIMER_SPACING_PROPERTY_IDENTIFIER As String = "MaxPrimerSpacing"
        Public Const DISTANCE_TO_END_OF_CHARGE_PROPERTY_IDENTIFIER As String = "DistanceToEndOfCharge"
        Public Const MINIMUM_DISTANCE_TO_VOID_PROPERTY_IDENTIFIER As String = "MinimumDistanceToVoid"
        Public Const FRACTIONAL_DISTANCES_PROPERTY_IDENTIFIER As String = "FractionalDistances"
        Public Const PrimerSpacingIdentifier As String = MAX_PRIMER_SPACING_PROPERTY_IDENTIFIER
        Public Const DistanceToEndOfChargeIdentifier As String = DISTANCE_TO_END_OF_CHARGE_PROPERTY_IDENTIFIER
        Public Const OffsetFromBreakthroughIdentifier As String = MINIMUM_DISTANCE_TO_VOID_PROPERTY_IDENTIFIER

        ''' <summary>Where the priming points of a charge are placed; each choice has a short and a long name.</summary>
        Public Enum PrimerPlacementStart
            ''' <summary>The first point near the charge's end toward the hole's toe, the rest toward the collar.</summary>
            FromToeOfHole = 0
            Toe = 0
            ''' <summary>The first point near the charge's end toward the hole's collar, the rest toward the toe.</summary>
            FromHoleCollar = 1
            Collar = 1
            ''' <summary>The first point in the middle of the charge, the rest either side.</summary>
            FromChargeCenter = 2
            Center = 2
            ''' <summary>The points spread evenly between the charge's ends.</summary>
            DistributePrimersEquallyWithCharge = 3
            Even = 3
            ''' <summary>One point at each fraction of the charge length that the charge is long enough for.</summary>
            FractionalSpacing = 4
        End Enum

        Private Const StreamVersion As Integer = 1

        Private _primer As Primer
        Private _detonator As Detonator
        Private _numberOfPrimers As Integer = 1
        Private _numberOfDetonators As Integer = 1
        Private _startPosition As PrimerPlacementStart = PrimerPlacementStart.FromToeOfHole
        Private _maxPrimerSpacing As Double = 15.0
        Private _distanceToEndOfCharge As Double = 0.5
        Private _minimumDistanceToVoid As Double = 0.5
        Private _fractionalDistances As New List(Of PrimerFractionalSpacing)

        Public Sub New()
        End Sub

        Public Sub New(inputStream As Stream)
            Dim r As New BinaryReader(inputStream)
            ReadVersion(r, StreamVersion, NameOf(PrimingParameters))
            _primer = ReadEntity(Of Primer)(r)
            _detonator = ReadEntity(Of Detonator)(r)
            _numberOfPrimers = r.ReadInt32() : _numberOfDetonators = r.ReadInt32()
            _startPosition = CType(r.ReadInt32(), PrimerPlacementStart)
            _maxPrimerSpacing = r.ReadDouble() : _distanceToEndOfCharge = r.ReadDouble() : _minimumDistanceToVoid = r.ReadDouble()
            For i = 1 To r.ReadInt32()
                _fractionalDistances.Add(New PrimerFractionalSpacing(r.ReadDouble()) With {.MinimumChargeLength = r.ReadDouble()})
            Next
        End Sub

        Public Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim w As New BinaryWriter(outputStream)
            w.Write(StreamVersion)
            WriteEntity(w, _primer, saveAsReleaseVersion)
            WriteEntity(w, _detonator, saveAsReleaseVersion)
            w.Write(_numberOfPrimers) : w.Write(_numberOfDetonators)
            w.Write(CInt(_startPosition))
            w.Write(_maxPrimerSpacing) : w.Write(_distanceToEndOfCharge) : w.Write(_minimumDistanceToVoid)
            w.Write(_fractionalDistances.Count)
            For Each f In _fractionalDistances
                w.Write(f.FractionalSpacing) : w.Write(f.MinimumChargeLength)
            Next
            w.Flush()
        End Sub

        ''' <summary>A copy sharing the primer and detonator, with its own list of fractions.</summary>
        Public Function Clone() As PrimingParameters
            Dim copy = DirectCast(CopyFields(), PrimingParameters)
            copy._fractionalDistances = _fractionalDistances.Select(Function(f) f.Clone()).ToList()
            Return copy
        End Function

        Public Property Primer As Primer
            Get
                Return _primer
            End Get
            Set(value As Primer)
                If value Is _primer Then Return
                _primer = value
                OnPropertyChanged(PRIMER_PROPERTY_IDENTIFIER)
            End Set
        End Property

        Public Property Detonator As Detonator
            Get
                Return _detonator
            End Get
            Set(value As Detonator)
                If value Is _detonator Then Return
                _detonator = value
                OnPropertyChanged(DETONATOR_PROPERTY_IDENTIFIER)
            End Set
        End Property

        ''' <summary>Primers at each priming point.</summary>
        Public Property NumberOfPrimers As Integer
            Get
                Return _numberOfPrimers
            End Get
            Set(value As Integer)
                SetField(_numberOfPrimers, value, NameOf(NumberOfPrimers))
            End Set
        End Property

        ''' <summary>Detonators at each priming point.</summary>
        Public Property NumberOfDetonators As Integer
            Get
                Return _numberOfDetonators
            End Get
            Set(value As Integer)
                SetField(_numberOfDetonators, value, NameOf(NumberOfDetonators))
            End Set
        End Property

        Public Property StartPosition As PrimerPlacementStart
            Get
                Return _startPosition
            End Get
            Set(value As PrimerPlacementStart)
                SetField(_startPosition, value, START_POSITION_PROPERTY_IDENTIFIER)
            End Set
        End Property

        ''' <summary>The longest gap between neighbouring priming points of a charge; more points are added to keep it (m).</summary>
        Public Property MaxPrimerSpacing As Double
            Get
                Return _maxPrimerSpacing
            End Get
            Set(value As Double)
                SetField(_maxPrimerSpacing, value, MAX_PRIMER_SPACING_PROPERTY_IDENTIFIER)
            End Set
        End Property

        ''' <summary>How far priming points keep from the ends of their charge (m).</summary>
        Public Property DistanceToEndOfCharge As Double
            Get
                Return _distanceToEndOfCharge
            End Get
            Set(value As Double)
                SetField(_distanceToEndOfCharge, value, DISTANCE_TO_END_OF_CHARGE_PROPERTY_IDENTIFIER)
            End Set
        End Property

        ''' <summary>How far priming points keep from the void a hole breaks through into (m).</summary>
        Public Property MinimumDistanceToVoid As Double
            Get
                Return _minimumDistanceToVoid
            End Get
            Set(value As Double)
                SetField(_minimumDistanceToVoid, value, MINIMUM_DISTANCE_TO_VOID_PROPERTY_IDENTIFIER)
            End Set
        End Property

        ''' <summary>The fractions of the charge length where fractional spacing places points.</summary>
        Public Property FractionalDistances As List(Of PrimerFractionalSpacing)
            Get
                Return _fractionalDistances
            End Get
            Set(value As List(Of PrimerFractionalSpacing))
                _fractionalDistances = If(value, New List(Of PrimerFractionalSpacing))
                OnPropertyChanged(FRACTIONAL_DISTANCES_PROPERTY_IDENTIFIER)
            End Set
        End Property

        ''' <summary>The values of the parameters as a saved ring set template keeps them; the primer and detonator by their IDs.</summary>
        <Serializable>
        Public Class DataSaveClass
            Public Property PrimerId As String
            Public Property DetonatorId As String
            Public Property NumberOfPrimers As Integer
            Public Property NumberOfDetonators As Integer
            Public Property StartPosition As PrimerPlacementStart
            Public Property MaxPrimerSpacing As Double
            Public Property DistanceToEndOfCharge As Double
            Public Property MinimumDistanceToVoid As Double
            Public Property FractionalDistances As New List(Of PrimerFractionalSpacing)

            Public Sub New()
            End Sub

            Public Sub New(p As PrimingParameters)
                PrimerId = p.Primer?.ID : DetonatorId = p.Detonator?.ID
                NumberOfPrimers = p.NumberOfPrimers : NumberOfDetonators = p.NumberOfDetonators
                StartPosition = p.StartPosition : MaxPrimerSpacing = p.MaxPrimerSpacing
                DistanceToEndOfCharge = p.DistanceToEndOfCharge : MinimumDistanceToVoid = p.MinimumDistanceToVoid
                FractionalDistances = p.FractionalDistances.Select(Function(f) f.Clone()).ToList()
            End Sub

            ''' <summary>The parameters, with the primer and detonator the caller found for their IDs.</summary>
            Public Function ToParameters(primer As Primer, detonator As Detonator) As PrimingParameters
                Return New PrimingParameters With {
                    .Primer = primer, .Detonator = detonator,
                    .NumberOfPrimers = NumberOfPrimers, .NumberOfDetonators = NumberOfDetonators,
                    .StartPosition = StartPosition, .MaxPrimerSpacing = MaxPrimerSpacing,
                    .DistanceToEndOfCharge = DistanceToEndOfCharge, .MinimumDistanceToVoid = MinimumDistanceToVoid,
                    .FractionalDistances = FractionalDistances.Select(Function(f) f.Clone()).ToList()}
            End Function
        End Class

    End Class

    ''' <summary>
    ''' A priming point of fractional spacing: the fraction of the charge length it sits at (from the
    ''' charge's collar end), used only in charges at least MinimumChargeLength long. Spacings are
    ''' equal when both values are, and sort by fraction, then by minimum length.
    ''' </summary>
    <Serializable>
    Public Class PrimerFractionalSpacing
        Implements IComparable(Of PrimerFractionalSpacing)

        Public Sub New()
        End Sub

        Public Sub New(fractional_spacing As Double)
            FractionalSpacing = fractional_spacing
        End Sub

        Public Property FractionalSpacing As Double
        Public Property MinimumChargeLength As Double

        Public Function Clone() As PrimerFractionalSpacing
            Return New PrimerFractionalSpacing(FractionalSpacing) With {.MinimumChargeLength = MinimumChargeLength}
        End Function

        Public Function CompareTo(other As PrimerFractionalSpacing) As Integer Implements IComparable(Of PrimerFractionalSpacing).CompareTo
            If other Is Nothing Then Return 1
            Dim c = FractionalSpacing.CompareTo(other.FractionalSpacing)
            Return If(c <> 0, c, MinimumChargeLength.CompareTo(other.MinimumChargeLength))
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, PrimerFractionalSpacing)
            Return other IsNot Nothing AndAlso other.FractionalSpacing = FractionalSpacing AndAlso other.MinimumChargeLength = MinimumChargeLength
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return FractionalSpacing.GetHashCode() Xor (MinimumChargeLength.GetHashCode() << 1)
        End Function

        Public Overrides Function ToString() As String
            Return If(MinimumChargeLength = 0, FractionalSpacing.ToString(), String.Format("{0}({1})", FractionalSpacing, MinimumChargeLength))
        End Function

    End Class

End Namespace
