' Base for undoable commands that edit charges on one ring entity; it holds the charges, the
' target value, a minimum and an exact-value flag. Backup snapshots the whole ring entity, and
' undo restores that snapshot and then signals a geometry change.
Imports UUBase
Imports UUBase.Common.Core

Namespace Commands.Charges

    Public MustInherit Class AbstractChargeCommand
        Inherits AbstractUndoableCommand

        Protected ReadOnly Charges As List(Of Charge)
        Protected ReadOnly RingEntity As RingEntity
        Protected ReadOnly UpdateToExactValue As Boolean

        Public ReadOnly MinimumValue As Double
        Protected ReadOnly NewValue As Double

        Protected _sourceRingset As RingSet
        Protected _sourceScenario As Aegis.Scenario
        Protected _sourceProject As Aegis.Project
        Protected _ringEntityBackup As RingEntityBackup

        ''' <summary>
        ''' Ring set, scenario and project are read once here through ?. chains, so a missing link
        ''' leaves the rest Nothing. NewValue and MinimumValue default to NaN.
        ''' </summary>
        Public Sub New(charges As List(Of Charge), ringEntity As RingEntity, Optional newValue As Double = Double.NaN, Optional updateToExactValue As Boolean = False, Optional minimumValue As Double = Double.NaN)

            Me.Charges = charges
            Me.RingEntity = ringEntity
            Me.UpdateToExactValue = updateToExactValue
            Me.MinimumValue = minimumValue
            Me.NewValue = newValue

            _sourceRingset = Me.RingEntity?.RingSet

            _sourceScenario = _sourceRingset?.Scenario
            _sourceProject = _sourceScenario?.Project

        End Sub

        Protected Overrides Sub InternalBackup()
            _ringEntityBackup = New RingEntityBackup(RingEntity)
        End Sub

        ''' <summary>
        ''' Any failure, including undo before backup, surfaces as the generic invalid-undo-state
        ''' exception, and the original exception is not kept.
        ''' </summary>
        Protected Overrides Sub InternalUndo(Optional token As System.Threading.CancellationToken = Nothing)

            Try
                _ringEntityBackup.Restore()
                RingEntity.notifyGeometryChange()
            Catch ex As Exception
                Throw New Exception(My.Resources.UI_Strings.ExceptionInvalidUndoState)
            End Try

        End Sub

    End Class

End Namespace
