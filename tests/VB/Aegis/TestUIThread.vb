Namespace Aegis

    ''' <summary>
    ''' The test's thread as the program's UI thread: what background work posts or sends back to it waits in a queue
    ''' that WaitFor runs on this thread. (Mono's WindowsFormsSynchronizationContext hands posts to the thread that
    ''' first made one, which need not be the thread a test runs on.)
    ''' </summary>
    Friend NotInheritable Class TestUIThread
        Inherits Threading.SynchronizationContext

        Private ReadOnly _queue As New Concurrent.ConcurrentQueue(Of Action)

        <ThreadStatic> Private Shared _thisThread As TestUIThread

        Public Overrides Sub Post(d As Threading.SendOrPostCallback, state As Object)
            _queue.Enqueue(Sub() d(state))
        End Sub

        Public Overrides Sub Send(d As Threading.SendOrPostCallback, state As Object)
            Using done As New Threading.ManualResetEventSlim()
                _queue.Enqueue(Sub()
                                   Try
                                       d(state)
                                   Finally
                                       done.Set()
                                   End Try
                               End Sub)
                done.Wait()
            End Using
        End Sub

        ''' <summary>Makes this thread's queue the context that work started from now on posts back to (a window made since may have put in its own).</summary>
        Friend Shared Sub Enter()
            If _thisThread Is Nothing Then _thisThread = New TestUIThread()
            SetSynchronizationContext(_thisThread)
        End Sub

        ''' <summary>Runs what was posted back and this thread's messages until done says so (at most a minute); whether it did.</summary>
        Friend Shared Function WaitFor(done As Func(Of Boolean)) As Boolean
            Dim waited = Stopwatch.StartNew()
            While Not done() AndAlso waited.Elapsed.TotalSeconds < 60
                Dim work As Action = Nothing
                While _thisThread IsNot Nothing AndAlso _thisThread._queue.TryDequeue(work)
                    work()
                End While
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While
            Return done()
        End Function

    End Class

End Namespace
