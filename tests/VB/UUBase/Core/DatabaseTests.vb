Imports System.IO
Imports UUBase.Common.Core
Imports UUBase.Data.Core
Imports UUBase.Data.Core.Files

Namespace UUBase.CoreEntities

    Public Class DatabaseTests

        ''' <summary>
        ''' A fresh GUID name in the temp folder keeps runs apart. Tests that write the file delete
        ''' it in Finally.
        ''' </summary>
        Private Shared Function TempPath() As String
            Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".aegisdata")
        End Function

        ''' <summary>
        ''' This walks up from the binaries' folder to the first ancestor holding the source tree
        ''' folder and returns the shipped default database path inside it. GetDirectoryName returns
        ''' Nothing at the root, which also ends the loop.
        ''' </summary>
        Private Shared Function ShippedDatabase() As String
            Dim dir = AppDomain.CurrentDomain.BaseDirectory
            While dir IsNot Nothing AndAlso Not Directory.Exists(Path.Combine(dir, "026_UUBase"))
                dir = Path.GetDirectoryName(dir)
            End While
            Return Path.Combine(dir, "026_UUBase", "src", "Data", "Default", Global.UUBase.DefaultDatabase.DefaultDatabaseContent.FileName)
        End Function

        <Fact>
        Public Sub DatabaseSavedAndLoadedBackHoldsTheSameItems()
            Dim file = TempPath()
            Try
                ' Create builds the default content bound to the given path, and Save writes it
                ' there.
                Dim db = Global.UUBase.DefaultDatabase.DefaultDatabaseContent.Create(file)
                db.Rocks.Items(0).InSituBlockSize = 0.8
                db.Rocks.Items(0).BlockSizeVariance = 0.3
                db.Save()
                ' A separate service loads the file, so the checks compare freshly read items
                ' against the in-memory originals.
                Dim read As New CompressedFlatFileRepositoryService(file)
                read.Load()
                ' A repository that has just been loaded is not dirty.
                Assert.False(read.IsDirty)
                Assert.Equal(db.Explosives.Items, read.Explosives.Items)
                Assert.Equal(db.Rocks.Items, read.Rocks.Items)
                Assert.Equal(0.8, read.Rocks.Items(0).InSituBlockSize)
                Assert.Equal(db.DrillRigs.Items, read.DrillRigs.Items)
                Assert.Equal(db.Detonators.Items, read.Detonators.Items)
                Assert.Equal(db.Primers.Items, read.Primers.Items)
                Assert.Equal(db.Mines.Items(0).Locations, read.Mines.Items(0).Locations)
                Dim rig = read.DrillRigs.Items.Last()
                Assert.Equal(rig.RotationAngularConvention, db.DrillRigs.Items.Last().RotationAngularConvention)
                ' The last default rig keeps its 36 m maximum hole length through the round trip.
                Assert.Equal(36.0, rig.MaximumHoleLength, 9)
            Finally
                If IO.File.Exists(file) Then IO.File.Delete(file)
            End Try
        End Sub

        <Fact>
        Public Sub ShippedDefaultDatabaseLoads()
            Dim db As New CompressedFlatFileRepositoryService(ShippedDatabase())
            db.Load()
            ' The path "x" is never written. Create is used here only for its item lists.
            Dim expected = Global.UUBase.DefaultDatabase.DefaultDatabaseContent.Create("x")
            ' Only ID, loaded density and bulk strength are compared, in list order, so the
            ' shipped file must match the code's defaults on those values.
            Assert.Equal(expected.Explosives.Items.Select(Function(e) Tuple.Create(e.ID, e.LoadedDensity, e.BulkStrength)),
                         db.Explosives.Items.Select(Function(e) Tuple.Create(e.ID, e.LoadedDensity, e.BulkStrength)))
            Assert.NotEmpty(db.Rocks.Items)
            Assert.NotEmpty(db.DrillRigs.Items)
        End Sub

        <Fact>
        Public Sub ChangesAreSeenAndRevertedInPlace()
            Dim db = Global.UUBase.DefaultDatabase.DefaultDatabaseContent.Create(TempPath())
            Using ms As New MemoryStream()
                ' Saving to a stream clears the dirty state before the edits below.
                db.Save(ms)
            End Using
            Dim mine = db.Mines.Items(0)
            Assert.False(db.IsDirty)
            ' Editing a nested list of an existing item and adding a new item each mark the
            ' database dirty.
            mine.Locations.Add(New MineLocation() With {.Name = "New level"})
            Dim rock = db.Rocks.GetNewItem()
            db.Rocks.Add(rock)
            Assert.True(db.IsDirty)

            ' Reverting works on the same objects. The mine keeps its identity but loses the added
            ' location, and the new rock is removed from the list.
            db.RevertDirtyItems()
            Assert.False(db.IsDirty)
            Assert.Single(mine.Locations)
            Assert.DoesNotContain(rock, db.Rocks.Items)
        End Sub

        <Fact>
        Public Sub RepositoryNamesAndNumbersNewItemsUniquely()
            Dim db = Global.UUBase.DefaultDatabase.DefaultDatabaseContent.Create(TempPath())
            ' A clone equals its source, so it needs a new name. The first explosive is ANFO, and
            ' the next free name is "ANFO (1)".
            Dim copy = db.Explosives.Items(0).Clone()
            Assert.Equal(db.Explosives.Items(0), copy)
            Assert.Equal("ANFO (1)", db.Explosives.GetUniqueName(copy))
            ' Adding gives the item itself the unique name and a UniqueID equal to the new item
            ' count.
            db.Explosives.AddItemWithUniqueName(copy)
            Assert.Equal("ANFO (1)", copy.ID)
            Assert.Equal(db.Explosives.Count, copy.UniqueID)
            Assert.Same(copy, db.Explosives.GetItem(New DisplayProviderIdentification(copy.UniqueID, String.Empty)))
            ' An unknown UniqueID gives Nothing rather than an exception.
            Assert.Null(db.Explosives.GetItem(New DisplayProviderIdentification(99, String.Empty)))

            Dim projectRock As New Rock("Project rock", "Only in a project", 2.5, 4000, 2000, 100, 8)
            ' Non-persistable items appear in ItemIDs but are left out of saved data.
            db.Rocks.NonPersistableItems.Add(projectRock)
            Assert.Contains(db.Rocks.ItemIDs, Function(i) i.DisplayName = "Project rock")
            Dim saved As New MemoryStream()
            db.Save(saved)
            saved.Position = 0
            ' Load reads from the stream given, not from the path passed to this reader.
            Dim read As New CompressedFlatFileRepositoryService("x")
            read.Load(saved)
            Assert.DoesNotContain(read.Rocks.Items, Function(r) r.ID = "Project rock")
        End Sub

        <Fact>
        Public Sub AFileThatIsNoDatabaseIsRefused()
            Dim file = TempPath()
            Try
                ' Four arbitrary bytes fail to load with some exception.
                IO.File.WriteAllBytes(file, {1, 2, 3, 4})
                Assert.ThrowsAny(Of Exception)(Sub() Call New CompressedFlatFileRepositoryService(file).Load())
                Using ms As New MemoryStream()
                    ' A stream with the right header string but a version one above FileVersion is
                    ' refused with InvalidDataException.
                    Dim w As New BinaryWriter(ms)
                    w.Write("AEGISDB")
                    w.Write(CompressedFlatFileRepositoryService.FileVersion + 1)
                    ms.Position = 0
                    Assert.Throws(Of InvalidDataException)(Sub() Call New CompressedFlatFileRepositoryService(file).Load(ms))
                End Using
            Finally
                If IO.File.Exists(file) Then IO.File.Delete(file)
            End Try
        End Sub

    End Class

End Namespace
