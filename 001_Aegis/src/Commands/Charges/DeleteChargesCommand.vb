' Deletes a chosen set of charges from their holes as an undoable command on one ring entity.
' Before running, GetInternalExecutionErrors rejects the deletion if the charge list or ring
' entity is missing, or if any charge has no hole, is already in a blast, also sits among the ring
' slot's hole charges, or lies in a hole outside the ring. InternalExecute then removes each
' charge and notifies the ring entity once. Undo is allowed only while the stored project,
' scenario, ring set and ring entity still contain one another by reference and a backup exists.
Imports UUBase.Common.Core

Namespace Commands.Charges
    Public Class DeleteChargesCommand
        Inherits AbstractChargeCommand

        Public Sub New(charges As List(Of UUBase.Common.Core.Charge), ringEntity As RingEntity)
            ' Deletion sets no new position, so the value and minimum length passed to the base
            ' are NaN and the exact-value flag is False.
            MyBase.New(charges, ringEntity, Double.NaN, False, Double.NaN)

        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return My.Resources.UI_Strings.str_Delete_Charge
            End Get
        End Property
        Protected Overrides Sub InternalExecute(Optional token As Threading.CancellationToken = Nothing)

            ' Each charge is removed from its own hole's list, which relies on validation having
            ' rejected charges whose Hole is Nothing.
            For Each charge In Charges
                charge.Hole.Charges.Remove(charge)
            Next

            ' The ring entity is notified once, after every removal, not once per charge.
            RingEntity.ChargesManuallyChanged()

        End Sub

        ''' <summary>
        ''' Validates if this execution could be performed.
        ''' </summary>
        Protected Overrides Function GetInternalExecutionErrors() As List(Of UUBase.AbstractUndoableCommand.ErrorCodes)
            Dim oErrors As New List(Of UUBase.AbstractUndoableCommand.ErrorCodes)

            If Me.Charges Is Nothing Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.ChargeNull)
            If RingEntity Is Nothing Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceRingEntityNull)

            ' The per-charge checks below dereference both Charges and RingEntity, so validation
            ' stops here with only the null errors.
            If Me.Charges Is Nothing OrElse RingEntity Is Nothing Then Return oErrors

            Dim oChargeWithoutHole As Boolean = False
            Dim oChargeAlreadyFired = False
            Dim oChargeNotInRingEntity As Boolean = False
            Dim oChargeHasSteppingOn As Boolean = False

            ' The flags only ever go from False to True, so each error code is added at most once;
            ' three charges without holes still yield a single ChargeHasNoHole.
            For Each oCharge In Me.Charges
                If oCharge.Hole Is Nothing Then
                    If oChargeWithoutHole = False Then
                        oChargeWithoutHole = True
                    End If
                Else
                    If oChargeAlreadyFired = False Then
                        oChargeAlreadyFired = oCharge.isInBlast
                    End If

                    If oChargeHasSteppingOn = False Then
                        If RingEntity.Ring.Slot IsNot Nothing Then
                            ' This searches every charge of every hole in the ring's slot for this
                            ' same instance; a match is reported as ChargeIsBase, and the check is
                            ' skipped when the ring has no slot.
                            oChargeHasSteppingOn = RingEntity.Ring.Slot.Holes.SelectMany(Function(h) h.Charges).Where(Function(slotCharge) slotCharge Is oCharge).Any
                        End If
                    End If

                    If (oCharge.Hole Is Nothing) OrElse (RingEntity.Ring.Holes.Contains(oCharge.Hole) = False) Then
                        oChargeNotInRingEntity = True
                    End If
                End If

            Next

            If oChargeHasSteppingOn Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.ChargeIsBase)

            If oChargeWithoutHole Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.ChargeHasNoHole)
            If oChargeAlreadyFired Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.ChargeAlreadyFired)
            If oChargeNotInRingEntity Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.ChargeDoesntBelongRingEntity)

            Return oErrors
        End Function

        ''' <summary>
        ''' Lists the reasons an undo cannot run, from the stored source chain and the ring entity
        ''' backup.
        ''' </summary>
        Protected Overrides Function GetInternalUndoErrors() As List(Of UUBase.AbstractUndoableCommand.ErrorCodes)
            Dim oErrors As New List(Of UUBase.AbstractUndoableCommand.ErrorCodes)
            ' A reference comparer makes each Contains test mean "this exact instance is still
            ' present", not an equal copy.
            Dim oComparer = New UUBase.Common.EqualityComparers.ObjectReferenceComparer

            If Me.Charges Is Nothing Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.ChargeNull)
            If RingEntity Is Nothing Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceRingEntityNull)
            If _sourceProject Is Nothing Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceProjectNull)
            If _sourceRingset Is Nothing Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceRingSetNull)
            If _sourceScenario Is Nothing Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceScenarioNull)

            If _sourceProject IsNot Nothing Then
                If Not _sourceProject.Scenarios.Contains(_sourceScenario, oComparer) Then
                    oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceScenarioDoesntExistinCurrentProject)
                End If
            End If


            If _sourceScenario IsNot Nothing Then
                If Not _sourceScenario.RingSets.Contains(_sourceRingset, oComparer) Then
                    oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceRingsetDoesntExistinCurrentScenario)
                End If
            End If

            If _sourceRingset IsNot Nothing Then
                If Not _sourceRingset.RingEntities.Contains(Me.RingEntity, oComparer) Then
                    oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceRingEntityDoesntExistInCurrentRingSet)
                End If
            End If

            If _ringEntityBackup Is Nothing Then
                oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.BackupNull)
            End If

            Return oErrors

        End Function

    End Class
End Namespace
