Imports System.IO
Imports UUBase.Common.Math.Geometry

Namespace Common.Core

    ''' <summary>
    ''' The binary form of a ring (its holes, charges, priming points and slot) in a project file.
    ''' The explosives, primers and detonators the charges use are written once each, before the ring.
    ''' </summary>
    Public Module RingSerialization

        ''' <summary>Version 2 adds each hole's own drilling and loading parameters.</summary>
        Friend Const StreamVersion As Integer = 2

        ''' <summary>The products a ring's charges use, each written once and named by its place.</summary>
        Public Class ProductTable
            ''' <summary>
            ''' The list position of each product is the index that WriteHole stores for it, so the
            ''' order in which items are added must not change between collecting and writing.
            ''' Entries are told apart by reference, so two equal but distinct objects each get
            ''' their own slot.
            ''' </summary>
            Private ReadOnly _items As New List(Of CoreEntity)

            ''' <summary>
            ''' Walks every charge of the given holes, adding its explosive and then each priming
            ''' point's primer and detonator. The order of first appearance fixes the indexes. Every
            ''' hole later passed to WriteHole must be covered here, or its products get index -1
            ''' and read back as Nothing.
            ''' </summary>
            Public Sub Collect(holes As IEnumerable(Of Hole))
                For Each c In holes.SelectMany(Function(h) h.Charges)
                    Add(c.Explosive)
                    For Each p In c.primingPoints
                        Add(p.Primer)
                        Add(p.Detonator)
                    Next
                Next
            End Sub

            ''' <summary>
            ''' Skips Nothing and any object already held, so each product is written once however
            ''' many charges share it.
            ''' </summary>
            Private Sub Add(item As CoreEntity)
                If item IsNot Nothing AndAlso Not _items.Any(Function(i) i Is item) Then _items.Add(item)
            End Sub

            ''' <summary>
            ''' Gives -1 both for Nothing and for a product that was never collected; Item(-1) turns
            ''' that back into Nothing on reading.
            ''' </summary>
            Public Function IndexOf(item As CoreEntity) As Integer
                Return If(item Is Nothing, -1, _items.FindIndex(Function(i) i Is item))
            End Function

            ''' <summary>
            ''' A negative index means the charge had no product. An index past the end raises the
            ''' List's ArgumentOutOfRangeException.
            ''' </summary>
            Public Function Item(index As Integer) As CoreEntity
                Return If(index < 0, Nothing, _items(index))
            End Function

            ''' <summary>
            ''' Layout: the count, then for each item its class name and the item's own data. The
            ''' Flush makes the writer's bytes reach the stream before the entity writes to
            ''' BaseStream directly, so the two stay in order.
            ''' </summary>
            Public Sub Write(writer As BinaryWriter)
                writer.Write(_items.Count)
                For Each i In _items
                    writer.Write(i.GetType().Name)
                    writer.Flush()
                    i.Write(writer.BaseStream, calmeZo.Aegis.Base.Version.MostRecent)
                Next
            End Sub

            ''' <summary>
            ''' The stored class name picks which of the three product types to build, so renaming
            ''' Explosive, Primer or Detonator would make existing files unreadable. Any other name
            ''' raises InvalidDataException. Items are added in stream order, which restores the
            ''' indexes the holes refer to.
            ''' </summary>
            Public Shared Function Read(reader As BinaryReader) As ProductTable
                Dim table As New ProductTable()
                For i = 1 To reader.ReadInt32()
                    Dim kind = reader.ReadString()
                    Dim item As CoreEntity
                    Select Case kind
                        Case NameOf(Explosive) : item = New Explosive()
                        Case NameOf(Primer) : item = New Primer()
                        Case NameOf(Detonator) : item = New Detonator()
                        Case Else : Throw New InvalidDataException(String.Format("Unknown product '{0}'.", kind))
                    End Select
                    item.Read(reader.BaseStream)
                    table._items.Add(item)
                Next
                Return table
            End Function
        End Class

        ''' <summary>
        ''' Layout, which Read mirrors field by field: format version, product table, id, location,
        ''' optional plane, UseFixedPivots, pivot points, optional fixed pivots, holes, undrilled
        ''' holes, optional slot. Any change here must be made in Read too, in the same order.
        ''' </summary>
        Public Sub Write(ring As Ring, outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim writer As New BinaryWriter(outputStream)
            writer.Write(StreamVersion)
            Dim products As New ProductTable()
            ' Products are gathered from the ring and slot holes and from the undrilled holes, so
            ' that every hole written below, including the slot's holes, can name its products by
            ' index.
            products.Collect(ring.GetRingAndSlotHoles().Concat(ring.UnDrilledHoles))
            products.Write(writer)
            writer.Write(ring.Id)
            writer.Write(ring.Location)
            writer.Write(ring.plane IsNot Nothing)
            If ring.plane IsNot Nothing Then
                ' The plane is kept as one point on it plus its normal, and Read rebuilds a Plane3
                ' from exactly these two.
                WritePoint(writer, ring.plane.arbitraryPoint())
                WriteVector(writer, ring.plane.normal)
            End If
            writer.Write(ring.UseFixedPivots)
            WritePoints(writer, ring.PivotPoints)
            ' A missing FixedPivots list is written as a false flag and a count of 0. Read then
            ' restores Nothing rather than an empty list, so the two cases stay distinct.
            Dim fixedPivots = If(ring.FixedPivots, New List(Of Pivot))
            writer.Write(ring.FixedPivots IsNot Nothing)
            writer.Write(fixedPivots.Count)
            For Each p In fixedPivots
                writer.Write(p.LocalPoint.X) : writer.Write(p.LocalPoint.Y) : writer.Write(p.MaximumHoleCount)
            Next
            WriteHoles(writer, ring.Holes, products)
            WriteHoles(writer, ring.UnDrilledHoles, products)
            writer.Write(ring.Slot IsNot Nothing)
            If ring.Slot IsNot Nothing Then WriteSlot(writer, ring.Slot, products)
            ' The writer is flushed but not disposed, which leaves outputStream open for the
            ' caller.
            writer.Flush()
        End Sub

        ''' <summary>
        ''' Accepts format versions 1 up to StreamVersion and passes the version down, so version-1
        ''' holes are read without the drilling and loading blocks.
        ''' </summary>
        Public Function Read(inputStream As Stream) As Ring
            Dim reader As New BinaryReader(inputStream)
            Dim version = reader.ReadInt32()
            If version < 1 OrElse version > StreamVersion Then Throw New InvalidDataException(String.Format("Ring version {0} cannot be read.", version))
            Dim products = ProductTable.Read(reader)
            ' Evaluation runs from the constructor argument to the initializer, which matches the
            ' written order of id first, then location.
            Dim ring As New Ring(reader.ReadString()) With {.Location = reader.ReadDouble()}
            If reader.ReadBoolean() Then
                Dim p = ReadPoint(reader)
                ring.plane = New Plane3(p, ReadVector(reader))
            End If
            ring.UseFixedPivots = reader.ReadBoolean()
            ring.PivotPoints.AddRange(ReadPoints(reader))
            Dim hasFixed = reader.ReadBoolean()
            Dim fixedPivots As New List(Of Pivot)
            ' Each fixed pivot is stored as local X, local Y, then its maximum hole count.
            For i = 1 To reader.ReadInt32()
                Dim x = reader.ReadDouble(), y = reader.ReadDouble()
                fixedPivots.Add(New Pivot(New Point2(x, y), reader.ReadInt32()))
            Next
            ' The count is always consumed. The flag alone decides whether the ring gets the list
            ' or Nothing.
            ring.FixedPivots = If(hasFixed, fixedPivots, Nothing)
            ring.Holes.AddRange(ReadHoles(reader, products, version))
            ring.UnDrilledHoles.AddRange(ReadHoles(reader, products, version))
            ' The slot shares the ring's product table, since Write collected the slot holes'
            ' products into it.
            If reader.ReadBoolean() Then ring.Slot = ReadSlot(reader, products, version)
            Return ring
        End Function

        Private Sub WritePoint(writer As BinaryWriter, p As Point3)
            writer.Write(p.X) : writer.Write(p.Y) : writer.Write(p.Z)
        End Sub

        ''' <summary>
        ''' Reads X, Y, Z in the same order WritePoint writes them.
        ''' </summary>
        Private Function ReadPoint(reader As BinaryReader) As Point3
            Dim x = reader.ReadDouble(), y = reader.ReadDouble()
            Return New Point3(x, y, reader.ReadDouble())
        End Function

        Private Sub WriteVector(writer As BinaryWriter, v As Vector3)
            writer.Write(v.X) : writer.Write(v.Y) : writer.Write(v.Z)
        End Sub

        Private Function ReadVector(reader As BinaryReader) As Vector3
            Dim x = reader.ReadDouble(), y = reader.ReadDouble()
            Return New Vector3(x, y, reader.ReadDouble())
        End Function

        ''' <summary>
        ''' The sequence is materialised once, so the count written matches the points that follow
        ''' it.
        ''' </summary>
        Private Sub WritePoints(writer As BinaryWriter, points As IEnumerable(Of Point3))
            Dim list = points.ToList()
            writer.Write(list.Count)
            For Each p In list
                WritePoint(writer, p)
            Next
        End Sub

        Private Function ReadPoints(reader As BinaryReader) As List(Of Point3)
            Dim list As New List(Of Point3)
            For i = 1 To reader.ReadInt32()
                list.Add(ReadPoint(reader))
            Next
            Return list
        End Function

        ''' <summary>
        ''' Layout: polyline points, radius, comments, id, then the created and surveyed dates. A
        ''' Nothing comment or id is written as an empty string and reads back as empty, not
        ''' Nothing.
        ''' </summary>
        Private Sub WriteLine(writer As BinaryWriter, line As HoleLine)
            WritePoints(writer, line.Polyline.Points)
            writer.Write(line.Radius)
            writer.Write(If(line.Comments, String.Empty))
            writer.Write(If(line.Id, String.Empty))
            ' Each date is a presence flag followed by its ToBinary value, created date first;
            ' ReadLine reads the two in that order.
            For Each d In {line.Details.DateCreated, line.Details.DateSurveyed}
                writer.Write(d.HasValue)
                If d.HasValue Then writer.Write(d.Value.ToBinary())
            Next
        End Sub

        Private Function ReadLine(reader As BinaryReader) As HoleLine
            ' Arguments evaluate left to right, so points, radius and comments are taken in the
            ' order WriteLine wrote them, and the id after them.
            Dim line As New HoleLine(New Polyline(ReadPoints(reader)), reader.ReadDouble(), reader.ReadString()) With {.Id = reader.ReadString()}
            ' The cast to Date? keeps the If result nullable. With a bare Nothing the result would
            ' be typed Date and a missing date would come back as Date.MinValue.
            line.Details.DateCreated = If(reader.ReadBoolean(), Date.FromBinary(reader.ReadInt64()), CType(Nothing, Date?))
            line.Details.DateSurveyed = If(reader.ReadBoolean(), Date.FromBinary(reader.ReadInt64()), CType(Nothing, Date?))
            Return line
        End Function

        Private Sub WriteHoles(writer As BinaryWriter, holes As IEnumerable(Of Hole), products As ProductTable)
            Dim list = holes.ToList()
            writer.Write(list.Count)
            For Each h In list
                WriteHole(writer, h, products)
            Next
        End Sub

        Private Function ReadHoles(reader As BinaryReader, products As ProductTable, version As Integer) As List(Of Hole)
            Dim list As New List(Of Hole)
            For i = 1 To reader.ReadInt32()
                list.Add(ReadHole(reader, products, version))
            Next
            Return list
        End Function

        ''' <summary>
        ''' Friend so that SlotSerialization and the slot code can reuse the hole layout with a
        ''' shared product table.
        ''' </summary>
        Friend Sub WriteHole(writer As BinaryWriter, h As Hole, products As ProductTable)
            writer.Write(h.Id)
            WriteLine(writer, h.Planned)
            writer.Write(h.Surveyed IsNot Nothing)
            If h.Surveyed IsNot Nothing Then WriteLine(writer, h.Surveyed)
            writer.Write(h.Breakthrough)
            writer.Write(h.Locked)
            writer.Write(h.IsSlotHole)
            writer.Write(h.Load)
            writer.Write(h.PivotPoint IsNot Nothing)
            If h.PivotPoint IsNot Nothing Then WritePoint(writer, h.PivotPoint)
            ' Per charge: polyline points, radius, explosive index, BlastId, Sequence,
            ' RelativeSequence, label, ChargeTypeID, then its priming points.
            writer.Write(h.Charges.Count)
            For Each c In h.Charges
                WritePoints(writer, c.chargePolyline.Points)
                writer.Write(c.Radius)
                writer.Write(products.IndexOf(c.Explosive))
                writer.Write(c.BlastId) : writer.Write(c.Sequence) : writer.Write(c.RelativeSequence)
                writer.Write(If(c.Label, String.Empty))
                writer.Write(c.ChargeTypeID)
                writer.Write(c.primingPoints.Count)
                For Each p In c.primingPoints
                    writer.Write(p.relativePosition)
                    writer.Write(p.NumberOfPrimers) : writer.Write(p.NumberOfDetonators)
                    writer.Write(p.Delay) : writer.Write(p.PrimeTime)
                    ' The primer index comes first, then the detonator index; ReadHole casts them
                    ' in that order.
                    writer.Write(products.IndexOf(p.Primer)) : writer.Write(products.IndexOf(p.Detonator))
                Next
            Next
            ' The flags go through the writer while the parameter blocks write straight to
            ' BaseStream, so each flag is flushed first to keep the bytes in order.
            writer.Write(h.DrillingParameters IsNot Nothing)
            writer.Flush()
            If h.DrillingParameters IsNot Nothing Then h.DrillingParameters.writeToStream(writer.BaseStream, calmeZo.Aegis.Base.Version.MostRecent)
            writer.Write(h.LoadingParameters IsNot Nothing)
            writer.Flush()
            If h.LoadingParameters IsNot Nothing Then h.LoadingParameters.writeToStream(writer.BaseStream, calmeZo.Aegis.Base.Version.MostRecent)
        End Sub

        Friend Function ReadHole(reader As BinaryReader, products As ProductTable, version As Integer) As Hole
            Dim h As New Hole() With {.Id = reader.ReadString(), .Planned = ReadLine(reader)}
            If reader.ReadBoolean() Then h.Surveyed = ReadLine(reader)
            h.Breakthrough = reader.ReadBoolean()
            h.Locked = reader.ReadBoolean()
            h.IsSlotHole = reader.ReadBoolean()
            h.Load = reader.ReadBoolean()
            If reader.ReadBoolean() Then h.PivotPoint = ReadPoint(reader)
            For i = 1 To reader.ReadInt32()
                ' The charge is built with no explosive; the one taken from the table is set on
                ' the next line.
                Dim c As New Charge(New Polyline(ReadPoints(reader)), Nothing, reader.ReadDouble())
                ' An index of -1 yields Nothing. An index that points at another kind of product
                ' makes DirectCast raise InvalidCastException.
                c.Explosive = DirectCast(products.Item(reader.ReadInt32()), Explosive)
                c.BlastId = reader.ReadInt32() : c.Sequence = reader.ReadInt32() : c.RelativeSequence = reader.ReadInt32()
                c.Label = reader.ReadString()
                c.ChargeTypeID = reader.ReadInt32()
                For j = 1 To reader.ReadInt32()
                    ' The initializer assigns in the order written, matching the write order:
                    ' position, primer count, detonator count, delay, prime time.
                    Dim p As New PrimingPoint() With {.relativePosition = reader.ReadDouble(), .NumberOfPrimers = reader.ReadInt32(), .NumberOfDetonators = reader.ReadInt32(),
                                                      .Delay = reader.ReadDouble(), .PrimeTime = reader.ReadDouble()}
                    p.Primer = DirectCast(products.Item(reader.ReadInt32()), Primer)
                    p.Detonator = DirectCast(products.Item(reader.ReadInt32()), Detonator)
                    c.primingPoints.Add(p)
                Next
                h.Charges.Add(c)
            Next
            ' Version-1 streams end the hole here, and its drilling and loading parameters stay at
            ' whatever Hole starts with.
            If version >= 2 Then
                If reader.ReadBoolean() Then h.DrillingParameters = New RingGeneration.DrillingParameters(reader.BaseStream)
                If reader.ReadBoolean() Then h.LoadingParameters = New RingGeneration.LoadingParameters(reader.BaseStream)
            End If
            Return h
        End Function

        ''' <summary>
        ''' Layout: id, index, error text, optional coordinate frame, optional boundary, holes, two
        ''' hole-keyed mappings, pivot points, then decks.
        ''' </summary>
        Private Sub WriteSlot(writer As BinaryWriter, s As Slot, products As ProductTable)
            writer.Write(s.Id)
            writer.Write(s.Index)
            writer.Write(If(s.ErrorData, String.Empty))
            writer.Write(s.Coordinates IsNot Nothing)
            If s.Coordinates IsNot Nothing Then
                WritePoint(writer, s.Coordinates.origin)
                WriteVector(writer, s.Coordinates.uVector)
                WriteVector(writer, s.Coordinates.vVector)
            End If
            writer.Write(s.Boundary IsNot Nothing)
            If s.Boundary IsNot Nothing Then
                ' Boundary points are PointF, so X and Y go out as 4-byte singles and ReadSlot
                ' reads them back with ReadSingle.
                writer.Write(s.Boundary.Points.Count)
                For Each p In s.Boundary.Points
                    writer.Write(p.X) : writer.Write(p.Y)
                Next
            End If
            WriteHoles(writer, s.Holes, products)
            ' Both mappings are keyed by hole and stored as the hole's index in s.Holes plus its
            ' value, SequenceMapping first. Every key must be one of the slot's own holes, or its
            ' index is -1 and cannot be read back.
            For Each mapping In {s.SequenceMapping, s.SlotPatternHoleIndexMapping}
                writer.Write(mapping.Count)
                For Each kv In mapping
                    writer.Write(s.Holes.IndexOf(kv.Key)) : writer.Write(kv.Value)
                Next
            Next
            WritePoints(writer, s.PivotPoints)
            writer.Write(s.Decks.Count)
            For Each d In s.Decks
                writer.Write(d.CollarParameter) : writer.Write(d.ToeParameter)
                writer.Write(d.Charges.Count)
                For Each c In d.Charges
                    ' A deck's charge is stored as its hole's index and c.Index. ReadSlot uses
                    ' that number as the position in the hole's Charges list, so the two must
                    ' agree.
                    writer.Write(s.Holes.IndexOf(c.Hole)) : writer.Write(c.Index)
                Next
            Next
        End Sub

        ''' <summary>
        ''' Friend so that SlotSerialization can read a slot on its own.
        ''' </summary>
        Friend Function ReadSlot(reader As BinaryReader, products As ProductTable, version As Integer) As Slot
            Dim s As New Slot() With {.Id = reader.ReadString(), .Index = reader.ReadInt32(), .ErrorData = reader.ReadString()}
            If reader.ReadBoolean() Then
                Dim o = ReadPoint(reader), u = ReadVector(reader)
                s.Coordinates = New CoordinatePlane3(o, u, ReadVector(reader))
            End If
            If reader.ReadBoolean() Then
                Dim points As New List(Of PointF)
                For i = 1 To reader.ReadInt32()
                    Dim x = reader.ReadSingle()
                    points.Add(New PointF(x, reader.ReadSingle()))
                Next
                s.Boundary = New PathF(points)
            End If
            ' The holes are read before the mappings and decks because both refer to holes by
            ' their index in this list.
            s.Holes.AddRange(ReadHoles(reader, products, version))
            For Each mapping In {s.SequenceMapping, s.SlotPatternHoleIndexMapping}
                For i = 1 To reader.ReadInt32()
                    Dim index = reader.ReadInt32()
                    mapping(s.Holes(index)) = reader.ReadInt32()
                Next
            Next
            s.PivotPoints.AddRange(ReadPoints(reader))
            For i = 1 To reader.ReadInt32()
                Dim collar = reader.ReadDouble()
                Dim deck As New SlotDeck(collar, reader.ReadDouble(), s)
                For j = 1 To reader.ReadInt32()
                    Dim holeIndex = reader.ReadInt32()
                    ' The deck gets the very Charge objects held by the slot's holes, so deck and
                    ' hole share them.
                    deck.Charges.Add(s.Holes(holeIndex).Charges(reader.ReadInt32()))
                Next
                s.Decks.Add(deck)
            Next
            Return s
        End Function

    End Module

    ''' <summary>
    ''' A ring's slot stored on its own, as ring-set files of format 21 and before hold it after their ring:
    ''' the ring format's version, the table of the products its holes use, then the slot as a ring holds it.
    ''' The slot comes without its ring.
    ''' </summary>
    Public NotInheritable Class SlotSerialization

        ''' <summary>
        ''' Private so the class cannot be created; it exposes only its shared Read.
        ''' </summary>
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Reads the version, then the product table, then the slot itself, with no ring fields in
        ''' between. Versions outside 1 to StreamVersion raise InvalidDataException.
        ''' </summary>
        Public Shared Function Read(inputStream As Stream) As Slot
            Dim reader As New BinaryReader(inputStream)
            Dim version = reader.ReadInt32()
            If version < 1 OrElse version > RingSerialization.StreamVersion Then Throw New InvalidDataException(String.Format("Slot version {0} cannot be read.", version))
            Return RingSerialization.ReadSlot(reader, RingSerialization.ProductTable.Read(reader), version)
        End Function

    End Class

End Namespace
