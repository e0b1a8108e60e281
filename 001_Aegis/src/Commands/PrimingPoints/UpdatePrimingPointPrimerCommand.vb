' Replaces the primer on one or more priming points with copies of one primer product, and can
' restore the previous primers. Execute runs only when GetErrorCode reports None. It stores a
' clone of each point's current primer and the ring's edit state, gives every point its own clone
' of the product, then calls PrimersManuallyChanged on the ring. Undo puts back the stored primers
' and edit state, so it depends on Execute having run first on the same instance.
Imports UUBase.Commands
Imports UUBase.Common.Core

Namespace Commands.PrimingPoints
Public Class UpdatePrimingPointPrimerCommand
    Implements IUndoableCommand

    Public Enum Errors
        None
        NullPrimingPoint
        NullCharge
        NullRing
        HoleNotInRing
        NewPrimerIsNothing
    End Enum

    Private ReadOnly _newPrimerProduct As Primer
    Private ReadOnly _primingPoints As List(Of PrimingPoint)
    Private ReadOnly _ring As RingEntity
    ''' <summary>
    ''' Old primer per point, held as clones so later edits to the live primer objects leave what
    ''' Undo restores unchanged. A point with no primer maps to Nothing and gets Nothing back.
    ''' </summary>
    Private _oldPrimer_MapPoint As Dictionary(Of PrimingPoint, Primer)
    Private _oldRingState As RingEntity.EditStates

    Public Sub New(primingPoints As List(Of PrimingPoint), ringEntity As RingEntity, newPrimerProduct As Primer)
        _primingPoints = primingPoints
        _ring = ringEntity
        _newPrimerProduct = newPrimerProduct
    End Sub

    Public ReadOnly Property CommandName As String Implements ICommand.CommandName
        Get
            Return My.Resources.UI_Strings.str_Update_Priming_Point_Primer
        End Get
    End Property

    Public Sub Execute() Implements ICommand.Execute
        If Not CanExecute() Then
            Throw New Exception(My.Resources.UI_Strings.str_Command_cannot_execute)
        End If

        _oldPrimer_MapPoint = New Dictionary(Of PrimingPoint, Primer)

        For Each pp As PrimingPoint In _primingPoints

            _oldPrimer_MapPoint.Add(pp, If(pp.Primer Is Nothing, Nothing, pp.Primer.Clone)) ' Clone the primer so that we have the old values

        Next

        ' Read before PrimersManuallyChanged runs, so Undo restores the state from before this
        ' command.
        _oldRingState = _ring.EditState

        For Each pp As PrimingPoint In _primingPoints
            pp.Primer = _newPrimerProduct.Clone ' Clone the primer so that we have a new unique instance (the same product could be used as the primer/product for more than one Priming Point)
        Next

        _ring.PrimersManuallyChanged()

    End Sub

    Public Sub Undo() Implements IUndoableCommand.Undo

        If _ring Is Nothing OrElse _ring.Ring Is Nothing OrElse _primingPoints Is Nothing Then
            Throw New Exception(My.Resources.UI_Strings.str_Undo_attempted_when_command_not_executed)
        End If

        For Each pp As PrimingPoint In _primingPoints
            If Not _oldPrimer_MapPoint.ContainsKey(pp) Then
                Throw New Exception(My.Resources.UI_Strings.str_Undo_attempted_when_command_not_executed)
            End If

            ' The stored clone itself is assigned, so after Undo the point holds the snapshot
            ' object, not its original primer instance.
            pp.Primer = _oldPrimer_MapPoint(pp)
        Next

        _ring.EditState = _oldRingState

        _ring.notifyGeometryChange()
    End Sub

    Public Sub Redo() Implements IUndoableCommand.Redo
        Throw New NotImplementedException()
    End Sub

    Public Function CanExecute() As Boolean Implements ICommand.CanExecute
        Return CType(GetErrorCode(), Errors) = Errors.None
    End Function

    Public Function GetErrorCode() As [Enum] Implements ICommand.GetErrorCode

        ' This command is allowed during the Priming Development and Full Editing modes.
        '' The command does not check for this yet.

        If _primingPoints Is Nothing OrElse _primingPoints.Any(Function(pp) pp Is Nothing) Then
            Return Errors.NullPrimingPoint
        ElseIf _ring Is Nothing Then
            Return Errors.NullRing
        ElseIf _newPrimerProduct Is Nothing Then
            Return Errors.NewPrimerIsNothing
        End If

        ' There is no distinct-charge check here, unlike the position command, so several points
        ' on one charge pass.
        For Each pp As PrimingPoint In _primingPoints

            If pp.Charge Is Nothing Then
                Return Errors.NullCharge
            ElseIf Not _ring.Ring.Holes.Contains(pp.Charge.Hole) Then
                Return Errors.HoleNotInRing
            End If
        Next

        Return Errors.None

    End Function

End Class

End Namespace
