Imports System.Collections.ObjectModel
Imports System.IO
Imports UUBase.Common.Core.Interfaces

Namespace Data.Core

    ''' <summary>How a list or combo box names an item of a repository: its database number and its display ID.</summary>
    <Serializable>
    Public Class DisplayProviderIdentification

        ''' <summary>What a one-line list shows in place of a line break an ID may hold.</summary>
        Public Const CUT_FROM_STRING_END_LENGTH As String = vbCrLf
        Public Const CUT_FROM_STRING_END_REPLACEMENT As String = " "

        Public Sub New(id As Integer, displayName As String)
            Me.ID = id
            Me.DisplayName = If(displayName, String.Empty)
        End Sub

        ''' <summary>The item's database number (its UniqueID).</summary>
        Public ReadOnly Property ID As Integer
        Public ReadOnly Property DisplayName As String

        Public ReadOnly Property Name As String
            Get
                Return DisplayName
            End Get
        End Property

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim other = TryCast(obj, DisplayProviderIdentification)
            Return other IsNot Nothing AndAlso other.ID = ID AndAlso other.DisplayName = DisplayName
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return ID
        End Function

        Public Overrides Function ToString() As String
            Return DisplayName
        End Function

    End Class

    ''' <summary>Lists the items of a kind for a view to choose from, and hands out the one chosen.</summary>
    Public Interface IDisplayProvider(Of T)
        ReadOnly Property ItemIDs As IEnumerable(Of DisplayProviderIdentification)
        Function GetItem(identification As DisplayProviderIdentification) As T
    End Interface

    ''' <summary>The items of a kind that the database holds.</summary>
    Public Interface IRepository(Of T As ICoreEntity)
        Inherits IDisplayProvider(Of T)
        ReadOnly Property Items As ReadOnlyCollection(Of T)
        ReadOnly Property Count As Integer
        Sub Add(item As T)
        Function Remove(item As T) As Boolean
        Function IndexOf(item As T) As Integer
        Function Contains(item As T) As Boolean
        Function GetNewItem() As T
    End Interface

    ''' <summary>The items shown beside a repository's own but never saved with it (a project's own rock).</summary>
    Public Class NonPersistableItemCollection(Of T)
        Inherits Collection(Of T)

        Public Shadows Sub ClearItems()
            MyBase.ClearItems()
        End Sub

    End Class

    ''' <summary>
    ''' The items of one kind in the database file, in memory. It remembers each item as last loaded
    ''' or saved, so that it knows what changed (IsDirty) and can put it back (RevertDirtyItems).
    ''' </summary>
    Public Class PersistableRepository(Of T As {ICoreEntity, IUnique, IModifyUnique, IStreamable, ICloneable, IDirty, New})
        Implements IRepository(Of T)

        Private ReadOnly _items As New List(Of T)
        Private ReadOnly _saved As New List(Of Tuple(Of T, Byte()))

        Public ReadOnly Property NonPersistableItems As New NonPersistableItemCollection(Of T)

        Public ReadOnly Property Items As ReadOnlyCollection(Of T) Implements IRepository(Of T).Items
            Get
                Return _items.AsReadOnly()
            End Get
        End Property

        Public ReadOnly Property Count As Integer Implements IRepository(Of T).Count
            Get
                Return _items.Count
            End Get
        End Property

        ''' <summary>The saved items and then the non-persistable ones, by number and display ID.</summary>
        Public ReadOnly Property ItemIDs As IEnumerable(Of DisplayProviderIdentification) Implements IDisplayProvider(Of T).ItemIDs
            Get
                Return _items.Concat(NonPersistableItems).Select(Function(i) New DisplayProviderIdentification(i.UniqueID, i.ID)).ToList()
            End Get
        End Property

        ''' <summary>The item of the identification's number (and display ID, when one is given); Nothing when none.</summary>
        Public Function GetItem(identification As DisplayProviderIdentification) As T Implements IDisplayProvider(Of T).GetItem
            If identification Is Nothing Then Return Nothing
            Dim all = _items.Concat(NonPersistableItems).Where(Function(i) i.UniqueID = identification.ID).ToList()
            If all.Count > 1 AndAlso Not String.IsNullOrEmpty(identification.DisplayName) Then
                Dim named = all.FirstOrDefault(Function(i) i.ID = identification.DisplayName)
                If named IsNot Nothing Then Return named
            End If
            Return all.FirstOrDefault()
        End Function

        Public Sub Add(item As T) Implements IRepository(Of T).Add
            If item Is Nothing Then Throw New ArgumentNullException(NameOf(item))
            _items.Add(item)
        End Sub

        Public Function Remove(item As T) As Boolean Implements IRepository(Of T).Remove
            Dim index = _items.FindIndex(Function(i) Object.ReferenceEquals(i, item))
            If index < 0 Then Return _items.Remove(item)
            _items.RemoveAt(index)
            Return True
        End Function

        Public Function IndexOf(item As T) As Integer Implements IRepository(Of T).IndexOf
            Return _items.IndexOf(item)
        End Function

        Public Function Contains(item As T) As Boolean Implements IRepository(Of T).Contains
            Return _items.Contains(item)
        End Function

        ''' <summary>The next database number no item holds.</summary>
        Public Function NextUniqueID() As Integer
            Return If(_items.Count = 0, 1, _items.Max(Function(i) i.UniqueID) + 1)
        End Function

        ''' <summary>A new item with the next free number and a display ID of its own; it is not added.</summary>
        Public Function GetNewItem() As T Implements IRepository(Of T).GetNewItem
            Dim item As New T()
            item.SetUniqueID(NextUniqueID())
            item.ID = GetUniqueName(item)
            Return item
        End Function

        ''' <summary>The item's ID when no other item holds it (case ignored), else the ID with the first free "(n)".</summary>
        Public Function GetUniqueName(item As T) As String
            Dim baseName = If(item.ID, String.Empty)
            Dim taken = New HashSet(Of String)(_items.Where(Function(i) Not Object.ReferenceEquals(i, item)).Select(Function(i) i.ID), StringComparer.CurrentCultureIgnoreCase)
            If baseName.Length > 0 AndAlso Not taken.Contains(baseName) Then Return baseName
            Dim n = 1
            Dim candidate As String
            Do
                candidate = String.Format("{0} ({1})", baseName, n).Trim()
                n += 1
            Loop While taken.Contains(candidate)
            Return candidate
        End Function

        ''' <summary>Adds the item under a display ID of its own and a new database number and GUID.</summary>
        Public Sub AddItemWithUniqueName(item As T)
            item.ID = GetUniqueName(item)
            item.SetUniqueID(NextUniqueID())
            item.NewGUID()
            Add(item)
        End Sub

        Private Shared Function ToBytes(item As T) As Byte()
            Using ms As New MemoryStream()
                item.Write(ms, calmeZo.Aegis.Base.Version.MostRecent)
                Return ms.ToArray()
            End Using
        End Function

        ''' <summary>True when an item was added, removed or changed since the last load or save.</summary>
        Public ReadOnly Property IsDirty As Boolean
            Get
                If _saved.Count <> _items.Count Then Return True
                For i = 0 To _items.Count - 1
                    If Not Object.ReferenceEquals(_saved(i).Item1, _items(i)) OrElse Not _saved(i).Item2.SequenceEqual(ToBytes(_items(i))) Then Return True
                Next
                Return False
            End Get
        End Property

        ''' <summary>Takes the items as they are now as the saved state.</summary>
        Public Sub MarkClean()
            _saved.Clear()
            For Each item In _items
                _saved.Add(Tuple.Create(item, ToBytes(item)))
                item.IsDirty = False
            Next
        End Sub

        ''' <summary>Puts back the items as last loaded or saved: the same objects, with their saved values.</summary>
        Public Sub RevertDirtyItems()
            _items.Clear()
            For Each entry In _saved
                If Not entry.Item2.SequenceEqual(ToBytes(entry.Item1)) Then
                    Using ms As New MemoryStream(entry.Item2)
                        entry.Item1.Read(ms)
                    End Using
                End If
                entry.Item1.IsDirty = False
                _items.Add(entry.Item1)
            Next
        End Sub

        Friend Sub Write(writer As BinaryWriter)
            writer.Write(_items.Count)
            writer.Flush()
            For Each item In _items
                item.Write(writer.BaseStream, calmeZo.Aegis.Base.Version.MostRecent)
            Next
        End Sub

        Friend Sub Read(reader As BinaryReader)
            _items.Clear()
            Dim n = reader.ReadInt32()
            For i = 1 To n
                Dim item As New T()
                item.Read(reader.BaseStream)
                _items.Add(item)
            Next
            MarkClean()
        End Sub

    End Class

End Namespace
