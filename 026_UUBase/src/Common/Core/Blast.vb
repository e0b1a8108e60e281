Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.CompilerServices
Imports UUBase.Common.Distributions
Imports UUBase.Common.Math.Geometry

Namespace Common.Core

    ''' <summary>
    ''' A blast: the charges of a scenario's rings that fire together, how they are sequenced and
    ''' timed, and what they broke (the ore and host rock volumes broken and their fragment size
    ''' distributions). The program's blast names the rings it involves and its place among the
    ''' scenario's blasts (Index): the charges whose BlastId is that place are the blast's.
    ''' </summary>
    Public MustInherit Class Blast
        Implements INotifyPropertyChanged, Interfaces.ICoreEntity

        ''' <summary>The version of what WriteToStream writes; 6 adds the sequencing and timing parameters.</summary>
        Private Const StreamVersion As Integer = 6

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Private _id As String = String.Empty
        Private _color As Color = Color.Orange
        Private _automaticTiming As Boolean = True
        Private _oreVolumeBroken, _hostRockVolumeBroken As Double
        Private _potentialVolumeErrors As Boolean
        Private _charges As List(Of Charge)
        Private _transform, _inverseTransform As Matrix4

        Protected Sub New()
        End Sub

        Protected Sub New(id As String)
            _id = If(id, String.Empty)
        End Sub

        Public Property Id As String Implements Interfaces.ICoreEntity.ID
            Get
                Return _id
            End Get
            Set(value As String)
                _id = If(value, String.Empty)
                OnPropertyChanged(NameOf(Id))
            End Set
        End Property

        Public Overridable Property Color As Color
            Get
                Return _color
            End Get
            Set(value As Color)
                _color = value
                OnPropertyChanged(NameOf(Color))
            End Set
        End Property

        ''' <summary>The sequencing parameters of the blast (the ring generator's), Nothing when not set.</summary>
        Public Property SequencingParameters As RingGeneration.SequencingParameters
        ''' <summary>The timing parameters of the blast (the ring generator's), Nothing when not set.</summary>
        Public Property TimingParameters As RingGeneration.TimingParameters

        ''' <summary>True while the charges are timed from the timing parameters, False once timed by hand.</summary>
        Public Property AutomaticTiming As Boolean
            Get
                Return _automaticTiming
            End Get
            Set(value As Boolean)
                _automaticTiming = value
                OnPropertyChanged(NameOf(AutomaticTiming))
            End Set
        End Property

        ''' <summary>The rings the blast has charges in.</summary>
        Protected MustOverride Function GetRingsInvolved() As List(Of Ring)

        ''' <summary>The blast's place among its scenario's blasts, the BlastId of its charges: the program's
        ''' blast gives it as its Index; -1 when it has none.</summary>
        Protected Overridable ReadOnly Property BlastIndex As Integer
            Get
                Dim index = [GetType]().GetProperty("Index", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance, Nothing, GetType(Integer), Type.EmptyTypes, Nothing)
                Return If(index Is Nothing, -1, CInt(index.GetValue(Me)))
            End Get
        End Property

        ''' <summary>Forgets what was worked out from the rings (charges, transform); called when they change.</summary>
        Public Overridable Sub ChangesMade()
            _charges = Nothing
            _transform = Nothing
            _inverseTransform = Nothing
            OnPropertyChanged(NameOf(Charges))
        End Sub

        ''' <summary>The charges of the blast: those of its rings' holes and slot holes that name its place.</summary>
        Public ReadOnly Property Charges As List(Of Charge)
            Get
                If _charges Is Nothing Then
                    Dim index = BlastIndex
                    _charges = If(GetRingsInvolved(), New List(Of Ring)).Where(Function(r) r IsNot Nothing).
                        SelectMany(Function(r) r.GetRingAndSlotHoles()).SelectMany(Function(h) h.Charges).
                        Where(Function(c) index >= 0 AndAlso c.BlastId = index).ToList()
                End If
                Return _charges
            End Get
        End Property

        Public ReadOnly Property Rings As List(Of Ring)
            Get
                Return If(GetRingsInvolved(), New List(Of Ring))
            End Get
        End Property

        Public ReadOnly Property RingCount As Integer
            Get
                Return Rings.Count
            End Get
        End Property

        Public ReadOnly Property IsEmpty As Boolean
            Get
                Return Charges.Count = 0
            End Get
        End Property

        ''' <summary>A blast can be exported once it has charges.</summary>
        Public ReadOnly Property IsExportable As Boolean
            Get
                Return Not IsEmpty
            End Get
        End Property

        Public ReadOnly Property ChargeCount As Integer
            Get
                Return Charges.Count
            End Get
        End Property

        Public ReadOnly Property PrimerCount As Integer
            Get
                Return Charges.Sum(Function(c) c.primerCount)
            End Get
        End Property

        Public ReadOnly Property DetonatorCount As Integer
            Get
                Return Charges.Sum(Function(c) c.detonatorCount)
            End Get
        End Property

        ''' <summary>The mass of explosive in the blast (kg).</summary>
        Public ReadOnly Property MassOfExplosives As Double
            Get
                Return Charges.Sum(Function(c) c.mass)
            End Get
        End Property

        ''' <summary>The mass of ANFO that holds the energy of the blast's explosives (kg): each mass times its relative weight strength.</summary>
        Public ReadOnly Property MassOfExplosivesRelativeToAnfo As Double
            Get
                Return Charges.Where(Function(c) c.Explosive IsNot Nothing).Sum(Function(c) c.mass * c.Explosive.WeightStrength / 100.0)
            End Get
        End Property

        ''' <summary>The energy the blast's explosives release at their charges' VODs (MJ).</summary>
        Public ReadOnly Property BulkInternalEnergyOfExplosives As Double
            Get
                Return Charges.Where(Function(c) c.Explosive IsNot Nothing AndAlso c.Explosive.VODParameters IsNot Nothing).
                    Sum(Function(c) c.Volume * c.Explosive.CalculateBulkInternalEnergy(c.Explosive.GetVOD(2 * c.Radius)))
            End Get
        End Property

        Public Property OreVolumeBroken As Double
            Get
                Return _oreVolumeBroken
            End Get
            Set(value As Double)
                _oreVolumeBroken = value
                OnPropertyChanged(NameOf(OreVolumeBroken))
            End Set
        End Property

        Public Property HostRockVolumeBroken As Double
            Get
                Return _hostRockVolumeBroken
            End Get
            Set(value As Double)
                _hostRockVolumeBroken = value
                OnPropertyChanged(NameOf(HostRockVolumeBroken))
            End Set
        End Property

        Public ReadOnly Property TotalVolumeBroken As Double
            Get
                Return _oreVolumeBroken + _hostRockVolumeBroken
            End Get
        End Property

        ''' <summary>True when the broken volumes may be wrong (a mesh could not be closed).</summary>
        Public Property PotentialVolumeErrors As Boolean
            Get
                Return _potentialVolumeErrors
            End Get
            Set(value As Boolean)
                _potentialVolumeErrors = value
                OnPropertyChanged(NameOf(PotentialVolumeErrors))
            End Set
        End Property

        ''' <summary>The fragment size distributions of the broken ore, host rock and both (Weibull, DoubleWeibull).</summary>
        Public Property OreDistribution As Object
        Public Property HostRockDistribution As Object
        Public Property TotalDistribution As Object

        ''' <summary>
        ''' Works out the blast's own frame: origin at the centre of its charges, Z up, X the horizontal
        ''' of its rings' mean normal. Transform takes world points into it, InverseTransform back.
        ''' </summary>
        Public Sub computeTransform()
            Dim points = Charges.SelectMany(Function(c) c.chargePolyline.Points).ToList()
            Dim origin = If(points.Count = 0, New Point3(0, 0, 0),
                            New Point3(points.Average(Function(p) p.X), points.Average(Function(p) p.Y), points.Average(Function(p) p.Z)))
            Dim normals = Rings.Where(Function(r) r.plane IsNot Nothing).Select(Function(r) r.plane.normal.norm()).ToList()
            Dim x = If(normals.Count = 0, Vector3.East, New Vector3(normals.Sum(Function(n) n.X), normals.Sum(Function(n) n.Y), 0))
            If x.magnitude() < 0.000000001 Then x = Vector3.East
            x = x.norm()
            Dim z = Vector3.Up
            Dim y = z.crossProduct(x).norm()
            _transform = New Matrix4(x.X, x.Y, x.Z, -(x.X * origin.X + x.Y * origin.Y + x.Z * origin.Z),
                                     y.X, y.Y, y.Z, -(y.X * origin.X + y.Y * origin.Y + y.Z * origin.Z),
                                     z.X, z.Y, z.Z, -(z.X * origin.X + z.Y * origin.Y + z.Z * origin.Z),
                                     0, 0, 0, 1)
            _inverseTransform = _transform.Inverse()
        End Sub

        ''' <summary>The rows of the matrix into the blast's frame, as the mesh and point transforms take them.</summary>
        Public ReadOnly Property Transform As Double(,)
            Get
                If _transform Is Nothing Then computeTransform()
                Return _transform.Rows
            End Get
        End Property

        Public ReadOnly Property InverseTransform As Double(,)
            Get
                If _inverseTransform Is Nothing Then computeTransform()
                Return _inverseTransform.Rows
            End Get
        End Property

        ''' <summary>The charges' paths in the blast's own frame.</summary>
        Public ReadOnly Property TransformedChargePolylines As PolylineList
            Get
                Dim m = Transform
                Dim list As New PolylineList()
                list.AddRange(Charges.Select(Function(c) New Polyline(c.chargePolyline.Points.Select(Function(p) p.transform(m)))))
                Return list
            End Get
        End Property

        ''' <summary>
        ''' Copies of the charges moved into the blast's own frame, each on its polyline of
        ''' TransformedChargePolylines; explosive, radius and priming points as the charges have them.
        ''' </summary>
        Public ReadOnly Property TransformedCharges As List(Of Charge)
            Get
                Dim polylines = TransformedChargePolylines
                Return Charges.Select(Function(c, i)
                                          Dim copy = c.Clone()
                                          copy.chargePolyline = polylines(i)
                                          Return copy
                                      End Function).ToList()
            End Get
        End Property

        ''' <summary>Writes the blast's own values; returns nothing, the reader gets the version back.</summary>
        Protected Sub WriteToStream(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim writer As New BinaryWriter(outputStream)
            writer.Write(StreamVersion)
            writer.Write(_id)
            writer.Write(_color.ToArgb())
            writer.Write(_automaticTiming)
            writer.Write(_oreVolumeBroken)
            writer.Write(_hostRockVolumeBroken)
            writer.Write(_potentialVolumeErrors)
            For Each d In {OreDistribution, HostRockDistribution}
                Dim w = TryCast(d, Weibull)
                writer.Write(w IsNot Nothing)
                If w IsNot Nothing Then writer.Write(w.xM) : writer.Write(w.N)
            Next
            writer.Write(SequencingParameters IsNot Nothing)
            writer.Flush()
            If SequencingParameters IsNot Nothing Then SequencingParameters.writeToStream(outputStream, saveAsReleaseVersion)
            writer.Write(TimingParameters IsNot Nothing)
            writer.Flush()
            If TimingParameters IsNot Nothing Then TimingParameters.writeToStream(outputStream, saveAsReleaseVersion)
        End Sub

        ''' <summary>Reads what WriteToStream wrote and returns its version; a newer version is refused.</summary>
        Protected Function ReadFromStream(inputStream As Stream) As Integer
            Dim reader As New BinaryReader(inputStream)
            Dim version = reader.ReadInt32()
            If version < 1 OrElse version > StreamVersion Then Throw New InvalidDataException(String.Format("Blast version {0} cannot be read.", version))
            _id = reader.ReadString()
            _color = Color.FromArgb(reader.ReadInt32())
            _automaticTiming = reader.ReadBoolean()
            _oreVolumeBroken = reader.ReadDouble()
            _hostRockVolumeBroken = reader.ReadDouble()
            _potentialVolumeErrors = reader.ReadBoolean()
            Dim distributions(1) As Weibull
            For i = 0 To 1
                If reader.ReadBoolean() Then
                    Dim xM = reader.ReadDouble()
                    distributions(i) = New Weibull(xM, reader.ReadDouble())
                End If
            Next
            If version >= 6 Then
                SequencingParameters = If(reader.ReadBoolean(), New RingGeneration.SequencingParameters(inputStream), Nothing)
                TimingParameters = If(reader.ReadBoolean(), New RingGeneration.TimingParameters(inputStream), Nothing)
            End If
            OreDistribution = distributions(0)
            HostRockDistribution = distributions(1)
            If distributions(0) IsNot Nothing AndAlso distributions(1) IsNot Nothing Then
                TotalDistribution = New DoubleWeibull(distributions(0).xM, distributions(0).N, _oreVolumeBroken, distributions(1).xM, distributions(1).N, _hostRockVolumeBroken)
            End If
            Return version
        End Function

    End Class

    ''' <summary>Paths, with the box that holds them all.</summary>
    Public Class PolylineList
        Inherits List(Of Polyline)

        ''' <summary>The lowest and highest corners of the box round every point; Nothing without points.</summary>
        Public Function GetBoundingBoxPoints() As Tuple(Of Point3, Point3)
            Dim points = Me.SelectMany(Function(p) p.Points).ToList()
            If points.Count = 0 Then Return Nothing
            Return Tuple.Create(New Point3(points.Min(Function(p) p.X), points.Min(Function(p) p.Y), points.Min(Function(p) p.Z)),
                                New Point3(points.Max(Function(p) p.X), points.Max(Function(p) p.Y), points.Max(Function(p) p.Z)))
        End Function

    End Class

    Public Module BlastExtensions

        <Extension>
        Public Function IsEmpty(blast As Blast) As Boolean
            Return blast Is Nothing OrElse blast.IsEmpty
        End Function

    End Module

End Namespace
