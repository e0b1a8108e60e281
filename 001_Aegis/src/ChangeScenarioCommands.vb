' Undoable commands that change a scenario's blasts: merging secondary blasts into one primary
' blast, removing one blast, and renaming one. Each command's undo uses data its InternalBackup
' records just before execute: list positions, the active blast, a ScenarioBlastsBackup and used
' comparisons. The error functions gather every problem they find into a list rather than stopping
' at the first. RingEntityBackup captures a ring entity and a RingBackup of its ring. RingBackup
' writes a saved copy back into the same ring, hole and charge objects.
Imports Aegis.Extensions
Imports UUBase
Imports UUBase.Common.Core

''' <summary>
''' Execute removes the secondaries from the scenario's blast list and points all their charges at
''' the primary blast's Index. Undo reinserts the secondaries and reverts the scenario backup.
''' </summary>
Public Class MergeBlastsCommand
    Inherits AbstractUndoableCommand

    Dim m_scenario As Scenario
    Dim m_blast As Blast
    ''' <summary>
    ''' Maps each secondary blast to its position in the scenario's blast list, read at backup.
    ''' Undo uses that value as the position at which to reinsert the blast.
    ''' </summary>
    Dim m_secondaryBlasts As New Dictionary(Of Blast, Integer)
    ''' <summary>
    ''' Filled at backup and reassigned by execute, so only the charges the secondaries held at
    ''' backup time are moved.
    ''' </summary>
    Dim m_allChargesOfSecondaries As List(Of Charge)
    Dim _backup As ScenarioBlastsBackup
    ''' <summary>
    ''' Active blast at backup; undo sets it back even if execute made the primary active.
    ''' </summary>
    Dim activeBlast As Blast

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_MergeBlasts
        End Get
    End Property

    ''' <summary>
    ''' Null entries are skipped, and a blast listed twice makes Dictionary.Add throw.
    ''' InternalBackup replaces the b.Index value stored here with the blast's list position.
    ''' </summary>
    Public Sub New(blast As Blast, secondaryBlasts As List(Of Blast), scenario As Scenario)

        m_blast = blast
        m_scenario = scenario

        If secondaryBlasts IsNot Nothing Then
            For Each b As Blast In secondaryBlasts
                If Not b Is Nothing Then
                    m_secondaryBlasts.Add(b, b.Index)
                End If
            Next
        End If

    End Sub

    Protected Overrides Sub InternalBackup()

        _backup = New ScenarioBlastsBackup(m_scenario)

        m_allChargesOfSecondaries = New List(Of Charge)

        ' Positions are read here rather than at construction, so they match the list as it stands
        ' just before execute.
        For Each b In m_secondaryBlasts.Keys.ToList
            m_secondaryBlasts(b) = m_scenario.Blasts.IndexOf(b)
        Next

        ' Every charge of the secondary blasts will be added to the cache list
        m_scenario.UpdateBlastsChargeList()
        For Each pair In m_secondaryBlasts
            For Each ch In pair.Key.Charges
                m_allChargesOfSecondaries.Add(ch)
            Next
        Next

        activeBlast = m_scenario.ActiveBlast

    End Sub

    Protected Overrides Sub InternalExecute(Optional token As System.Threading.CancellationToken = Nothing)

        ' The charges are not deleted; only their BlastId changes below, so they move to the
        ' primary blast.
        For Each pair In m_secondaryBlasts
            m_scenario.Blasts.Remove(pair.Key)
        Next

        ' Every charge of the secondary blasts is added to the primary blast
        For Each ch In m_allChargesOfSecondaries
            ' Charges refer to a blast by its Index. For example, with a primary Index of 2, every
            ' moved charge gets BlastId 2.
            ch.BlastId = m_blast.Index
        Next

        ' If the active blast is merged away, the primary becomes active, so the active blast
        ' stays one that is still in the list.
        If m_secondaryBlasts.ContainsKey(m_scenario.ActiveBlast) Then
            m_scenario.ActiveBlast = m_blast
        End If

        ' Runs after both the removals and the BlastId changes, so it sees the merged state.
        m_scenario.UpdateBlastsChargeList()

    End Sub

    Protected Overrides Sub InternalUndo(Optional token As System.Threading.CancellationToken = Nothing)

        For Each pair In m_secondaryBlasts.OrderBy(Function(p) p.Value)
            ' Each blast goes back at its stored position, in ascending order of those
            ' positions, so the original order comes back. For example, removing B at 1 and
            ' D at 3 from [A,B,C,D] leaves [A,C].
            ' Inserting B at 1 and then D at 3 gives [A,B,C,D] again.
            m_scenario.Blasts.Insert(pair.Value, pair.Key)
        Next

        ' Reverts with the backup taken at InternalBackup, after the secondaries are back in the
        ' list.
        _backup.RevertFormChanges(True, True)

        ' Set after the revert, so the value saved at backup is the one that stays.
        m_scenario.ActiveBlast = activeBlast
        m_scenario.UpdateBlastsChargeList()

    End Sub

    ''' <summary>
    ''' Every check runs and adds its own code, except that having no secondary blasts returns at
    ''' once.
    ''' </summary>
    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of ErrorCodes)
        Dim errors As New List(Of ErrorCodes)

        If m_scenario Is Nothing Then
            errors.Add(ErrorCodes.NoScenario)
        End If

        If m_blast Is Nothing Then
            errors.Add(ErrorCodes.NoBlast)
        End If

        ' If m_scenario is Nothing, ?. yields Nothing, the comparison yields Nothing, and If
        ' treats that as False, so only NoScenario is reported.
        If Not m_blast Is Nothing AndAlso m_scenario?.Blasts.Contains(m_blast) = False Then
            errors.Add(ErrorCodes.BlastIsNotContainedInScenarioBlasts)
        End If

        If m_secondaryBlasts.Count = 0 Then
            errors.Add(ErrorCodes.NoSecondaryBlasts)
            Return errors
        End If

        For Each b In m_secondaryBlasts.Keys
            If b Is Nothing Then
                errors.Add(ErrorCodes.NoSecondaryBlasts)
            End If
            ' A secondary that is not in the list cannot be removed and later reinserted at a
            ' recorded position, so it is an error.
            If m_scenario?.Blasts.Contains(b) = False Then
                errors.Add(ErrorCodes.BlastIsNotContainedInScenarioBlasts)
            End If
        Next

        Return errors

    End Function

    ''' <summary>
    ''' Same checks as for execution, except that the secondaries must now be absent from the list,
    ''' as execute left them.
    ''' </summary>
    Protected Overrides Function GetInternalUndoErrors() As List(Of ErrorCodes)
        Dim errors As New List(Of ErrorCodes)

        If m_scenario Is Nothing Then
            errors.Add(ErrorCodes.NoScenario)
        End If

        If m_blast Is Nothing Then
            errors.Add(ErrorCodes.NoBlast)
        End If

        If Not m_blast Is Nothing AndAlso m_scenario?.Blasts.Contains(m_blast) = False Then
            errors.Add(ErrorCodes.BlastIsNotContainedInScenarioBlasts)
        End If

        If m_secondaryBlasts.Count = 0 Then
            errors.Add(ErrorCodes.NoSecondaryBlasts)
            Return errors
        End If

        For Each b In m_secondaryBlasts.Keys
            If b Is Nothing Then
                errors.Add(ErrorCodes.NoSecondaryBlasts)
            End If
            ' A secondary already in the list would be inserted a second time by undo.
            If m_scenario?.Blasts.Contains(b) Then
                errors.Add(ErrorCodes.BlastIsAlreadyContainedInScenarioBlasts)
            End If
        Next

        Return errors

    End Function

End Class

''' <summary>
''' Removes one blast with Scenario.DeleteBlast. Undo reinserts it at its old position, reverts the
''' scenario backup, and puts back the comparisons it used at their old positions in the project.
''' </summary>
Public Class RemoveBlastFromScenarioCommand
    Inherits AbstractUndoableCommand

    Private ReadOnly m_scenario As Scenario
    Private ReadOnly m_blast As Blast

    ''' <summary>
    ''' Position in Blasts at backup. The undo check below requires the rest of the list to be
    ''' unchanged, so this position still fits.
    ''' </summary>
    Private _backupIndex As Integer
    Dim _backup As ScenarioBlastsBackup
    Dim UsedComparisons As Dictionary(Of Comparison, Integer)
    ''' <summary>
    ''' Snapshot of the blast list at backup, read only by the undo check.
    ''' </summary>
    Dim allBlastsBeforeRemoval As List(Of Blast)

    Public Sub New(scenario As Scenario, blast As Blast)
        m_scenario = scenario
        m_blast = blast
    End Sub


    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_RemoveBlast
        End Get
    End Property

    Protected Overrides Sub InternalBackup()

        _backupIndex = m_scenario.Blasts.IndexOf(m_blast)

        _backup = New ScenarioBlastsBackup(m_scenario)

        ' We are backing up and restoring the comparisons, so that their info is preserved.
        UsedComparisons = New Dictionary(Of Comparison, Integer)

        ' Records each comparison's position in the project list; the indexer overwrites a repeat,
        ' so each comparison is stored once.
        For Each cp In m_scenario.Project.GetUsedComparisonsInBlasts(m_blast)
            UsedComparisons(cp) = m_scenario.Project.Comparisons.IndexOf(cp)
        Next

        allBlastsBeforeRemoval = m_scenario.Blasts.ToList

    End Sub

    Protected Overrides Sub InternalExecute(Optional token As System.Threading.CancellationToken = Nothing)

        m_scenario.DeleteBlast(m_blast)

    End Sub

    Protected Overrides Sub InternalUndo(Optional token As System.Threading.CancellationToken = Nothing)

        ' Reinserted at the backup position before the scenario backup is reverted.
        m_scenario.Blasts.Insert(_backupIndex, m_blast)

        _backup.RevertFormChanges(True, True)

        For Each kp In UsedComparisons.Keys
            ' Comparisons go back in the dictionary's enumeration order, each at the position
            ' recorded for it.
            m_scenario.Project.Comparisons.Insert(UsedComparisons(kp), kp)
        Next

    End Sub

    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of ErrorCodes)

        Dim errs As List(Of AbstractUndoableCommand.ErrorCodes)

        errs = New List(Of ErrorCodes)

        If m_scenario Is Nothing Then
            errs.Add(ErrorCodes.NoScenario)
        End If

        If m_scenario?.Project Is Nothing Then
            errs.Add(ErrorCodes.NoProject)
        End If

        If m_blast Is Nothing Then
            errs.Add(ErrorCodes.NoBlast)
        End If

        If m_scenario?.Blasts.Contains(m_blast) = False Then
            errs.Add(ErrorCodes.BlastIsNotContainedInScenarioBlasts)
        End If

        Return errs

    End Function

    Protected Overrides Function GetInternalUndoErrors() As System.Collections.Generic.List(Of ErrorCodes)

        Dim errs As List(Of ErrorCodes)

        errs = New List(Of ErrorCodes)

        If m_scenario Is Nothing Then
            errs.Add(ErrorCodes.NoScenario)
        End If

        If m_scenario?.Project Is Nothing Then
            errs.Add(ErrorCodes.NoProject)
        End If

        If m_blast Is Nothing Then
            errs.Add(ErrorCodes.NoBlastToRestore)
        End If

        If m_scenario.Blasts.Contains(m_blast) Then
            errs.Add(ErrorCodes.BlastIsAlreadyContainedInScenarioBlasts)
        End If

        If Not m_scenario Is Nothing Then

            ' The list must be the backup snapshot less exactly this blast. With [A,B,C] saved and
            ' B removed, [A,C] passes. If a blast D was added since, the count 3 is not 2 and the
            ' error is raised.
            If m_scenario.Blasts.Count <> allBlastsBeforeRemoval.Count - 1 OrElse
            allBlastsBeforeRemoval.Any(Function(b) b IsNot m_blast AndAlso m_scenario.Blasts.Contains(b) = False) Then
                errs.Add(ErrorCodes.InvalidBlastObjectOrdering)
            End If

        End If

        Return errs

    End Function


