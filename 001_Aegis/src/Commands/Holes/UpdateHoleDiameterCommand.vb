' Changes a hole's diameter by passing the matching radius to Hole.UpdateDiameter, as a validated
' command. GetErrorCode requires a ring set with a drill and rejects diameters below
' _MinimumHoleDiameter. Execute runs only when that code is Errors.None. The overridden restore
' methods leave the hole depth alone and copy back from _cachedHole the hole radius, charge
' positions, charge radii and slot decks.
Imports Aegis.Extensions
Imports UUBase.Common.Core

Namespace Commands.Holes
    Partial Public Class UpdateHoleDiameterCommand : Inherits AbstractHoleCommand

        Private ReadOnly _desiredDiameter As Double

        Public Sub New(hole As Hole, ringEntity As RingEntity, desiredDiameter As Double)
            MyBase.New(hole, ringEntity)
            _desiredDiameter = desiredDiameter
        End Sub


        Protected Overrides ReadOnly Property OperationRequiresReload As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return My.Resources.UI_Strings.str_Update_Hole_Diameter
            End Get
        End Property

        Public Overrides Sub Execute()
            MyBase.Execute()
            If Not CanExecute() Then Throw New Exception(My.Resources.UI_Strings.CannotExecuteCommand)

            ' UpdateDiameter takes a radius, so the diameter is halved first: a desired diameter
            ' of 102 is passed as 51.
            Hole.UpdateDiameter(_desiredDiameter / 2.0#, RingEntity.RingSet, RingEntity)
        End Sub

        Public Overrides Function CanExecute() As Boolean
            Return GetErrorCode().Equals(Errors.None)
        End Function

        Public Overrides Function GetErrorCode() As [Enum]
            If Hole Is Nothing Then Return Errors.NoHole
            If RingEntity Is Nothing Then Return Errors.NoRing
            If RingEntity.RingSet Is Nothing Then Return Errors.NoRingSet
            If RingEntity.RingSet.Drill Is Nothing Then Return Errors.NoDrill
            ' Halving both sides gives the same result as comparing the diameters directly: with a
            ' desired 89 and a minimum 102, 44.5 < 51 and the change is rejected.
            If _desiredDiameter / 2.0# < Me._MinimumHoleDiameter / 2.0# Then Return Errors.ResultingChangeIsSmallerThanMinimumHoleDiameter
            If Hole.isInBlast Then Return Errors.InBlast
            If Not Hole.Surveyed Is Nothing Then Return Errors.Surveyed
            If Hole.IsLocked Then Return Errors.Locked
            Return Errors.None
        End Function

        Public Overrides Sub RestoreHoleValuesBeforeCharges()
            'don't restore the hole Depth since it's dependent on the drill and
            'changing the diameter did not change the drill depth
        End Sub

        ''' <summary>
        ''' Each charge radius is read from _cachedHole.Charges at the same index, so the cached
        ''' list needs at least as many charges as the hole has now.
        ''' </summary>
        Public Overrides Sub RestoreHoleValuesAfterCharges()
            Hole.Radius = _cachedHole.Radius
            RestoreHoleChargePositionsFromCache()

            ' These early exits also skip RestoreSlotDecksFromCache, so slot decks are restored
            ' only when the hole has at least one charge.
            If Hole.Charges Is Nothing Then Exit Sub
            If Hole.Charges.Count = 0 Then Exit Sub
            For chargeIdx As Integer = 0 To Hole.Charges.Count - 1
                Hole.Charges(chargeIdx).Radius = _cachedHole.Charges(chargeIdx).Radius
            Next
            RestoreSlotDecksFromCache()
        End Sub
    End Class
End Namespace
