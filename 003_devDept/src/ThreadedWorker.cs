/*
 * Runs the abstract Execute on a new background STA thread named by ToString, and lets a caller
 * block until it ends. On failure the exception is rethrown on the worker thread if throwOnFailure
 * is set; otherwise the run is retried once after one second. completedEvent is set in the finally
 * block, so StartAndWait returns after success or failure.
 */
using System;
using System.Threading;

internal abstract class ThreadedWorker
{
    protected bool isStopRequested;

    private bool throwOnFailure;

    public void Start()
    {
        Thread thd = new Thread(Run)
        {
            Name = ToString(),
            IsBackground = true,
        };

        thd.SetApartmentState(ApartmentState.STA);
        thd.Start();
    }

    protected abstract void Execute();

    /// <summary>
    /// Never reset, so after the first run ends later StartAndWait calls return without waiting.
    /// </summary>
    private ManualResetEvent completedEvent =
      new ManualResetEvent(false); // Initialize to unsignaled.

    public void StartAndWait()
    {
        Start();
        completedEvent.WaitOne();
    }

    private void Run()
    {
        try
        {
            Execute();
        }
        catch (Exception e)
        {
            if (throwOnFailure)
            {
                throw;
            }
            else
            {
                // One more chance.
                try
                {
                    Thread.Sleep(1000);
                    // If this retry also throws, the first run's exception is printed and the
                    // second is dropped.
                    Execute();
                }
                catch { Console.WriteLine(e); }
            }
        }
        finally
        {
            completedEvent.Set();
        }
    }

    public bool ThrowOnFailure()
    {
        return throwOnFailure;
    }

    public void SetThrowOnFailure(bool value)
    {
        throwOnFailure = value;
    }
}
