Imports System.IO
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace RingGeneration

    ''' <summary>
    ''' How the rings of a ring set are laid out along its reference line: the drill rig, the offsets
    ''' from the line's start and end, the burdens between rings (the last repeated), an optional
    ''' limit on the number of rings, the azimuth and dump of the ring planes (interpolated from the
    ''' first ring to the last, or square to the line), dicing, and whether holes stop at the stope's
    ''' limit. Angles in radians (azimuths also in degrees), lengths in metres.
    ''' </summary>
    <Serializable>
    Public Class StopeLayoutParameters
        Inherits GenerationParameters

        Private Const StreamVersion As Integer = 1

        Private _drillRig As DrillRig
        Private _referenceLine As PiecewiseLinearPath3
        Private _startOffset As Double
        Private _endOffset As Double
        Private _burden As New List(Of Double) From {2.0}
        Private _useRingLimit As Boolean
        Private _ringLimit As Integer = 10
        Private _dice As Boolean
        Private _startAzimuth As Double
        Private _endAzimuth As Double
        Private _startDump As Double
        Private _endDump As Double
        Private _flipLookDirection As Boolean
        Private _placeRingsPerpendicular As Boolean = True
        Private _stopDrillingIfOutsideStopeLimit As Boolean

        Public Sub New()
        End Sub

        Public Sub New(inputStream As Stream)
            Dim r As New BinaryReader(inputStream)
            ReadVersion(r, StreamVersion, NameOf(StopeLayoutParameters))
            _drillRig = ReadEntity(Of DrillRig)(r)
            If r.ReadBoolean() Then _referenceLine = New PiecewiseLinearPath3(inputStream)
            _startOffset = r.ReadDouble() : _endOffset = r.ReadDouble()
            _burden = New List(Of Double)
            For i = 1 To r.ReadInt32()
                _burden.Add(r.ReadDouble())
            Next
            _useRingLimit = r.ReadBoolean() : _ringLimit = r.ReadInt32() : _dice = r.ReadBoolean()
            _startAzimuth = r.ReadDouble() : _endAzimuth = r.ReadDouble() : _startDump = r.ReadDouble() : _endDump = r.ReadDouble()
            _flipLookDirection = r.ReadBoolean() : _placeRingsPerpendicular = r.ReadBoolean() : _stopDrillingIfOutsideStopeLimit = r.ReadBoolean()
        End Sub

        Public Sub writeToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim w As New BinaryWriter(outputStream)
            w.Write(StreamVersion)
            WriteEntity(w, _drillRig, saveAsReleaseVersion)
            w.Write(_referenceLine IsNot Nothing)
            w.Flush()
            If _referenceLine IsNot Nothing Then _referenceLine.writeToStream(outputStream, saveAsReleaseVersion)
            w.Write(_startOffset) : w.Write(_endOffset)
            w.Write(_burden.Count)
            For Each b In _burden
                w.Write(b)
            Next
            w.Write(_useRingLimit) : w.Write(_ringLimit) : w.Write(_dice)
            w.Write(_startAzimuth) : w.Write(_endAzimuth) : w.Write(_startDump) : w.Write(_endDump)
            w.Write(_flipLookDirection) : w.Write(_placeRingsPerpendicular) : w.Write(_stopDrillingIfOutsideStopeLimit)
            w.Flush()
        End Sub

        ''' <summary>A copy sharing the drill rig and reference line, with its own burdens.</summary>
        Public Function Clone() As StopeLayoutParameters
            Dim copy = DirectCast(CopyFields(), StopeLayoutParameters)
            copy._burden = New List(Of Double)(_burden)
            Return copy
        End Function

        Public Property DrillRig As DrillRig
            Get
                Return _drillRig
            End Get
            Set(value As DrillRig)
                If value Is _drillRig Then Return
                _drillRig = value
                OnPropertyChanged(NameOf(DrillRig))
            End Set
        End Property

        ''' <summary>The line the rings are laid out along.</summary>
        Public Property ReferenceLine As PiecewiseLinearPath3
            Get
                Return _referenceLine
            End Get
            Set(value As PiecewiseLinearPath3)
                If value Is _referenceLine Then Return
                _referenceLine = value
                OnPropertyChanged(NameOf(ReferenceLine))
            End Set
        End Property

        ''' <summary>
        ''' Takes the reference line of a loaded template: the rings' azimuths become those of the
        ''' line's first and last segments (the rings square to the line at both ends).
        ''' </summary>
        Public Sub SetReferenceLineFromLoad(reference_line As PiecewiseLinearPath3)
            ReferenceLine = reference_line
            If reference_line Is Nothing OrElse reference_line.PointCount < 2 Then Return
            Dim segments = reference_line.Segments
            StartAzimuth = segments(0).Direction.azimuth()
            EndAzimuth = segments(segments.Count - 1).Direction.azimuth()
        End Sub

        ''' <summary>The distance along the reference line to the first ring (m).</summary>
        Public Property StartOffset As Double
            Get
                Return _startOffset
            End Get
            Set(value As Double)
                SetField(_startOffset, value, NameOf(StartOffset))
            End Set
        End Property

        ''' <summary>The distance back from the reference line's end where the rings stop (m).</summary>
        Public Property EndOffset As Double
            Get
                Return _endOffset
            End Get
            Set(value As Double)
                SetField(_endOffset, value, NameOf(EndOffset))
            End Set
        End Property

        ''' <summary>The distances between successive rings; the last is used for the rings after it (m).</summary>
        Public Property Burden As List(Of Double)
            Get
                Return _burden
            End Get
            Set(value As List(Of Double))
                _burden = If(value, New List(Of Double))
                OnPropertyChanged(NameOf(Burden))
            End Set
        End Property

        ''' <summary>Whether no more than RingLimit rings are laid out.</summary>
        Public Property UseRingLimit As Boolean
            Get
                Return _useRingLimit
            End Get
            Set(value As Boolean)
                SetField(_useRingLimit, value, NameOf(UseRingLimit), NameOf(RingLimitEnabled))
            End Set
        End Property

        Public Property RingLimitEnabled As Boolean
            Get
                Return UseRingLimit
            End Get
            Set(value As Boolean)
                UseRingLimit = value
            End Set
        End Property

        Public Property RingLimit As Integer
            Get
                Return _ringLimit
            End Get
            Set(value As Integer)
                SetField(_ringLimit, value, NameOf(RingLimit))
            End Set
        End Property

        ''' <summary>Whether the rings are diced: every other ring has its toes half a spacing along the fan.</summary>
        Public Property Dice As Boolean
            Get
                Return _dice
            End Get
            Set(value As Boolean)
                SetField(_dice, value, NameOf(Dice), NameOf(DiceEnabled))
            End Set
        End Property

        Public Property DiceEnabled As Boolean
            Get
                Return Dice
            End Get
            Set(value As Boolean)
                Dice = value
            End Set
        End Property

        ''' <summary>The azimuth of the first ring's plane (rad, clockwise from north).</summary>
        Public Property StartAzimuth As Double
            Get
                Return _startAzimuth
            End Get
            Set(value As Double)
                SetField(_startAzimuth, value, NameOf(StartAzimuth), NameOf(StartAzimuthDegrees))
            End Set
        End Property

        Public Property StartAzimuthDegrees As Double
            Get
                Return Degrees(_startAzimuth)
            End Get
            Set(value As Double)
                StartAzimuth = Radians(value)
            End Set
        End Property

        ''' <summary>The azimuth of the last ring's plane (rad).</summary>
        Public Property EndAzimuth As Double
            Get
                Return _endAzimuth
            End Get
            Set(value As Double)
                SetField(_endAzimuth, value, NameOf(EndAzimuth), NameOf(EndAzimuthDegrees))
            End Set
        End Property

        Public Property EndAzimuthDegrees As Double
            Get
                Return Degrees(_endAzimuth)
            End Get
            Set(value As Double)
                EndAzimuth = Radians(value)
            End Set
        End Property

        ''' <summary>The dump of the first ring's plane (rad).</summary>
        Public Property StartDump As Double
            Get
                Return _startDump
            End Get
            Set(value As Double)
                SetField(_startDump, value, NameOf(StartDump))
            End Set
        End Property

        ''' <summary>The dump of the last ring's plane (rad).</summary>
        Public Property EndDump As Double
            Get
                Return _endDump
            End Get
            Set(value As Double)
                SetField(_endDump, value, NameOf(EndDump))
            End Set
        End Property

        ''' <summary>Whether the rings look the other way along the reference line (azimuth turned half round).</summary>
        Public Property FlipLookDirection As Boolean
            Get
                Return _flipLookDirection
            End Get
            Set(value As Boolean)
                SetField(_flipLookDirection, value, NameOf(FlipLookDirection))
            End Set
        End Property

        ''' <summary>Whether each ring is square to the reference line where it stands, instead of taking the interpolated azimuth.</summary>
        Public Property PlaceRingsPerpendicular As Boolean
            Get
                Return _placeRingsPerpendicular
            End Get
            Set(value As Boolean)
                SetField(_placeRingsPerpendicular, value, NameOf(PlaceRingsPerpendicular))
            End Set
        End Property

        ''' <summary>Whether holes that do not reach the stope's outline within their length are left out.</summary>
        Public Property StopDrillingIfOutsideStopeLimit As Boolean
            Get
                Return _stopDrillingIfOutsideStopeLimit
            End Get
            Set(value As Boolean)
                SetField(_stopDrillingIfOutsideStopeLimit, value, NameOf(StopDrillingIfOutsideStopeLimit))
            End Set
        End Property

        ''' <summary>The values of the layout as a saved ring set template keeps them; the drill rig by its ID.</summary>
        <Serializable>
        Public Class DataSaveClass
            Public Property DrillRigId As String
            Public Property StartOffset As Double
            Public Property EndOffset As Double
            Public Property Burden As New List(Of Double)
            Public Property UseRingLimit As Boolean
            Public Property RingLimit As Integer
            Public Property Dice As Boolean
            Public Property StartAzimuth As Double
            Public Property EndAzimuth As Double
            Public Property StartDump As Double
            Public Property EndDump As Double
            Public Property FlipLookDirection As Boolean
            Public Property PlaceRingsPerpendicular As Boolean

            Public Sub New()
            End Sub

            Public Sub New(p As StopeLayoutParameters)
                DrillRigId = p.DrillRig?.ID
                StartOffset = p.StartOffset : EndOffset = p.EndOffset : Burden = New List(Of Double)(p.Burden)
                UseRingLimit = p.UseRingLimit : RingLimit = p.RingLimit : Dice = p.Dice
                StartAzimuth = p.StartAzimuth : EndAzimuth = p.EndAzimuth : StartDump = p.StartDump : EndDump = p.EndDump
                FlipLookDirection = p.FlipLookDirection : PlaceRingsPerpendicular = p.PlaceRingsPerpendicular
            End Sub

            ''' <summary>The layout, with the drill rig the caller found for DrillRigId.</summary>
            Public Function ToParameters(drill_rig As DrillRig) As StopeLayoutParameters
                Return New StopeLayoutParameters With {
                    .DrillRig = drill_rig,
                    .StartOffset = StartOffset, .EndOffset = EndOffset, .Burden = New List(Of Double)(Burden),
                    .UseRingLimit = UseRingLimit, .RingLimit = RingLimit, .Dice = Dice,
                    .StartAzimuth = StartAzimuth, .EndAzimuth = EndAzimuth, .StartDump = StartDump, .EndDump = EndDump,
                    .FlipLookDirection = FlipLookDirection, .PlaceRingsPerpendicular = PlaceRingsPerpendicular}
            End Function
        End Class

    End Class

End Namespace
