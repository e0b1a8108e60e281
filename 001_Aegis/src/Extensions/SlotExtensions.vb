' Extension methods on Slot that replace a ring's slot through SlotFactory, test whether any of a
' slot's holes belongs to a blast, and measure an angle from the ring's drill direction to the
' slot's average hole position. The two update methods act on the RingEntity rather than the
' extended slot. They build a new slot, assign it to re.Ring.Slot, then call SlotManuallyChanged.
' Each returns False and changes nothing on NaN input or when the factory yields Nothing.
Imports System.Runtime.CompilerServices
Imports Aegis.Base
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Geometry

Namespace Extensions

    Public Module SlotExtensions

        <Extension()>
        Public Function UpdateRotation(slot As Slot, angle As Double, re As RingEntity) As Boolean
            If Double.IsNaN(angle) Then Return False

            ' Update slot
            Dim new_slot = SlotFactory.NewSlotAtRotation(re, angle)

            ' A Nothing result leaves the ring's current slot in place and skips the notification.
            If new_slot Is Nothing Then Return False

            ' The slot is assigned before SlotManuallyChanged so that the notification runs with
            ' the new slot already on the ring.
            re.Ring.Slot = new_slot

            ' Notify that the slot was changed manually
            re.SlotManuallyChanged()

            Return True
        End Function

        <Extension()>
        Public Function UpdateHorizontalPivotOffset(slot As Slot, offset As Double, re As RingEntity) As Boolean
            If Double.IsNaN(offset) Then Return False

            ' Update slot
            Dim new_slot = SlotFactory.NewSlotAtHorizontalOffset(re, offset)

            If new_slot Is Nothing Then Return False

            re.Ring.Slot = new_slot

            ' Notify that the slot was changed manually
            re.SlotManuallyChanged()

            Return True
        End Function

        <Extension()>
        Public Function IsInBlast(slot As Slot) As Boolean
            If slot Is Nothing Then
                ' A missing slot throws here, whereas GetAverageSlotHoleAngle returns NaN for the
                ' same case.
                Throw New Exception(My.Resources.UI_Strings.msg_unexpected_fss_error)
            End If

            ' Returns True at the first hole found in any blast; an empty hole list gives False.
            For Each hole As Hole In slot.Holes
                If hole.isInBlast() Then
                    Return True
                End If
            Next

            Return False
        End Function

        <Extension()>
        Public Function IsInBlast(slot As Slot, blast_id As Integer) As Boolean
            If slot Is Nothing Then
                Throw New Exception(My.Resources.UI_Strings.msg_unexpected_fss_error)
            End If

            For Each hole As Hole In slot.Holes
                ' Same scan as the overload above, but each hole is tested against the given blast
                ' id.
                If hole.isInBlast(blast_id, True) Then
                    Return True
                End If
            Next

            Return False
        End Function

        ''' <summary>
        ''' Measures the signed angle between the ring's drill direction and the direction from the ring's
        ''' reference point to the average toe or collar coordinate of the slot's holes.
        ''' </summary>
        <Extension()>
        Public Function GetAverageSlotHoleAngle(slot As Slot, ring_entity As RingEntity,
                                            angleWith As UUBase.Common.Core.HoleExtensions.AngleWith) As Double
            ' NaN is the "no result" value for a missing slot, holes or ring, an unsupported
            ' AngleWith, or a missing average point.
            If slot Is Nothing OrElse slot.Holes Is Nothing OrElse slot.Holes.Count = 0 Then Return Double.NaN

            If ring_entity Is Nothing Then
                Return Double.NaN
            End If

            Dim average_point As Point3 = Nothing

            If angleWith = UUBase.Common.Core.HoleExtensions.AngleWith.Toe Then
                average_point = slot.GetAverageToeCoordinate()
            ElseIf angleWith = UUBase.Common.Core.HoleExtensions.AngleWith.Collar Then
                average_point = slot.GetAverageCollarCoordinate()
            Else
                Return Double.NaN
            End If

            If average_point Is Nothing Then
                Return Double.NaN
            End If

            Dim average_direction As Vector3 = (average_point - ring_entity.ReferencePoint).norm()

            Dim reference_point As Point3 = ring_entity.ReferencePoint
            ' The plane's normal supplies the axis whose sense fixes the sign of the angle below.
            Dim aligned_plane As New CoordinatePlane3(reference_point, ring_entity.Ring.plane.normal.azimuth() - Math.PI, 0, 0)

            Dim angle As Double = Vector3.SignedAngle(
            ring_entity.getDrillDirection(),
            average_direction,
            aligned_plane.normal)

            ' Wraps results above π down by 2π, so 4.71 (about 3π/2) becomes about -1.57.
            If angle > Math.PI Then
                angle -= 2 * Math.PI
            End If

            Return angle
        End Function

    End Module

End Namespace
