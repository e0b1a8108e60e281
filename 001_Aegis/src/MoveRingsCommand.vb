' Moves the selected rings along their set's reference line by a fixed distance, as an undoable
' command. Backup saves, per ring, an entity backup, its ring set and its line parameter. Execute
' turns the distance into a parameter step and notifies each ring. Undo restores each entity
' backup and then the saved parameter. The undo error check compares rings against the saved sets.
Imports System.Threading
Imports Aegis.MoveRings
Imports UUBase
Imports UUBase.Common.Math.Geometry
Imports UUBase.Extensions

Public Class MoveRingsCommand
    Inherits AbstractUndoableCommand

    Private _backups As List(Of RingEntityBackup)
    ''' <summary>
    ''' Ring set per ring at backup time; the undo check uses it to find rings that have since moved
    ''' to another set.
    ''' </summary>
    Private _ringSetBackups As Dictionary(Of RingEntity, RingSet)
    ''' <summary>
    ''' Each ring's place along its reference line at backup time: the move changes only that, which
    ''' the ring's own backup (its plane and holes) doesn't hold, so undo puts it back from here.
    ''' </summary>
    Private _lineParameterBackups As Dictionary(Of RingEntity, Double)

    Private ReadOnly _direction As MeasureFrom
    Private ReadOnly _deltaDistance As Double
    ''' <summary>
    ''' Backup, execute and both error checks each enumerate this separately, so each pass sees
    ''' whatever it yields at that time.
    ''' </summary>
    Private ReadOnly _selectedRings As IEnumerable(Of RingEntity)

    Public Sub New(direction As MeasureFrom, distance As Double, selectedRings As IEnumerable(Of RingEntity))
        Me._direction = direction
        Me._deltaDistance = distance
        Me._selectedRings = selectedRings
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return My.Resources.UI_Strings.str_Move_Rings
        End Get
    End Property

    Protected Overrides Sub InternalBackup()
        _backups = New List(Of RingEntityBackup)

        _ringSetBackups = New Dictionary(Of RingEntity, RingSet)
        ' ToDictionary throws on a ring selected twice, before any entity backup is taken.
        _lineParameterBackups = _selectedRings.ToDictionary(Function(ringEntity) ringEntity, Function(ringEntity) ringEntity.ReferenceLineParameter)
        For Each ringEntity In _selectedRings
            _ringSetBackups.Add(ringEntity, ringEntity.RingSet)

            _backups.Add(New RingEntityBackup(ringEntity))
        Next
    End Sub

    Protected Overrides Sub InternalExecute(Optional token As CancellationToken = Nothing)
        Dim distance = Me._deltaDistance
        ' A positive distance raises the parameter. Only MoveToStartOfReferenceLine negates it, so
        ' every other direction moves toward the end.
        If Me._direction <> MeasureFrom.MoveToStartOfReferenceLine Then
            '' just don't do anything.
        Else
            '' Moving toward the start. Flip the sign on distance.
            distance = distance * -1
        End If

        For Each _entity In Me._selectedRings
            With _entity
                ' Distance over path length gives the parameter step: 5 units on a 200-unit path
                ' adds 0.025. The cast throws if the reference line is not a PiecewiseLinearPath3.
                .ReferenceLineParameter += distance / CType(_entity.RingSet.ReferenceLine, PiecewiseLinearPath3).length
                .notifyGeometryChange()
            End With
        Next
    End Sub

    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of UUBase.AbstractUndoableCommand.ErrorCodes)
        Dim errors = New List(Of AbstractUndoableCommand.ErrorCodes)

        If Me._selectedRings.Any(Function(_entity) _entity.RingSet Is Nothing) Then
            errors.Add(AbstractUndoableCommand.ErrorCodes.UIString_Error_NoRingSet)
        End If

        If Me._selectedRings.Any(Function(_entity) _entity.ContainsLockedHoles OrElse _entity.RingAssociatedWithBlast) Then
            errors.Add(AbstractUndoableCommand.ErrorCodes.UIString_Error_Blasted)
        End If

        ' Negative values within the EffectivelyZero tolerance pass without an error.
        If Me._deltaDistance < 0.0 Then
            If Not Me._deltaDistance.EffectivelyZero Then
                errors.Add(AbstractUndoableCommand.ErrorCodes.UIString_Error_MovementCantBeNegative)
            End If
        End If

        Return errors
    End Function

    Protected Overrides Sub InternalUndo(Optional token As CancellationToken = Nothing)
        If Me._backups IsNot Nothing Then
            For Each backup In Me._backups
                backup.Restore()
                ' Set after Restore so the saved parameter is the final value. The notify that
                ' follows makes the ring recompute its geometry from it.
                backup.RingEntity.ReferenceLineParameter = _lineParameterBackups(backup.RingEntity)
                backup.RingEntity.notifyGeometryChange()
            Next
        End If
    End Sub

    Protected Overrides Function GetInternalUndoErrors() As System.Collections.Generic.List(Of UUBase.AbstractUndoableCommand.ErrorCodes)
        Dim errors = New List(Of AbstractUndoableCommand.ErrorCodes)

        ' Indexing the saved sets throws for a ring that has no backup entry.
        If Me._selectedRings IsNot Nothing AndAlso Me._selectedRings.Any(
                Function(entity) Me._ringSetBackups(entity) IsNot entity.RingSet OrElse
                                 Not entity.RingSet.RingEntities.Contains(entity)) Then
            errors.Add(AbstractUndoableCommand.ErrorCodes.UIString_Error_Assoc)
        End If

        Return errors
    End Function

End Class
