Imports UUBase.Common.Core

Public Class BulkSplitCharges
    Inherits AbstractBulkOp

#Region " Fields - Updated by InitBulkOp "

    Private _BulkOpSplitCharge As BulkOpSplitCharge

    ''' <summary>Splits the checked holes' charges at the distances chosen in the operation's panel.</summary>
    Public Sub New(scenario As Scenario, parameters As UserControl)
        MyBase.New(scenario)
        _BulkOpSplitCharge = DirectCast(parameters, BulkOpSplitCharge)
    End Sub

#End Region

#Region " Override from AbstractBulkOp "

    Private _strlength As List(Of Double)
    Private _stemlength As Double


    ''' <summary>
    ''' Reads the distances and stemming length once per ring. The return value totals the charges
    ''' produced, not the holes changed.
    ''' </summary>
    Protected Overrides Function BulkOpHoles(ByVal re As RingEntity, ByVal holes() As Hole) As Integer

        _strlength = _BulkOpSplitCharge.DistanceFromCollars

        _stemlength = _BulkOpSplitCharge.StemmingLength

        Dim numholesupdated As Integer = 0

        For Each h As Hole In holes

            If h.Charges.Count > 0 Then
                numholesupdated += BulkOpHole(h, re)
            End If

        Next

        Return numholesupdated

    End Function


    ''' <summary>
    ''' Splits the charges of a hole at each distance from the collar
    ''' </summary>
    ''' <param name="hole"></param>
    ''' <param name="re"></param>
    ''' <returns></returns>
    Private Function BulkOpHole(ByVal hole As Hole, ByVal re As RingEntity) As Integer

        If hole.Charges.Count = 0 Then
            Return 0
        End If

        Dim stemLength As Double = _stemlength

        Dim strlength As List(Of Double) = Me._strlength

        Dim newCharge As List(Of Charge) = New List(Of Charge)

        ' Sorting ascending means each split works on the lower remainder. Example: a charge from
        ' 2 to 20, distances {5, 12} and stemming 1 give pieces 2-4, 5-11 and 12-20.
        strlength.Sort()

        ' Only the first charge of the hole is split. A distance outside the current piece causes
        ' no split.
        Dim originalCharge As Charge = hole.Charges(0)
        Dim lastChargeAdded As Charge = originalCharge

        For index As Integer = 0 To strlength.Count - 1
            Dim dist = strlength.Item(index)

            Dim lastButOneChargeAdded As Charge
            Dim newLastCharge As Charge
            'we're trying to split each explosive charge at distance dist
            If lastChargeAdded.From < dist AndAlso lastChargeAdded.To > dist Then

                'New charge
                'Give this new Charge properties of the last
                lastButOneChargeAdded = lastChargeAdded.Clone(lastChargeAdded.Hole)

                'The top half ends a stemming length above dist
                lastButOneChargeAdded.To = dist - stemLength

                'Order out the primers
                lastButOneChargeAdded.BlastId = lastChargeAdded.BlastId
                ' Shortening a piece can leave primers past its new length, so those primers are
                ' removed.
                lastButOneChargeAdded.primingPoints.RemoveAll(Function(primer As PrimingPoint) primer.relativePosition > lastButOneChargeAdded.length)

                'The second half starts at dist
                newLastCharge = lastChargeAdded.Clone(lastChargeAdded.Hole)
                newLastCharge.From = dist
                newLastCharge.BlastId = lastChargeAdded.BlastId
                newLastCharge.primingPoints.RemoveAll(Function(primer As PrimingPoint) primer.relativePosition > newLastCharge.length)

                ' Both pieces are re-primed using the ring's priming parameters.
                re.RingSet.PrimingModule.PrimeCharges(New Charge() {lastButOneChargeAdded, newLastCharge}, re.PrimingParameters)
                newCharge.Add(lastButOneChargeAdded)

                ' The lower remainder becomes the next piece to split. The last remainder is kept
                ' as a result after the loop.
                lastChargeAdded = newLastCharge

            End If
        Next

        If lastChargeAdded IsNot originalCharge Then
            newCharge.Add(lastChargeAdded)
        End If

        If newCharge.Count > 0 Then
            ' The original charge is replaced by its pieces, then the list is re-sorted by
            ' position.
            Dim chargeIndex As Integer = hole.Charges.IndexOf(originalCharge)
            hole.Charges.RemoveAt(chargeIndex)
            hole.Charges.AddRange(newCharge)
            hole.Charges.Sort(New ChargePositionComparer())

            ' The selected charge may be the one just removed, so the selection is cleared.
            re.SelectedCharge = Nothing
            re.ChargesManuallyChanged(newCharge)
        End If

        Return newCharge.Count

    End Function


#End Region
End Class
