' Combines several rings of a ring set into one as an undoable command. The merged ring starts
' from the primary ring's data and gains the other rings' holes and unique pivot points. It is
' added to the set and selected, and the source rings are removed unless copies are kept.
' InternalBackup must run before InternalExecute, because undo reinserts the removed rings at the
' indexes it records and restores the selection it saved.
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.EqualityComparers
Imports UUBase.Common.Math.Geometry

Public Class MergeRingsCommand
    Inherits AbstractUndoableCommand


    Private _ringset As RingSet
    Public ReadOnly Property Ringset As RingSet
        Get
            Return _ringset
        End Get
    End Property
    Private _merging As IEnumerable(Of RingEntity)
    Public ReadOnly Property Merging As IEnumerable(Of RingEntity)
        Get
            Return _merging
        End Get
    End Property
    Private _primaryRing As RingEntity
    Public ReadOnly Property PrimaryRing As RingEntity
        Get
            Return _primaryRing
        End Get
    End Property
    Private _mergedRingID As String
    Public ReadOnly Property MergedRingID As String
        Get
            Return _mergedRingID
        End Get
    End Property

    Private _keepACopyOfRings As Boolean
    Public ReadOnly Property KeepACopyOfRings As Boolean
        Get
            Return _keepACopyOfRings
        End Get
    End Property
    Private _previousActiveRing As RingEntity
    Public ReadOnly Property PreviousActiveRing As RingEntity
        Get
            Return _previousActiveRing
        End Get
    End Property
    Private _mergedRing As RingEntity
    ''' <summary>
    ''' Each source ring's index in RingEntities before the merge, filled by InternalBackup and read
    ''' only by InternalUndo.
    ''' </summary>
    Private _ringPositions As Dictionary(Of RingEntity, Integer)

    Public Sub New(ringset As RingSet, ringsToMerge As IEnumerable(Of RingEntity), primaryRing As RingEntity, mergingRingName As String, backupOldRings As Boolean)
        _ringset = ringset
        _merging = ringsToMerge
        _primaryRing = primaryRing
        _mergedRingID = mergingRingName
        _keepACopyOfRings = backupOldRings
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return "Merge Rings"
        End Get
    End Property

    Protected Overrides Sub InternalExecute(Optional token As System.Threading.CancellationToken = Nothing)
        _mergedRing = RingEntityBinarySerialization.BinaryStreamClone(_primaryRing)

        ' Lazy query, evaluated once for holes and again for pivots; the primary is excluded by
        ' reference.
        Dim otherRings = _merging.Where(Function(re) re IsNot _primaryRing)
        ' Holes are cloned before being added, but pivot points below are added as the same Point3
        ' values.
        Dim holes = otherRings.SelectMany(Function(re) re.Ring.Holes).Select(Function(x) x.Clone()).ToList()
        ' Rings with no pivot list contribute nothing, but the merged ring's own PivotPoints list
        ' must be non-null for the loop below.
        Dim pivots = otherRings.SelectMany(Function(re) If(re.Ring.PivotPoints Is Nothing, New List(Of Point3), re.Ring.PivotPoints)).ToList()
        ' Skips pivots already present, so a point shared by two rings, or already on the primary,
        ' is added once.
        For Each p In pivots
            If Not _mergedRing.Ring.PivotPoints.Contains(p) Then
                _mergedRing.Ring.PivotPoints.Add(p)
            End If
        Next
        _mergedRing.Ring.Holes.AddRange(holes)

        _ringset.RingEntities.Add(_mergedRing)
        ' A slot is inherited only when exactly one source ring has one. For slots [Nothing, A,
        ' B], A is taken and then B resets it to Nothing, so the ring stays unslotted when the
        ' choice is ambiguous.
        If _mergedRing.Ring.Slot Is Nothing Then
            Dim firstnotnullSlot As Slot = Nothing
            For Each re In _merging
                If re.Ring.Slot IsNot Nothing Then
                    If firstnotnullSlot IsNot Nothing Then
                        firstnotnullSlot = Nothing
                        Exit For
                    Else
                        firstnotnullSlot = re.Ring.Slot
                    End If
                End If
            Next
            _mergedRing.Ring.Slot = firstnotnullSlot
        End If

        ' With copies kept, the originals stay in the set next to the merged ring.
        If Not _keepACopyOfRings Then
            For Each re In _merging
                _ringset.RingEntities.Remove(re)
            Next
        End If
        _mergedRing.Id = _mergedRingID
        _mergedRing.EditState = RingEntity.EditStates.Primers
        _ringset.SelectedRing = _mergedRing

    End Sub

    Protected Overrides Sub InternalUndo(Optional token As System.Threading.CancellationToken = Nothing)
        Try
            _ringset.RingEntities.Remove(_mergedRing)

            If Not _keepACopyOfRings Then
                ' Reinserting in ascending original index keeps each Insert index valid. For
                ' [a,b,c,d] with b and d removed, [a,c] becomes [a,b,c] and then [a,b,c,d].
                For Each re In _merging.OrderBy(Function(r) _ringPositions(r))
                    Dim previndex = _ringPositions(re)
                    _ringset.RingEntities.Insert(previndex, re)
                Next
            End If
            _ringset.SelectedRing = _previousActiveRing
        Catch e As Exception
            ' Any failure is rethrown with the command name, keeping the original exception as
            ' inner.
            Throw New Exception("Unknown error occurred while undoing (Merge Rings)", e)
        End Try

    End Sub

    Protected Overrides Function GetInternalExecutionErrors() As List(Of ErrorCodes)
        Dim err As New List(Of ErrorCodes)
        If _ringset Is Nothing Then err.Add(ErrorCodes.INVALID_RINGSET)
        If _merging Is Nothing OrElse _merging.Any(Function(re) re Is Nothing) Then err.Add(ErrorCodes.INVALID_RINGCOUNT)
        If _primaryRing Is Nothing Then err.Add(ErrorCodes.INVALID_RINGCOUNT)
        If MergedRingID Is Nothing Then err.Add(ErrorCodes.INVALID_BLASTORRINGID)
        ' Stops early so the loop below never touches a null set, list or primary; a null ID alone
        ' does not stop it.
        If Ringset Is Nothing OrElse Merging Is Nothing OrElse PrimaryRing Is Nothing Then Return err

        Dim n As Integer = 0
        Dim hasRingWithBlast = False
        Dim primaryRingInSet = False

        For Each re In _merging
            ' Counts by reference, so an equal but different ring object does not count as being
            ' in the set.
            If _ringset.RingEntities.Contains(re, New ObjectReferenceComparer) Then
                n = n + 1
            End If
            If Not hasRingWithBlast AndAlso RingEntityAccessors.RingAssociatedWithBlast(re) Then
                hasRingWithBlast = True
            End If
            If re Is _primaryRing Then
                primaryRingInSet = True
            End If
        Next

        If n <> _merging.Count Then err.Add(ErrorCodes.DANGLING_RING_IN_COMMAND)
        If Not primaryRingInSet Then err.Add(ErrorCodes.MISSING_PRIMARY_RING)
        ' Rings tied to a blast may be merged only when the originals are removed, not copied.
        If hasRingWithBlast AndAlso KeepACopyOfRings Then err.Add(ErrorCodes.CANNOT_MERGE_BLASTED_RINGS)
        Return err
    End Function

    Protected Overrides Function GetInternalUndoErrors() As List(Of ErrorCodes)
        Dim err As New List(Of ErrorCodes)
        If _ringset Is Nothing Then err.Add(ErrorCodes.INVALID_RINGSET)
        If _merging Is Nothing OrElse _merging.Any(Function(re) re Is Nothing) Then err.Add(ErrorCodes.INVALID_RINGCOUNT)
        If _primaryRing Is Nothing Then err.Add(ErrorCodes.INVALID_RINGCOUNT)
        If MergedRingID Is Nothing Then err.Add(ErrorCodes.INVALID_BLASTORRINGID)
        If Ringset Is Nothing OrElse Merging Is Nothing OrElse PrimaryRing Is Nothing Then Return err

        ' Undo expects the merged ring still in the set and, when originals were removed, none of
        ' them back in it; one error is added per ring found.
        If Not _ringset.RingEntities.Contains(_mergedRing) Then
            err.Add(ErrorCodes.DANGLING_RING_IN_COMMAND)
        End If
        If Not KeepACopyOfRings Then
            For Each re In _merging
                If _ringset.RingEntities.Contains(re) Then
                    err.Add(ErrorCodes.RINGS_EXIST_WHEN_SHOULDNT)
                End If
            Next
        End If
        Return err
    End Function

    Protected Overrides Sub InternalBackup()
        _ringPositions = New Dictionary(Of RingEntity, Integer)
        For Each re In _merging
            ' A ring listed twice in the merge makes Add throw, and a ring not in the set records
            ' -1.
            _ringPositions.Add(re, _ringset.RingEntities.IndexOf(re))
        Next
        _previousActiveRing = _ringset.SelectedRing

    End Sub

End Class
