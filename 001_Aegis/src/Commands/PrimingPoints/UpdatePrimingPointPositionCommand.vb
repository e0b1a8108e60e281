' Moves one or more priming points to a new position, given as a distance from the hole collar,
' and can put them back. Execute runs only when GetErrorCode reports None. It snapshots each
' point's relative position and the ring's edit state before changing anything. Undo reads only
' those snapshots, so it depends on a successful Execute on the same instance.
Imports UUBase.Commands
Imports UUBase.Common.Core

Namespace Commands.PrimingPoints
Public Class UpdatePrimingPointPositionCommand
    Implements IUndoableCommand

    Public Enum Errors
        None
        NullPrimingPoint
        NullCharge
        NullRing
        HoleNotInRing
        RelativePositionTooLarge
        RelativePositionTooSmall
        PointsInTheSameCharge
    End Enum

    Private ReadOnly _newPosition As Double = Double.NaN
    Private ReadOnly _primingPoints As List(Of PrimingPoint)
    Private ReadOnly _ring As RingEntity 
    ''' <summary>
    ''' When True, the target distance must lie within each charge's From..To span. When False, that
    ''' check is skipped and the converted value goes through GetRelativePositionOnTheCharge. The
    ''' constructor always assigns this field, defaulting to True.
    ''' </summary>
    Private ReadOnly _updateToExactValue As Boolean = False
    Private _oldPosition_MapPosition As Dictionary(Of PrimingPoint, Double)
    Protected _cachedRingState As RingEntity.EditStates

    Public Sub New(primingPoints As List(Of PrimingPoint), ringEntity As RingEntity, newPosition As Double, Optional updateToExactValue As Boolean = True)
        _primingPoints = primingPoints
        _ring = ringEntity 
        _updateToExactValue = updateToExactValue
        _newPosition = newPosition
    End Sub

    Public ReadOnly Property CommandName As String Implements ICommand.CommandName
        Get
            Return My.Resources.UI_Strings.str_Update_Priming_Point_Position
        End Get
    End Property

    Public Sub Execute() Implements ICommand.Execute
        If Not CanExecute() Then
            Throw New Exception(My.Resources.UI_Strings.str_Command_cannot_execute)
        End If

        ' A fresh map on each Execute, so a second Execute replaces the first snapshot. Add never
        ' meets a duplicate key, because a repeated point would share its charge and fail
        ' GetErrorCode.
        _oldPosition_MapPosition = New Dictionary(Of PrimingPoint, Double)

        For Each pp As PrimingPoint In _primingPoints

            _oldPosition_MapPosition.Add(pp, pp.relativePosition)

        Next

        ' Captured before PrimersManuallyChanged, so Undo restores the state from before this
        ' command.
        _cachedRingState = _ring.EditState

        For Each pp As PrimingPoint In _primingPoints

            ' The same collar distance is converted separately for each point, so points in
            ' different holes can get different relative positions.
            Dim newRelativePosition As Double = pp.GetRelativePositionFromDistanceToHoleCollar(_newPosition)

            If Not _updateToExactValue Then
                newRelativePosition = pp.GetRelativePositionOnTheCharge(newRelativePosition)
            End If

            pp.relativePosition = newRelativePosition
        Next

        _ring.PrimersManuallyChanged()

    End Sub

    Public Sub Undo() Implements IUndoableCommand.Undo

        If _ring Is Nothing OrElse _ring.Ring Is Nothing OrElse _primingPoints Is Nothing Then
            Throw New Exception(My.Resources.UI_Strings.str_Undo_attempted_when_command_not_executed)
        End If

        For Each pp As PrimingPoint In _primingPoints
            ' Points earlier in the list have already been restored when this exception is thrown.
            If Not _oldPosition_MapPosition.ContainsKey(pp) Then
                Throw New Exception(My.Resources.UI_Strings.str_Undo_attempted_when_command_not_executed)
            End If

            pp.relativePosition = _oldPosition_MapPosition(pp)
        Next

        ' The edit state is set back directly, then notifyGeometryChange lets the ring react to
        ' the restored positions.
        _ring.EditState = _cachedRingState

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

        If _primingPoints Is Nothing OrElse _primingPoints.Any(Function(pp) pp Is Nothing) Then
            Return Errors.NullPrimingPoint
        ElseIf _ring Is Nothing OrElse _ring.Ring Is Nothing Then
            Return Errors.NullRing
        ElseIf _primingPoints.Select(Function(pp) pp.Charge).Distinct.Count <> _primingPoints.Count Then
            Return Errors.PointsInTheSameCharge
        Else
            For Each priming_point As PrimingPoint In _primingPoints
                If priming_point.Charge Is Nothing Then
                    Return Errors.NullCharge
                ElseIf Not _ring.Ring.Holes.Contains(priming_point.Charge.Hole) Then
                    Return Errors.HoleNotInRing
                ElseIf _updateToExactValue AndAlso _newPosition > priming_point.Charge.To Then

                    ' Ensure that primer products cannot be moved past the charge's toe.
                    Return Errors.RelativePositionTooLarge

                ElseIf _updateToExactValue AndAlso _newPosition < priming_point.Charge.From Then

                    ' Ensure that a primer position cannot be undercut.
                    ' This should not be possible now, or in the future.
                    Return Errors.RelativePositionTooSmall

                End If
            Next


        End If

        Return Errors.None

    End Function

End Class

End Namespace
