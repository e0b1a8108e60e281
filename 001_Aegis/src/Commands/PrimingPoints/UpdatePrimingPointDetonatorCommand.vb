' Gives every priming point on a ring its own Clone of one detonator, and keeps what is needed to
' undo that. Execute first asks CanExecute, which maps GetErrorCode to a Boolean, and throws if
' any check fails. Otherwise it caches each point's current detonator and the ring's edit state,
' assigns the new detonator and notifies the ring. Undo reads those caches, so it works only after
' a successful Execute has created them.
Imports UUBase.Commands
Imports UUBase.Common.Core

Namespace Commands.PrimingPoints
    Public Class UpdatePrimingPointDetonatorCommand : Implements IUndoableCommand

        ''' <summary>
        ''' CanExecute treats only the zero value, None, as success.
        ''' </summary>
        Public Enum Errors
            None = 0
            NullPrimingPoint = 1
            NullCharge = 2
            NullRing = 3
            HoleNotInRing = 4
            NewDetonatorIsNothing = 5
        End Enum

        Private ReadOnly newDetonatorProduct As Detonator
        Private ReadOnly primingPoints As List(Of PrimingPoint)
        Private ReadOnly editedRingEntity As RingEntity

        Private CachedDetonators As Dictionary(Of PrimingPoint, Detonator)
        Private CachedRingStatus As RingEntity.EditStates

        Public Sub New(primingPoints As List(Of PrimingPoint), ringEntity As RingEntity, newDetonatorProduct As Detonator)
            Me.primingPoints = primingPoints
            Me.editedRingEntity = ringEntity
            Me.newDetonatorProduct = newDetonatorProduct
        End Sub

        Public ReadOnly Property CommandName As String Implements IUndoableCommand.CommandName
            Get
                Return My.Resources.UI_Strings.str_Update_Priming_Point_Detonator
            End Get
        End Property

        Public Sub Execute() Implements IUndoableCommand.Execute
            If CanExecute() Then
                CachedDetonators = New Dictionary(Of PrimingPoint, Detonator)
                For Each pp As PrimingPoint In primingPoints
                    ' Points that had no detonator are cached as Nothing, so undo clears them
                    ' again.
                    CachedDetonators.Add(pp, If(pp.Detonator Is Nothing, Nothing, pp.Detonator.Clone))
                Next
                ' Read before PrimersManuallyChanged so Undo can put back the state from before
                ' this edit.
                CachedRingStatus = editedRingEntity.EditState
                For Each pp As PrimingPoint In primingPoints
                    pp.Detonator = newDetonatorProduct.Clone
                Next
                editedRingEntity.PrimersManuallyChanged()
            Else
                Throw New Exception("Errors occured while assigning the detonator to the PrimingPoints.")
            End If
        End Sub

        Public Sub Undo() Implements IUndoableCommand.Undo
            If editedRingEntity Is Nothing OrElse editedRingEntity.Ring Is Nothing OrElse primingPoints Is Nothing Then Throw New Exception("RingEntity is invalid")
            For Each pp As PrimingPoint In primingPoints
                ' Points are restored in order, so those before a missing entry are already
                ' reverted when this throws.
                If Not CachedDetonators.ContainsKey(pp) Then Throw New Exception("RingEntity is invalid")
                pp.Detonator = CachedDetonators(pp)
            Next

            editedRingEntity.EditState = CachedRingStatus
            ' Undo signals a geometry change rather than calling PrimersManuallyChanged as Execute
            ' does.
            editedRingEntity.notifyGeometryChange()
        End Sub

        Public Sub Redo() Implements IUndoableCommand.Redo
            Throw New NotImplementedException()
        End Sub

        Public Function CanExecute() As Boolean Implements IUndoableCommand.CanExecute
            ' For example, a NullCharge result converts to 2 and fails, while None converts to 0
            ' and passes.
            Return Convert.ToInt32(GetErrorCode()) = 0
        End Function

        Public Function GetErrorCode() As [Enum] Implements IUndoableCommand.GetErrorCode
            ' The checks run in order and the first failure wins, so a list with a null point and
            ' a null ring reports NullPrimingPoint.
            If primingPoints Is Nothing OrElse primingPoints.Where(Function(pp) pp Is Nothing).Any() Then Return Errors.NullPrimingPoint
            If editedRingEntity Is Nothing Then Return Errors.NullRing
            If newDetonatorProduct Is Nothing Then Return Errors.NewDetonatorIsNothing

            For Each pp As PrimingPoint In primingPoints
                If pp.Charge Is Nothing Then Return Errors.NullCharge
                ' Each point's charge must sit in a hole of the edited ring, and the first point
                ' that fails a check decides the code.
                If Not editedRingEntity.Ring.Holes.Contains(pp.Charge.Hole) Then Return Errors.HoleNotInRing
            Next

            Return Errors.None
        End Function

    End Class

End Namespace