End Class

''' <summary>
''' Backup reads the Id just before execute, so undo restores the value it had then, not the one it
''' had at construction.
''' </summary>
Public Class UpdateBlastNameCommand
    Inherits AbstractUndoableCommand

    Private m_blast As Blast
    Private _backupText As String
    Private _newText As String

    Public Sub New(blast As Blast, newName As String)
        m_blast = blast
        _newText = newName
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_ChangeBlastName
        End Get
    End Property

    Protected Overrides Sub InternalBackup()
        _backupText = m_blast.Id
    End Sub

    Protected Overrides Sub InternalExecute(Optional token As System.Threading.CancellationToken = Nothing)
        m_blast.Id = _newText
    End Sub

    Protected Overrides Sub InternalUndo(Optional token As System.Threading.CancellationToken = Nothing)
        m_blast.Id = _backupText
    End Sub

    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of ErrorCodes)

        Dim errs As New List(Of ErrorCodes)

        If m_blast Is Nothing Then
            errs.Add(ErrorCodes.NoBlast)
        End If

        Return errs

    End Function

    Protected Overrides Function GetInternalUndoErrors() As System.Collections.Generic.List(Of ErrorCodes)

        Dim errs As New List(Of ErrorCodes)

        If m_blast Is Nothing Then
            errs.Add(ErrorCodes.NoBlast)
        End If

        Return errs

    End Function

