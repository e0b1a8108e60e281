Imports System.IO
Imports System.IO.Compression
Imports UUBase.Common.Core

Namespace Data.Core.Files

    ''' <summary>
    ''' The program's database: mines, suppliers, explosives, rocks, primers, detonators and drill
    ''' rigs, kept together in one compressed file. Load reads the file at RepositoryPath (a missing
    ''' file gives an empty database), Save writes it back whole.
    ''' </summary>
    Public Class CompressedFlatFileRepositoryService

        ''' <summary>The first bytes of a database file, and the version of its layout.</summary>
        Public Const FileSignature As String = "AEGISDB"
        ''' <summary>
        ''' Load accepts files whose version is from 1 up to this value, and Save always writes this
        ''' value.
        ''' </summary>
        Public Const FileVersion As Integer = 1

        ''' <summary>
        ''' Only the path is stored; no file is opened until Load or Save.
        ''' </summary>
        Public Sub New(repositoryPath As String)
            Me.RepositoryPath = repositoryPath
        End Sub

        Public ReadOnly Property RepositoryPath As String

        ''' <summary>
        ''' Each repository is created once with the service and kept. Load and RevertDirtyItems
        ''' refill these same objects, so references to them held elsewhere stay valid.
        ''' </summary>
        Public ReadOnly Property Mines As New PersistableRepository(Of Global.UUBase.Common.Core.Mine)
        Public ReadOnly Property Suppliers As New PersistableRepository(Of Global.UUBase.Common.Core.Supplier)
        Public ReadOnly Property Explosives As New PersistableRepository(Of Global.UUBase.Common.Core.Explosive)
        Public ReadOnly Property Rocks As New PersistableRepository(Of Global.UUBase.Common.Core.Rock)
        Public ReadOnly Property Primers As New PersistableRepository(Of Global.UUBase.Common.Core.Primer)
        Public ReadOnly Property Detonators As New PersistableRepository(Of Global.UUBase.Common.Core.Detonator)
        Public ReadOnly Property DrillRigs As New PersistableRepository(Of Global.UUBase.Common.Core.DrillRig)

        ''' <summary>True when any kind of item changed since the last load or save.</summary>
        Public ReadOnly Property IsDirty As Boolean
            Get
                ' Each repository's IsDirty compares item bytes, so this check can serialise every
                ' item of the repositories before the first dirty one.
                Return Mines.IsDirty OrElse Suppliers.IsDirty OrElse Explosives.IsDirty OrElse Rocks.IsDirty OrElse
                    Primers.IsDirty OrElse Detonators.IsDirty OrElse DrillRigs.IsDirty
            End Get
        End Property

        ''' <summary>
        ''' Nothing is read from the file; each repository goes back to the copies it took at its
        ''' last MarkClean.
        ''' </summary>
        Public Sub RevertDirtyItems()
            Mines.RevertDirtyItems()
            Suppliers.RevertDirtyItems()
            Explosives.RevertDirtyItems()
            Rocks.RevertDirtyItems()
            Primers.RevertDirtyItems()
            Detonators.RevertDirtyItems()
            DrillRigs.RevertDirtyItems()
        End Sub

        ''' <summary>
        ''' Reads the database file. A file that is not a database of this kind, or of a newer layout,
        ''' throws InvalidDataException; IO and access errors are passed on as they are.
        ''' </summary>
        Public Sub Load()
            ' With no file, each repository reads from a stream holding a four-byte zero, which
            ' Read takes as an item count of 0. The repository is emptied and marked clean, and no
            ' file is created. A new reader is made for each repository because each one consumes
            ' its own four bytes.
            If Not File.Exists(RepositoryPath) Then
                For Each r In AllRepositories()
                    r.Item2.Invoke(New BinaryReader(New MemoryStream(BitConverter.GetBytes(0))))
                Next
                Return
            End If
            ' FileShare.Read lets other readers open the file meanwhile, and the gzip stream is
            ' decompressed as Load(Stream) reads from it.
            Using fs As New FileStream(RepositoryPath, FileMode.Open, FileAccess.Read, FileShare.Read),
                  gz As New GZipStream(fs, CompressionMode.Decompress)
                Load(gz)
            End Using
        End Sub

        ''' <summary>
        ''' The stream must be uncompressed and positioned at the signature; the reader is not
        ''' disposed, so the stream is not closed here.
        ''' </summary>
        Public Sub Load(inputStream As Stream)
            Dim reader As New BinaryReader(inputStream)
            Dim signature As String
            Try
                ' The signature is a length-prefixed string. An empty stream ends before its
                ' length, and that is reported as an invalid database rather than as an end of
                ' stream.
                signature = reader.ReadString()
            Catch ex As EndOfStreamException
                Throw New InvalidDataException("The database file is empty.", ex)
            End Try
            If signature <> FileSignature Then Throw New InvalidDataException("The file is not a database file.")
            Dim version = reader.ReadInt32()
            ' Versions below 1 are rejected as well as newer ones.
            If version < 1 OrElse version > FileVersion Then Throw New InvalidDataException(String.Format("Database file version {0} cannot be read.", version))
            ' Repositories are read in the order AllRepositories gives, which is the order Save
            ' writes them. If one fails, the repositories before it already hold the file's
            ' content.
            For Each r In AllRepositories()
                r.Item2.Invoke(reader)
            Next
        End Sub

        ''' <summary>Writes the whole database to RepositoryPath, through a temporary file so that a failed save leaves the old file.</summary>
        Public Sub Save()
            ' GetFullPath makes a bare file name resolve against the current folder, so there is
            ' always a folder to create; CreateDirectory does nothing when the folder exists.
            Dim folder = Path.GetDirectoryName(Path.GetFullPath(RepositoryPath))
            Directory.CreateDirectory(folder)
            ' The temporary file sits next to the target, for example "Aegis.aegisdata.tmp", and
            ' FileMode.Create overwrites one left behind by an earlier failed save.
            Dim temporary = RepositoryPath & ".tmp"
            Using fs As New FileStream(temporary, FileMode.Create, FileAccess.Write),
                  gz As New GZipStream(fs, CompressionMode.Compress)
                ' The move must wait until the Using block ends: disposing the gzip stream writes
                ' the end of the compressed data, and the file stays open until then.
                Save(gz)
            End Using
            ' File.Move does not replace an existing file, so the old one is deleted first.
            If File.Exists(RepositoryPath) Then File.Delete(RepositoryPath)
            File.Move(temporary, RepositoryPath)
        End Sub

        ''' <summary>
        ''' The layout is the signature string, the version as an Int32, then each repository's
        ''' count and items. The writer is not disposed, so the stream stays open for the caller.
        ''' </summary>
        Public Sub Save(outputStream As Stream)
            Dim writer As New BinaryWriter(outputStream)
            writer.Write(FileSignature)
            writer.Write(FileVersion)
            For Each r In AllRepositories()
                r.Item1.Invoke(writer)
            Next
            ' Repositories are marked clean only after all their bytes have been handed to the
            ' stream, so an exception in any Write leaves every repository dirty.
            writer.Flush()
            For Each r In AllRepositories()
                r.Item3.Invoke()
            Next
        End Sub

        ''' <summary>
        ''' Each tuple holds one repository's Write, Read and MarkClean. The list order is the file
        ''' order, so adding or reordering entries changes the layout that existing files were
        ''' written with.
        ''' </summary>
        Private Function AllRepositories() As List(Of Tuple(Of Action(Of BinaryWriter), Action(Of BinaryReader), Action))
            Return New List(Of Tuple(Of Action(Of BinaryWriter), Action(Of BinaryReader), Action)) From {
                Tuple.Create(Of Action(Of BinaryWriter), Action(Of BinaryReader), Action)(AddressOf Mines.Write, AddressOf Mines.Read, AddressOf Mines.MarkClean),
                Tuple.Create(Of Action(Of BinaryWriter), Action(Of BinaryReader), Action)(AddressOf Suppliers.Write, AddressOf Suppliers.Read, AddressOf Suppliers.MarkClean),
                Tuple.Create(Of Action(Of BinaryWriter), Action(Of BinaryReader), Action)(AddressOf Explosives.Write, AddressOf Explosives.Read, AddressOf Explosives.MarkClean),
                Tuple.Create(Of Action(Of BinaryWriter), Action(Of BinaryReader), Action)(AddressOf Rocks.Write, AddressOf Rocks.Read, AddressOf Rocks.MarkClean),
                Tuple.Create(Of Action(Of BinaryWriter), Action(Of BinaryReader), Action)(AddressOf Primers.Write, AddressOf Primers.Read, AddressOf Primers.MarkClean),
                Tuple.Create(Of Action(Of BinaryWriter), Action(Of BinaryReader), Action)(AddressOf Detonators.Write, AddressOf Detonators.Read, AddressOf Detonators.MarkClean),
                Tuple.Create(Of Action(Of BinaryWriter), Action(Of BinaryReader), Action)(AddressOf DrillRigs.Write, AddressOf DrillRigs.Read, AddressOf DrillRigs.MarkClean)}
        End Function

    End Class

End Namespace
