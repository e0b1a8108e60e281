/*
 * Three watcher classes run as timer callbacks that enforce different license limits:
 * TimeLimitWatcher checks a limit date, DailyUsageWatcher counts calendar days of use, and
 * UsageCountWatcher counts calls. Each callback holds LicenseKeyProvider.SyncRoot while it updates
 * its LicenseData, writes it back through WriteLicense and compares it against its LicenseState
 * limit. Once a limit is passed, each watcher instance adds one to its RetryCounters attempt count
 * a single time. When the attempt rule is met, it marks the LicenseGuard record expired and saves
 * the record to its key source. It then disposes its own timer, may show a message built from a
 * template and disable the main window, and may end the process.
 */
using Licensing;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Threading;

namespace Licensing2
{
    internal partial class LicenseKeyProvider : LicenseProvider
    {
        private partial class TimeLimitWatcher
        {
            /// <summary>
            /// Timer callback, so timerState is ignored. The shared lock keeps date updates,
            /// WriteLicense calls and status changes from interleaving with the other watchers'
            /// callbacks.
            /// </summary>
            internal void CheckExpiry(object timerState)
            {
                string message;
                bool lockTaken = false;
                object lockObject = null;
                try
                {
                    // The ref lockTaken overload lets the finally block release the monitor only
                    // if Enter actually acquired it.
                    Monitor.Enter(lockObject = LicenseKeyProvider.SyncRoot, ref lockTaken);
                    // IssueDate only moves forward. If the clock is set back, it keeps the latest
                    // time seen. For example, with IssueDate at 10 March and the clock reset to 1
                    // March, nothing is written, and the limit test below still uses 10 March.
                    if (DateTime.Compare(DateTime.Now, licenseData.IssueDate) >= 0)
                    {
                        licenseData.IssueDate = DateTime.Now;
                        LicenseKeyProvider.WriteLicense(ref licenseData, ownerType, true, null);
                    }
                    // At or past DateSetting30, the limit is reached; the rest of the callback
                    // runs only in that case.
                    if (licenseData.IssueDate >= licenseInfo.DateSetting30)
                    {
                        // The timer keeps firing, so counted keeps this instance from adding more
                        // than one attempt however many callbacks pass the limit.
                        if (!counted)
                        {
                            Counter.AttemptCount++;
                            counted = true;
                        }
                        // With FlagSetting40 set, enforcement waits until AttemptCount reaches
                        // AllowedAttempts; with AllowedAttempts 3, the third counted attempt
                        // triggers it. Without the flag, any counted attempt triggers it at once.
                        if (licenseInfo.FlagSetting40 && Counter.AllowedAttempts <= Counter.AttemptCount || !licenseInfo.FlagSetting40 && Counter.AttemptCount > 0)
                        {
                            // The empty catch swallows any exception from the status change, save,
                            // timer disposal or message. The callback then ends quietly, and the
                            // outer finally still releases the lock.
                            try
                            {
                                // FlagSetting14 picks which expired status is recorded.
                                if (licenseInfo != null && licenseInfo.FlagSetting14)
                                {
                                    LicenseGuard.GetLicenseInfo().SetStatus(LicenseRecord.ExpiredAlternate);
                                }
                                else
                                {
                                    LicenseGuard.GetLicenseInfo().SetStatus(LicenseRecord.Expired);
                                }
                                // Only HDD and ExternalAssembly key sources get the changed status
                                // persisted, each to the location reported by GetKeyLocation.
                                if (LicenseGuard.GetLicenseInfo().GetKeySource() == KeySource.HDD)
                                {
                                    LicenseGuard.GetLicenseInfo().SaveToFile(LicenseGuard.GetLicenseInfo().GetKeyLocation());
                                }
                                if (LicenseGuard.GetLicenseInfo().GetKeySource() == KeySource.ExternalAssembly)
                                {
                                    LicenseGuard.GetLicenseInfo().SaveToAssembly(LicenseGuard.GetLicenseInfo().GetKeyLocation());
                                }
                                // Disposing the timer stops later callbacks, so the expiry
                                // handling below normally runs once per watcher.
                                ExpiryTimer.Dispose();
                                // The message is built only when Encrypted is set. SupportUrl
                                // serves as the template, with the ConfigKey19 and ConfigKey20
                                // placeholders replaced by the limit date and the current time.
                                if (licenseInfo.Encrypted)
                                {
                                    message = licenseInfo.SupportUrl;
                                    message = message.Replace(ConfigKeys.ConfigKey19, licenseInfo.DateSetting30.ToString());
                                    message = message.Replace(ConfigKeys.ConfigKey20, DateTime.Now.ToString());
                                    // With FlagSetting43, the main window is disabled before
                                    // ShowMessage, so the user cannot work in it while the message
                                    // is up. Failures to find or disable the window are ignored.
                                    if (licenseInfo.FlagSetting43)
                                    {
                                        if (LicenseKeyProvider.IsLicensed2)
                                        {
                                            // The reminder timer first fires after ValidationState
                                            // milliseconds and then every 30000 ms (30 seconds),
                                            // calling RefreshWindow on a new HeartbeatChecker.
                                            HeartbeatChecker.ReminderTimer = new Timer(new HeartbeatChecker().RefreshWindow, null, ValidationState, 30000);
                                        }
                                        try
                                        {
                                            LicenseKeyProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                                        }
                                        catch
                                        {
                                        }
                                    }
                                    ShowMessage(message);
                                }
                                // FlagSetting43 also ends the process with exit code 1, whether or
                                // not a message was shown. The return still passes through the
                                // finally that releases the lock.
                                if (licenseInfo.FlagSetting43)
                                {
                                    try
                                    {
                                        LicenseKeyProvider.TerminateProcess(LicenseKeyProvider.GetCurrentProcess(), 1);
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
                finally
                {
                    if (lockTaken)
                    {
                        Monitor.Exit(lockObject);
                    }
                }
            }
        }

        /// <summary>
        /// Enforces a limit on days of use. state.Build holds the running day count, LastCheckDate
        /// the day it was last updated, and GraceDays the allowed number.
        /// </summary>
        private class DailyUsageWatcher
        {
            /// <summary>
            /// One static slot for the active watcher; ReleaseInstance clears it.
            /// </summary>
            internal static DailyUsageWatcher Instance;

            internal Timer UsageTimer;

            private LicenseState settings;

            private LicenseData state;

            /// <summary>
            /// Attempt counts consulted by the enforcement rule in CheckDailyUsage.
            /// </summary>
            internal RetryCounters Counter;

            private bool counted;

            private Type ownerType;

            private byte[] keyBytes = new byte[0];

            private byte[] saltBytes = new byte[0];

            /// <summary>
            /// Only stores the references. UsageTimer is not created here, so it must be assigned
            /// before a callback reaches the expiry branch, where it is disposed.
            /// </summary>
            public DailyUsageWatcher(LicenseState licenseSettings, LicenseData licenseData, Type type, byte[] key, byte[] salt)
            {
                settings = licenseSettings;
                state = licenseData;
                ownerType = type;
                keyBytes = key;
                saltBytes = salt;
            }

            /// <summary>
            /// Disposes the timer if one was assigned and empties the static slot. Callbacks
            /// already running may still finish.
            /// </summary>
            public void ReleaseInstance()
            {
                if (UsageTimer != null)
                {
                    UsageTimer.Dispose();
                }
                Instance = null;
            }

            internal void CheckDailyUsage(object timerState)
            {
                int previousDays;
                DateTime today;
                int remaining;
                string message;
                bool lockTaken = false;
                object lockObject = null;
                try
                {
                    Monitor.Enter(lockObject = LicenseKeyProvider.SyncRoot, ref lockTaken);
                    // The test below is true whenever at least one whole day separates now from
                    // LastCheckDate, in either direction. For example, LastCheckDate 1 March 00:00
                    // and now 3 March 10:00 give Days = 2.
                    previousDays = state.Build;
                    if (previousDays != state.Build + Math.Abs(DateTime.Now.Subtract(state.LastCheckDate).Days))
                    {
                        DateTime now = DateTime.Now;
                        // Days are added only when the clock is ahead of LastCheckDate. With Build
                        // 5, two days later gives 7. A clock set back adds nothing but still
                        // resets LastCheckDate.
                        if (now.CompareTo(state.LastCheckDate) > 0)
                        {
                            state.Build += Math.Abs(DateTime.Now.Subtract(state.LastCheckDate).Days);
                        }
                        DateTime current = DateTime.Now;
                        // Truncating to midnight makes the next Subtract count whole calendar days
                        // from the start of today rather than from the exact check time.
                        today = new DateTime(current.Year, DateTime.Now.Month, DateTime.Now.Day);
                        state.LastCheckDate = today;
                        // Mirrors the new day count into the LicenseGuard record, then persists
                        // the updated LicenseData.
                        LicenseGuard.GetLicenseInfo().SetDaysUsed(state.Build);
                        LicenseKeyProvider.WriteLicense(ref state, ownerType, true, null);
                    }
                    // Strictly greater, so with GraceDays 30 the limit is passed only once Build
                    // reaches 31.
                    if (state.Build > settings.GraceDays)
                    {
                        if (!counted)
                        {
                            Counter.AttemptCount++;
                            counted = true;
                        }
                        if (settings.FlagSetting40 && Counter.AllowedAttempts <= Counter.AttemptCount || !settings.FlagSetting40 && Counter.AttemptCount > 0)
                        {
                            try
                            {
                                if (settings != null && settings.FlagSetting14)
                                {
                                    LicenseGuard.GetLicenseInfo().SetStatus(LicenseRecord.ExpiredAlternate);
                                }
                                else
                                {
                                    LicenseGuard.GetLicenseInfo().SetStatus(LicenseRecord.Expired);
                                }
                                if (LicenseGuard.GetLicenseInfo().GetKeySource() == KeySource.HDD)
                                {
                                    LicenseGuard.GetLicenseInfo().SaveToFile(LicenseGuard.GetLicenseInfo().GetKeyLocation());
                                }
                                if (LicenseGuard.GetLicenseInfo().GetKeySource() == KeySource.ExternalAssembly)
                                {
                                    LicenseGuard.GetLicenseInfo().SaveToAssembly(LicenseGuard.GetLicenseInfo().GetKeyLocation());
                                }
                                UsageTimer.Dispose();
                                // FlagSetting45 controls whether a message is shown. Here Build
                                // already exceeds GraceDays, so the clamp yields 0. For example,
                                // GraceDays 30 and Build 32 give -2, which is shown as 0.
                                if (settings.FlagSetting45)
                                {
                                    remaining = settings.GraceDays - state.Build;
                                    if (remaining < 0)
                                    {
                                        remaining = 0;
                                    }
                                    // ServerUrl serves as the template. The ConfigKey15,
                                    // ConfigKey18 and ConfigKey16 placeholders become days used,
                                    // allowed days and days remaining.
                                    message = settings.ServerUrl;
                                    message = message.Replace(ConfigKeys.ConfigKey15, state.Build.ToString());
                                    message = message.Replace(ConfigKeys.ConfigKey18, settings.GraceDays.ToString());
                                    message = message.Replace(ConfigKeys.ConfigKey16, remaining.ToString());
                                    if (settings.FlagSetting43)
                                    {
                                        if (LicenseKeyProvider.IsLicensed2)
                                        {
                                            HeartbeatChecker.ReminderTimer = new Timer(new HeartbeatChecker().RefreshWindow, null, ValidationState, 30000);
                                        }
                                        try
                                        {
                                            LicenseKeyProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                                        }
                                        catch
                                        {
                                        }
                                    }
                                    ShowMessage(message);
                                }
                                // Ends the process with exit code 1 when FlagSetting43 is set; the
                                // finally still releases the lock on return.
                                if (settings.FlagSetting43)
                                {
                                    try
                                    {
                                        LicenseKeyProvider.TerminateProcess(LicenseKeyProvider.GetCurrentProcess(), 1);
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
                finally
                {
                    if (lockTaken)
                    {
                        Monitor.Exit(lockObject);
                    }
                }
            }
        }

        private partial class UsageCountWatcher
        {
            /// <summary>
            /// One static slot for the active watcher; ReleaseInstance clears it.
            /// </summary>
            internal static UsageCountWatcher Instance;

            internal Timer CountTimer;

            private LicenseState settings;

            /// <summary>
            /// MinorVersion in this LicenseData holds the use count that each callback increments.
            /// </summary>
            private LicenseData state;

            internal RetryCounters Counter;

            private bool counted;

            private Type ownerType;

            private byte[] keyBytes = new byte[0];

            private byte[] saltBytes = new byte[0];

            /// <summary>
            /// Disposes CountTimer if assigned and empties the static slot.
            /// </summary>
            public void ReleaseInstance()
            {
                if (CountTimer != null)
                {
                    CountTimer.Dispose();
                }
                Instance = null;
            }

            /// <summary>
            /// Only stores the references; CountTimer must be assigned separately before the expiry
            /// branch disposes it.
            /// </summary>
            public UsageCountWatcher(LicenseState licenseSettings, LicenseData licenseData, Type type, byte[] key, byte[] salt)
            {
                settings = licenseSettings;
                state = licenseData;
                ownerType = type;
                keyBytes = key;
                saltBytes = salt;
            }

            /// <summary>
            /// Every callback counts as one use. MinorVersion is incremented, copied into the
            /// LicenseGuard record and persisted before the limit is tested.
            /// </summary>
            internal void CheckUsageCount(object timerState)
            {
                int remaining;
                string message;
                bool lockTaken = false;
                object lockObject = null;
                try
                {
                    Monitor.Enter(lockObject = LicenseKeyProvider.SyncRoot, ref lockTaken);
                    state.MinorVersion++;
                    LicenseGuard.GetLicenseInfo().SetRunCount(state.MinorVersion);
                    LicenseKeyProvider.WriteLicense(ref state, ownerType, true, null);
                    // Inclusive test, so with NumberSetting36 at 10 the tenth counted call
                    // triggers the check.
                    if (state.MinorVersion >= settings.NumberSetting36)
                    {
                        if (!counted)
                        {
                            Counter.AttemptCount++;
                            counted = true;
                        }
                        // Unlike the other two watchers, this branch has no catch-all. An
                        // exception from the status change, save or message propagates out of the
                        // callback after the finally releases the lock.
                        if (settings.FlagSetting40 && Counter.AllowedAttempts <= Counter.AttemptCount || !settings.FlagSetting40 && Counter.AttemptCount > 0)
                        {
                            if (settings != null && settings.FlagSetting14)
                            {
                                LicenseGuard.GetLicenseInfo().SetStatus(LicenseRecord.ExpiredAlternate);
                            }
                            else
                            {
                                LicenseGuard.GetLicenseInfo().SetStatus(LicenseRecord.Expired);
                            }
                            if (LicenseGuard.GetLicenseInfo().GetKeySource() == KeySource.HDD)
                            {
                                LicenseGuard.GetLicenseInfo().SaveToFile(LicenseGuard.GetLicenseInfo().GetKeyLocation());
                            }
                            if (LicenseGuard.GetLicenseInfo().GetKeySource() == KeySource.ExternalAssembly)
                            {
                                LicenseGuard.GetLicenseInfo().SaveToAssembly(LicenseGuard.GetLicenseInfo().GetKeyLocation());
                            }
                            CountTimer.Dispose();
                            // FlagSetting50 controls the message. MinorVersion is at least
                            // NumberSetting36 here, so remaining is always clamped to 0 or stays
                            // 0.
                            if (settings.FlagSetting50)
                            {
                                remaining = settings.NumberSetting36 - state.MinorVersion;
                                if (remaining < 0)
                                {
                                    remaining = 0;
                                }
                                // Sku serves as the template. The ConfigKey25, ConfigKey26 and
                                // ConfigKey17 placeholders become uses so far, allowed uses and
                                // uses remaining.
                                message = settings.Sku;
                                message = message.Replace(ConfigKeys.ConfigKey25, state.MinorVersion.ToString());
                                message = message.Replace(ConfigKeys.ConfigKey26, settings.NumberSetting36.ToString());
                                message = message.Replace(ConfigKeys.ConfigKey17, remaining.ToString());
                                if (settings.FlagSetting43)
                                {
                                    if (LicenseKeyProvider.IsLicensed2)
                                    {
                                        HeartbeatChecker.ReminderTimer = new Timer(new HeartbeatChecker().RefreshWindow, null, ValidationState, 30000);
                                    }
                                    try
                                    {
                                        LicenseKeyProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                                    }
                                    catch
                                    {
                                    }
                                }
                                ShowMessage(message);
                            }
                            // Ends the process with exit code 1 when FlagSetting43 is set; there
                            // is no return, and control falls through to the finally.
                            if (settings.FlagSetting43)
                            {
                                try
                                {
                                    LicenseKeyProvider.TerminateProcess(LicenseKeyProvider.GetCurrentProcess(), 1);
                                }
                                catch
                                {
                                }
                            }
                        }
                    }
                }
                finally
                {
                    if (lockTaken)
                    {
                        Monitor.Exit(lockObject);
                    }
                }
            }
        }
    }
}
