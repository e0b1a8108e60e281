Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.IO
Imports System.IO.Compression
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry

Namespace Common.Core

    ''' <summary>
    ''' A hole of a slot pattern: its place in the pattern's plane (m, X across, Y up), the radii it
    ''' is drilled and then reamed to (the last is its final radius), whether it is loaded, and its
    ''' place in the firing sequence.
    ''' </summary>
    <Serializable>
    Public Class SlotPatternHole
        Implements INotifyPropertyChanged

        ''' <summary>
        ''' Raised by each setter through Changed; a change to Radii or Radius raises it for both
        ''' names, because Radius is read from the last element of Radii.
        ''' </summary>
        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Private _id As String = String.Empty
        Private _x, _y As Double
        ''' <summary>
        ''' Starts as one pass of radius 0, so Radius always has a last element to read, even on a
        ''' hole built with the parameterless constructor.
        ''' </summary>
        Private _radii As Double() = {0.0}
        Private _loaded As Boolean = True
        Private _sequence As Integer

        Public Sub New()
        End Sub

        Public Sub New(id As String, x As Double, y As Double, radius As Double, loaded As Boolean, sequence As Integer)
            _id = id
            _x = x
            _y = y
            _radii = {radius}
            _loaded = loaded
            _sequence = sequence
        End Sub

        ''' <summary>A hole not numbered yet (no ID, sequence 0) with the radii of its passes: the slot editor's preview of the hole it adds.</summary>
        Public Sub New(x As Double, y As Double, radii As Double(), loaded As Boolean)
            ' Chains to the full constructor with radius 0 as a placeholder; the next line
            ' replaces that one-pass array.
            Me.New(String.Empty, x, y, 0, loaded, 0)
            ' The given radii are copied so later edits to the caller's array do not reach the
            ' hole; a Nothing array becomes {0.0} in the Radii setter.
            Me.Radii = If(radii Is Nothing, Nothing, CType(radii.Clone(), Double()))
        End Sub

        Private Sub Changed(name As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
        End Sub

        Public Property ID As String
            Get
                Return _id
            End Get
            Set(value As String)
                ' A Nothing ID is stored as empty, so Write can always write it and ID comparisons
                ' need no null check.
                _id = If(value, String.Empty)
                Changed(NameOf(ID))
            End Set
        End Property

        Public Property X As Double
            Get
                Return _x
            End Get
            Set(value As Double)
                _x = value
                Changed(NameOf(X))
            End Set
        End Property

        Public Property Y As Double
            Get
                Return _y
            End Get
            Set(value As Double)
                _y = value
                Changed(NameOf(Y))
            End Set
        End Property

        Public ReadOnly Property Point As PointF
            Get
                ' The coordinates are narrowed to Single, so precision beyond about seven
                ' significant digits is lost.
                Return New PointF(CSng(_x), CSng(_y))
            End Get
        End Property

        ''' <summary>The radii of the passes, pilot first; never empty.</summary>
        Public Property Radii As Double()
            Get
                Return _radii
            End Get
            Set(value As Double())
                ' Nothing or an empty array becomes a single pass of radius 0, which keeps Radius
                ' from indexing an empty array; a non-empty array is stored as given, not copied.
                _radii = If(value Is Nothing OrElse value.Length = 0, {0.0}, value)
                Changed(NameOf(Radii))
                Changed(NameOf(Radius))
            End Set
        End Property

        ''' <summary>The final radius of the hole (its last pass).</summary>
        Public Property Radius As Double
            Get
                Return _radii(_radii.Length - 1)
            End Get
            Set(value As Double)
                ' The array is copied and only its last element replaced, so an array handed to
                ' Radii earlier is not altered, and going through Radii raises both change events.
                ' Example: {0.0255, 0.1} set to 0.12 becomes {0.0255, 0.12}.
                Dim copy = CType(_radii.Clone(), Double())
                copy(copy.Length - 1) = value
                Radii = copy
            End Set
        End Property

        ''' <summary>The bit diameters of the passes (mm).</summary>
        Public ReadOnly Property Diameters As IEnumerable(Of Double)
            Get
                ' Radii are in metres, so r × 2 × 1000 gives the diameter in millimetres: a radius
                ' of 0.051 m gives 102 mm.
                Return _radii.Select(Function(r) r * 2000.0)
            End Get
        End Property

        Public Property Loaded As Boolean
            Get
                Return _loaded
            End Get
            Set(value As Boolean)
                _loaded = value
                Changed(NameOf(Loaded))
            End Set
        End Property

        Public Property Sequence As Integer
            Get
                Return _sequence
            End Get
            Set(value As Integer)
                _sequence = value
                Changed(NameOf(Sequence))
            End Set
        End Property

        ''' <summary>The length drilled for this slot hole along a ring hole: the hole's length once per pass.</summary>
        Public Function GetDrilledLength(hole As Hole) As Double
            If hole Is Nothing Then Return 0.0
            ' Each pass drills the whole hole length again, so a 20 m hole with radii {0.051, 0.2}
            ' counts 40 m; a hole with the default single pass counts once.
            Return hole.length * _radii.Length
        End Function

        Public Function Clone() As SlotPatternHole
            ' The radius 0 only fills the constructor; it is replaced by a copy of this hole's
            ' radii, so the two holes never share an array.
            Return New SlotPatternHole(_id, _x, _y, 0, _loaded, _sequence) With {.Radii = CType(_radii.Clone(), Double())}
        End Function

        ''' <summary>
        ''' The field order here must match Read exactly: ID, X, Y, the pass count and each radius,
        ''' Loaded, then Sequence.
        ''' </summary>
        Friend Sub Write(writer As BinaryWriter)
            writer.Write(_id)
            writer.Write(_x)
            writer.Write(_y)
            writer.Write(_radii.Length)
            For Each r In _radii
                writer.Write(r)
            Next
            writer.Write(_loaded)
            writer.Write(_sequence)
        End Sub

        Friend Shared Function Read(reader As BinaryReader) As SlotPatternHole
            ' Initialiser members are set in the order written, so ID, X and Y are read in Write's
            ' order; the fields are set directly, so no change events fire while reading.
            Dim h As New SlotPatternHole() With {._id = reader.ReadString(), ._x = reader.ReadDouble(), ._y = reader.ReadDouble()}
            Dim n = reader.ReadInt32()
            ' A count of 0 declares an empty array (upper bound -1), and the loop below does not
            ' run.
            Dim radii(n - 1) As Double
            For i = 0 To n - 1
                radii(i) = reader.ReadDouble()
            Next
            ' A stored count of 0 is turned back into one pass of radius 0, keeping Radii
            ' non-empty.
            h._radii = If(n = 0, {0.0}, radii)
            h._loaded = reader.ReadBoolean()
            h._sequence = reader.ReadInt32()
            Return h
        End Function

    End Class

    ''' <summary>
    ''' A slot (cut) pattern: the holes drilled and reamed to open the first void of a stope, and the
    ''' outline of the cut they make, in the pattern's own plane (m). Patterns are kept one to a file.
    ''' </summary>
    <Serializable>
    Public Class SlotPattern

        ''' <summary>
        ''' Written first by Write; Read refuses any number below 1 or above this one.
        ''' </summary>
        Private Const StreamVersion As Integer = 1

        Public Event Changed(sender As Object, e As EventArgs)
        Public Event HoleCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        Public Event HolePropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of SlotPatternHole).ElementPropertyChangedEventArgs)

        ''' <summary>
        ''' Both collection events are handled below, which pass each change on and also raise
        ''' Changed.
        ''' </summary>
        Private WithEvents _holes As New ObservableCollectionWithElementPropertyChanged(Of SlotPatternHole)
        Private _boundary As PathF

        Public Sub New()
        End Sub

        Public Sub New(id As String, holes As IEnumerable(Of SlotPatternHole), boundary As PathF)
            Me.Id = id
            If holes IsNot Nothing Then _holes.AddRange(holes)
            _boundary = boundary
        End Sub

        Public Property Id As String = String.Empty
        Public Property Description As String = String.Empty
        ''' <summary>The file the pattern was read from or saved to.</summary>
        Public Property FileName As String = String.Empty
        ''' <summary>
        ''' The images are not in the binary format either, so they survive only Clone, which copies
        ''' the references across.
        ''' </summary>
        <NonSerialized> Private _thumbnail As Image
        <NonSerialized> Private _largePreview As Image

        Public Property Thumbnail As Image
            Get
                Return _thumbnail
            End Get
            Set(value As Image)
                _thumbnail = value
            End Set
        End Property

        Public Property LargePreview As Image
            Get
                Return _largePreview
            End Get
            Set(value As Image)
                _largePreview = value
            End Set
        End Property

        Public ReadOnly Property Holes As ObservableCollectionWithElementPropertyChanged(Of SlotPatternHole)
            Get
                Return _holes
            End Get
        End Property

        Public ReadOnly Property HoleCount As Integer
            Get
                Return _holes.Count
            End Get
        End Property

        ''' <summary>The outline of the cut, Nothing when the pattern has none.</summary>
        Public Property Boundary As PathF
            Get
                Return _boundary
            End Get
            Set(value As PathF)
                _boundary = value
                ' Setting the boundary raises Changed; Id and Description are plain properties and
                ' raise nothing.
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub Holes_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs) Handles _holes.CollectionChanged
            RaiseEvent HoleCollectionChanged(Me, e)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Together with the handler above, a single Changed subscriber hears every change to the
        ''' holes or the boundary.
        ''' </summary>
        Private Sub Holes_ElementPropertyChanged(sender As Object, e As ObservableCollectionWithElementPropertyChanged(Of SlotPatternHole).ElementPropertyChangedEventArgs) Handles _holes.ElementPropertyChanged
            RaiseEvent HolePropertyChanged(Me, e)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Public Function Clone() As SlotPattern
            Using ms As New MemoryStream()
                ' Deep copy by a round trip through the binary format: holes and boundary come
                ' back as new objects, while FileName and the images, which the format does not
                ' hold, are copied by hand below.
                Write(ms)
                ' Rewound so Read starts at the version number.
                ms.Position = 0
                Dim copy = Read(ms)
                copy.FileName = FileName
                copy.Thumbnail = Thumbnail
                copy.LargePreview = LargePreview
                Return copy
            End Using
        End Function

        ''' <summary>
        ''' Layout: version, ID, description, a boundary flag followed by the point count and each
        ''' point's X and Y as Singles, then the hole list. The writer is not disposed, so the
        ''' stream stays open for the caller.
        ''' </summary>
        Public Sub Write(outputStream As Stream)
            Dim writer As New BinaryWriter(outputStream)
            writer.Write(StreamVersion)
            ' BinaryWriter cannot write a Nothing string, so a missing ID or description is
            ' written, and read back, as empty.
            writer.Write(If(Id, String.Empty))
            writer.Write(If(Description, String.Empty))
            writer.Write(_boundary IsNot Nothing)
            If _boundary IsNot Nothing Then
                writer.Write(_boundary.Points.Count)
                For Each p In _boundary.Points
                    writer.Write(p.X)
                    writer.Write(p.Y)
                Next
            End If
            ' Flushed before WriteHolesToStream continues on the same stream with its own writer,
            ' so the header bytes come first.
            writer.Flush()
            WriteHolesToStream(_holes, outputStream, calmeZo.Aegis.Base.Version.MostRecent)
        End Sub

        Public Shared Function Read(inputStream As Stream) As SlotPattern
            Dim reader As New BinaryReader(inputStream)
            Dim version = reader.ReadInt32()
            ' Checked before anything else is read; a newer or corrupt version number throws
            ' InvalidDataException, which LoadFromFile turns into Nothing.
            If version < 1 OrElse version > StreamVersion Then Throw New InvalidDataException(String.Format("Slot pattern version {0} cannot be read.", version))
            Dim pattern As New SlotPattern() With {.Id = reader.ReadString(), .Description = reader.ReadString()}
            If reader.ReadBoolean() Then
                Dim points As New List(Of PointF)
                ' The count is read once as the loop bound; a count of 0 still gives a non-Nothing
                ' boundary with no points.
                For i = 1 To reader.ReadInt32()
                    ' X is read into its own variable so the reads keep Write's X-then-Y order.
                    Dim x = reader.ReadSingle()
                    points.Add(New PointF(x, reader.ReadSingle()))
                Next
                ' Set on the field, not the Boundary property, so no Changed event is raised while
                ' loading.
                pattern._boundary = New PathF(points)
            End If
            ' The hole list starts right where the header ends; ReadHolesFromStream reads it with
            ' a reader of its own on the same stream.
            pattern._holes.AddRange(ReadHolesFromStream(inputStream))
            Return pattern
        End Function

        ''' <summary>Writes holes (a copy to the clipboard, a pattern's own) to a stream.</summary>
        Public Shared Sub WriteHolesToStream(holes As IEnumerable(Of SlotPatternHole), outputStream As Stream, saveAsReleaseVersion As calmeZo.Aegis.Base.Version)
            Dim writer As New BinaryWriter(outputStream)
            ' A Nothing sequence is written as a count of 0; the list is built first because the
            ' count must precede the holes.
            Dim list = If(holes, Enumerable.Empty(Of SlotPatternHole)).ToList()
            writer.Write(list.Count)
            For Each h In list
                h.Write(writer)
            Next
            writer.Flush()
        End Sub

        Public Shared Function ReadHolesFromStream(inputStream As Stream) As List(Of SlotPatternHole)
            Dim reader As New BinaryReader(inputStream)
            Dim holes As New List(Of SlotPatternHole)
            For i = 1 To reader.ReadInt32()
                holes.Add(SlotPatternHole.Read(reader))
            Next
            Return holes
        End Function

        Public Overrides Function ToString() As String
            Return Id
        End Function

    End Class

    ''' <summary>Saves slot patterns to their files (compressed) and reads them back.</summary>
    Public NotInheritable Class SlotSaveObjectFactory

        Private Sub New()
        End Sub

        Public Shared Sub SaveToFile(pattern As SlotPattern, fileName As String)
            ' Disposing the GZip stream also closes the file stream; FileMode.Create replaces any
            ' existing file.
            Using gz As New GZipStream(New FileStream(fileName, FileMode.Create), CompressionMode.Compress)
                pattern.Write(gz)
            End Using
            ' Set only after the write finished without throwing, so a failed save keeps the old
            ' FileName.
            pattern.FileName = fileName
        End Sub

        ''' <summary>The pattern in the file, or Nothing when the file does not read.</summary>
        Public Shared Function LoadFromFile(fileName As String) As SlotPattern
            ' Missing, truncated, locked or unreadable files and unknown versions give Nothing;
            ' other exceptions, such as those for an invalid path, still propagate.
            Try
                Using gz As New GZipStream(New FileStream(fileName, FileMode.Open, FileAccess.Read), CompressionMode.Decompress)
                    Dim pattern = SlotPattern.Read(gz)
                    pattern.FileName = fileName
                    Return pattern
                End Using
            Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is InvalidDataException OrElse TypeOf ex Is UnauthorizedAccessException
                Return Nothing
            End Try
        End Function

        ''' <summary>Every pattern that reads among the folder's files of the extension.</summary>
        Public Shared Function LoadFilesFromFolder(folder As String, extension As String) As List(Of SlotPattern)
            Dim patterns As New List(Of SlotPattern)
            ' A missing folder gives an empty list rather than an exception.
            If Not Directory.Exists(folder) Then Return patterns
            ' Paths are sorted so patterns come back in a stable order; files that do not read are
            ' skipped.
            For Each f In Directory.GetFiles(folder, "*" & extension).OrderBy(Function(n) n)
                Dim p = LoadFromFile(f)
                If p IsNot Nothing Then patterns.Add(p)
            Next
            Return patterns
        End Function

        ''' <summary>
        ''' Saves the pattern in the folder under its ID; without overwrite an existing file's name
        ''' gets a number added. Returns the file's path.
        ''' </summary>
        Public Shared Function SaveFileToFolder(pattern As SlotPattern, folder As String, extension As String, overwrite As Boolean) As String
            ' Does nothing when the folder already exists.
            Directory.CreateDirectory(folder)
            ' Each character that cannot appear in a file name becomes an underscore, and a
            ' pattern without an ID is saved as "Slot": ID "A/B" gives "A_B".
            Dim baseName = String.Join("_", If(String.IsNullOrEmpty(pattern.Id), "Slot", pattern.Id).Split(Path.GetInvalidFileNameChars()))
            Dim fileName = Path.Combine(folder, baseName & extension)
            Dim n = 1
            ' Without overwrite, numbers are tried from 1 up until a name is free: if "A_B.ext"
            ' and "A_B (1).ext" exist, the pattern goes to "A_B (2).ext". With overwrite the plain
            ' name is replaced.
            While Not overwrite AndAlso File.Exists(fileName)
                fileName = Path.Combine(folder, String.Format("{0} ({1}){2}", baseName, n, extension))
                n += 1
            End While
            ' SaveToFile also sets the pattern's FileName to this path.
            SaveToFile(pattern, fileName)
            Return fileName
        End Function

    End Class

End Namespace
