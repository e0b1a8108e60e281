' Base for slot commands on a ring entity. Execute records the entity's edit state, its
' manual-slot flag, its ring, and the ring's holes and slot; Undo writes those values back.
' Subclasses supply the name, validation and error code, and may override Execute and Undo. Undo
' depends on values captured by an earlier Execute, and Redo just runs Execute again.
Imports UUBase.Commands
Imports UUBase.Common.Core

Namespace Commands.Slots
    Public MustInherit Class AbstractSlotCommand
        Implements IUndoableCommand

        Protected ReadOnly Slot As Slot
        Protected ReadOnly RingEntity As RingEntity
        Protected _cachedRingEntityState As RingEntity.EditStates
        Protected _cachedRingSlotState As Boolean
        Protected _cachedRing As Ring
        ''' <summary>
        ''' A separate list holding the ring's holes, so Undo can refill the ring's own list after a
        ''' subclass changes it.
        ''' </summary>
        Protected _cachedHoles As List(Of Hole)
        Protected _cachedSlot As Slot

        Protected Sub New(slot As Slot, ringEntity As RingEntity)
            Me.Slot = slot
            Me.RingEntity = ringEntity
        End Sub

        Public MustOverride ReadOnly Property CommandName As String Implements IUndoableCommand.CommandName

        Public MustOverride Function CanExecute() As Boolean Implements IUndoableCommand.CanExecute

        Public MustOverride Function GetErrorCode() As [Enum] Implements IUndoableCommand.GetErrorCode

        Public Overridable Sub Execute() Implements IUndoableCommand.Execute
            ' RingEntity may be Nothing; these reads are skipped then, so the check below is reached.
            If RingEntity IsNot Nothing Then
                _cachedRingEntityState = RingEntity.EditState
                _cachedRingSlotState = RingEntity.SlotWasManuallyChanged
                _cachedRing = RingEntity.Ring
            End If

            _cachedHoles = New List(Of Hole)()

            ' When there is no ring, the hole cache stays empty and _cachedSlot is not set. Undo
            ' then throws, because it finds no ring slot.
            If RingEntity?.Ring Is Nothing Then
                Exit Sub
            End If

            If RingEntity.Ring.Holes IsNot Nothing Then
                For Each hole In RingEntity.Ring.Holes
                    _cachedHoles.Add(hole)
                Next
            End If

            _cachedSlot = RingEntity.Ring.Slot
        End Sub

        Public Overridable Sub Undo() Implements IUndoableCommand.Undo
            Do
                Dim rootSlot As Slot = RingEntity?.Ring?.Slot

                ' The check reads the current ring's slot but restores the cached ring. If it
                ' fails, Undo throws before anything is changed or notified.
                If rootSlot Is Nothing OrElse Slot Is Nothing OrElse _cachedHoles Is Nothing OrElse _cachedRing Is Nothing Then Throw New Exception("Do not enough data for undo change.")

                _cachedRing.Holes.Clear()
                _cachedRing.Holes.AddRange(_cachedHoles)
                _cachedRing.Slot = _cachedSlot

                ' Puts the original ring back if a subclass replaced it.
                If RingEntity.Ring IsNot _cachedRing Then
                    RingEntity.Ring = _cachedRing
                End If

                RingEntity.SlotWasManuallyChanged = _cachedRingSlotState
                Exit Do
            Loop While 0
            RingEntity.notifyGeometryChange()
            RingEntity.EditState = _cachedRingEntityState
            SetActiveSlot()
        End Sub

        Public Sub Redo() Implements IUndoableCommand.Redo
            Execute()
        End Sub

        Protected Sub SetActiveSlot()
            ' RingEntity is already a RingEntity, so this only marks its slot selected when it is
            ' not Nothing.
            Dim blastEntity As RingEntity = TryCast(If(RingEntity, Nothing), RingEntity)

            If blastEntity IsNot Nothing Then
                blastEntity.SlotSelected = True
            End If
        End Sub
    End Class
End Namespace
