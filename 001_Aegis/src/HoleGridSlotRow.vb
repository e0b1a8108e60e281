' Defines the hole-grid row types for holes and for slots, both built on HoleGridAbstractRow. Each
' row is tied to either a Hole or a Slot together with a RingEntity, and the other of the two is
' passed to the base as Nothing. ReadOnlyProperties tells the grid which columns can't be edited.
' UpdateHoleGridRowProperties recomputes every shown value from the associated object and pushes
' it through the base's Update methods. Status text is built from localized resource strings and
' joined with ConvertToCsvList.
Imports System.ComponentModel
Imports UUBase.Common.Core
Imports UUBase.Common.Core.HoleExtensions
Imports Aegis.Extensions
Imports calmeZo.Utilities.Strings

Partial Public Class HoleGridHoleRow
    Inherits HoleGridAbstractRow

    ''' <summary>
    ''' A hole row has no slot, so Nothing goes to the base in the slot position.
    ''' </summary>
    Public Sub New(hole As Hole, ringEntity As RingEntity)
        MyBase.New(hole, ringEntity, Nothing)
    End Sub

#Region "Features"

    ''' <summary>
    ''' Name, Rotation and HorizontalPivotOffset can never be edited on a hole row. Once the hole is
    ''' locked or part of a blast, its geometry, timing and charge columns are locked too.
    ''' </summary>
    Public Overrides ReadOnly Property ReadOnlyProperties As List(Of String)
        Get

            Dim readOnlyProps As New List(Of String) From {
                NameOf(Name),
                NameOf(Rotation),
                NameOf(HorizontalPivotOffset)
            }

            ' Unlike UpdateHoleGridRowProperties, this reads AssociatedHole without a Nothing
            ' check, so the row needs a hole here.
            If Me.AssociatedHole.IsLocked OrElse AssociatedHole.isInBlast Then

                readOnlyProps.AddRange(New List(Of String) From {
                    NameOf(AngleFromHorizontal),
                    NameOf(Tilt),
                    NameOf(CollarOffset),
                    NameOf(ToeOffset),
                    NameOf([Azimuth]),
                    "Sequence",
                    "TimeSeconds",
                    NameOf(PrimerCount),
                    NameOf(ChargeCount),
                    NameOf(ExplosiveWeight),
                    NameOf(RodCount)
                })

            End If

            Return readOnlyProps

        End Get
    End Property

    ''' <summary>
    ''' Each value falls back to NaN, an empty string or Nothing when there is no hole. The row then
    ''' shows blanks instead of throwing.
    ''' </summary>
    Public Overrides Sub UpdateHoleGridRowProperties()

        UpdateAngleFromHorizontal(If(AssociatedHole Is Nothing, Double.NaN, AssociatedHole.CalculateAngleFromHorizontal()))
        UpdateApperentRotation(If(AssociatedHole Is Nothing, Double.NaN, AssociatedHole.CalculateApparentRotation()))
        UpdateAzimuth(If(AssociatedHole Is Nothing, Double.NaN, AssociatedHole.CalculateHoleAzimuthDegrees()))
        UpdateBreakthrough(AssociatedHole IsNot Nothing AndAlso AssociatedHole.Breakthrough)
        UpdateCollarOffset(If(
                        AssociatedHole Is Nothing,
                        Double.NaN, AssociatedHole.CalculateCollarOffsetFromRingPlane()))

        UpdateComments(If(AssociatedHole Is Nothing, String.Empty, AssociatedHole.Comments))
        ' The hole stores a radius, so the diameter is doubled: a radius of 0.051 gives 0.102.
        UpdateDiameter(If(AssociatedHole Is Nothing, Double.NaN, AssociatedHole.Radius * 2))
        ' The pivot offset is measured against the ring entity, so it needs both objects; if
        ' either is missing the value is NaN.
        UpdateHorizontalPivotOffset(If(AssociatedHole Is Nothing OrElse AssociatedRingEntity Is Nothing, Double.NaN, AssociatedHole.GetHorizontalPivotOffset(AssociatedRingEntity)))
        UpdateLength(If(AssociatedHole Is Nothing, Double.NaN, AssociatedHole.length))
        UpdateRotation(If(AssociatedHole Is Nothing, Double.NaN, AssociatedHole.CalculateRotationAngle()))
        UpdateStatus(GetStatus(AssociatedHole))
        UpdateTilt(If(AssociatedHole Is Nothing, Double.NaN, AssociatedHole.CalculateTiltAngle()))
        UpdateToeOffset(If(
                        AssociatedHole Is Nothing,
                        Double.NaN, AssociatedHole.CalculateToeOffsetFromRingPlane()))

        UpdateName(If(
                   AssociatedHole Is Nothing,
                   String.Empty, AssociatedHole.Id))

        UpdateHorizontalPivotOffset(If(AssociatedHole Is Nothing, Double.NaN, AssociatedHole.GetHorizontalPivotOffset(AssociatedRingEntity)))
        UpdateCollarOffset(If(
                        AssociatedHole Is Nothing,
                        Double.NaN, AssociatedHole.CalculateCollarOffsetFromRingPlane()))
        UpdateToeOffset(If(
                        AssociatedHole Is Nothing,
                        Double.NaN, AssociatedHole.CalculateToeOffsetFromRingPlane()))

        UpdatePrimerCount(If(AssociatedHole Is Nothing, Nothing, AssociatedHole.Charges.Cast(Of Charge).GetPrimerCount()))
        ' Without a hole, Nothing takes the type of Count (Integer), so the row shows 0 rather
        ' than a blank.
        UpdateChargeCount(If(AssociatedHole Is Nothing, Nothing, AssociatedHole.Charges.Count))
        ' Cast(Of Charge) throws if the Charges collection holds any element that is not a Charge.
        UpdateExplosiveWeight(If(AssociatedHole Is Nothing, Double.NaN, AssociatedHole.Charges.Cast(Of Charge).CalculateMassOfExplosives()))

        ' The null-conditional chain gives Nothing as soon as RingEntity, RingSet or Drill is
        ' missing, and the result is then NaN. Otherwise the drill converts the hole length into a
        ' rod count.
        UpdateRodCount(If(AssociatedHole Is Nothing OrElse AssociatedRingEntity?.RingSet?.Drill Is Nothing, Double.NaN, AssociatedRingEntity.RingSet.Drill.GetRodCount(AssociatedHole.length)))

    End Sub

    ''' <summary>
    ''' Flags are added in a fixed order: Locked, In Blast, Surveyed. For example, a locked and
    ''' surveyed hole lists those two strings in that order, and no hole gives an empty string.
    ''' </summary>
    Private Function GetStatus(hole As Hole) As String

        If hole Is Nothing Then Return String.Empty

        Dim statusList As New List(Of String)

        If hole.IsLocked Then
            statusList.Add(My.Resources.UI_Strings.str_Locked)
        End If

        If hole.isInBlast Then
            statusList.Add(My.Resources.UI_Strings.str_In_Blast)
        End If

        If hole.IsSurveyed Then
            statusList.Add(My.Resources.UI_Strings.str_Surveyed)
        End If

        Return statusList.ConvertToCsvList()

    End Function


#End Region

End Class


Partial Public Class HoleGridSlotRow
    Inherits HoleGridAbstractRow

    ''' <summary>
    ''' A slot row has no hole, so Nothing goes to the base in the hole position.
    ''' </summary>
    Public Sub New(slot As Slot, ringEntity As RingEntity)
        MyBase.New(Nothing, ringEntity, slot)
    End Sub

