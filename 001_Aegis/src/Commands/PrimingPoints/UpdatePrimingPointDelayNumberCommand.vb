' Sets the prime time of a group of priming points from a detonator delay number, or clears it.
' Execution writes one time per point, using that point's own detonator to turn the number into a
' time. The error check first adds the base class's errors. It then flags points that have no
' detonator, detonators that are not pyrotechnic, and pyrotechnic detonators that lack the
' requested number.
Imports System.Collections.Generic

Imports UUBase.Common.Core
Imports UUBase.Commands
Imports UUBase.Common.Math.Units
Imports System.Threading
Imports UUBase

Namespace Commands.PrimingPoints
Public Class UpdatePrimingPointDelayNumberCommand
    Inherits UpdatePrimingPointDelayCommand

    ''' <summary>
    ''' When this is Nothing, the command clears the delay instead of setting one.
    ''' </summary>
    Private ReadOnly _newDelayNumber As Integer?

    Public Overrides ReadOnly Property CommandName() As String
        Get
            Return My.Resources.UI_Strings.str_Update_Priming_Point_Delay_Number
        End Get
    End Property

    Public Sub New(primingPoints As List(Of PrimingPoint), newDelayNumber As Integer?)
        MyBase.New(primingPoints)
        _newDelayNumber = newDelayNumber
    End Sub

    Protected Overloads Overrides Sub InternalExecute(Optional token As CancellationToken = Nothing)
        For Each pp In PrimingPoints
            ' Without a delay number, the prime time becomes NaN.
            Dim newPrimeTime As Double = Double.NaN
            If _newDelayNumber.HasValue Then
                ' The detonator's delay is in seconds, as the prime time is, so it is stored as
                ' it is.
                newPrimeTime = pp.Detonator.GetDelayFromDelayNumber(_newDelayNumber.Value)
            End If
            pp.PrimeTime = newPrimeTime
        Next
    End Sub


    Protected Overrides Function GetInternalExecutionErrors() As List(Of AbstractUndoableCommand.ErrorCodes)
        Dim internalErrors = MyBase.GetInternalExecutionErrors()
        If PrimingPoints Is Nothing Then Return internalErrors

        ' Null points are dropped before these checks, so they add no error here.
        Dim primingPointsWithValidDetonators = PrimingPoints.Where(Function(pp) pp IsNot Nothing).ToList()
        Dim primingPointsWithDetonator = primingPointsWithValidDetonators.Where(Function(pp) pp.Detonator IsNot Nothing).ToList()
        Dim pyroTechniclDetonators = primingPointsWithDetonator.Where(Function(pp) pp.Detonator.IsPyrotechnic).ToList()
        ' Points without a detonator are reported under the NoPrimingPoints code.
        If (primingPointsWithValidDetonators.Except(primingPointsWithDetonator)).Any() Then
            internalErrors.Add(AbstractUndoableCommand.ErrorCodes.NoPrimingPoints)
        End If
        If (primingPointsWithDetonator.Except(pyroTechniclDetonators)).Any() Then
            internalErrors.Add(AbstractUndoableCommand.ErrorCodes.PrimingPointsWithNonPyrotechnicDetonators)
        End If
        ' A Nothing delay number never raises this error. Example: with three points (one with no
        ' detonator, one non-pyrotechnic, and one pyrotechnic that lacks the requested number),
        ' all three codes are added to the list.
        If pyroTechniclDetonators.Any(Function(pp) _newDelayNumber IsNot Nothing AndAlso Not pp.Detonator.DelayNumberExists(_newDelayNumber.Value)) Then
            internalErrors.Add(AbstractUndoableCommand.ErrorCodes.OutOfBoundsDelayNumber) 'the detonator type has no delay number, but the set value is not nothing
        End If

        Return internalErrors

    End Function

End Class

End Namespace
