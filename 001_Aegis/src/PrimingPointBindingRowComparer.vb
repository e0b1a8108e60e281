' Sorts priming-point grid rows by the first level at which two rows differ: their holes, then
' their charges, then their priming points. Each level is delegated to its own position comparer,
' and the sign is flipped according to the direction chosen for that level. Null rows sort before
' non-null ones.
Imports UUBase.Common.Core

Public Class PrimingPointBindingRowComparer
	Implements IComparer(Of PrimingPointGridBindingRow)

	Public Enum Order
		ToeToCollar
		CollarToToe
	End Enum

	Public Enum CircularOrder
		Clockwise
		CounterClockwise
	End Enum


	Dim depthOrder, directionOrder As Order
	Dim angleOrder As CircularOrder

	Public Sub New(ByVal angleOrder As CircularOrder, ByVal directionOrder As Order, ByVal depthOrder As Order)
		Me.angleOrder = angleOrder
		Me.directionOrder = directionOrder
		Me.depthOrder = depthOrder
	End Sub


	Public Function Compare(p1 As PrimingPointGridBindingRow, p2 As PrimingPointGridBindingRow) As Integer Implements System.Collections.Generic.IComparer(Of PrimingPointGridBindingRow).Compare

		If p1 Is Nothing AndAlso p2 IsNot Nothing Then
			Return -1
		ElseIf p2 Is Nothing AndAlso p1 IsNot Nothing Then
			Return 1
		ElseIf p1 Is Nothing AndAlso p2 Is Nothing Then
			Return 0

		ElseIf p1.AssociatedHole IsNot Nothing AndAlso p2.AssociatedHole IsNot Nothing AndAlso p1.AssociatedHole IsNot p2.AssociatedHole Then
			' The comparer is built from the first row's ring entity only.
			Dim holeCompare As New HolePositionComparer(p1.AssociatedRingEntity)
			Dim i = holeCompare.Compare(p1.AssociatedHole, p2.AssociatedHole)

			If angleOrder = CircularOrder.Clockwise Then
				Return i
			Else
				Return -1 * i
			End If

		ElseIf p1.AssociatedCharge IsNot Nothing AndAlso p2.AssociatedCharge IsNot Nothing AndAlso p1.AssociatedCharge IsNot p2.AssociatedCharge Then
			Dim chargeCompare As New ChargePositionComparer()
			Dim i = chargeCompare.Compare(p1.AssociatedCharge, p2.AssociatedCharge)

			' For charges, CollarToToe keeps the comparer's sign.
			Return If(directionOrder = Order.CollarToToe, i, -1 * i)

		Else
			Dim pointCompare As New PrimingPointPositionComparer()
			Dim i = pointCompare.Compare(p1.AssociatedPrimingPoint, p2.AssociatedPrimingPoint)

			' Depth uses the opposite convention: a comparer result of 1 under CollarToToe returns
			' -1.
			Return If(depthOrder = Order.CollarToToe, -1 * i, i)

		End If
	End Function
End Class
