' Changes the diameter of a set of charges in one ring entity as an undoable command, and stores
' it on each charge as a radius of half the diameter. InternalExecute first works out a diameter
' for every charge. It clamps that diameter between the minimum and the hole's diameter, or throws
' when an exact value is required, and only then writes all radii and notifies the ring entity.
' GetInternalExecutionErrors reports the same exact-value limits as error codes, together with
' missing, blasted or foreign charges. GetInternalUndoErrors checks that the stored project,
' scenario, ring set and ring entity still nest by reference and that a backup exists.
Imports Aegis.My.Resources
Imports UUBase
Imports UUBase.Common.Core

Namespace Commands.Charges

    Public Class UpdateChargeDiameterCommand
        Inherits AbstractChargeCommand

        ''' <summary>
        ''' The value is a diameter, while exactValue chooses between rejecting out-of-range values
        ''' and clamping them; the minimum defaults to 0.001 and is compared in the same unit as
        ''' twice the hole radius.
        ''' </summary>
        Public Sub New(charges As List(Of Charge), re As RingEntity, value As Double, Optional exactValue As Boolean = True, Optional minimumChargeDiameter As Double = 0.001)
            MyBase.New(charges, re, value, exactValue, minimumChargeDiameter)
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return UI_Strings.str_Update_Charge_Diameter
            End Get
        End Property

        Protected Overrides Sub InternalExecute(Optional token As Threading.CancellationToken = Nothing)
#If DEBUG Then
            Trace.Write("START: " + Me.ToString)
#End If

            ' Here we save the new values first since we want to set them to ALL charges at the same time.
            ' The result is a dictionary saving the correct new diameter of every charge.
            Dim newFromValues As New Dictionary(Of Charge, Double)
            Dim newDiameter As Double

            For Each c As Charge In Me.Charges

                ' Every charge starts from the same requested diameter, and only the clamping
                ' below can make them differ, because each is limited by its own hole.
                newDiameter = NewValue

                ' With clamping, a request of 0.0005 against the default minimum of 0.001 becomes
                ' 0.001, which later gives a charge radius of 0.0005.
                If newDiameter < MinimumValue Then
                    If UpdateToExactValue Then
                        Throw New Exception(UI_Strings.str_General_Description_New_Value_Too_Small_Some_Charge_Diameters)
                    Else
                        newDiameter = MinimumValue
                    End If
                End If

                ' Validates that a charge will not extend outside the hole.
                If newDiameter > c.Hole.Radius * 2 Then
                    ' Value is too big, if exactValue then throw exeption otherwise set value to biggest possible
                    If UpdateToExactValue Then
                        Throw New Exception(UI_Strings.str_General_Description_New_Value_Too_Small_Some_Charge_Diameters)
                    Else
                        ' For example, a hole of radius 0.05 caps a request of 0.2 at 0.1, which
                        ' is later stored as a charge radius of 0.05.
                        newDiameter = c.Hole.Radius * 2
                    End If
                End If

                ' get all new diameters for all charges so there is no order in setting them.
                newFromValues.Add(c, newDiameter)

            Next


            ' --------------------------------------
            ' START: Set all new radius-values in charges
            ' --------------------------------------

            For Each c As Charge In Me.Charges

                ' Nothing is written until every charge has passed the checks above, so a throw
                ' leaves all charges unchanged; a charge listed twice would already have failed at
                ' the dictionary Add.
                c.Radius = newFromValues(c) / 2

            Next
            ' --------------------------------------
            ' DONE: Set all new radius-values in charges
            ' --------------------------------------

            RingEntity.ChargesManuallyChanged(Me.Charges)


#If DEBUG Then
            Trace.Write("END: " + Me.ToString)
#End If

        End Sub

        ''' <summary>
        ''' Collects every applicable code instead of stopping at the first, so one call lists all
        ''' problems; the size checks apply only when an exact value is required, matching the cases
        ''' where InternalExecute throws rather than clamps.
        ''' </summary>
        Protected Overrides Function GetInternalExecutionErrors() As List(Of AbstractUndoableCommand.ErrorCodes)

            Dim errors As New List(Of AbstractUndoableCommand.ErrorCodes)

            If Me.Charges Is Nothing Then
                errors.Add(ErrorCodes.CHARGE_MISSING)
            End If

            ' The null-conditional makes a missing ring entity and a missing ring both report
            ' RING_MISSING.
            If Me.RingEntity?.Ring Is Nothing Then
                errors.Add(ErrorCodes.RING_MISSING)
            End If

            If Me.UpdateToExactValue AndAlso NewValue < MinimumValue Then
                errors.Add(ErrorCodes.CHARGE_DIAMETER_TOO_SMALL)
            End If

            ' The per-charge checks need a list to walk, so without one only the codes gathered so
            ' far are returned.
            If Me.Charges Is Nothing Then
                Return errors
            End If

            For Each c In Me.Charges

                If c Is Nothing Then
                    errors.Add(ErrorCodes.CHARGE_MISSING)
                End If

                If c IsNot Nothing AndAlso c.Hole Is Nothing Then
                    errors.Add(ErrorCodes.CHARGE_HOLE_MISSING)
                End If

                If c IsNot Nothing AndAlso c.isInBlast Then
                    errors.Add(ErrorCodes.CHARGES_IN_BLASTED_HOLES)
                End If

                ' Hole membership is tested only when the ring has a hole list, and a charge whose
                ' hole lies outside it is reported as not belonging.
                If Me.RingEntity?.Ring?.Holes IsNot Nothing Then
                    If c?.Hole IsNot Nothing AndAlso Not Me.RingEntity.Ring.Holes.Contains(c.Hole) Then
                        errors.Add(ErrorCodes.CHARGE_DOES_NOT_BELONG_TO_HOLE)
                    End If
                End If

                If c?.Hole IsNot Nothing AndAlso Me.UpdateToExactValue AndAlso NewValue > c.Hole.Radius * 2 Then
                    errors.Add(ErrorCodes.CHARGE_LARGER_THAN_HOLE)
                End If

            Next


            Return errors
        End Function

        ''' <summary>
        ''' Before undo, checks that the stored project, scenario, ring set and ring entity still
        ''' contain one another and that the backup ring entity exists.
        ''' </summary>
        Protected Overrides Function GetInternalUndoErrors() As List(Of AbstractUndoableCommand.ErrorCodes)

            Dim errors As New List(Of AbstractUndoableCommand.ErrorCodes)

            ' Reference comparison means an equal but distinct object does not count as the same
            ' scenario, ring set or ring entity.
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
