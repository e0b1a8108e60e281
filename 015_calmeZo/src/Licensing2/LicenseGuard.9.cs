/*
 * Enforces trial-day and run-count limits for the license provider and reads RSA key parts from
 * XML. CheckScheduler.CheckTrial and ExecutionLimiter.EnforceLimit take an object state argument,
 * as timer callbacks do, and each runs under the shared LicenseGuard.SyncRoot lock. They advance a
 * counter kept in the license state and save it through LicenseGuard.SaveLicense. Once that
 * counter passes its limit and the shared retry counter allows, they record a limit-exceeded
 * result with LicenseService, write the license data back, dispose their timer, may show a message
 * and may end the process. LicenseValidator, LicenseHandle and LicenseHolder2 plug into the
 * component-model license manager and the RSA base class.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Threading;
using System.Xml;

using App.Resources2;
using f;
using Licensing;
using Support;

namespace Licensing2
{
    internal partial class LicenseGuard : LicenseProvider
    {
        private partial class CheckScheduler
        {
            /// <summary>
            /// Counts elapsed days rather than runs: State.ExpiryDate holds the last day seen, and
            /// State.GraceDays grows by the whole days passed since then. For example, with
            /// GraceDays 3 and ExpiryDate three days back, the difference is 3, so the test below
            /// is true, GraceDays becomes 6 and ExpiryDate moves to today. TimeSpan.Days truncates,
            /// so less than a full day gives 0 and nothing is updated or saved.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void CheckTrial(object state)
            {
                int previousDays;
                DateTime today;
                int remaining;
                string message;

                bool lockTaken = false;
                object lockObject = default;
                try
                {
                    Monitor.Enter(lockObject = LicenseGuard.SyncRoot, ref lockTaken);
                    previousDays = State.GraceDays;
                    // The comparison is true whenever the absolute day difference is nonzero, in
                    // either direction.
                    if (previousDays != State.GraceDays + Math.Abs(DateTime.Now.Subtract(State.ExpiryDate).Days))
                    {
                        DateTime now = DateTime.Now;
                        // Days are added only when now is later than ExpiryDate; if the clock
                        // reads earlier, GraceDays keeps its value but ExpiryDate is still reset
                        // to today below.
                        if (now.CompareTo(State.ExpiryDate) > 0)
                        {
                            State.GraceDays = State.GraceDays + Math.Abs(DateTime.Now.Subtract(State.ExpiryDate).Days);
                        }
                        DateTime current = DateTime.Now;
                        // Built from year, month and day only, so the stored date is midnight and
                        // the next difference is counted from the start of today.
                        today = new DateTime(current.Year, DateTime.Now.Month, DateTime.Now.Day);
                        State.ExpiryDate = today;
                        LicenseService.GetInstance().SetElapsedDays(State.GraceDays);
                        LicenseGuard.SaveLicense(ref State, LicenseType, true, null);
                    }
                    // HasCounted makes the shared attempt counter rise at most once per scheduler
                    // instance, however often this callback fires after the grace period is used
                    // up.
                    if (State.GraceDays > Info.ExpiryGraceDays)
                    {
                        if (!HasCounted)
                        {
                            Counter.Attempts++;
                            HasCounted = true;
                        }
                        // && binds tighter than ||. With AllowPrint set and MaxAttempts 3,
                        // enforcement starts once Attempts reaches 3. With AllowPrint clear, it
                        // starts as soon as Attempts is 1 or more.
                        if (Info.AllowPrint && Counter.MaxAttempts <= Counter.Attempts || !Info.AllowPrint && Counter.Attempts > 0)
                        {
                            try
                            {
                                // AllowPlugins chooses the extended limit result; either way
                                // LicenseService holds the result before the data is written back.
                                if (Info != null && Info.AllowPlugins)
                                {
                                    LicenseService.GetInstance().SetActivationResult(ActivationHost.ActivationResult.LimitExceededExtended);
                                }
                                else
                                {
                                    LicenseService.GetInstance().SetActivationResult(ActivationHost.ActivationResult.LimitExceeded);
                                }
                                // License data is written back only for the HDD and
                                // ExternalAssembly storage kinds; any other kind gets no write
                                // here.
                                if (LicenseService.GetInstance().GetStorageKind() == StorageKind.HDD)
                                {
                                    LicenseService.GetInstance().SaveToDisk(LicenseService.GetInstance().GetLicenseData());
                                }
                                if (LicenseService.GetInstance().GetStorageKind() == StorageKind.ExternalAssembly)
                                {
                                    LicenseService.GetInstance().SaveToAssembly(LicenseService.GetInstance().GetLicenseData());
                                }
                                // Disposing CheckTimer stops its further ticks, so enforcement
                                // does not repeat through that timer.
                                CheckTimer.Dispose();
                                if (Info.AllowSync2)
                                {
                                    // Clamped at zero, so an overrun such as limit 30 and
                                    // GraceDays 33, which gives -3, is shown as 0.
                                    remaining = Info.ExpiryGraceDays - State.GraceDays;
                                    if (remaining < 0)
                                    {
                                        remaining = 0;
                                    }
                                    // The message text starts from Info.CustomerId, and the
                                    // placeholders named by the ConfigKeys values are replaced
                                    // with the days used, the limit and the days remaining.
                                    message = Info.CustomerId;
                                    message = message.Replace(ConfigKeys.SettingKey15, State.GraceDays.ToString());
                                    message = message.Replace(ConfigKeys.SettingKey18, Info.ExpiryGraceDays.ToString());
                                    message = message.Replace(ConfigKeys.SettingKey16, remaining.ToString());
                                    if (Info.AllowSave)
                                    {
                                        if (IsValid)
                                        {
                                            // With AllowSave and IsValid, a reminder timer starts
                                            // after TimerDueMs and repeats every 30000 ms. The
                                            // main window is then disabled, and any failure in
                                            // doing so is ignored.
                                            KeepAliveTimer.ReminderTimer = new Timer(new KeepAliveTimer().OnReminder, null, TimerDueMs, 30000);
                                        }
                                        try
                                        {
                                            EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                                        }
                                        catch
                                        {
                                        }
                                    }
                                    ShowMessage(message);
                                }
                                // With AllowSave the process is ended with exit code 1. The return
                                // is reached only if that call comes back, and the finally block
                                // still releases the lock.
                                if (Info.AllowSave)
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
                finally
                {
                    // Exit runs only if Enter actually took the lock, so an exception before the
                    // lock was acquired does not call Exit on a lock this thread does not hold.
                    if (lockTaken)
                    {
                        Monitor.Exit(lockObject);
                    }
                }
            }

            /// <summary>
            /// The static constructor runs ComponentInitializer.Initialize before the type is first
            /// used.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            static CheckScheduler()
            {
                ComponentInitializer.Initialize();
            }
        }

        /// <summary>
        /// Applies the same enforcement as CheckScheduler, but counts calls in State.SeatCount
        /// against Settings.CheckInterval instead of counting days.
        /// </summary>
        private class ExecutionLimiter
        {
            /// <summary>
            /// Tolerates a null ExpiryTimer and clears the static Instance, so a later limiter can
            /// take its place.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            public void ReleaseInstance()
            {
                ExpiryTimer?.Dispose();
                Instance = null;
            }

            /// <summary>
            /// Stores the settings, state, license type and the two byte arrays as given; Counter
            /// and ExpiryTimer are not set here.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            public ExecutionLimiter(LicenseData3 settings, LicenseData2 state, Type licenseType, byte[] dataBytes, byte[] auxBytes)
            {
                ComponentInitializer.Initialize();
                DataBytes = new byte[0];
                AuxBytes = new byte[0];
                Settings = settings;
                State = state;
                LicenseType = licenseType;
                DataBytes = dataBytes;
                AuxBytes = auxBytes;
            }

            /// <summary>
            /// Every call adds one to SeatCount, passes it to LicenseService and saves the license
            /// before checking the limit, so each call is recorded even below the limit. With
            /// CheckInterval 5, the call that raises SeatCount from 4 to 5 reaches the limit,
            /// because the test uses &gt;=.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void EnforceLimit(object state)
            {
                int remaining;
                string message;

                bool lockTaken = false;
                object lockObject = default;
                try
                {
                    Monitor.Enter(lockObject = LicenseGuard.SyncRoot, ref lockTaken);
                    State.SeatCount++;
                    LicenseService.GetInstance().SetExecutionCount(State.SeatCount);
                    LicenseGuard.SaveLicense(ref State, LicenseType, true, null);
                    if (State.SeatCount >= Settings.CheckInterval)
                    {
                        // ViolationReported limits this instance to a single increment of the
                        // shared attempt counter.
                        if (!ViolationReported)
                        {
                            Counter.Attempts++;
                            ViolationReported = true;
                        }
                        // This is the same attempt rule as in CheckTrial, read from Settings: with
                        // AllowPrint, enforcement waits until Attempts reaches MaxAttempts;
                        // without it, one attempt is enough.
                        if (Settings.AllowPrint && Counter.MaxAttempts <= Counter.Attempts || !Settings.AllowPrint && Counter.Attempts > 0)
                        {
                            if (Settings != null && Settings.AllowPlugins)
                            {
                                LicenseService.GetInstance().SetActivationResult(ActivationHost.ActivationResult.LimitExceededExtended);
                            }
                            else
                            {
                                LicenseService.GetInstance().SetActivationResult(ActivationHost.ActivationResult.LimitExceeded);
                            }
                            if (LicenseService.GetInstance().GetStorageKind() == StorageKind.HDD)
                            {
                                LicenseService.GetInstance().SaveToDisk(LicenseService.GetInstance().GetLicenseData());
                            }
                            if (LicenseService.GetInstance().GetStorageKind() == StorageKind.ExternalAssembly)
                            {
                                LicenseService.GetInstance().SaveToAssembly(LicenseService.GetInstance().GetLicenseData());
                            }
                            // Stops the limiter's own timer before any message or termination.
                            ExpiryTimer.Dispose();
                            if (Settings.AllowAnalytics)
                            {
                                // At the moment the limit is first reached, SeatCount equals
                                // CheckInterval, so remaining is 0; the clamp covers later
                                // overruns.
                                remaining = Settings.CheckInterval - State.SeatCount;
                                if (remaining < 0)
                                {
                                    remaining = 0;
                                }
                                // The template comes from Settings.AppName, and its placeholders
                                // take the run count, the limit and the runs remaining.
                                message = Settings.AppName;
                                message = message.Replace(ConfigKeys.SettingKey25, State.SeatCount.ToString());
                                message = message.Replace(ConfigKeys.SettingKey26, Settings.CheckInterval.ToString());
                                message = message.Replace(ConfigKeys.SettingKey17, remaining.ToString());
                                if (Settings.AllowSave)
                                {
                                    if (IsValid)
                                    {
                                        KeepAliveTimer.ReminderTimer = new Timer(new KeepAliveTimer().OnReminder, null, TimerDueMs, 30000);
                                    }
                                    try
                                    {
                                        EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                                    }
                                    catch
                                    {
                                    }
                                }
                                ShowMessage(message);
                            }
                            // Unlike CheckTrial there is no return here, so control reaches the
                            // finally block either way.
                            if (Settings.AllowSave)
                            {
                                try
                                {
                                    TerminateProcess(GetCurrentProcess(), 1);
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

            [MethodImpl(MethodImplOptions.NoInlining)]
            static ExecutionLimiter()
            {
                ComponentInitializer.Initialize();
            }

            /// <summary>
            /// Holds the current limiter; ReleaseInstance sets it back to null.
            /// </summary>
            internal static ExecutionLimiter Instance;

            internal Timer ExpiryTimer;

            private LicenseData3 Settings;

            private LicenseData2 State;

            /// <summary>
            /// Attempts and MaxAttempts here drive the enforcement test in EnforceLimit.
            /// </summary>
            internal RetryCounters Counter;

            private bool ViolationReported;

            private Type LicenseType;

            private byte[] DataBytes;

            private byte[] AuxBytes;
        }

        /// <summary>
        /// The LicenseProvider attribute names LicenseGuard, so when LicenseManager validates this
        /// type, LicenseGuard is asked for the license.
        /// </summary>
        [LicenseProvider(typeof(LicenseGuard))]
        private class LicenseValidator
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            private void ValidateLicense()
            {
                // LicenseManager.Validate throws a LicenseException when no valid license is
                // granted for the type resolved here.
                LicenseManager.Validate(Type.GetTypeFromHandle(HandleResolver.ResolveTypeHandle(33554468)));
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseValidator()
            {
                ComponentInitializer.Initialize();
            }
        }

        /// <summary>
        /// This is the License object handed out with a key string; LicenseKey returns exactly the
        /// key given to the constructor, and Dispose releases nothing.
        /// </summary>
        private class LicenseHandle : License
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseHandle(object owner, string key)
            {
                ComponentInitializer.Initialize();
                Owner = owner;
                keyText = key;
            }

            public override string LicenseKey
            {
                [MethodImpl(MethodImplOptions.NoInlining)]
                get
                {
                    return keyText;
                }
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            public override void Dispose()
            {
            }

            private object Owner;

            private string keyText;
        }

        internal partial class LicenseHolder2 : RSA
        {
            /// <summary>
            /// The default sets KeySizeBits to 256.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseHolder2()
            {
                ComponentInitializer.Initialize();
                KeySizeBits = 256;
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseHolder2(int keySize)
            {
                ComponentInitializer.Initialize();
                // Stores keySize divided by eight, so 2048 gives 256, the same value the default
                // constructor sets.
                KeySizeBits = keySize / 8;
            }

            /// <summary>
            /// Fills the key-part fields from XML. Reading stops and returns at the end of input
            /// (XmlNodeType.None). Each element is matched against eight expected names in turn, an
            /// element with no match has its text skipped, an end tag is consumed, and any other
            /// node kind throws ArgumentException.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            public override void FromXmlString(string xmlString)
            {
                StringReader stringReader = new StringReader(xmlString);
                XmlTextReader reader = new XmlTextReader(stringReader);
                // With DTD processing prohibited, input that contains a DTD makes the reader throw
                // instead of processing it.
                reader.DtdProcessing = DtdProcessing.Prohibit;
                PrivateD = null;
                // Every part starts as null, so a part whose element is absent from the XML stays
                // null after parsing.
                Modulus = Exponent = PrimeP = PrimeQ = ExponentP = ExponentQ = InverseQ = null;
                while (true)
                {
                    XmlNodeType nodeType = reader.MoveToContent();
                    switch (nodeType)
                    {
                        case XmlNodeType.None:
                            return;
                        case XmlNodeType.Element:
                            {
                                string name = reader.Name;
                                // Each TryReadValue call gets the current element name and one
                                // expected name; the first call that returns true ends handling of
                                // this element, and the loop moves on.
                                if (TryReadValue(reader, name, EmbeddedResourceDecryptor.GetString(1064), ref Modulus))
                                {
                                    continue;
                                }
                                if (TryReadValue(reader, name, EmbeddedResourceDecryptor.GetString(1068), ref Exponent))
                                {
                                    continue;
                                }
                                if (TryReadValue(reader, name, EmbeddedResourceDecryptor.GetString(1072), ref PrimeP))
                                {
                                    continue;
                                }
                                if (TryReadValue(reader, name, EmbeddedResourceDecryptor.GetString(1076), ref PrimeQ))
                                {
                                    continue;
                                }
                                if (TryReadValue(reader, name, EmbeddedResourceDecryptor.GetString(1080), ref ExponentP))
                                {
                                    continue;
                                }
                                if (TryReadValue(reader, name, EmbeddedResourceDecryptor.GetString(1084), ref ExponentQ))
                                {
                                    continue;
                                }
                                if (TryReadValue(reader, name, EmbeddedResourceDecryptor.GetString(1088), ref InverseQ))
                                {
                                    continue;
                                }
                                if (TryReadValue(reader, name, EmbeddedResourceDecryptor.GetString(656), ref PrivateD))
                                {
                                    continue;
                                }
                                // An element with no matching name has its text read and
                                // discarded, so parsing continues past it.
                                reader.ReadString();
                                continue;
                            }
                        // An end tag, such as the root's closing tag, leaves the switch so that
                        // ReadEndElement below consumes it.
                        case XmlNodeType.EndElement:
                            break;
                        default:
                            throw new ArgumentException();
                    }
                    reader.ReadEndElement();
                }
            }

            internal static byte[] DefaultKeyBytes;

            internal int KeySizeBits;

            /// <summary>
            /// Modulus and the fields below hold the parts read by FromXmlString, each null until
            /// its element is found.
            /// </summary>
            internal SequenceSolver Modulus;

            internal SequenceSolver Exponent;

            internal SequenceSolver PrimeP;

            internal SequenceSolver PrimeQ;

            internal SequenceSolver ExponentP;

            internal SequenceSolver ExponentQ;

            internal SequenceSolver InverseQ;

            internal SequenceSolver PrivateD;

            private const int FlagPrimary = 1;

            private const int FlagSecondary = 2;
        }
    }
}
