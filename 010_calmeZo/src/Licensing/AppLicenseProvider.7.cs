/*
 * Enforces three license limits from methods shaped as TimerCallback handlers: a calendar expiry
 * date, a count of days in use, and a count of uses. Each worker holds a policy, a usage tracker
 * and usage counters. Under the shared SyncRoot lock it updates the tracker, saves it and tests
 * its limit. On reaching the limit it raises the activation counter once. When the counter rule
 * holds, it sets the status to expired or trial-expired, reports that status for HDD or
 * external-assembly sources, stops its own timer, may show a message built from policy tokens, and
 * may disable the main window and end the process.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Threading;
using System.Runtime.CompilerServices;
using System.Security.Principal;
using System.Web.Services;
using Microsoft.Win32;
using LicenseCore;

namespace Licensing
{
    internal partial class AppLicenseProvider : LicenseProvider
    {
        #region B
        private partial class ExpiryCheckWorker
        {
            /// <summary>
            /// Date-based check. The tracker's LastRunDate is advanced and saved first, and then
            /// compared with the policy's ExpiryDate, so enforcement depends on the latest time
            /// this method has stored.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void CheckExpiry(Object state)
            {
                String message;
                // Every worker in this file locks SyncRoot, so tracker updates, saves and
                // enforcement from concurrent timer ticks run one at a time.
                lock (SyncRoot)
                {
                    // LastRunDate only moves forward. If the clock is set earlier than the stored
                    // date, the stored value is kept, and the expiry test below still sees the
                    // later time.
                    if (DateTime.Compare(DateTime.Now, Tracker.LastRunDate) >= 0)
                    {
                        Tracker.LastRunDate = DateTime.Now;
                        // The tracker is passed by ref, so SaveLicense may replace the instance
                        // this worker holds.
                        SaveLicense(ref Tracker, OwnerType, true, null);
                    }
                    if (Tracker.LastRunDate >= Policy.ExpiryDate)
                    {
                        // Notified makes each worker raise activationCount at most once, even
                        // though its timer keeps firing after the limit is reached.
                        if (Notified == false)
                        {
                            State.activationCount++;
                            Notified = true;
                        }
                        // With UseActiveCount set, enforcement waits until activationCount reaches
                        // activeCount. For example, with activeCount 2 a count of 1 does nothing
                        // and a count of 2 enforces. Without it, any count above zero enforces.
                        if ((Policy.UseActiveCount && State.activeCount <=
                            State.activationCount) || !Policy.UseActiveCount &&
                            State.activationCount > 0)
                        {
                            // Every exception from the enforcement steps is swallowed here, so a
                            // failure leaves the process running and this callback simply returns.
                            try
                            {
                                if (Policy != null && Policy.IsTrialMode == true)
                                {
                                    ActivationState.GetInstance().SetStatus(LicenseStatus.TrialExpired);
                                }
                                else
                                {
                                    ActivationState.GetInstance().SetStatus(LicenseStatus.Expired);
                                }
                                // The new status is sent back through the channel matching the
                                // license source; any other source gets no report.
                                if (ActivationState.GetInstance().GetSource() == LicenseSource.HDD)
                                {
                                    ActivationState.GetInstance().ReportHddStatus(ActivationState.GetInstance().GetStatus());
                                }
                                if (ActivationState.GetInstance().GetSource() == LicenseSource.ExternalAssembly)
                                {
                                    ActivationState.GetInstance().ReportExternalStatus(ActivationState.GetInstance().GetStatus());
                                }
                                // Disposing the timer stops further scheduled checks once expiry
                                // has been enforced.
                                ExpiryTimer.Dispose();
                                if (Policy.ShowDateMessage)
                                {
                                    message = Policy.DateMessage;
                                    // Token values use the default ToString of DateTime, so their
                                    // format follows the current culture.
                                    message = message.Replace(LicenseSettings.ExpiryDateToken, Policy.ExpiryDate.ToString());
                                    message = message.Replace(LicenseSettings.CurrentDateToken, DateTime.Now.ToString());
                                    if (Policy.TerminateOnExpiry)
                                    {
                                        if (IsRevoked)
                                        {
                                            // When IsRevoked is set, a heartbeat timer starts with
                                            // DaysRemaining as its due time and repeats every
                                            // 30000 ms. Its reference is kept in the static
                                            // HeartbeatHolder.ActiveTimer.
                                            HeartbeatHolder.ActiveTimer = new Timer(new TimerCallback(
                                                                          new HeartbeatHolder().OnTick), null, DaysRemaining, 30000);
                                        }
                                        try
                                        {
                                            // Disables input to the main window with EnableWindow
                                            // before the message is shown. Errors are ignored, for
                                            // example when the process has no main window.
                                            EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                                        }
                                        catch
                                        {
                                            ;
                                        }
                                    }
                                    // The message is shown before any termination, so the user
                                    // sees it before the process ends.
                                    ShowMessage(message);
                                }
                                if (Policy.TerminateOnExpiry)
                                {
                                    try
                                    {
                                        // Ends the current process with exit code 1. The return
                                        // after it is reached only if this call returns or throws.
                                        TerminateProcess(GetCurrentProcess(), 1);
                                    }
                                    catch
                                    {
                                    }
                                    return;
                                }
                            }
                            catch
                            {
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region C
        /// <summary>
        /// Day-count limit: accumulates whole days elapsed since the last check into DaysUsed and
        /// enforces once DaysUsed exceeds MaxDays.
        /// </summary>
        private class DayCountWorker
        {
            /// <summary>
            /// Static handle to the active worker; ReleaseTimer clears it.
            /// </summary>
            internal static DayCountWorker Instance;

            /// <summary>
            /// Timer that drives CheckDayExpiry; it is disposed when the limit is enforced or on
            /// release.
            /// </summary>
            internal Timer CheckTimer;

            private LicenseLoader Policy;

            private LicenseData2 Tracker;

            /// <summary>
            /// Counters whose activationCount this worker raises, and whose activeCount sets the
            /// threshold, when UseActiveCount is set.
            /// </summary>
            internal UsageCounters State;

            /// <summary>
            /// Set after this worker has raised activationCount, so it raises it only once.
            /// </summary>
            private Boolean Notified;

            private Type OwnerType;

            /// <summary>
            /// Kept from the constructor along with SecondaryBytes.
            /// </summary>
            private Byte[] PrimaryBytes = { };

            private Byte[] SecondaryBytes = { };

            [MethodImpl(MethodImplOptions.NoInlining)]
            public DayCountWorker(LicenseLoader policy, LicenseData2 tracker, Type ownerType, Byte[] primaryBytes, Byte[] secondaryBytes)
            {
                Policy = policy;
                Tracker = tracker;
                OwnerType = ownerType;
                PrimaryBytes = primaryBytes;
                SecondaryBytes = secondaryBytes;
            }

            /// <summary>
            /// Stops the check timer, if one was assigned, and clears the static Instance so a new
            /// worker can take its place.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            public void ReleaseTimer()
            {
                if (CheckTimer != null)
                {
                    CheckTimer.Dispose();
                }
                Instance = null;
            }

            /// <summary>
            /// Runs on each tick. It folds elapsed days into the tracker, persists the tracker and
            /// then applies the same enforcement sequence as the date check.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void CheckDayExpiry(Object state)
            {
                Int32 previousDays;
                DateTime today;
                Int32 daysLeft;
                String message;
                lock (SyncRoot)
                {
                    previousDays = Tracker.DaysUsed;
                    // The test holds whenever at least one whole day lies between now and
                    // LastDayChecked, in either direction because of Math.Abs. On the same day,
                    // Days is 0 and nothing is saved.
                    if (previousDays != Tracker.DaysUsed + Math.Abs(DateTime.Now.Subtract(Tracker.LastDayChecked).Days))
                    {
                        // Days are added only when the clock is ahead of the last check. If the
                        // clock went back, LastDayChecked is still reset to today below, but no
                        // days are added.
                        if (DateTime.Now.CompareTo(Tracker.LastDayChecked) > 0)
                        {
                            Tracker.DaysUsed = Tracker.DaysUsed + Math.Abs(DateTime.Now.Subtract(
                                                                      Tracker.LastDayChecked).Days);
                        }
                        // Storing midnight of today means later ticks on the same day give a
                        // difference of 0 days. For example, LastDayChecked 3 days back at
                        // midnight and DaysUsed 5 give DaysUsed 8.
                        today = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day);
                        Tracker.LastDayChecked = today;
                        // Publishes the new day count to the activation state before saving.
                        ActivationState.GetInstance().SetDaysUsed(Tracker.DaysUsed);
                        SaveLicense(ref Tracker, OwnerType, true, null);
                    }
                    // The limit is strict: with MaxDays 30, day 30 still passes and day 31
                    // enforces.
                    if (Tracker.DaysUsed > Policy.MaxDays)
                    {
                        if (Notified == false)
                        {
                            State.activationCount++;
                            Notified = true;
                        }
                        if ((Policy.UseActiveCount && State.activeCount <=
                            State.activationCount) || !Policy.UseActiveCount &&
                            State.activationCount > 0)
                        {
                            try
                            {
                                if (Policy != null && Policy.IsTrialMode == true)
                                {
                                    ActivationState.GetInstance().SetStatus(LicenseStatus.TrialExpired);
                                }
                                else
                                {
                                    ActivationState.GetInstance().SetStatus(LicenseStatus.Expired);
                                }
                                if (ActivationState.GetInstance().GetSource() == LicenseSource.HDD)
                                {
                                    ActivationState.GetInstance().ReportHddStatus(ActivationState.GetInstance().GetStatus());
                                }
                                if (ActivationState.GetInstance().GetSource() == LicenseSource.ExternalAssembly)
                                {
                                    ActivationState.GetInstance().ReportExternalStatus(ActivationState.GetInstance().GetStatus());
                                }
                                CheckTimer.Dispose();
                                if (Policy.ShowDaysMessage)
                                {
                                    // Inside this block DaysUsed exceeds MaxDays, so the
                                    // difference is negative and is clamped to 0. For example, 31
                                    // used of 30 gives -1, which is shown as 0.
                                    daysLeft = Policy.MaxDays - Tracker.DaysUsed;
                                    if (daysLeft < 0)
                                    {
                                        daysLeft = 0;
                                    }
                                    // The three tokens are replaced in turn; a token absent from
                                    // DaysMessage leaves the text unchanged.
                                    message = Policy.DaysMessage;
                                    message = message.Replace(LicenseSettings.DaysUsedToken, Tracker.DaysUsed.ToString());
                                    message = message.Replace(LicenseSettings.MaxDaysToken, Policy.MaxDays.ToString());
                                    message = message.Replace(LicenseSettings.DaysLeftToken, daysLeft.ToString());
                                    if (Policy.TerminateOnExpiry)
                                    {
                                        if (IsRevoked)
                                        {
                                            HeartbeatHolder.ActiveTimer = new Timer(new TimerCallback(
                                                                          new HeartbeatHolder().OnTick), null, DaysRemaining, 30000);
                                        }
                                        try
                                        {
                                            EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                                        }
                                        catch
                                        {
                                            ;
                                        }
                                    }
                                    ShowMessage(message);
                                }
                                if (Policy.TerminateOnExpiry)
                                {
                                    try
                                    {
                                        TerminateProcess(GetCurrentProcess(), 1);
                                    }
                                    catch
                                    {
                                    }
                                    return;
                                }
                            }
                            catch
                            {
                            }
                        }
                    }
                }
            }
        }
        #endregion

        #region E
        private partial class InitTrigger
        {
            /// <summary>
            /// Static handle to the active trigger, cleared by ReleaseTimer.
            /// </summary>
            internal static InitTrigger Instance;

            /// <summary>
            /// Timer disposed when the use limit is enforced or on release.
            /// </summary>
            internal Timer CheckTimer;

            private LicenseLoader Policy;

            private LicenseData2 Tracker;

            internal UsageCounters State;

            /// <summary>
            /// Ensures activationCount is raised only once by this trigger.
            /// </summary>
            private Boolean Notified;

            private Type OwnerType;

            private Byte[] PrimaryBytes = { };

            private Byte[] SecondaryBytes = { };

            /// <summary>
            /// Disposes the timer, if assigned, and clears the static Instance.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            public void ReleaseTimer()
            {
                if (CheckTimer != null)
                {
                    CheckTimer.Dispose();
                }
                Instance = null;
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            public InitTrigger(LicenseLoader policy, LicenseData2 tracker, Type ownerType, Byte[] primaryBytes, Byte[] secondaryBytes)
            {
                Policy = policy;
                Tracker = tracker;
                OwnerType = ownerType;
                PrimaryBytes = primaryBytes;
                SecondaryBytes = secondaryBytes;
            }

            /// <summary>
            /// Counts one use per call, saves the count and enforces once UseCount reaches MaxUses.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void CheckUseExpiry(Object state)
            {
                Int32 usesLeft;
                String message;
                lock (SyncRoot)
                {
                    // The use is counted and saved before the limit test, so the call that reaches
                    // MaxUses is itself recorded.
                    Tracker.UseCount++;
                    ActivationState.GetInstance().SetUseCount(Tracker.UseCount);
                    SaveLicense(ref Tracker, OwnerType, true, null);
                    // The limit is inclusive: with MaxUses 10, the tenth call enforces.
                    if (Tracker.UseCount >= Policy.MaxUses)
                    {
                        if (Notified == false)
                        {
                            State.activationCount++;
                            Notified = true;
                        }
                        if ((Policy.UseActiveCount && State.activeCount <= 
                            State.activationCount) || !Policy.UseActiveCount &&
                            State.activationCount > 0)
                        {
                            // Unlike the day and date checks, this sequence has no surrounding
                            // try, so an exception from these calls leaves the method.
                            if (Policy != null && Policy.IsTrialMode == true)
                            {
                                ActivationState.GetInstance().SetStatus(LicenseStatus.TrialExpired);
                            }
                            else
                            {
                                ActivationState.GetInstance().SetStatus(LicenseStatus.Expired);
                            }
                            if (ActivationState.GetInstance().GetSource() == LicenseSource.HDD)
                            {
                                ActivationState.GetInstance().ReportHddStatus(ActivationState.GetInstance().GetStatus());
                            }
                            if (ActivationState.GetInstance().GetSource() == LicenseSource.ExternalAssembly)
                            {
                                ActivationState.GetInstance().ReportExternalStatus(ActivationState.GetInstance().GetStatus());
                            }
                            CheckTimer.Dispose();
                            if (Policy.ShowUsesMessage)
                            {
                                // Here UseCount is at least MaxUses, so the result is 0 or
                                // negative and ends as 0. For example, 12 uses of 10 gives -2,
                                // which is shown as 0.
                                usesLeft = Policy.MaxUses - Tracker.UseCount;
                                if (usesLeft < 0)
                                {
                                    usesLeft = 0;
                                }
                                message = Policy.UsesMessage;
                                message = message.Replace(LicenseSettings.UsesToken, Tracker.UseCount.ToString());
                                message = message.Replace(LicenseSettings.MaxUsesToken, Policy.MaxUses.ToString());
                                message = message.Replace(LicenseSettings.UsesLeftToken, usesLeft.ToString());
                                if (Policy.TerminateOnExpiry)
                                {
                                    if (IsRevoked)
                                    {
                                        HeartbeatHolder.ActiveTimer = new Timer(new TimerCallback(
                                                                      new HeartbeatHolder().OnTick), null, DaysRemaining, 30000);
                                    }
                                    try
                                    {
                                        EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                                    }
                                    catch
                                    {
                                        ;
                                    }
                                }
                                ShowMessage(message);
                            }
                            if (Policy.TerminateOnExpiry)
                            {
                                try
                                {
                                    // Ends the process with exit code 1, with any exception
                                    // ignored. If this call returns, the method returns after the
                                    // lock is released.
                                    TerminateProcess(GetCurrentProcess(), 1);
                                }
                                catch
                                {
                                }
                            }
                        }
                    }
                }
            }
        }
        #endregion
    }
}