#Region "Features"

    ''' <summary>
    ''' On a slot row every geometry, timing, charge and collar-spacing column is always read-only.
    ''' </summary>
    Public Overrides ReadOnly Property ReadOnlyProperties As List(Of String)
        Get

            Dim readOnlyProps As New List(Of String) From {
                NameOf(Name),
                NameOf(Rotation),
                NameOf(HorizontalPivotOffset),
                NameOf(AngleFromHorizontal),
                NameOf(Tilt),
                NameOf(CollarOffset),
                NameOf(ToeOffset),
                NameOf([Azimuth]),
                "Sequence",
                "TimeSeconds",
                NameOf(PrimerCount),
                NameOf(ChargeCount),
                NameOf(ExplosiveWeight),
                NameOf(RodCount),
                NameOf(CollarSpacingNext),
                NameOf(CollarSpacingPrevious)
            }

            If AssociatedSlot IsNot Nothing AndAlso (Me.AssociatedSlot.IsInBlast OrElse Me.AssociatedSlot.ContainsLockedHoles) Then
                readOnlyProps.AddRange(New List(Of String) From {
                    NameOf(ToeOffset),
                    NameOf(CollarOffset)
                })
            End If

            Return readOnlyProps

        End Get
    End Property

    ''' <summary>
    ''' Status works like the hole status but has no Surveyed entry. Locked here means the slot
    ''' contains at least one locked hole.
    ''' </summary>
    Private Function GetStatus(slot As Slot) As String

        If slot Is Nothing Then Return String.Empty

        Dim statusList As New List(Of String)

        If slot.ContainsLockedHoles Then
            statusList.Add(My.Resources.UI_Strings.str_Locked)
        End If

        If slot.IsInBlast Then
            statusList.Add(My.Resources.UI_Strings.str_In_Blast)
        End If

        Return statusList.ConvertToCsvList()

    End Function

    Public Overrides Sub UpdateHoleGridRowProperties()

        ' With no slot the method returns before touching anything, so the row keeps its previous
        ' values.
        If AssociatedSlot Is Nothing Then Exit Sub

        UpdateName(If(
               AssociatedSlot Is Nothing,
               String.Empty, AssociatedSlot.Id))

        UpdateRotation(If(AssociatedSlot Is Nothing, Double.NaN, AssociatedSlot.CalculateRingPlaneRotation))
        UpdateStatus(GetStatus(AssociatedSlot))

        ' The offset comes from the ring entity's own Ring.Slot, not from AssociatedSlot.
        UpdateHorizontalPivotOffset(If(AssociatedSlot Is Nothing, Double.NaN, CalculateSlotHorizontalPivotOffset(AssociatedRingEntity)))
        UpdatePrimerCount(AssociatedSlot.PrimerCount())
        UpdateChargeCount(AssociatedSlot.ChargeCount())
        UpdateExplosiveWeight(AssociatedSlot.CalculateMassOfExplosives())

        ' These spacing and ring-plane offset values are reset to NaN on every refresh. They are
        ' assigned to the properties directly instead of going through Update methods.
        CollarSpacingNext = Double.NaN
        CollarSpacingPrevious = Double.NaN
        ToeSpacingNext = Double.NaN
        ToeSpacingPrevious = Double.NaN
        ToeOffset = Double.NaN

        CollarOffset = Double.NaN

    End Sub


#End Region


    ''' <summary>
    ''' The slot's centre-line origin across the pivoting region: its x in the pivot plane's XZ frame,
    ''' the offset SlotFactory.NewSlotAtHorizontalOffset (and so the grid's edit) sets. NaN without a
    ''' slot or pivoting region.
    ''' </summary>
    Private Shared Function CalculateSlotHorizontalPivotOffset(re As RingEntity) As Double
        ' Any missing link in the ring entity, ring, slot or pivoting region chain gives NaN.
        If re Is Nothing OrElse re.Ring Is Nothing OrElse re.Ring.Slot Is Nothing OrElse re.PivotingRegion Is Nothing Then Return Double.NaN
        Dim origin = re.Ring.Slot.Coordinates?.origin
        If origin Is Nothing Then Return Double.NaN
        ' Only the x of the transformed origin is kept: a point that maps to (1.5, 0, 2) gives
        ' 1.5.
        Return origin.transform(re.PivotingRegion.PivotPlane.getXZTransform).x
    End Function

End Class
