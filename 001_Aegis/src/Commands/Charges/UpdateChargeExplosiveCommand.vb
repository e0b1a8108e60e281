' Replaces the explosive of a set of charges in one ring entity as an undoable command.
' InternalExecute assigns each charge the result of its own Clone call on the chosen explosive and
' then notifies the ring entity. The command carries no numeric value, so the base receives NaN
' for both the value and the minimum. GetInternalExecutionErrors reduces the per-charge checks to
' flags for blasted, frozen and foreign charges and turns each flag into at most one code after
' the loop. GetInternalUndoErrors checks by reference that the source project, scenario, ring set
' and ring entity still nest, and that a backup exists.
Imports Aegis.My.Resources
Imports UUBase
Imports UUBase.Common.Core

Namespace Commands.Charges

    Public Class UpdateChargeExplosiveCommand
        Inherits AbstractChargeCommand

        ''' <summary>
        ''' The explosive chosen by the caller; charges receive the results of Clone on it, not this
        ''' instance itself.
        ''' </summary>
        Private ReadOnly _newExplosive As Explosive

        Public Sub New(charges As List(Of Charge), ringEntity As RingEntity, newExplosiveProduct As Explosive)
            ' NaN and False fill the value, exact flag and minimum, which nothing in this class
            ' reads.
            MyBase.New(charges, ringEntity, Double.NaN, False, Double.NaN)
            _newExplosive = newExplosiveProduct
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return UI_Strings.str_Update_Charge_Explosive
            End Get
        End Property


        Protected Overrides Sub InternalExecute(Optional token As Threading.CancellationToken = Nothing)
#If DEBUG Then
            Trace.Write("START: " + Me.ToString)
#End If

            For Each c In Me.Charges
                ' Clone is called once per charge, so each charge gets a separate result rather
                ' than _newExplosive itself.
                c.Explosive = _newExplosive.Clone()
            Next

            RingEntity.ChargesManuallyChanged(Nothing)

        End Sub

        ''' <summary>
        ''' Blasted, frozen and foreign charges are each reported at most once, however many charges
        ''' trigger them; a missing charge is added once per occurrence.
        ''' </summary>
        Protected Overrides Function GetInternalExecutionErrors() As List(Of AbstractUndoableCommand.ErrorCodes)

            Dim errors As New List(Of AbstractUndoableCommand.ErrorCodes)

            If Me.Charges Is Nothing Then
                errors.Add(ErrorCodes.CHARGE_MISSING)
            End If

            If Me.RingEntity Is Nothing Then
                errors.Add(ErrorCodes.RINGENTITY_MISSING)
            End If

            If Me.RingEntity IsNot Nothing AndAlso Me.RingEntity.Ring Is Nothing Then
                errors.Add(ErrorCodes.RING_MISSING)
            End If

            ' These flags latch, so once one is true it is not re-evaluated and later charges
            ' cannot clear it.
            Dim isInBlast As Boolean = False
            Dim hasCharges As Boolean = False
            Dim isInFrozenHole As Boolean = False

            If Me.Charges IsNot Nothing Then
                For Each _slotcharge In Me.Charges
                    If _slotcharge Is Nothing Then
                        errors.Add(ErrorCodes.CHARGE_MISSING)
                    Else
                        If Not isInBlast Then
                            isInBlast = _slotcharge.isInBlast
                        End If

                        If Not isInFrozenHole Then
                            ' The frozen test looks for this exact charge instance among the
                            ' charges of every hole in the ring's slot.
                            If Me.RingEntity?.Ring?.Slot?.Holes IsNot Nothing Then
                                ' Check here if the ring belongs to a frozen hole (at the specified depth)
                                isInFrozenHole = Me.RingEntity.Ring.Slot.Holes.SelectMany(Function(h) h.Charges).Where(Function(slotcharge) _slotcharge Is slotcharge).Any
                            End If
                        End If


                        ' hasCharges records a charge whose hole is not in the ring's own hole
                        ' list.
                        If Me.RingEntity?.Ring?.Holes IsNot Nothing Then
                            If _slotcharge?.Hole IsNot Nothing AndAlso Not Me.RingEntity.Ring.Holes.Contains(_slotcharge.Hole) Then
                                hasCharges = True
                            End If
                        End If
                    End If
                Next
            End If

            ' Check for charges in frozen holes
            If isInFrozenHole Then
                errors.Add(ErrorCodes.CHARGES_IN_FROZEN_HOLES)
            End If

            ' Check for charges in blasted holes
            If isInBlast Then
                errors.Add(ErrorCodes.CHARGES_IN_BLASTED_HOLES)
            End If

            ' A foreign charge found in the slot's holes is reported only as frozen, so these two
            ' codes never appear together.
            If hasCharges AndAlso Not isInFrozenHole Then
                errors.Add(ErrorCodes.CHARGE_DOES_NOT_BELONG_TO_HOLE)
            End If


            Return errors
        End Function


        ''' <summary>
        ''' A missing ring entity reports RINGENTITY_MISSING here; the remaining checks confirm by
        ''' reference that project, scenario, ring set and ring entity still nest and that the
        ''' backup ring entity exists.
        ''' </summary>
        Protected Overrides Function GetInternalUndoErrors() As List(Of AbstractUndoableCommand.ErrorCodes)

            Dim errors As New List(Of AbstractUndoableCommand.ErrorCodes)

            Dim referenceComparer = New UUBase.Common.EqualityComparers.ObjectReferenceComparer()

            If Me.RingEntity Is Nothing Then
                errors.Add(ErrorCodes.RINGENTITY_MISSING)
            End If

            If Me._sourceProject Is Nothing Then
                errors.Add(ErrorCodes.PROJECT_MISSING)
            End If
            If Me._sourceRingset Is Nothing Then
                errors.Add(ErrorCodes.RINGSET_MISSING)
            End If
            If Me._sourceScenario Is Nothing Then
                errors.Add(ErrorCodes.SCENARIO_MISSING)
            End If

            If Me._sourceProject IsNot Nothing Then
                If Not Me._sourceProject.Scenarios.Contains(Me._sourceScenario, referenceComparer) Then
                    errors.Add(ErrorCodes.SOURCE_SCENARIO_NOT_IN_PROJECT)
                End If
            End If

            If Me._sourceScenario IsNot Nothing Then

                If Not Me._sourceScenario.RingSets.Contains(Me._sourceRingset, referenceComparer) Then
                    errors.Add(ErrorCodes.SOURCE_RINGSET_NOT_IN_SCEANRIO)
                End If

            End If

            If Me._sourceRingset IsNot Nothing Then
                If Not Me._sourceRingset.RingEntities.Contains(Me.RingEntity, referenceComparer) Then
                    errors.Add(ErrorCodes.SOURCE_RINGENTITY_NOT_IN_RINGSET)
                End If
            End If

            ' The back up copy needs to exist
            If Me._ringEntityBackup Is Nothing Then
                errors.Add(ErrorCodes.BACKUP_RING_ENTITY_MISSING)
            End If

            Return errors
        End Function

    End Class

End Namespace
