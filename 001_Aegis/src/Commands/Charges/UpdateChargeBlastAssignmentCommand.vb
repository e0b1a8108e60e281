' Moves a list of charges out of whatever blast each one currently belongs to and into one new
' blast, or detaches them when the new blast is Nothing, as an undoable command. InternalBackup
' records each charge's BlastId. InternalExecute then keeps two things in step for every charge:
' its BlastId and its place in the old and new blasts' Charges lists. InternalUndo reverses both,
' using only the recorded ids. Blasts are always found through the target scenario's Blasts
' indexed by BlastId, with -1 meaning unassigned.
Imports Aegis.Extensions
Imports Aegis.My.Resources
Imports UUBase
Imports UUBase.Common
Imports UUBase.Common.Core


Namespace Commands.Charges
Public Class UpdateChargeBlastAssignmentCommand
    Inherits AbstractUndoableCommand
    Private _newBlast As Blast
    Private _chargesCollection As List(Of Charge)
    Protected _cachedCharges As Dictionary(Of Charge, Integer)
    Private _targetScenario As Aegis.Scenario
    Public Sub New(ByVal charges As List(Of Charge), ByVal blast As Blast, targetScenario As Aegis.Scenario)
        MyBase.New()
        _chargesCollection = charges
        _newBlast = blast
        _targetScenario = targetScenario
    End Sub

    Public Overrides ReadOnly Property CommandName As String
        Get
            Return UI_Strings.str_UpdateChargeBlast
        End Get
    End Property

    Protected Overrides Sub InternalBackup()
        Dim _coll As New EqualityComparers.ObjectReferenceComparer
        ' Keys compare by reference, so two distinct charges that are Equal still get separate
        ' entries. A charge listed twice makes Add throw, because that same reference is already a
        ' key.
        Dim _tempDictionary As New Dictionary(Of Charge, Integer)(_coll)
        For Each _charge In _chargesCollection
            _tempDictionary.Add(_charge, _charge.BlastId)
        Next
        _cachedCharges = _tempDictionary
    End Sub

    Protected Overrides Sub InternalExecute(Optional ByVal token As System.Threading.CancellationToken = Nothing)

        For Each _charge In _chargesCollection
            ' BlastId doubles as the index into the scenario's Blasts. A negative id means the
            ' charge has no current blast, so nothing is removed.
            Dim parentBlast = If(_charge.BlastId >= 0, _targetScenario.Blasts(_charge.BlastId), Nothing)

            If parentBlast?.Charges IsNot Nothing AndAlso parentBlast.Charges.Contains(_charge) Then
                parentBlast.Charges.Remove(_charge)
            End If

            ' Example: a charge with BlastId 2 moving to a blast whose Index is 5 leaves
            ' Blasts(2).Charges, gets BlastId 5 and joins the new blast's list. With no new blast
            ' it gets -1 and joins nothing.
            _charge.BlastId = If(_newBlast Is Nothing, -1, _newBlast.Index)
            If _newBlast?.Charges IsNot Nothing Then
                _newBlast.Charges.Add(_charge)
            End If
        Next
    End Sub

    Protected Overrides Function GetInternalExecutionErrors() As System.Collections.Generic.List(Of ErrorCodes)
        Dim _return As New List(Of ErrorCodes)
        If _chargesCollection Is Nothing Then _return.Add(ErrorCodes.ChargeCommandChargeCollectionNull)
        If _targetScenario Is Nothing Then _return.Add(ErrorCodes.BlastCommandSourceScenarioNull)

        Dim _sceChags As New List(Of Charge)
        If _targetScenario IsNot Nothing Then
            ' Gathers every charge reachable from the scenario's ring sets, so each listed charge
            ' can be checked against this scenario. Each charge not found adds its own
            ' NotOnSameScenario entry.
            _targetScenario.RingSets.ToList().ForEach(Sub(x) _sceChags.AddRange(x.GetAllCharges))
        End If

        If _chargesCollection IsNot Nothing Then
            For Each _charge In _chargesCollection
                If _charge Is Nothing Then _return.Add(ErrorCodes.ChargeCommandChargeNull)

                If Not _sceChags.Contains(_charge) Then _return.Add(ErrorCodes.NotOnSameScenario)
            Next
        End If

        Return _return
    End Function

    Protected Overrides Sub InternalUndo(Optional ByVal token As System.Threading.CancellationToken = Nothing)
        For Each _charge In _chargesCollection
            ' Undo relies entirely on the map filled by InternalBackup. The id is restored first
            ' and then used to find the original blast, the reverse of the execute order.
            Dim _backupBlastId As Integer = _cachedCharges(_charge)
            _charge.BlastId = _backupBlastId

            If _newBlast?.Charges IsNot Nothing AndAlso _newBlast.Charges.Contains(_charge) Then
                _newBlast.Charges.Remove(_charge)
            End If

            Dim parentBlast = If(_backupBlastId >= 0, _targetScenario.Blasts(_backupBlastId), Nothing)
            ' The Contains check stops a charge that is already back in its original blast from
            ' being added twice.
            If parentBlast?.Charges IsNot Nothing AndAlso Not parentBlast.Charges.Contains(_charge) Then
                parentBlast.Charges.Add(_charge)
            End If
        Next
    End Sub

    Protected Overrides Function GetInternalUndoErrors() As System.Collections.Generic.List(Of ErrorCodes)
        Dim _return As New List(Of ErrorCodes)
        If _chargesCollection Is Nothing Then _return.Add(ErrorCodes.ChargeCommandChargeCollectionNull)

        For Each _charge In _chargesCollection
            If _charge Is Nothing Then _return.Add(ErrorCodes.ChargeCommandChargeNull)
        Next

        Return _return
    End Function


End Class

End Namespace