End Class


''' <summary>
''' Restore hands this whole object to the entity's own Restore, which takes what it needs from
''' DeepCopy and RingBackup.
''' </summary>
Public Class RingEntityBackup

    Private _ringEntity As RingEntity
    Private _ringEntityDeepClone As RingEntity
    Private _ringBackup As RingBackup

    ''' <summary>The ring entity, a deep copy of it, and a backup of its ring, taken now.</summary>
    Public Sub New(ringEntity As RingEntity)
        _ringEntity = ringEntity
        ' With a null entity, DeepCopy and RingBackup stay Nothing, and Restore throws.
        If ringEntity IsNot Nothing Then
            _ringEntityDeepClone = RingEntityBinarySerialization.BinaryStreamClone(ringEntity)
            _ringBackup = New RingBackup(ringEntity.Ring)
        End If
    End Sub

    Public ReadOnly Property RingEntity As RingEntity
        Get
            Return _ringEntity
        End Get
    End Property

    Public ReadOnly Property DeepCopy As RingEntity
        Get
            Return _ringEntityDeepClone
        End Get
    End Property

    Public ReadOnly Property RingBackup As RingBackup
        Get
            Return _ringBackup
        End Get
    End Property

    Public Sub Restore()
        If RingEntity Is Nothing Then
            Throw New Exception(My.Resources.UI_Strings.ExceptionRingEntityIsNotInitialized)
        Else
            RingEntity.Restore(Me)
        End If
    End Sub

End Class


''' <summary>
''' A copy of a ring's contents (plane, pivots, holes with their charges and priming points, and
''' slot) taken when the ring is backed up. Restore puts a copy of them back into the same ring,
''' so the backup can be restored again; the holes and their charges go back as the same objects
''' (with their lines, load, sections, explosives and priming points as they were), so a command
''' that holds a hole or a charge can run again after its undo.
''' </summary>
Public Class RingBackup

    ''' <summary>
    ''' Private clone of the ring; Restore reads from a fresh clone of it, never from this one
    ''' directly.
    ''' </summary>
    Private ReadOnly _copy As Ring
    ''' <summary>
    ''' The ring's own hole objects in order; Restore puts these same objects back, so outside
    ''' references to them stay valid.
    ''' </summary>
    Private ReadOnly _holes As List(Of Hole)
    ''' <summary>
    ''' For each hole, at the same index as in _holes, the charge objects it held.
    ''' </summary>
    Private ReadOnly _charges As List(Of List(Of Charge))

    Public Sub New(ring As Ring)
        Me.Ring = ring
        If ring IsNot Nothing Then _copy = ring.Clone()
        If ring IsNot Nothing Then _holes = ring.Holes.ToList()
        If ring IsNot Nothing Then _charges = ring.Holes.Select(Function(h) h.Charges.ToList()).ToList()
    End Sub

    Public ReadOnly Property Ring As Ring

    Public Sub Restore()
        ' Does nothing when there was no ring to back up.
        If Ring Is Nothing OrElse _copy Is Nothing Then Return
        ' Values come from a fresh clone, so nothing in _copy ends up shared with the live ring.
        Dim restored = _copy.Clone()
        ' Fields are copied into the existing Ring rather than replacing it, so anything holding
        ' this Ring sees the restored state.
        Ring.plane = restored.plane
        Ring.Location = restored.Location
        Ring.UseFixedPivots = restored.UseFixedPivots
        Ring.FixedPivots = restored.FixedPivots
        Ring.PivotPoints.Clear()
        Ring.PivotPoints.AddRange(restored.PivotPoints)
        Dim holes = restored.Holes.ToList()
        restored.Holes.Clear()
        Ring.Holes.Clear()
        ' Holes pair by index: clone hole i goes with _holes(i), and its charge j with
        ' _charges(i)(j). The pairing holds because both came from the same ring in the
        ' constructor. For example, hole 2's third charge takes its values from the clone's hole
        ' 2, charge 3.
        For i As Integer = 0 To holes.Count - 1
            Dim h = _holes(i)
            h.Planned = holes(i).Planned
            h.Surveyed = holes(i).Surveyed
            h.Load = holes(i).Load
            h.Charges.Clear()
            For j As Integer = 0 To holes(i).Charges.Count - 1
                Dim c = holes(i).Charges(j)
                With _charges(i)(j)
                    .chargePolyline = c.chargePolyline
                    .Explosive = c.Explosive
                    .Radius = c.Radius
                    .BlastId = c.BlastId
                    .Sequence = c.Sequence
                    .RelativeSequence = c.RelativeSequence
                    .Label = c.Label
                    .ChargeTypeID = c.ChargeTypeID
                    .primingPoints.Clear()
                    For Each p In c.primingPoints
                        ' Each priming point is cloned with the original charge passed in, so it
                        ' belongs to the charge object that goes back into the hole.
                        .primingPoints.Add(p.Clone(_charges(i)(j)))
                    Next
                End With
                h.Charges.Add(_charges(i)(j))
            Next
            Ring.Holes.Add(h)
        Next
        Ring.UnDrilledHoles.Clear()
        Ring.UnDrilledHoles.AddRange(restored.UnDrilledHoles)
        Ring.Slot = restored.Slot
        ' The slot comes from the clone, so its back-reference is pointed at the live ring.
        If Ring.Slot IsNot Nothing Then Ring.Slot.Ring = Ring
    End Sub

End Class
