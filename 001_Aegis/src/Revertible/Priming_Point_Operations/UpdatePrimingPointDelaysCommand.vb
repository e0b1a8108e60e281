' Sets PrimeTime on a group of priming points from delays given in milliseconds, with undo.
' InternalBackup records each point's current PrimeTime in CachedDelays. InternalExecute writes
' the new delays converted to seconds, and InternalUndo writes the cached values back. Undo
' therefore depends on the backup having run for the same keys. The error functions return lists
' of problems instead of throwing.
Imports Aegis.IP
Imports calmeZo.GlobalResources
Imports System.Threading
Imports UUBase
Imports UUBase.Common.Core
Imports UUBase.Common.Math.Units
Namespace Revertible.Priming_Point_Operations
Public Class UpdatePrimingPointDelaysCommand
    Inherits AbstractUndoableCommand

#Region "Privates"
#End Region

#Region "Properties"

    ''' <summary>
    ''' The new delay values stored in ms
    ''' </summary>
    ''' <remarks></remarks>
    Protected NewDelays As Dictionary(Of PrimingPoint, Double)
    Protected CachedDelays As Dictionary(Of PrimingPoint, Double)
#End Region

#Region "Constructor"

    Public Sub New(ByVal newDelays As Dictionary(Of PrimingPoint, Double))
        ' Copies the caller's dictionary, so later changes to it do not alter what this command
        ' applies. The PrimingPoint keys themselves are shared with the caller.
        Me.NewDelays = New Dictionary(Of PrimingPoint, Double)(newDelays)
    End Sub
#End Region

    Public Overrides ReadOnly Property CommandName() As String
        Get
            Return Localizable.Commands.str_Update_Priming_Point_Delays
        End Get
    End Property

    Protected Overrides Sub InternalBackup()
        CachedDelays = New Dictionary(Of PrimingPoint, Double)
        For Each pp In NewDelays.Keys
            If pp IsNot Nothing Then
                ' Cached values are PrimeTime as stored, in seconds, so undo restores them without
                ' conversion. Null keys are skipped.
                CachedDelays.Add(pp, pp.PrimeTime)
            End If
        Next
    End Sub

    Protected Overrides Sub InternalExecute(Optional ByVal token As CancellationToken = Nothing)
        For Each pp In NewDelays.Keys
            ' Example: 250 ms becomes 0.25 s before it is assigned.
            Dim delay = Time.Convert(NewDelays(pp), Time.unit.ms, Time.unit.s)
            pp.PrimeTime = delay
        Next
    End Sub
    Protected Overrides Sub InternalUndo(Optional ByVal token As CancellationToken = Nothing)
        For Each pp In NewDelays.Keys
            pp.PrimeTime = CachedDelays(pp)
        Next
    End Sub


    Protected Overrides Function GetInternalExecutionErrors() As List(Of ErrorCodes)
        Dim errors As New List(Of ErrorCodes)
        If NewDelays.Keys Is Nothing Then
            errors.Add(ErrorCodes.NullException)
            Return errors
        End If
        If NewDelays.Keys.Any(Function(pp) pp.Charge Is Nothing) Then errors.Add(ErrorCodes.NullCharge)
        If NewDelays.Values.Any(Function(v) v < 0.0) Then errors.Add(ErrorCodes.NegativeDelay)
        If NewDelays.Values.Any(Function(v) v > Integer.MaxValue) Then errors.Add(ErrorCodes.DelayOutOfRange)
        Return errors
    End Function


    Protected Overrides Function GetInternalUndoErrors() As List(Of ErrorCodes)
        Dim errors As New List(Of ErrorCodes)
        If NewDelays.Keys Is Nothing Then errors.Add(ErrorCodes.NullException)
        If CachedDelays Is Nothing Then errors.Add(ErrorCodes.NullDelayDictionary)
        If CachedDelays IsNot Nothing Then
            ' Undo needs a cached value for every non-null key it will restore.
            If NewDelays.Keys.Any(Function(pp) pp IsNot Nothing AndAlso Not CachedDelays.ContainsKey(pp)) Then errors.Add(ErrorCodes.KeyNotFound)
        End If
        Return errors
    End Function

    ''' <summary>
    ''' Builds a dictionary that gives every point the same delay. It returns Nothing for a null
    ''' input, and a point listed twice makes ToDictionary throw.
    ''' </summary>
    Public Shared Function GetDictionary(ByVal primingPoints As IEnumerable(Of PrimingPoint), ByVal value As Double) As Dictionary(Of PrimingPoint, Double)
        If primingPoints Is Nothing Then Return Nothing
        Return primingPoints.ToDictionary(Function(pp) pp, Function(pp) value)
    End Function
End Class
End Namespace
