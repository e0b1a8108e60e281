Imports System.ComponentModel
Imports System.Threading
Imports UUBase.Licensing.Interfaces

Namespace Licensing.Entities

    ''' <summary>
    ''' A licence check on a background worker. Started with RunWorkerAsync(period) or
    ''' BeginRunningAsyncWorker(period): with a period below zero (or none) it checks once; otherwise
    ''' it checks again every period milliseconds while <see cref="KeepWatching"/> holds, reporting
    ''' each check as progress. Its result is the last check's. Cancelling ends it as cancelled.
    ''' </summary>
    Public MustInherit Class LicenseCheckWorker
        Inherits BackgroundWorker
        Implements IBackgroundWorker

        Public Event WorkerCompleted As RunWorkerCompletedEventHandler Implements IBackgroundWorker.WorkerCompleted

        Protected Sub New()
            WorkerSupportsCancellation = True
        End Sub

        Public Sub BeginRunningAsyncWorker(period As Integer) Implements IBackgroundWorker.BeginRunningAsyncWorker
            RunWorkerAsync(period)
        End Sub

        ''' <summary>One check of the licence.</summary>
        Protected MustOverride Function Check() As Object

        ''' <summary>Whether a periodic check goes on after this result.</summary>
        Protected MustOverride Function KeepWatching(result As Object) As Boolean

        Protected Overrides Sub OnDoWork(e As DoWorkEventArgs)
            MyBase.OnDoWork(e)
            Dim period As Integer = If(TypeOf e.Argument Is Integer, CInt(e.Argument), -1)
            Dim result As Object = Check()
            Do While period >= 0 AndAlso Not CancellationPending AndAlso KeepWatching(result)
                If WorkerReportsProgress Then ReportProgress(0, result)
                If Not Wait(period) Then Exit Do
                result = Check()
            Loop
            If CancellationPending Then
                e.Cancel = True
            Else
                e.Result = result
            End If
        End Sub

        ''' <summary>Waits period milliseconds; False when cancelled meanwhile.</summary>
        Private Function Wait(period As Integer) As Boolean
            Dim until = DateTime.UtcNow.AddMilliseconds(period)
            Do While DateTime.UtcNow < until
                If CancellationPending Then Return False
                Thread.Sleep(System.Math.Min(50, System.Math.Max(1, CInt((until - DateTime.UtcNow).TotalMilliseconds))))
            Loop
            Return Not CancellationPending
        End Function

        Protected Overrides Sub OnRunWorkerCompleted(e As RunWorkerCompletedEventArgs)
            MyBase.OnRunWorkerCompleted(e)
            RaiseEvent WorkerCompleted(Me, e)
        End Sub

    End Class

End Namespace
