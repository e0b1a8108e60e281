Imports Aegis.My.Resources
Imports UUBase
Imports UUBase.Common.Core

Namespace Commands.Charges

    ''' <summary>
    ''' Undoable command that sets one length on the selected charges. Each charge's To stays where
    ''' it is and From moves to To minus the length.
    ''' </summary>
    Public Class UpdateChargeLengthCommand
        Inherits AbstractChargeCommand

        ''' <summary>
        ''' value is the new length. With exactValue any length that cannot be met is an error;
        ''' without it From is moved to the nearest allowed position.
        ''' </summary>
        Public Sub New(charges As List(Of Charge), re As RingEntity, value As Double, Optional exactValue As Boolean = True, Optional minimumChargeLength As Double = 0.001)
            MyBase.New(charges, re, value, exactValue, minimumChargeLength)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return UI_Strings.str_Update_Charge_Length
            End Get
        End Property

        ''' <summary>
        ''' All new From values are worked out before any is set, so a throw in the first loop
        ''' leaves every charge unchanged.
        ''' </summary>
        Protected Overrides Sub InternalExecute(Optional token As Threading.CancellationToken = Nothing)
#If DEBUG Then
            Trace.Write("START: " + Me.ToString)
#End If

            ' Here we save the new values first since we want to set them to ALL charges at the same time.
            ' The result is a dictionary saving the correct new from of every charge.
            Dim newFromValues As New Dictionary(Of Charge, Double)

            For Each c In Me.Charges

                Dim h = c.Hole

                ' Calculate the delta in fromsl between current fromsl and the newto-value
                Dim deltaFrom As Double = c.To - Me.NewValue

                ' If deltafrom is in the interval [-eps, +eps] then round it to 0...
                If Math.Abs(deltaFrom) < 0.00001 Then deltaFrom = 0

                ' Validate deltafrom so the charge fromsl not gets less than 0 due to that the charge is
                ' pushed down in the hole by the casing-override or collar.
                If deltaFrom < 0 Then

                    If UpdateToExactValue Then
                        GoTo RAISEERROR
                    End If

                    ' Else
                    deltaFrom = 0
                End If

                If Me.NewValue < MinimumValue Then
                    If UpdateToExactValue Then
                        GoTo RAISEERROR
                    End If

                    ' A too-short length is raised to the minimum, e.g. To 12.0 and minimum 0.001
                    ' give From 11.999.
                    deltaFrom = c.To - MinimumValue
                End If

                ' deltaFrom is validated,
                ' calculate valid deltafrom if fromsl should change due to in-the-way-objects or holelength-constraints
                Dim deltafromValidatied As Double = deltaFrom
                Dim newlength As Double = 0

                ' If the proposed From is rejected, exact mode throws. Clamp mode takes the low
                ' end of GetValidChargeCollarRange when the proposed From is below the current
                ' From, and the high end otherwise.
                If Not c.TryGetValidCollar(deltaFrom, newlength, MinimumValue, 0, 0, 0.00001) Then
                    If UpdateToExactValue Then
                        Throw New Exception(UI_Strings.str_General_Description_New_Value_Too_Small_Some_Charge_Lengths)
                    Else
                        With c.GetValidChargeCollarRange(MinimumValue, 0, 0)
                            If deltaFrom < c.From Then
                                deltafromValidatied = .Item1 ' low
                            Else
                                deltafromValidatied = .Item2 ' high
                            End If
                        End With
                    End If
                End If

                ' Dictionary.Add throws when the same charge appears twice in Charges.
                newFromValues.Add(c, deltafromValidatied)

                ' Skips the label. RAISEERROR is reached only by GoTo from the exact-mode checks
                ' above.
                Continue For
RAISEERROR:
                Throw New Exception(UI_Strings.str_General_Description_New_Value_Too_Small_Some_Charge_Lengths)
            Next

            ' --------------------------------------
            ' START: ADJUST ALL CHARGE LENGTHS (CONNECTED CHARGES)
            ' --------------------------------------

            ' After we have evaluated that there is no charge adjustment that would result in something invalid
            ' below code should be executed in a way that it can not result in something invalid without
            ' throwing an exeption.

            ' --------------------------------------
            ' START: Set all new FromMsl in charges
            ' --------------------------------------

            For Each c As Charge In Me.Charges

                ' Setting the From will auto-update the To
                c.From = newFromValues(c)

            Next
            ' --------------------------------------
            ' DONE: Set all new FromMsl in charges
            ' --------------------------------------

            RingEntity.ChargesManuallyChanged(Me.Charges)

        End Sub

        ''' <summary>
        ''' Returns early after any top-level error, so the loop can use Charges and RingEntity.Ring
        ''' without null checks.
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

            If Me.UpdateToExactValue AndAlso Me.NewValue < 0 Then
                errors.Add(ErrorCodes.NEW_VALUE_IS_LESS_ZERO)
            End If

            If errors.Count > 0 Then
                Return errors
            End If

            ' Check if updating charge would result in problems
            For Each c In Me.Charges

                ' check validity
                If c Is Nothing Then
                    errors.Add(ErrorCodes.CHARGE_MISSING)
                    Continue For
                End If

                If c.Hole Is Nothing Then
                    errors.Add(ErrorCodes.CHARGE_HOLE_MISSING)
                    Continue For
                End If

                If Not Me.RingEntity.Ring.Holes.Contains(c.Hole) Then
                    errors.Add(ErrorCodes.CHARGE_DOES_NOT_BELONG_TO_HOLE)
                End If

                If c.isInBlast Then
                    errors.Add(ErrorCodes.CHARGES_IN_BLASTED_HOLES)
                End If


                ' Fails when the requested length exceeds the hole's length, e.g. hole 10.0 and
                ' length 10.5.
                If Me.UpdateToExactValue AndAlso c.Hole.length - Me.NewValue < 0 Then
                    ' Special Treatment depends on Max Length
                    errors.Add(ErrorCodes.CHARGE_LONGER_THAN_HOLE)
                End If


                If Me.UpdateToExactValue AndAlso Me.NewValue < Me.MinimumValue Then
                    ' Special Treatment depends on Min Length
                    errors.Add(ErrorCodes.CHARGE_SMALLER_THAN_MIN_LENGTH)
                End If

                If Me.UpdateToExactValue Then
                    Dim newlength As Double = 0
                    ' Uses the same call, minimum and 0.00001 tolerance as InternalExecute, so
                    ' both agree on what counts as a valid From.
                    If Not c.TryGetValidCollar(c.To - Me.NewValue, newlength, Me.MinimumValue, 0, 0, 0.00001) Then
                        errors.Add(ErrorCodes.CHARGE_IN_THE_WAY)
                    End If
                End If

            Next


            Return errors
        End Function

        ''' <summary>
        ''' A Nothing RingEntity is reported as RING_MISSING here, as in the diameter command.
        ''' </summary>
        Protected Overrides Function GetInternalUndoErrors() As List(Of AbstractUndoableCommand.ErrorCodes)

            Dim errors As New List(Of AbstractUndoableCommand.ErrorCodes)

            Dim referenceComparer = New UUBase.Common.EqualityComparers.ObjectReferenceComparer()

            If Me.RingEntity Is Nothing Then
                errors.Add(ErrorCodes.RING_MISSING)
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
