' Deletes a set of priming points from their charges as one undoable step, after checking that the
' deletion is allowed. Before removing anything, Execute captures the ring entity's edit state,
' each point's parent charge and each point's prime time. These snapshots are stored in fields
' only after every removal has run, and Undo reads them back to re-attach each point and restore
' its time. GetErrorCode gates Execute, so the checks always run first; Redo simply calls Execute
' again, which takes fresh snapshots.
Imports UUBase.Common.Core
Imports UUBase.Commands
Imports UUBase.Common.Mt
Imports UUBase.Common.EqualityComparers

Namespace Commands.PrimingPoints
Partial Public Class DeletePrimingPointsCommand
    Implements IUndoableCommand

    Public ReadOnly Property CommandName() As String Implements ICommand.CommandName
        Get
            Return My.Resources.UI_Strings.str_Delete_Priming_Point
        End Get
    End Property

    ''' <summary>
    ''' The snapshots have to be taken before the loop, because removing a point from its charge
    ''' loses the link that Undo needs to re-attach it.
    ''' </summary>
    Public Sub Execute() Implements ICommand.Execute
        If Not CanExecute() Then
            Throw New Exception("Invalid Command")
        End If
        Dim _mem_ringEntityEditState = _ringEntity.EditState
        Dim _mem_ppToParentCharge = _getPpToParentCharge()
        Dim _mem_ppToTimeRemaining = _getPpToTimeRemaining()
        For Each pp In _primingPoints
            pp.Charge.primingPoints.Remove(pp)
        Next
        ' The fields are assigned only after every removal has succeeded, so an exception part way
        ' through the loop leaves the earlier snapshot in place.
        _mem_ringEntityEditState_ = _mem_ringEntityEditState
        _ppToParentCharge_ = _mem_ppToParentCharge
        _ppToTimeRemaining_ = _mem_ppToTimeRemaining
        _ringEntity.PrimersManuallyChanged()
    End Sub

    Public Sub Undo() Implements IUndoableCommand.Undo
        Dim ring = _ringEntity?.Ring
        ' A missing parent-charge map means Execute has not run, so there is nothing to restore.
        If ring Is Nothing OrElse _primingPoints Is Nothing OrElse _ppToParentCharge_ Is Nothing Then
            Throw New Exception("Cannot undo command")
        End If
        For Each pp In _primingPoints
            If pp Is Nothing Then Throw New Exception("Cannot undo command")
            ' Each point goes back into the exact charge it was removed from, and its prime time
            ' is restored with it.
            Dim charge = _ppToParentCharge_.Item(pp)
            If charge Is Nothing Then Throw New Exception("Cannot undo command")
            charge.primingPoints.Add(pp)
            pp.PrimeTime = _ppToTimeRemaining_(pp)
        Next
        ' The edit state is restored after all points are back, and then a single geometry
        ' notification is sent.
        _ringEntity.EditState = _mem_ringEntityEditState_
        _ringEntity.notifyGeometryChange()
    End Sub

    Public Sub Redo() Implements IUndoableCommand.Redo
        Execute()
    End Sub

#Region "Executing"
    Public Enum Errors
        None
        NullPrimingPoints
        NullCharge
        NullRing
        PrimingPointNotInRing
        ChargeInBlastNeedsAtLeaveOnePrimingPoint
        InSlot
    End Enum

    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        Return GetErrorCode().Equals(Errors.None)
    End Function

    ''' <summary>
    ''' All points are scanned before any code is returned, so the order of the returns below sets
    ''' which error wins: InSlot first, then NullCharge, then PrimingPointNotInRing, then
    ''' ChargeInBlastNeedsAtLeaveOnePrimingPoint. A null list or a null ring entity returns at once.
    ''' </summary>
    Public Function GetErrorCode() As [Enum] Implements ICommand.GetErrorCode
        If _primingPoints Is Nothing Then
            Return Errors.NullPrimingPoints
        End If
        If _ringEntity Is Nothing Then
            Return Errors.NullRing
        End If
        Dim badNulls, badChargesInBlast, badHoles, badChargesInSlot As Boolean
        badNulls = False
        badChargesInBlast = False
        badHoles = False
        badChargesInSlot = False
        For Each pp In _primingPoints
            If pp.Charge Is Nothing Then
                badNulls = True
            Else
                ' Example: a charge in the blast holds two priming points. If both are in the
                ' list, count is 2, which equals 2, so the deletion is blocked. If only one is in
                ' the list, count is 1 and the deletion is allowed.
                If Not badChargesInBlast AndAlso pp.Charge.isInBlast Then
                    Dim count As Integer = 0
                    For Each chargePp In pp.Charge.primingPoints
                        If _primingPoints.Contains(chargePp) Then count += 1
                    Next
                    If count = pp.Charge.primingPoints.Count Then badChargesInBlast = True 'The charge is in the blast so we may not delete all of the priming points in it.
                End If

                ' A point is rejected if any charge in any hole of the ring's slot holds it.
                If _ringEntity.Ring.Slot IsNot Nothing Then
                    badChargesInSlot = badChargesInSlot OrElse _ringEntity.Ring.Slot.Holes _
                                                .SelectMany(Function(h) h.Charges) _
                                                .Where(Function(c) c.primingPoints.Contains(pp)) _
                                                .Any
                End If


                If pp.Charge.Hole Is Nothing OrElse Not _ringEntity.Ring.Holes.Contains(pp.Charge.Hole) Then
                    badHoles = True
                End If
            End If
        Next
        If badChargesInSlot Then Return Errors.InSlot
        If badNulls Then Return Errors.NullCharge
        If badHoles Then Return Errors.PrimingPointNotInRing
        If badChargesInBlast Then Return Errors.ChargeInBlastNeedsAtLeaveOnePrimingPoint
        Return Errors.None
    End Function

    Private _mem_ringEntityEditState_ As RingEntity.EditStates
    Private _ppToParentCharge_ As Dictionary(Of PrimingPoint, Charge)
    Private _ppToTimeRemaining_ As Dictionary(Of PrimingPoint, Double)
    Private ReadOnly _primingPoints As List(Of PrimingPoint)
    Private ReadOnly _ringEntity As RingEntity

    Public Sub New(ByVal primingPoints As List(Of PrimingPoint), ringEntity As RingEntity)

        _primingPoints = primingPoints
        _ringEntity = ringEntity
    End Sub

    Private Function _getPpToParentCharge() As Dictionary(Of PrimingPoint, Charge)
        ' The map is keyed by object reference, so two distinct points that compare equal still
        ' get their own entries.
        Dim ppToParentCharge As New Dictionary(Of PrimingPoint, Charge)(New ObjectReferenceComparer)
        For Each pp In _primingPoints
            ppToParentCharge.Add(pp, pp.Charge)
        Next
        Return ppToParentCharge
    End Function

    Private Function _getPpToTimeRemaining() As Dictionary(Of PrimingPoint, Double)
        If _ringEntity?.Ring Is Nothing Then
            Return Nothing
        End If

        Dim ppToTimeRemaining As New Dictionary(Of PrimingPoint, Double)(New ObjectReferenceComparer)
        For Each pp In _primingPoints
            ppToTimeRemaining.Add(pp, pp.PrimeTime)
        Next
        Return ppToTimeRemaining
    End Function
#End Region

End Class
End Namespace
