' Sets one shared delay as the PrimeTime of a list of priming points and can put the earlier
' values back. InternalBackup records each point's current PrimeTime in CachedDelays, and
' InternalUndo reads that dictionary back, so undo relies on a backup taken for the same list. The
' two error functions state the preconditions for each direction: non-null points with charges for
' execution, and a filled cache covering every point for undo.
Imports UUBase
Imports UUBase.Common.Core

Namespace Commands.PrimingPoints
    Public Class UpdatePrimingPointDelayCommand : Inherits AbstractUndoableCommand

        Protected ReadOnly PrimingPoints As List(Of PrimingPoint)
        Private ReadOnly newDelay As Integer?
        ''' <summary>
        ''' Holds PrimeTime exactly as stored, so undo writes it back without any unit conversion.
        ''' </summary>
        Protected CachedDelays As Dictionary(Of PrimingPoint, Double)

        Public Sub New(primingPoints As List(Of PrimingPoint), newDelay As Integer?)
            Me.New(primingPoints)
            Me.newDelay = newDelay
        End Sub

        ''' <summary>
        ''' Leaves newDelay as Nothing, so unless a subclass overrides InternalExecute every point
        ''' would get NaN.
        ''' </summary>
        Protected Sub New(primingPoints As List(Of PrimingPoint))
            Me.PrimingPoints = primingPoints
        End Sub

        Public Overrides ReadOnly Property CommandName As String
            Get
                Return My.Resources.UI_Strings.str_Update_Priming_Point_Delay
            End Get
        End Property

        Protected Overrides Sub InternalBackup()
            CachedDelays = New Dictionary(Of PrimingPoint, Double)

            For Each pp As PrimingPoint In PrimingPoints
                ' Null entries are skipped here; the error checks report them as CommandNotValid
                ' instead.
                If pp Is Nothing Then Continue For
                CachedDelays.Add(pp, pp.PrimeTime)
            Next
        End Sub

        Protected Overrides Sub InternalExecute(Optional token As Threading.CancellationToken = Nothing)
            Dim time As Double
            ' A missing delay becomes NaN, which is still passed through the unit conversion
            ' below.
            If newDelay IsNot Nothing Then
                time = newDelay.Value
            Else
                time = Double.NaN
            End If

            ' The delay arrives in milliseconds and is converted to seconds before it is stored as
            ' PrimeTime.
            time = UUBase.Common.Math.Units.Time.Convert(time, UUBase.Common.Math.Units.Time.unit.milliseconds, UUBase.Common.Math.Units.Time.unit.seconds)

            For Each pp As PrimingPoint In PrimingPoints
                pp.PrimeTime = time
            Next
        End Sub

        Protected Overrides Sub InternalUndo(Optional token As Threading.CancellationToken = Nothing)
            For Each pp As PrimingPoint In PrimingPoints
                pp.PrimeTime = CachedDelays(pp)
            Next
        End Sub

        Protected Overrides Function GetInternalExecutionErrors() As List(Of AbstractUndoableCommand.ErrorCodes)
            Dim errors As New List(Of ErrorCodes)

            If PrimingPoints Is Nothing OrElse PrimingPoints.Any(Function(pp) pp Is Nothing) Then
                errors.Add(ErrorCodes.CommandNotValid)
            End If

            ' Only non-null points are checked for a charge, so a null point raises
            ' CommandNotValid without also raising this error.
            If PrimingPoints?.Any(Function(pp) pp IsNot Nothing AndAlso pp.Charge Is Nothing) Then
                errors.Add(ErrorCodes.PrimingPointNotValid)
            End If

            ' When newDelay is Nothing the lifted comparison yields Nothing, which If treats as
            ' False, so a cleared delay is not reported as negative.
            If newDelay < 0 Then
                errors.Add(ErrorCodes.TimeValueIsNegative)
            End If

            Return errors
        End Function

        Protected Overrides Function GetInternalUndoErrors() As List(Of AbstractUndoableCommand.ErrorCodes)
            Dim errors As New List(Of ErrorCodes)

            If PrimingPoints Is Nothing OrElse PrimingPoints.Any(Function(pp) pp Is Nothing) Then
                errors.Add(ErrorCodes.CommandNotValid)
            End If

            If CachedDelays Is Nothing Then
                errors.Add(ErrorCodes.InvalidDelayCache)
            End If

            ' A point missing from the cache, for example one added to the list after the backup,
            ' would make the dictionary lookup in InternalUndo fail.
            If CachedDelays IsNot Nothing AndAlso PrimingPoints.Any(Function(pp) pp IsNot Nothing AndAlso Not CachedDelays.ContainsKey(pp)) Then
                errors.Add(ErrorCodes.PrimingPointHasNoCachedDelay)
            End If

            Return errors
        End Function
    End Class

End Namespace
