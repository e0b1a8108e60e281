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

        ''' <summary>
        ''' Leaves unrun what was posted back so far and all that work started until now posts later (a window's
        ''' background work that never ends stops so, and doesn't run in another test).
        ''' </summary>
        Friend Shared Sub Abandon()
            _thisThread = New TestUIThread()
            SetSynchronizationContext(_thisThread)
        End Sub

        ''' <summary>Runs what was posted back to this thread so far (a window's message loop calls it from a timer).</summary>
        Friend Shared Sub RunPosted()
            Dim work As Action = Nothing
            While _thisThread IsNot Nothing AndAlso _thisThread._queue.TryDequeue(work)
                work()
            End While
        End Sub

        ''' <summary>Runs what was posted back and this thread's messages until done says so (at most a minute); whether it did.</summary>
        Friend Shared Function WaitFor(done As Func(Of Boolean)) As Boolean
            Dim waited = Stopwatch.StartNew()
            While Not done() AndAlso waited.Elapsed.TotalSeconds < 60
                RunPosted()
                Application.DoEvents()
                Threading.Thread.Sleep(10)
            End While
            Return done()
        End Function

        ''' <summary>
        ''' Runs the command while a timer answers, as the user does, each window it opens (each once; windows
        ''' held in another's tabs are left alone); the work that the windows post back runs between the ticks.
        ''' </summary>
        Friend Shared Sub Answering(main As Form, answer As Action(Of Form), command As Action)
            Dim answered As New HashSet(Of Form)
            Dim waited = Stopwatch.StartNew()
            Using timer As New Timer() With {.Interval = 50}
                AddHandler timer.Tick, Sub(s, e)
                                           ' A window's message loop may have put in a context of its own.
                                           Enter()
                                           RunPosted()
                                           ' A window that its answer left open is closed after a minute.
                                           If waited.Elapsed.TotalSeconds > 60 Then answered.ToList().ForEach(Sub(f) f.Close())
                                           For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot main AndAlso x.TopLevel AndAlso x.Visible AndAlso answered.Add(x)).ToList()
                                               answer(f)
                                           Next
                                       End Sub
                timer.Start()
                command()
            End Using
        End Sub

    End Class

End Namespace
