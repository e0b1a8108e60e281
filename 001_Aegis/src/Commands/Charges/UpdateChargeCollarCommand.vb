' Sets the collar of a group of charges on one ring entity to a requested value. The value is
' applied exactly, or, when exact mode is off, clamped to a value each charge allows.
' GetInternalExecutionErrors checks the request up front: charges, ring, duplicate holes, blast
' membership and, in exact mode, whether the value fits every charge. InternalExecute computes
' every collar before changing any charge, then reports the batch through ChargesManuallyChanged.
' GetInternalUndoErrors checks that the stored project, scenario, ring set and ring entity still
' nest inside one another and that a ring entity backup exists.
Imports Aegis.Extensions
Imports Aegis.My.Resources
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.Core


Namespace Commands.Charges
Public Class UpdateChargeCollarCommand
    Inherits AbstractChargeCommand
    Public Sub New(ByVal charges As List(Of Charge), re As RingEntity, ByVal newCollar As Double, Optional ByVal exactValue As Boolean = True, Optional ByVal minimumChargeLength As Double = 0.001)
        MyBase.New(charges, re, newCollar, exactValue, minimumChargeLength)
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return UI_Strings.str_Update_Charge_Collar
        End Get
    End Property

    Protected Overrides Sub InternalExecute(Optional ByVal token As System.Threading.CancellationToken = Nothing)

        ' Collars for all charges are computed first and applied in a second loop. Because of
        ' this, an exception for any charge leaves every charge unchanged.
        Dim newCol As New Dictionary(Of Charge, Double)
        For Each _charge In Me.Charges
            Dim valueToassign = NewValue

            If valueToassign < 0 Then
                If Me.UpdateToExactValue = True Then
                    Throw New Exception(UI_Strings.INT_CantCreateCharge)
                Else
                    valueToassign = 0
                End If
            End If

            ' The charge length, To minus the collar, must stay at least MinimumValue. Example: To
            ' 10, MinimumValue 0.001 and a requested 10.5 in non-exact mode give 9.999.
            If (_charge.To - valueToassign) < MinimumValue Then
                If Me.UpdateToExactValue = True Then
                    Throw New Exception(UI_Strings.INT_CantCreateCharge)
                Else
                    valueToassign = _charge.To - MinimumValue
                End If
            End If

            Dim validCollar As Double = 0
            ' When the value still doesn't fit, validCollar decides the outcome. NaN ends the
            ' whole execution with no charge updated and no ChargesManuallyChanged call. Exact
            ' mode throws. Otherwise the charge takes Item1 of its valid collar range if
            ' validCollar lies below From, and Item2 if not.
            If Not _charge.TryGetValidCollar(valueToassign, validCollar, Me.MinimumValue) Then
                If Double.IsNaN(validCollar) = True Then Return 'means that there is no compatible Charge length
                valueToassign = validCollar
                If Me.UpdateToExactValue = True Then
                    Throw New Exception(UI_Strings.INT_CantCreateCharge)
                End If
                If valueToassign < _charge.From Then
                    valueToassign = _charge.GetValidChargeCollarRange(Me.MinimumValue).Item1
                Else
                    valueToassign = _charge.GetValidChargeCollarRange(Me.MinimumValue).Item2
                End If
            End If

            ' The dictionary uses the default comparer, so a charge listed twice makes Add throw
            ' before anything is applied.
            newCol.Add(_charge, valueToassign)
        Next
        For Each _charge In Me.Charges
            _charge.UpdateCollar(newCol(_charge))
        Next
        Me.RingEntity.ChargesManuallyChanged(Me.Charges)

    End Sub

    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of ErrorCodes)
        Dim _currentErrorList As New List(Of ErrorCodes)
        If Me.Charges Is Nothing Then
            _currentErrorList.Add(ErrorCodes.ChargeCommandChargeNull)
        End If

        If Me.RingEntity?.Ring Is Nothing Then
            _currentErrorList.Add(ErrorCodes.ChargeCommmandReNull)
        End If

        If Me.UpdateToExactValue = True AndAlso Me.NewValue < 0 Then
            _currentErrorList.Add(ErrorCodes.ChargeNullOrNegativeCollar)
        End If

        If Me.Charges IsNot Nothing Then
            ' Duplicates are counted by hole. Three charges where two share a hole give counts 3
            ' and 2, and one ChargeCommandDuplicateCharge. Null charges are filtered out, but
            ' charges with no hole all map to Nothing and merge under Distinct.
            Dim _tempHoleCo = Me.Charges.Where(Function(c) c IsNot Nothing).Select(Function(c) c.Hole)
            Dim distinctHoles = _tempHoleCo.Distinct()
            If _tempHoleCo.Count() <> distinctHoles.Count() Then
                _currentErrorList.Add(ErrorCodes.ChargeCommandDuplicateCharge)
            End If

            For Each _charge In Me.Charges
                If _charge Is Nothing Then
                    _currentErrorList.Add(ErrorCodes.ChargeCommandChargeNull)
                    Continue For
                End If

                If _charge.Hole Is Nothing Then
                    _currentErrorList.Add(ErrorCodes.ChargeCommandChargeHoleNotExist)
                End If

                ' Ring membership is tested only when both the hole and the ring exist. A missing
                ' ring therefore adds ChargeCommmandReNull once, not a membership error per
                ' charge.
                If _charge.Hole IsNot Nothing AndAlso Me.RingEntity?.Ring IsNot Nothing AndAlso Not Me.RingEntity.Ring.Holes.Contains(_charge.Hole) Then
                    _currentErrorList.Add(ErrorCodes.ChargeCommandChargeHolesDoNotSameRing)
                End If

                If _charge.isInBlast Then
                    _currentErrorList.Add(ErrorCodes.ChargeCommandChargeInBlast)
                End If

                ' The length, beyond-To and matrix checks run only in exact mode, because
                ' non-exact execution clamps these values instead of failing. The out value from
                ' TryGetValidCollar is discarded here.
                If Me.UpdateToExactValue = True Then
                    If (_charge.To - Me.NewValue) < Me.MinimumValue Then
                        _currentErrorList.Add(ErrorCodes.ShorterCharge)
                    End If

                    If Me.NewValue > _charge.To Then
                        _currentErrorList.Add(ErrorCodes.ChargeCollarBiggerThanCharge)
                    End If

                    Dim _valCollar As Double = 0
                    If _charge.TryGetValidCollar(Me.NewValue, _valCollar, Me.MinimumValue) = False Then
                        _currentErrorList.Add(ErrorCodes.ChargeCollarDoNotFitsOnMatrix)
                    End If

                End If
            Next
        End If
        Return _currentErrorList
    End Function

    Protected Overrides Function GetInternalUndoErrors() As System.Collections.Generic.List(Of ErrorCodes)
        Dim _return As New List(Of ErrorCodes)
        ' Every containment test compares by reference, so an equal but different object counts as
        ' not found.
        Dim _eq_Comparer As New EqualityComparers.ObjectReferenceComparer

        If Me.RingEntity Is Nothing Then
            _return.Add(ErrorCodes.ChargeCommmandReNull)
        End If

        If _sourceProject Is Nothing Then
            _return.Add(ErrorCodes.BlastCommandSourceProjectNull)
        End If
        If _sourceRingset Is Nothing Then
            _return.Add(ErrorCodes.BlastCommandSourceRingSetNull)
        End If

        If _sourceScenario Is Nothing Then
            _return.Add(ErrorCodes.BlastCommandSourceScenarioNull)
        End If

        ' These tests walk the chain project, scenario, ring set and ring entity link by link.
        ' Each test runs only when its container is present.
        If _sourceProject IsNot Nothing AndAlso Not _sourceProject.Scenarios.Contains(_sourceScenario, _eq_Comparer) Then
            _return.Add(ErrorCodes.BackupErrorSourceScenarioNotFound)
        End If
        If _sourceScenario IsNot Nothing AndAlso Not _sourceScenario.RingSets.Contains(_sourceRingset, _eq_Comparer) Then
            _return.Add(ErrorCodes.BackupErrorSourceRingSetNotFound)
        End If

        If _sourceRingset IsNot Nothing AndAlso Not _sourceRingset.RingEntities.Contains(Me.RingEntity, _eq_Comparer) Then
            _return.Add(ErrorCodes.BackupErrorSourceRingEntityNotFound)
        End If

        If _ringEntityBackup Is Nothing Then
            _return.Add(ErrorCodes.BORingEntityBackupNullRing)
        End If
        Return _return
    End Function
End Class

End Namespace
