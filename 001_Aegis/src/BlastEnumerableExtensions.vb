' Query helpers over any sequence of blasts that decide which blasts, colours and charges are
' shown. Blasts are matched to holes and charges by their Index, and a blast's Visible flag
' decides whether it is hidden. A charge whose blast id matches no blast, such as the unassigned
' id -1, counts as shown. The lookups build on each other: ChargeIsShown uses GetBlastFromID, the
' ring-level charge filters use ChargeIsShown, and the ring-set versions concatenate the per-ring
' results.
Imports UUBase.Common.Core
Imports System.Runtime.CompilerServices

Public Module BlastEnumerableExtensions

#Region "Dynamic Functions"

    <Extension()>
    Public Function GetBlastFromID(blasts As IEnumerable(Of Blast), blast_id As Integer) As Blast
        For Each b In blasts
            If b.Index = blast_id Then
                Return b
            End If
        Next
        Return Nothing
    End Function

    <Extension()>
    Public Function GetAllDistinctBlastColors(blasts As IEnumerable(Of Blast)) As List(Of Color)
        If blasts Is Nothing Then Return New List(Of Color)
        ' Blasts that share a colour contribute it once.
        Return blasts.Select(Function(x) x.Color).Distinct.ToList
    End Function

    <Extension()>
    Public Function GetBlastsInHole(blasts As IEnumerable(Of Blast), h As Hole) As List(Of Blast)
        Dim blastsInHole As New List(Of Blast)
        If h Is Nothing Then Return blastsInHole
        For Each b In blasts
            ' Hidden blasts are left out even when the hole belongs to them.
            If h.isInBlast(b.Index, False) AndAlso b.Visible Then
                blastsInHole.Add(b)
            End If
        Next

        Return blastsInHole
    End Function

    <Extension()>
    Public Function GetColorsInHole(blasts As IEnumerable(Of Blast), h As Hole, Optional unassigned_charge_color As Color = Nothing) As List(Of Color)
        Dim ColorsInHole As New List(Of Color)
        If h Is Nothing Then Return ColorsInHole

        For Each b In GetBlastsInHole(blasts, h)
            ColorsInHole.Add(b.Color)
        Next

        For Each c In h.Charges
            If c.BlastId = -1 Then
                ColorsInHole.Add(unassigned_charge_color)
                Exit For
            End If
        Next

        Return ColorsInHole
    End Function

    <Extension()>
    Public Function HoleContainsUnhiddenCharges(blasts As IEnumerable(Of Blast), h As Hole) As Boolean
        ' If h is Nothing, the comparison yields Nothing, which If treats as False.
        ' GetColorsInHole then returns an empty list, so the result is False. Otherwise True needs
        ' a visible blast in the hole or an unassigned charge.
        If h?.Charges.Count = 0 Then Return False

        Return GetColorsInHole(blasts, h).Count > 0
    End Function

    <Extension()>
    Public Function ChargeIsShown(blasts As IEnumerable(Of Blast), c As Charge) As Boolean
        If c Is Nothing Then Return False
        Dim b = GetBlastFromID(blasts, c.BlastId)
        ' A charge with no matching blast, including an unassigned one, counts as shown.
        Return b Is Nothing OrElse b.Visible
    End Function

    <Extension()>
    Public Function GetAllUnhiddenCharges(blasts As IEnumerable(Of Blast), ring As RingEntity) As List(Of Charge)
        Dim charges As List(Of Charge) = ring.GetCharges()
        Dim unhidden_charges As New List(Of Charge)

        For Each c In charges
            If blasts.ChargeIsShown(c) Then unhidden_charges.Add(c)
        Next

        Return unhidden_charges
    End Function

    <Extension()>
    Public Function GetAllUnhiddenCharges(blasts As IEnumerable(Of Blast), ring_set As RingSet) As List(Of Charge)
        Dim charges As New List(Of Charge)

        For Each r_ In ring_set.RingEntities
            charges.AddRange(blasts.GetAllUnhiddenCharges(r_))
        Next

        Return charges
    End Function

    <Extension()>
    Public Function GetAllUnhiddenCharges(blasts As IEnumerable(Of Blast), ring_set As RingSet, explosive As Explosive) As List(Of Charge)
        Dim charges As New List(Of Charge)

        For Each r_ In ring_set.RingEntities
            charges.AddRange(blasts.GetAllUnhiddenCharges(r_, explosive))
        Next

        Return charges
    End Function

    <Extension()>
    Public Function GetAllUnhiddenCharges(blasts As IEnumerable(Of Blast), ring As RingEntity, explosive As Explosive) As List(Of Charge)
        Dim charges As List(Of Charge) = ring.GetCharges()
        Dim unhidden_charges As New List(Of Charge)

        For Each c In charges
            ' Object.Equals matches when both explosives are Nothing, and otherwise defers to the
            ' explosive's own Equals.
            If blasts.ChargeIsShown(c) AndAlso Object.Equals(c.Explosive, explosive) Then unhidden_charges.Add(c)
        Next

        Return unhidden_charges
    End Function

    <Extension()>
    Public Function GetHiddenBlasts(blasts As IEnumerable(Of Blast)) As List(Of Blast)
        Dim hidden_blasts As New List(Of Blast)

        For Each b In blasts
            If Not b.Visible Then
                hidden_blasts.Add(b)
            End If
        Next

        Return hidden_blasts
    End Function

    <Extension()>
    Public Function VisuallySequenceEquivalent(blasts As IEnumerable(Of Blast), other As IEnumerable(Of Blast)) As Boolean
        If other Is Nothing Then Return False

        ' Blasts are compared pairwise by position, so the same blasts in a different order are
        ' not equivalent.
        If other.Count <> blasts.Count Then Return False

        For i = 0 To blasts.Count - 1
            Dim my_b = blasts(i)
            Dim other_b = other(i)

            If Not Blast.VisuallyEquivalent(my_b, other_b) Then Return False
        Next

        Return True
    End Function

    <Extension()>
    Public Function DeepCopy(blasts As IEnumerable(Of Blast)) As IEnumerable(Of Blast)
        Dim n_blasts As New List(Of Blast)

        For Each b In blasts
            ' The clone is given the source's scenario. The result is a plain list, so no
            ' BlastCollection handling runs and nothing is registered with the project.
            Dim nb = b.Clone
            nb.Scenario = b.Scenario
            n_blasts.Add(nb)
        Next

        Return n_blasts
    End Function

#End Region 'Dynamic Functions

End Module
