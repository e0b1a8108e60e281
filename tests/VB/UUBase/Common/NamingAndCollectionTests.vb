Imports System.ComponentModel
Imports System.IO
Imports UUBase.Common.BindingList
Imports UUBase.Common.DataStructures
Imports UUBase.Common.Math.Geometry
Imports UUBase.Common.Names
Imports UUBase.Common.Sorting

Namespace UUBase.Common

    ''' <summary>
    ''' Checks sequential and ring naming, element change forwarding in the two observable lists,
    ''' and natural sorting of names.
    ''' </summary>
    Public Class NamingAndCollectionTests

        ''' <summary>
        ''' Raises PropertyChanged on demand, so tests control when an element reports a change.
        ''' </summary>
        Private Class Item
            Implements INotifyPropertyChanged

            Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

            Public Sub Change(name As String)
                RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(name))
            End Sub
        End Class

        <Fact>
        Public Sub NamingConventionGivesItsSequence()
            Dim names As New SequentialNamingConvention("R", "-A", True, 8, 2, False, SequentialNamingConvention.RingNamingOriginPosition.Left, 0) With {
                .ShowLeadingZeroes = True, .DigitsToPadTo = 3}
            Assert.Equal({"R008-A", "R010-A", "R012-A"}, {names.GetNextName(), names.GetNextName(), names.GetNextName()})

            names.Reset(1)
            Assert.Equal("R001-A", names.GetNextName())
            names.Reset()
            Assert.Equal("R008-A", names.GetNextName())

            ' This convention names with letters and counts down: AA, Z, Y.
            Dim letters As New SequentialNamingConvention(String.Empty, String.Empty, False, 25, 1, True, SequentialNamingConvention.RingNamingOriginPosition.Left, 3)
            Assert.Equal({"AA", "Z", "Y"}, {letters.GetNextName(), letters.GetNextName(), letters.GetNextName()})
        End Sub

        <Fact>
        Public Sub NamingConventionIsSavedReadBackAndComparedBySettings()
            Dim names As New SequentialNamingConvention() With {.Prefix = "H", .StartIndex = 4, .UseReverseOrder = True}
            names.GetNextName()
            Dim stream As New MemoryStream()
            names.Write(stream, DayOfWeek.Monday)
            stream.Position = 0
            Dim read As New RingNamingConvention(New SequentialNamingConvention(stream))

            ' Reading must consume exactly what Write produced.
            Assert.Equal(stream.Length, stream.Position)
            Assert.True(read.Equals(names))
            Assert.Equal("H4", read.GetNextName())
            Assert.False(read.Equals(New SequentialNamingConvention() With {.Prefix = "H"}))
        End Sub

        <Fact>
        Public Sub RingNamesSkipTakenNamesAndComeFromThePointWithKeywords()
            Dim rings As New RingNamingConvention(New SequentialNamingConvention() With {.Prefix = "R"})
            Assert.Equal("R3", rings.GetUniqueNextName(New Point3(1, 2, 3), {"R1", "R2", Nothing}))
            Assert.Equal("R4", rings.GetNextName(New Point3(1, 2, 3)))

            ' {x} and {Z} are replaced by the point's rounded coordinates: x 100.6 gives 101 and Z
            ' 3.2 gives 3. A name already taken gets "_2" appended.
            Dim located As New RingNamingConvention(New SequentialNamingConvention() With {.Prefix = "E{x}-", .Suffix = "{Z}"})
            Assert.True(located.ContainsKeywords)
            Assert.Equal("E101-3", located.GetNextName(New Point3(100.6, 5, 3.2)))
            Assert.Equal("E101-3_2", located.GetUniqueNextName(New Point3(100.6, 5, 3.2), {"E101-3"}))
        End Sub

        <Fact>
        Public Sub ElementChangeIsRaisedThroughItsCollectionUntilRemovedOrCleared()
            Dim first As New Item(), second As New Item()
            Dim collection As New ObservableCollectionWithElementPropertyChanged(Of Item)({first, second})
            Dim raised As New List(Of Tuple(Of Object, Item, String))
            AddHandler collection.ElementPropertyChanged, Sub(sender, e) raised.Add(Tuple.Create(sender, e.Element, e.PropertyName))

            second.Change("Depth")
            collection.Remove(second)
            second.Change("Depth")
            collection(0) = second
            first.Change("Name")
            second.Change("Name")
            Dim heldAtReset = -1
            ' Registered before Clear, so it sees the one element still held when the reset is
            ' announced.
            AddHandler collection.NotifyCollectionAboutToBeReset, Sub(sender, e) heldAtReset = collection.Count
            collection.Clear()
            second.Change("Name")

            Assert.Equal(1, heldAtReset)
            Assert.Equal(2, raised.Count)
            ' The event's sender is the collection, not the element.
            Assert.Same(collection, raised(0).Item1)
            Assert.Same(second, raised(0).Item2)
            Assert.Equal("Depth", raised(0).Item3)
            Assert.Same(second, raised(1).Item2)
        End Sub

        <Fact>
        Public Sub GridListPassesOnItemChangesAndRemovals()
            Dim element As New Item()
            Dim list As New StromaBindingList(Of Item)({element})
            Dim changed As PropertyNotificationEventArgs = Nothing
            Dim removed As Object = Nothing
            AddHandler list.ItemChanged, Sub(sender, e) changed = e
            AddHandler list.OnRemovedItem, Sub(sender, e) removed = e.Item

            element.Change("Comment")
            list.Clear()

            Assert.Same(element, changed.Item)
            Assert.Equal("Comment", changed.PropertyName)
            Assert.Same(element, removed)
        End Sub

        <Fact>
        Public Sub NamesSortInTheirNaturalOrder()
            Dim names As New List(Of String) From {"R10", "R 9", "R9A", Nothing, "R2"}
            names.Sort(New NaturalSortComparer(True))
            Assert.Equal(New String() {Nothing, "R2", "R 9", "R9A", "R10"}, names)
            names.Sort(New NaturalSortComparer(False))
            Assert.Equal("R10", names(0))
        End Sub

    End Class

End Namespace
