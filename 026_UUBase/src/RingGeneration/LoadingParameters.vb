Imports System.IO
Imports UUBase.Common.Core

Namespace RingGeneration

    ''' <summary>
    ''' How the holes of a ring are charged: the explosive and the radius of its column, the
    ''' uncharged length left at the collar (staggered from hole to hole by the loading delta) and at
    ''' the toe (the plug), the shortest charge worth loading, and, for decked holes, the longest
    ''' charge and the inert deck between charges. Lengths in metres.
    ''' </summary>
    <Serializable>
    Public Class LoadingParameters
        Inherits GenerationParameters

        Private Const StreamVersion As Integer = 1

        Private _explosive As Explosive
        Private _chargeRadius As Double = 0.05
        Private _plugDistance As Double = 1.0
        Private _loadingDelta As Double = 1.0
        Private _minCollarLength As Double = 2.0
        Private _decked As Boolean
        Private _staggered As Boolean = True
        Private _minChargeLength As Double = 1.0
        Private _maxChargeLength As Double = 10.0
        Private _inertDeckLength As Double = 1.0

        Public Sub New()
        End Sub

        Public Sub New(inputStream As Stream)
            Dim r As New BinaryReader(inputStream)
            ReadVersion(r, StreamVersion, NameOf(LoadingParameters))
            _explosive = ReadEntity(Of Explosive)(r)
            _chargeRadius = r.ReadDouble() : _plugDistance = r.ReadDouble() : _loadingDelta = r.ReadDouble()
            _minCollarLength = r.ReadDouble() : _decked = r.ReadBoolean() : _staggered = r.ReadBoolean()
            _minChargeLength = r.ReadDouble() : _maxChargeLength = r.ReadDouble() : _inertDeckLength = r.ReadDouble()
        End Sub

        Public Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim w As New BinaryWriter(outputStream)
            w.Write(StreamVersion)
            WriteEntity(w, _explosive, saveAsReleaseVersion)
            w.Write(_chargeRadius) : w.Write(_plugDistance) : w.Write(_loadingDelta)
            w.Write(_minCollarLength) : w.Write(_decked) : w.Write(_staggered)
            w.Write(_minChargeLength) : w.Write(_maxChargeLength) : w.Write(_inertDeckLength)
            w.Flush()
        End Sub

        ''' <summary>A copy sharing the explosive.</summary>
        Public Function Clone() As LoadingParameters
            Return DirectCast(CopyFields(), LoadingParameters)
        End Function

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

        ''' <summary>The radius of the explosive column (m); no wider than the hole when loaded.</summary>
        Public Property ChargeRadius As Double
            Get
                Return _chargeRadius
            End Get
            Set(value As Double)
                SetField(_chargeRadius, value, NameOf(ChargeRadius))
            End Set
        End Property

        ''' <summary>The length left uncharged at the toe (m).</summary>
        Public Property PlugDistance As Double
            Get
                Return _plugDistance
            End Get
            Set(value As Double)
                SetField(_plugDistance, value, NameOf(PlugDistance))
            End Set
        End Property

        ''' <summary>How much longer the collar stemming of every other hole is when the charges are staggered (m).</summary>
        Public Property LoadingDelta As Double
            Get
                Return _loadingDelta
            End Get
            Set(value As Double)
                SetField(_loadingDelta, value, NameOf(LoadingDelta))
            End Set
        End Property

        ''' <summary>The length left uncharged at the collar (m).</summary>
        Public Property MinCollarLength As Double
            Get
                Return _minCollarLength
            End Get
            Set(value As Double)
                SetField(_minCollarLength, value, NameOf(MinCollarLength))
            End Set
        End Property

        ''' <summary>Whether the column is split into charges of at most MaxChargeLength with inert decks between.</summary>
        Public Property Decked As Boolean
            Get
                Return _decked
            End Get
            Set(value As Boolean)
                SetField(_decked, value, NameOf(Decked))
            End Set
        End Property

        ''' <summary>Whether every other hole gets the longer collar stemming.</summary>
        Public Property Staggered As Boolean
            Get
                Return _staggered
            End Get
            Set(value As Boolean)
                SetField(_staggered, value, NameOf(Staggered), NameOf(StaggerDecks))
            End Set
        End Property

        Public Property StaggerDecks As Boolean
            Get
                Return Staggered
            End Get
            Set(value As Boolean)
                Staggered = value
            End Set
        End Property

        ''' <summary>Charges shorter than this are not loaded (m).</summary>
        Public Property MinChargeLength As Double
            Get
                Return _minChargeLength
            End Get
            Set(value As Double)
                SetField(_minChargeLength, value, NameOf(MinChargeLength))
            End Set
        End Property

        ''' <summary>The longest charge of a decked hole (m).</summary>
        Public Property MaxChargeLength As Double
            Get
                Return _maxChargeLength
            End Get
            Set(value As Double)
                SetField(_maxChargeLength, value, NameOf(MaxChargeLength), NameOf(MaximumChargeLength))
            End Set
        End Property

        Public Property MaximumChargeLength As Double
            Get
                Return MaxChargeLength
            End Get
            Set(value As Double)
                MaxChargeLength = value
            End Set
        End Property

        ''' <summary>The inert deck between the charges of a decked hole (m).</summary>
        Public Property InertDeckLength As Double
            Get
                Return _inertDeckLength
            End Get
            Set(value As Double)
                SetField(_inertDeckLength, value, NameOf(InertDeckLength), NameOf(MinimumInertDeckLength))
            End Set
        End Property

        Public Property MinimumInertDeckLength As Double
            Get
                Return InertDeckLength
            End Get
            Set(value As Double)
                InertDeckLength = value
            End Set
        End Property

        ''' <summary>The values of the parameters as a saved ring set template keeps them; the explosive by its ID.</summary>
        <Serializable>
        Public Class DataSaveClass
            Public Property ExplosiveId As String
            Public Property ChargeRadius As Double
            Public Property PlugDistance As Double
            Public Property LoadingDelta As Double
            Public Property MinCollarLength As Double
            Public Property Decked As Boolean
            Public Property Staggered As Boolean
            Public Property MinChargeLength As Double
            Public Property MaxChargeLength As Double
            Public Property InertDeckLength As Double

            Public Sub New()
            End Sub

            Public Sub New(p As LoadingParameters)
                ExplosiveId = p.Explosive?.ID
                ChargeRadius = p.ChargeRadius : PlugDistance = p.PlugDistance : LoadingDelta = p.LoadingDelta
                MinCollarLength = p.MinCollarLength : Decked = p.Decked : Staggered = p.Staggered
                MinChargeLength = p.MinChargeLength : MaxChargeLength = p.MaxChargeLength : InertDeckLength = p.InertDeckLength
            End Sub

            ''' <summary>The parameters, with the explosive the caller found for ExplosiveId.</summary>
            Public Function ToParameters(explosive As Explosive) As LoadingParameters
                Return New LoadingParameters With {
                    .Explosive = explosive,
                    .ChargeRadius = ChargeRadius, .PlugDistance = PlugDistance, .LoadingDelta = LoadingDelta,
                    .MinCollarLength = MinCollarLength, .Decked = Decked, .Staggered = Staggered,
                    .MinChargeLength = MinChargeLength, .MaxChargeLength = MaxChargeLength, .InertDeckLength = InertDeckLength}
            End Function
        End Class

    End Class

End Namespace
