' Moves the toe of several charges to a new value as an undoable command on one ring entity.
' InternalExecute works in two passes: it first works out a target toe for every charge, throwing
' in exact mode and adjusting otherwise, and only then applies all the targets. Any throw
' therefore comes before a single charge has been changed. GetInternalExecutionErrors reports the
' same bounds as error codes ahead of execution, and GetInternalUndoErrors checks that the stored
' source chain and backup are still usable.
Imports Aegis.Extensions
Imports UUBase.Common.Core

Namespace Commands.Charges
    Public Class UpdateChargeToeCommand
        Inherits AbstractChargeCommand

        ''' <summary>
        ''' minimumChargeLength becomes MinimumValue, the smallest gap allowed between a charge's
        ''' From and its toe; exactValue True means an unusable toe is rejected rather than
        ''' adjusted.
        ''' </summary>
        Public Sub New(charges As List(Of UUBase.Common.Core.Charge), re As RingEntity, newToe As Double, Optional exactValue As Boolean = True, Optional minimumChargeLength As Double = 0.001)
            MyBase.New(charges, re, newToe, exactValue, minimumChargeLength)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return My.Resources.UI_Strings.str_Update_Charge_Toe
            End Get
        End Property
        Protected Overrides Sub InternalExecute(Optional token As Threading.CancellationToken = Nothing)

            'First loop to precheck all
            Dim oVerifiedAlternateToes As New Dictionary(Of UUBase.Common.Core.Charge, Double)

            For Each charge In Me.Charges
                Dim oNewToe = Me.NewValue
                ' Example: From 2.0, MinimumValue 0.001, NewValue 1.5. In exact mode this throws;
                ' otherwise the toe is raised to 2.001.
                If oNewToe < charge.From + MinimumValue Then
                    If Me.UpdateToExactValue = True Then
                        Throw New Exception(My.Resources.UI_Strings.ex_CommandValidationError)
                    Else
                        oNewToe = charge.From + MinimumValue
                    End If
                End If

                Dim oAlternativeToe As Double = Double.NaN
                ' When TryGetValidToe rejects the toe, its alternative is used only in non-exact
                ' mode and only if it is not NaN; every other case throws.
                If Not UUBase.Common.Core.ChargeExtensions.TryGetValidToe(charge, oNewToe, oAlternativeToe, Me.MinimumValue) Then
                    If Me.UpdateToExactValue = True OrElse Double.IsNaN(oAlternativeToe) Then
                        Throw New Exception(My.Resources.UI_Strings.ex_CommandValidationError)
                    Else
                        oNewToe = oAlternativeToe
                    End If
                End If

                ' Adding a key that is already present makes Dictionary.Add throw, which still
                ' happens before any charge is updated.
                oVerifiedAlternateToes.Add(charge, oNewToe)

            Next

            'Second loop to update
            For Each charge In Me.Charges
                ' The second pass only applies values that were all checked in the first pass.
                charge.UpdateToe(oVerifiedAlternateToes.Item(charge))
            Next

            ' The changed charges are passed along, whereas the delete command notifies without
            ' arguments.
            RingEntity.ChargesManuallyChanged(Me.Charges)

        End Sub

        ''' <summary>
        ''' Validates if this execution could be performed.
        ''' </summary>
        Protected Overrides Function GetInternalExecutionErrors() As List(Of UUBase.AbstractUndoableCommand.ErrorCodes)

            Dim oErrors As New List(Of UUBase.AbstractUndoableCommand.ErrorCodes)

            If Me.Charges Is Nothing OrElse Me.Charges.Any(Function(charge) charge Is Nothing) Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.ChargeNull)

            If Me.RingEntity?.Ring Is Nothing Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceRingEntityNull)

            If Me.UpdateToExactValue AndAlso Me.NewValue < 0 Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.ManualNewToeToBeZeroOrBigger)

            ' The per-charge checks run only when the list exists and holds no Nothing entries, so
            ' the members of charge used below can be read.
            If Not Me.Charges Is Nothing AndAlso Not Me.Charges.Any(Function(charge) charge Is Nothing) Then

                Dim oParentRings = Me.Charges.Select(Of UUBase.Common.Core.Hole)(Function(c) c.Hole)
                Dim oDistinctParentRings = oParentRings.Distinct
                ' Distinct over the parent holes detects two charges in the same hole; for
                ' example, holes A, A and B give counts of 3 and 2, which adds the error.
                If oParentRings.Count <> oDistinctParentRings.Count Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SelectedChargesFromSameRing)

                For Each charge In Me.Charges
                    If charge Is Nothing Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.ChargeNull)

                    If charge.Hole Is Nothing Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.ChargesHaveNoHole)

                    If Not Me.RingEntity?.Ring Is Nothing AndAlso Not charge.Hole Is Nothing Then
                        If Not Me.RingEntity.Ring.Holes.Contains(charge.Hole) Then
                            oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.ChargesNotInRingEntity)
                        End If
                    End If

                    If charge.isInBlast Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.ChargeAlreadyFired)

                    ' The bound checks apply only to an exact, non-negative value; in non-exact
                    ' mode InternalExecute adjusts the toe instead of failing.
                    If Me.NewValue >= 0 AndAlso Me.UpdateToExactValue Then
                        Dim oToeIsBiggerThanLength As Boolean = charge.Hole IsNot Nothing AndAlso Me.NewValue > charge.Hole.length
                        Dim oToeAssignedIsSmallerThanChargeFrom As Boolean = Me.NewValue < charge.From
                        ' This catches toes that are past From but closer to it than MinimumValue;
                        ' for example, From 2.0 and NewValue 2.0005 with a minimum of 0.001.
                        Dim oToeAssignedIsSmallerThanChargeFromPlusTolerance As Boolean = Me.NewValue < (charge.From + Me.MinimumValue)

                        If oToeIsBiggerThanLength Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.NewToeBigerThanLength)
                        If oToeAssignedIsSmallerThanChargeFrom Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.NewToeToBeZeroOrBigger)
                        If oToeAssignedIsSmallerThanChargeFromPlusTolerance Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.NewToeMinimumChargeToleranceNotFulFilled)

                        Dim oAlternativeToe As Double = 0
                        ' TryGetValidToe is consulted only after the simple bounds pass, so
                        ' NewToeInvalid is never added alongside a bounds error for the same
                        ' charge.
                        If Not oToeIsBiggerThanLength AndAlso Not oToeAssignedIsSmallerThanChargeFrom AndAlso Not oToeAssignedIsSmallerThanChargeFromPlusTolerance AndAlso Not UUBase.Common.Core.ChargeExtensions.TryGetValidToe(charge, Me.NewValue, oAlternativeToe, Me.MinimumValue) Then
                            oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.NewToeInvalid)
                        End If
                    End If
                Next

            End If

            Return oErrors

        End Function

        ''' <summary>
        ''' Unlike the delete command's undo check, this one does not test whether Charges is
        ''' Nothing.
        ''' </summary>
        Protected Overrides Function GetInternalUndoErrors() As List(Of UUBase.AbstractUndoableCommand.ErrorCodes)
            Dim oErrors As New List(Of UUBase.AbstractUndoableCommand.ErrorCodes)
            ' Reference comparison means each link of the project, scenario, ring set and ring
            ' entity chain must be the same stored instance.
            Dim oComparer = New UUBase.Common.EqualityComparers.ObjectReferenceComparer

            If RingEntity Is Nothing Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceRingEntityNull)
            If _sourceProject Is Nothing Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceProjectNull)
            If _sourceRingset Is Nothing Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceRingSetNull)
            If _sourceScenario Is Nothing Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceScenarioNull)

            If _sourceProject IsNot Nothing AndAlso Not _sourceProject.Scenarios.Contains(_sourceScenario, oComparer) Then oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceScenarioDoesntExistinCurrentProject)

            If _sourceScenario IsNot Nothing AndAlso Not _sourceScenario.RingSets.Contains(_sourceRingset, oComparer) Then
                oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceRingsetDoesntExistinCurrentScenario)
            End If

            If _sourceRingset IsNot Nothing AndAlso Not _sourceRingset.RingEntities.Contains(Me.RingEntity, oComparer) Then
                oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.SourceRingEntityDoesntExistInCurrentRingSet)
            End If

            If _ringEntityBackup Is Nothing Then
                oErrors.Add(UUBase.AbstractUndoableCommand.ErrorCodes.BackupNull)
            End If

            Return oErrors
        End Function

    End Class
End Namespace
