Imports System.Runtime.CompilerServices

Namespace Common.Core

    ''' <summary>What the views ask of a hole by name of the module.</summary>
    Public Module HoleExtensions

        ''' <summary>What a hole's sorting angle is measured to.</summary>
        Public Enum AngleWith
            Collar
            Toe
            ''' <summary>The hole's own direction.</summary>
            Origin
            ''' <summary>The collar's offset across the reference direction.</summary>
            Axis
            StartOfHole = Collar
        End Enum

        ''' <summary>The length of the hole along its line (the surveyed one when there is one). An extension,
        ''' not a member, so that files importing the Hole class keep the Length unit class.</summary>
        <Extension>
        Public Function length(hole As Hole) As Double
            Return If(hole.IsSurveyed, hole.Surveyed, hole.Planned).Length
        End Function

        <Extension>
        Public Function CalculateRotationAngle(hole As Hole) As Double
            Return hole.CalculateRotationAngle(False)
        End Function

        <Extension>
        Public Function CalculateTiltAngle(hole As Hole) As Double
            Return hole.CalculateTiltAngle()
        End Function

        <Extension>
        Public Function GetId(hole As Hole) As String
            Return If(hole Is Nothing, String.Empty, hole.Id)
        End Function

        <Extension>
        Public Function isInBlast(hole As Hole) As Boolean
            Return hole IsNot Nothing AndAlso hole.IsInBlast()
        End Function

        ''' <summary>Gives the target hole copies of the source hole's charges at the same distances from the
        ''' collar (cut at the target's toe), replacing its own.</summary>
        <Extension>
        Public Sub CloneChargesOnTo(target As Hole, source As Hole)
            If target Is Nothing OrElse source Is Nothing Then Return
            target.Charges.ReplaceChargesFrom(source.Charges)
        End Sub

        <Extension>
        Public Function GetChargeAtPoint(hole As Hole, point As Math.Geometry.Point3, extendToNeighbours As Boolean) As Charge
            Return If(hole Is Nothing, Nothing, hole.GetChargeAtPoint(point, extendToNeighbours))
        End Function

    End Module

    Public Module ChargeExtensions

        <Extension>
        Public Function GetId(charge As Charge, withExplosive As Boolean) As String
            Return If(charge Is Nothing, String.Empty, charge.GetId(withExplosive))
        End Function

        <Extension>
        Public Function TryGetValidToe(charge As Charge, newToe As Double, ByRef alternative As Double, minimumLength As Double) As Boolean
            Return charge.TryGetValidToe(newToe, alternative, minimumLength)
        End Function

        <Extension>
        Public Function GetPrimerCount(charges As IEnumerable(Of Charge)) As Integer
            Return charges.Sum(Function(c) c.primerCount)
        End Function

        <Extension>
        Public Function CalculateMassOfExplosives(charges As IEnumerable(Of Charge)) As Double
            Return charges.Sum(Function(c) c.mass)
        End Function

        ''' <summary>The mass of explosive of each explosive the charges hold (charges without one left out).</summary>
        <Extension>
        Public Function CalculateMassByExplosive(charges As IEnumerable(Of Charge)) As Dictionary(Of Explosive, Double)
            Dim result As New Dictionary(Of Explosive, Double)
            For Each c In charges.Where(Function(x) x.Explosive IsNot Nothing)
                Dim mass As Double
                result.TryGetValue(c.Explosive, mass)
                result(c.Explosive) = mass + c.mass
            Next
            Return result
        End Function

    End Module

    Public Module PrimingPointExtensions

        ''' <summary>Whether any point's delay can be set: it lies in a charge and has a detonator to hold the delay.</summary>
        <Extension>
        Public Function ContainsPrimingPointsWhoseDelayCanBeChanged(points As IEnumerable(Of PrimingPoint)) As Boolean
            Return points IsNot Nothing AndAlso points.Any(Function(p) DelayCanBeChanged(p))
        End Function

        ''' <summary>Whether any point's delay can be cleared: it can be changed and is set.</summary>
        <Extension>
        Public Function ContainsPrimingPointsWhoseDelayCanBeCleared(points As IEnumerable(Of PrimingPoint)) As Boolean
            Return points IsNot Nothing AndAlso points.Any(Function(p) DelayCanBeChanged(p) AndAlso Not Double.IsNaN(p.Delay))
        End Function

        Private Function DelayCanBeChanged(p As PrimingPoint) As Boolean
            Return p IsNot Nothing AndAlso p.Charge IsNot Nothing AndAlso p.Detonator IsNot Nothing
        End Function

    End Module

    Public Module RingExtensions

        <Extension>
        Public Function CalculateStemmingVolume(ring As Ring) As Double
            Return If(ring Is Nothing, 0.0, ring.CalculateStemmingVolume())
        End Function

        <Extension>
        Public Function GetDetonatorCount(ring As Ring) As Integer
            Return If(ring Is Nothing, 0, ring.GetDetonatorCount())
        End Function

    End Module

    Public Module SlotExtensions

        <Extension>
        Public Function CalculateLengthDrilled(slot As Slot) As Double
            Return If(slot Is Nothing, 0.0, slot.CalculateLengthDrilled())
        End Function

        <Extension>
        Public Function CalculateMassOfExplosives(slot As Slot) As Double
            Return If(slot Is Nothing, 0.0, slot.CalculateMassOfExplosives())
        End Function

        <Extension>
        Public Function CalculateRingPlaneRotation(slot As Slot) As Double
            Return If(slot Is Nothing, Double.NaN, slot.CalculateRingPlaneRotation())
        End Function

        <Extension>
        Public Function ChargeCount(slot As Slot) As Integer
            Return If(slot Is Nothing, 0, slot.ChargeCount())
        End Function

        <Extension>
        Public Function PrimerCount(slot As Slot) As Integer
            Return If(slot Is Nothing, 0, slot.PrimerCount())
        End Function

    End Module

End Namespace

Namespace Common.Core

    ''' <summary>The orders holes can be listed in around a ring.</summary>
    Public NotInheritable Class HoleSortOrderEnum

        Private Sub New()
        End Sub

        Public Enum HoleSortOrderReference
            ''' <summary>Counter-clockwise from the drill direction.</summary>
            DrillHoleDirection
            Clockwise
            Counterclockwise
        End Enum

    End Class

End Namespace

Namespace Common.Core

    ''' <summary>The attribute names the program's exports tag holes with.</summary>
    Public NotInheritable Class Constants

        Private Sub New()
        End Sub

        ''' <summary>The attribute holding the hole's ID.</summary>
        Public Const HOLE_MANHOLE_ATTRIBUTE_NAME As String = "HOLEID"
        ''' <summary>The attribute holding the ID of the hole's ring.</summary>
        Public Const RING_DP_ATTRIBUTE_NAME As String = "RING"

    End Class

End Namespace
