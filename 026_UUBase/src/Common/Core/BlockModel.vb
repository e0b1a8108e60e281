Imports System.ComponentModel
Imports System.IO
Imports UUBase.Common.Math.Geometry

Namespace Common.Core

    ''' <summary>
    ''' A block model: a grid of NX × NY × NZ blocks of DefaultSize from Origin, each holding a
    ''' value per field (ValueDescriptions), or split into sub-blocks of their own centre and size.
    ''' A cell of Entries holds Nothing (no block), a Double() (the whole block), or a
    ''' List(Of BlockModelEntry) (its sub-blocks). A rotated model records its rotation as read.
    ''' </summary>
    <Serializable>
    Public Class BlockModel

        ''' <summary>
        ''' Format number written first by Write. Read rejects any stream whose number is below 1 or
        ''' above this one, so a record from a newer writer fails with an error instead of being
        ''' misread.
        ''' </summary>
        Private Const StreamVersion As Integer = 1

        ''' <summary>A block or sub-block: its centre, size and field values.</summary>
        <Serializable>
        Public Class BlockModelEntry
            Public Sub New(center As Point3, size As Vector3, values As Double())
                Me.Center = center
                Me.Size = size
                Me.Values = values
            End Sub

            Public Property Center As Point3
            Public Property Size As Vector3
            Public Property Values As Double()

            ''' <summary>
            ''' Taking the absolute value keeps the volume positive when a size component is
            ''' negative: a size of (2, −3, 1) gives 6. GetScalarField weights sub-block values by
            ''' this.
            ''' </summary>
            Public ReadOnly Property Volume As Double
                Get
                    Return System.Math.Abs(Size.X * Size.Y * Size.Z)
                End Get
            End Property
        End Class

        ''' <summary>The outline (in the plane's 2-D coordinates) of a block cut by a plane, and its value.</summary>
        Public Class SlicedEntity
            Public Sub New(points As PointF(), value As Double)
                Me.Points = points
                Me.Value = value
            End Sub

            Public ReadOnly Property Points As PointF()
            Public ReadOnly Property Value As Double
        End Class

        ''' <summary>
        ''' Null descriptions and id become empty values. Every cell of the new grid starts as
        ''' Nothing, meaning no block. MODEL_ORIGIN_IN_WORLD is left unset here, and Write then
        ''' stores Origin in its place.
        ''' </summary>
        Public Sub New(origin As Point3, defaultSize As Vector3, nx As Integer, ny As Integer, nz As Integer, valueDescriptions As String(), id As String)
            Me.Origin = origin
            Me.DefaultSize = defaultSize
            Me.NX = nx
            Me.NY = ny
            Me.NZ = nz
            Me.ValueDescriptions = If(valueDescriptions, New String() {})
            Me.Id = If(id, String.Empty)
            Entries = New Object(nx - 1, ny - 1, nz - 1) {}
        End Sub

        ''' <summary>
        ''' Stores the three rotation angles and axes exactly as given. isRotated becomes true as
        ''' soon as any angle is non-zero, whatever the axes are.
        ''' </summary>
        Public Sub New(origin As Point3, defaultSize As Vector3, nx As Integer, ny As Integer, nz As Integer, valueDescriptions As String(), id As String,
                       rotationAxis1 As Integer, rotationAxis2 As Integer, rotationAxis3 As Integer,
                       angle1 As Double, angle2 As Double, angle3 As Double, rotationOriginX As Double, rotationOriginY As Double, rotationOriginZ As Double)
            Me.New(origin, defaultSize, nx, ny, nz, valueDescriptions, id)
            ROTAXIS1 = rotationAxis1 : ROTAXIS2 = rotationAxis2 : ROTAXIS3 = rotationAxis3
            Me.ANGLE1 = angle1 : Me.ANGLE2 = angle2 : Me.ANGLE3 = angle3
            MODEL_ORIGIN_IN_WORLD = New Point3(rotationOriginX, rotationOriginY, rotationOriginZ)
        End Sub

        ''' <summary>
        ''' All state comes from Read, so the stream must be positioned at the start of a record
        ''' laid out by Write.
        ''' </summary>
        Public Sub New(inputStream As Stream)
            Read(inputStream)
        End Sub

        Public Property Id As String = String.Empty
        Public Property Origin As Point3
        Public Property DefaultSize As Vector3
        Public Property NX As Integer
        Public Property NY As Integer
        Public Property NZ As Integer
        Public Property ValueDescriptions As String()
        ''' <summary>
        ''' Indexed (i, j, k). Each cell holds Nothing, a Double() or a List(Of BlockModelEntry),
        ''' and every method here tells these apart with TryCast.
        ''' </summary>
        Public Property Entries As Object(,,)

        Public Property ANGLE1 As Double
        Public Property ANGLE2 As Double
        Public Property ANGLE3 As Double
        Public Property ROTAXIS1 As Integer
        Public Property ROTAXIS2 As Integer
        Public Property ROTAXIS3 As Integer
        ''' <summary>The point the rotation turns about, in world coordinates.</summary>
        Public Property MODEL_ORIGIN_IN_WORLD As Point3

        ''' <summary>The view object the program shows the model with, Nothing when it has none.</summary>
        <NonSerialized> Private _blockModelEntity As Object
        ''' <summary>
        ''' The backing field is NonSerialized and Write does not store it either, so a model that
        ''' is read back or deserialized has no view object.
        ''' </summary>
        Public Property BlockModelEntity As Object
            Get
                Return _blockModelEntity
            End Get
            Set(value As Object)
                _blockModelEntity = value
            End Set
        End Property

        ''' <summary>
        ''' The angles are compared exactly with zero, and the axes play no part.
        ''' </summary>
        Public ReadOnly Property isRotated As Boolean
            Get
                Return ANGLE1 <> 0 OrElse ANGLE2 <> 0 OrElse ANGLE3 <> 0
            End Get
        End Property

        ''' <summary>The number of sub-blocks the model holds.</summary>
        Public ReadOnly Property ChildEntryCount As Integer
            Get
                ' For Each over the 3-D array visits every cell. Whole blocks and empty cells add
                ' nothing to the count.
                Dim count = 0
                For Each item In Entries
                    Dim children = TryCast(item, List(Of BlockModelEntry))
                    If children IsNot Nothing Then count += children.Count
                Next
                Return count
            End Get
        End Property

        ''' <summary>
        ''' Decodes a flat index with k varying fastest. For NX=2, NY=3, NZ=4, ijk 17 gives ix =
        ''' 17\12 = 1, iy = (17\4) Mod 3 = 1 and iz = 17 Mod 4 = 1, and 12+4+1 = 17. For ijk ≥ 0 the
        ''' Mod operations already keep iy and iz in range, so only ix and the sign need checking.
        ''' Write, Read and Slice all walk cells in this same order.
        ''' </summary>
        Private Function Cell(ijk As Integer) As Tuple(Of Integer, Integer, Integer)
            Dim ix = ijk \ (NY * NZ), iy = (ijk \ NZ) Mod NY, iz = ijk Mod NZ
            If ijk < 0 OrElse ix >= NX Then Throw New ArgumentOutOfRangeException(NameOf(ijk))
            Return Tuple.Create(ix, iy, iz)
        End Function

        ''' <summary>Sets the values of the whole block of the index (NY·NZ·i + NZ·j + k).</summary>
        Public Sub Insert(ijk As Integer, values As Double())
            ' Overwrites whatever the cell held, including any list of sub-blocks, which is
            ' dropped.
            Dim c = Cell(ijk)
            Entries(c.Item1, c.Item2, c.Item3) = values
        End Sub

        ''' <summary>Adds a sub-block to the block of the index (a whole block there is replaced).</summary>
        Public Sub Insert(ijk As Integer, entry As BlockModelEntry)
            ' TryCast yields Nothing for a Double() cell as well as for an empty one, so a whole
            ' block's values are discarded and a new list is started. Read relies on repeated
            ' calls here to rebuild a cell's sub-blocks one at a time.
            Dim c = Cell(ijk)
            Dim children = TryCast(Entries(c.Item1, c.Item2, c.Item3), List(Of BlockModelEntry))
            If children Is Nothing Then
                children = New List(Of BlockModelEntry)
                Entries(c.Item1, c.Item2, c.Item3) = children
            End If
            children.Add(entry)
        End Sub

        ''' <summary>The blocks of a cell as entries (a whole block with its grid centre and default size).</summary>
        Private Iterator Function BlocksOf(ix As Integer, iy As Integer, iz As Integer) As IEnumerable(Of BlockModelEntry)
            ' A whole block becomes a new entry whose centre is Origin plus half a block plus the
            ' cell offset. With Origin (0,0,0) and DefaultSize (10,10,5), cell (1,2,0) is centred
            ' at (15,25,2.5). Sub-blocks are yielded as the stored objects, and an empty cell
            ' yields nothing.
            Dim item = Entries(ix, iy, iz)
            Dim values = TryCast(item, Double())
            If values IsNot Nothing Then
                Yield New BlockModelEntry(Origin + 0.5 * DefaultSize + New Vector3(DefaultSize.X * ix, DefaultSize.Y * iy, DefaultSize.Z * iz), DefaultSize, values)
            Else
                Dim children = TryCast(item, List(Of BlockModelEntry))
                If children IsNot Nothing Then
                    For Each child In children
                        Yield child
                    Next
                End If
            End If
        End Function

        ''' <summary>
        ''' The field's value per block, i fastest then j then k (NX·NY·NZ values): the block's value,
        ''' the volume-weighted mean of its sub-blocks', NaN where there is no block.
        ''' </summary>
        Public Function GetScalarField(field As Integer) As Single()
            ' The output is ordered i fastest (i + j·NX + k·NX·NY), which is the opposite of the
            ' k-fastest index that Insert takes.
            Dim data(NX * NY * NZ - 1) As Single
            For k = 0 To NZ - 1
                For j = 0 To NY - 1
                    For i = 0 To NX - 1
                        ' Entries with no values, or with too few values to reach the field, are
                        ' left out, so they neither add volume nor count as blocks.
                        Dim blocks = BlocksOf(i, j, k).Where(Function(b) b.Values IsNot Nothing AndAlso field < b.Values.Length).ToList()
                        Dim volume = blocks.Sum(Function(b) b.Volume)
                        ' Two sub-blocks of volume 2 with value 10 and of volume 6 with value 30
                        ' give (20 + 180) / 8 = 25. A whole block yields its own value. NaN stands
                        ' for an empty cell or a total volume of zero or less, which also avoids
                        ' dividing by zero.
                        data(i + j * NX + k * NX * NY) = If(blocks.Count = 0 OrElse volume <= 0, Single.NaN,
                                                           CSng(blocks.Sum(Function(b) b.Values(field) * b.Volume) / volume))
                    Next
                Next
            Next
            Return data
        End Function

        ''' <summary>
        ''' The blocks the plane cuts, grouped by the legend entry their field value falls in: each
        ''' block's cut outline in the plane's 2-D coordinates.
        ''' </summary>
        Public Function Slice(plane As CoordinatePlane3, legend As Legend, field As Integer) As List(Of Tuple(Of Legend.LegendEntry, List(Of SlicedEntity)))
            ' Builds one group per legend entry, in legend order. Groups that receive no block
            ' stay in the result, empty.
            Dim result = legend.Entries.Select(Function(e) Tuple.Create(e, New List(Of SlicedEntity))).ToList()
            For Each block In Enumerable.Range(0, NX * NY * NZ).SelectMany(Function(n) BlocksOf(n \ (NY * NZ), (n \ NZ) Mod NY, n Mod NZ))
                If block.Values Is Nothing OrElse field >= block.Values.Length Then Continue For
                Dim value = block.Values(field)
                ' When legend entries overlap, the first one whose Contains accepts the value
                ' takes the block. A value that no entry accepts drops the block.
                Dim group = result.FirstOrDefault(Function(g) g.Item1.Contains(value))
                If group Is Nothing Then Continue For
                ' Blocks the plane misses come back as Nothing and are not added.
                Dim outline = CutOutline(block, plane)
                If outline IsNot Nothing Then group.Item2.Add(New SlicedEntity(outline, value))
            Next
            Return result
        End Function

        ''' <summary>The polygon where the plane cuts the block, in the plane's 2-D coordinates; Nothing when it misses.</summary>
        Friend Shared Function CutOutline(block As BlockModelEntry, plane As CoordinatePlane3) As PointF()
            ' The loops place a corner at index 4·(sx=1) + 2·(sy=1) + (sz=1). Two corners
            ' therefore share an edge exactly when their indices differ in one bit.
            Dim h = 0.5 * block.Size
            Dim corners As New List(Of Point3)
            For Each sx In {-1, 1}
                For Each sy In {-1, 1}
                    For Each sz In {-1, 1}
                        corners.Add(New Point3(block.Center.X + sx * h.X, block.Center.Y + sy * h.Y, block.Center.Z + sz * h.Z))
                    Next
                Next
            Next
            Dim cuts As New List(Of Point3)
            For a = 0 To 7
                For b = a + 1 To 7
                    ' Keeps only the 12 box edges. For example, 0 and 4 differ only in x, while 3
                    ' and 5 (3 Xor 5 = 6, two bits) form a face diagonal and are skipped.
                    If Bits(a Xor b) <> 1 Then Continue For
                    Dim da = plane.signedDistanceTo(corners(a)), db = plane.signedDistanceTo(corners(b))
                    ' Skips edges lying entirely on one side. da = db covers an edge lying in the
                    ' plane and prevents division by zero in t. An edge with exactly one end on
                    ' the plane passes, and that end is added with t = 0.
                    If (da < 0 AndAlso db < 0) OrElse (da > 0 AndAlso db > 0) OrElse da = db Then Continue For
                    ' The signed distance changes linearly along the edge, so t is where it
                    ' reaches zero. With da = 2 and db = −6, t = 0.25, a quarter of the way from a
                    ' to b.
                    Dim t = da / (da - db)
                    cuts.Add(corners(a) + t * (corners(b) - corners(a)))
                Next
            Next
            ' With fewer than three crossing points there is no area, for example when the plane
            ' only touches an edge or misses the box.
            If cuts.Count < 3 Then Return Nothing
            Dim flat = cuts.Select(Function(p) plane.World3d_To_Local2d(p)).ToList()
            Dim cx = flat.Average(Function(p) p.X), cy = flat.Average(Function(p) p.Y)
            ' A plane cuts a box in a convex polygon, so sorting by angle about the mean point
            ' puts the vertices in order around the outline. Distinct removes corners that were
            ' added once per edge.
            Return flat.Distinct().OrderBy(Function(p) System.Math.Atan2(p.Y - cy, p.X - cx)).ToArray()
        End Function

        ''' <summary>
        ''' Counts the set bits. The inputs here are 0 to 7, so v is never negative; for example 6
        ''' gives 2.
        ''' </summary>
        Private Shared Function Bits(v As Integer) As Integer
            Dim n = 0
            While v > 0
                n += v And 1
                v >>= 1
            End While
            Return n
        End Function

        ''' <summary>
        ''' Layout: Int32 version, Id string, twelve doubles (origin, size, three angles, rotation
        ''' origin), six Int32 values (NX, NY, NZ, three axes), a counted list of descriptions, then
        ''' one tagged record per cell in Cell's order. The writer is flushed but not closed, so the
        ''' stream stays open for the records that follow.
        ''' </summary>
        Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim writer As New BinaryWriter(outputStream)
            writer.Write(StreamVersion)
            writer.Write(If(Id, String.Empty))
            For Each v In {Origin.X, Origin.Y, Origin.Z, DefaultSize.X, DefaultSize.Y, DefaultSize.Z, ANGLE1, ANGLE2, ANGLE3}
                writer.Write(v)
            Next
            ' Falls back to Origin when no rotation origin was ever set, so Read always finds
            ' three doubles at this point.
            Dim r = If(MODEL_ORIGIN_IN_WORLD, Origin)
            writer.Write(r.X) : writer.Write(r.Y) : writer.Write(r.Z)
            For Each v In {NX, NY, NZ, ROTAXIS1, ROTAXIS2, ROTAXIS3}
                writer.Write(v)
            Next
            writer.Write(ValueDescriptions.Length)
            For Each d In ValueDescriptions
                writer.Write(If(d, String.Empty))
            Next
            For n = 0 To NX * NY * NZ - 1
                Dim item = Entries(n \ (NY * NZ), (n \ NZ) Mod NY, n Mod NZ)
                Dim values = TryCast(item, Double()), children = TryCast(item, List(Of BlockModelEntry))
                ' Tag 1 marks whole-block values, 2 a list of sub-blocks, and 0 anything else,
                ' including an empty cell.
                writer.Write(CByte(If(values IsNot Nothing, 1, If(children IsNot Nothing, 2, 0))))
                If values IsNot Nothing Then WriteValues(writer, values)
                If children IsNot Nothing Then
                    writer.Write(children.Count)
                    For Each c In children
                        ' Centre then size, matching the six doubles that Read collects into p
                        ' before each sub-block's values.
                        For Each v In {c.Center.X, c.Center.Y, c.Center.Z, c.Size.X, c.Size.Y, c.Size.Z}
                            writer.Write(v)
                        Next
                        WriteValues(writer, c.Values)
                    Next
                End If
            Next
            writer.Flush()
        End Sub

        ''' <summary>
        ''' Length-prefixed: an Int32 count followed by that many doubles, exactly the layout
        ''' ReadValues takes back.
        ''' </summary>
        Private Shared Sub WriteValues(writer As BinaryWriter, values As Double())
            writer.Write(values.Length)
            For Each v In values
                writer.Write(v)
            Next
        End Sub

        Private Shared Function ReadValues(reader As BinaryReader) As Double()
            ' A count of zero gives an empty array, because the upper bound becomes −1.
            Dim values(reader.ReadInt32() - 1) As Double
            For i = 0 To values.Length - 1
                values(i) = reader.ReadDouble()
            Next
            Return values
        End Function

        Private Sub Read(inputStream As Stream)
            Dim reader As New BinaryReader(inputStream)
            Dim version = reader.ReadInt32()
            If version < 1 OrElse version > StreamVersion Then Throw New InvalidDataException(String.Format("Block model version {0} cannot be read.", version))
            Id = reader.ReadString()
            ' The twelve doubles come in Write's order: origin, default size, angles, rotation
            ' origin.
            Dim d(11) As Double
            For i = 0 To 11
                d(i) = reader.ReadDouble()
            Next
            Origin = New Point3(d(0), d(1), d(2))
            DefaultSize = New Vector3(d(3), d(4), d(5))
            ANGLE1 = d(6) : ANGLE2 = d(7) : ANGLE3 = d(8)
            MODEL_ORIGIN_IN_WORLD = New Point3(d(9), d(10), d(11))
            NX = reader.ReadInt32() : NY = reader.ReadInt32() : NZ = reader.ReadInt32()
            ROTAXIS1 = reader.ReadInt32() : ROTAXIS2 = reader.ReadInt32() : ROTAXIS3 = reader.ReadInt32()
            Dim names(reader.ReadInt32() - 1) As String
            For i = 0 To names.Length - 1
                names(i) = reader.ReadString()
            Next
            ValueDescriptions = names
            ' The grid is rebuilt from the counts just read, before any cell is read, so Insert's
            ' index decoding uses the new NX, NY and NZ.
            Entries = New Object(NX - 1, NY - 1, NZ - 1) {}
            For n = 0 To NX * NY * NZ - 1
                ' Reads must mirror Write's order exactly. Tag 0, or any other unknown tag, leaves
                ' the cell Nothing and reads nothing further for it.
                Select Case reader.ReadByte()
                    Case 1
                        Insert(n, ReadValues(reader))
                    Case 2
                        ' Each pass appends one sub-block through Insert, which creates the cell's
                        ' list on the first pass.
                        For c = 1 To reader.ReadInt32()
                            Dim p(5) As Double
                            For i = 0 To 5
                                p(i) = reader.ReadDouble()
                            Next
                            Insert(n, New BlockModelEntry(New Point3(p(0), p(1), p(2)), New Vector3(p(3), p(4), p(5)), ReadValues(reader)))
                        Next
                End Select
            Next
        End Sub

    End Class

    ''' <summary>How a block model is drawn: the field shown, the opacities of its outlines and fills,
    ''' how far the outlines are drawn inside the blocks, and whether values are written.</summary>
    <Serializable>
    Public Class BlockModelDisplayParameters
        Implements INotifyPropertyChanged

        Private Const StreamVersion As Integer = 1

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private _blockModelField As Integer
        ''' <summary>
        ''' These defaults apply only to the parameterless constructor. The stream constructor
        ''' overwrites all six stored values.
        ''' </summary>
        Private _fillOpacity As Double = 0.5
        Private _lineOpacity As Double = 1.0
        Private _inset As Double
        Private _insetIsAbsolute As Boolean
        Private _showValues As Boolean
        Private _valueDescriptions As List(Of String)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Fields are set directly, so no PropertyChanged is raised and no clamping is applied.
        ''' Value descriptions are not part of the stream and stay Nothing.
        ''' </summary>
        Public Sub New(inputStream As Stream)
            Dim reader As New BinaryReader(inputStream)
            Dim version = reader.ReadInt32()
            If version < 1 OrElse version > StreamVersion Then Throw New InvalidDataException(String.Format("Block model display version {0} cannot be read.", version))
            _blockModelField = reader.ReadInt32()
            _fillOpacity = reader.ReadDouble()
            _lineOpacity = reader.ReadDouble()
            _inset = reader.ReadDouble()
            _insetIsAbsolute = reader.ReadBoolean()
            _showValues = reader.ReadBoolean()
        End Sub

        ''' <summary>
        ''' Object.Equals compares the boxed values, so setting a property to its current value
        ''' raises no event.
        ''' </summary>
        Private Sub SetValue(Of T)(ByRef field As T, value As T, name As String)
            If Object.Equals(field, value) Then Return
            field = value
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub

        ''' <summary>The index of the field (among the model's value descriptions) that is shown.</summary>
        Public Property BlockModelField As Integer
            Get
                Return _blockModelField
            End Get
            Set(value As Integer)
                SetValue(_blockModelField, value, NameOf(BlockModelField))
            End Set
        End Property

        ''' <summary>The opacity of the fills, 0 to 1.</summary>
        Public Property FillOpacity As Double
            Get
                Return _fillOpacity
            End Get
            Set(value As Double)
                ' Clamped before comparing. Setting 1.4 stores 1.0 and setting −0.2 stores 0.0,
                ' and if the clamped value equals the current one, nothing is raised.
                SetValue(_fillOpacity, System.Math.Max(0.0, System.Math.Min(1.0, value)), NameOf(FillOpacity))
            End Set
        End Property

        ''' <summary>The opacity of the outlines, 0 to 1.</summary>
        Public Property LineOpacity As Double
            Get
                Return _lineOpacity
            End Get
            Set(value As Double)
                SetValue(_lineOpacity, System.Math.Max(0.0, System.Math.Min(1.0, value)), NameOf(LineOpacity))
            End Set
        End Property

        Public Property Inset As Double
            Get
                Return _inset
            End Get
            Set(value As Double)
                ' Unlike the opacities, the inset is stored unclamped.
                SetValue(_inset, value, NameOf(Inset))
            End Set
        End Property

        ''' <summary>True: the inset is in model units; False: in screen units.</summary>
        Public Property InsetIsAbsolute As Boolean
            Get
                Return _insetIsAbsolute
            End Get
            Set(value As Boolean)
                SetValue(_insetIsAbsolute, value, NameOf(InsetIsAbsolute))
            End Set
        End Property

        Public Property ShowValues As Boolean
            Get
                Return _showValues
            End Get
            Set(value As Boolean)
                SetValue(_showValues, value, NameOf(ShowValues))
            End Set
        End Property

        ''' <summary>The names of the model's fields, for the list to choose the shown one from.</summary>
        Public Function getValueDescriptions() As IEnumerable(Of String)
            ' Returns Nothing until setValueDescriptions has been called.
            Return _valueDescriptions
        End Function

        Public Sub setValueDescriptions(descriptions As IEnumerable(Of String))
            ' ToList takes a copy, so later changes to the caller's sequence are not seen here.
            _valueDescriptions = If(descriptions Is Nothing, Nothing, descriptions.ToList())
        End Sub

        Public Function Clone() As BlockModelDisplayParameters
            ' MemberwiseClone is shallow, so the copy shares the original's descriptions list.
            ' Clearing the event's backing delegate stops the copy from notifying the original's
            ' listeners.
            Dim copy = DirectCast(MemberwiseClone(), BlockModelDisplayParameters)
            copy.PropertyChangedEvent = Nothing
            Return copy
        End Function

        ''' <summary>
        ''' Writes the same six values in the order the stream constructor reads them. The value
        ''' descriptions are not written.
        ''' </summary>
        Public Sub Write(outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim writer As New BinaryWriter(outputStream)
            writer.Write(StreamVersion)
            writer.Write(_blockModelField)
            writer.Write(_fillOpacity)
            writer.Write(_lineOpacity)
            writer.Write(_inset)
            writer.Write(_insetIsAbsolute)
            writer.Write(_showValues)
            writer.Flush()
        End Sub

    End Class

End Namespace
