/*
 * Runs timer-driven checks that enforce trial limits, and defines the license and key types the
 * provider uses. TrialExpiryChecker.CheckExpiry advances a saved day count from the last recorded
 * date, and UsageLimitChecker.CountUsage adds one use per call. Both hold the outer SyncRoot lock
 * and save their state. Once past the limit and the expiry-count rule, each marks the session
 * license expired, writes it back to its storage, stops its own timer, and may show a message,
 * disable the main window and end the process. LicenseValidator routes LicenseManager validation
 * to RuntimeLicenseProvider, and KeyTable, an RSA subclass, loads its key parameters from XML.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Threading;
using System.Xml;
using App.Resources2;
using LicenseLocking;

namespace Licensing
{
    internal partial class RuntimeLicenseProvider : LicenseProvider
    {
        private partial class TrialExpiryChecker
        {
            /// <summary>
            /// Timer callback, so timerState is ignored. The lock serializes it with other
            /// callbacks that touch the same saved state, so the read-update-save of DaysUsed and
            /// LastDate cannot interleave.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void CheckExpiry(object timerState)
            {
                int previousDays;
                DateTime today;
                int daysLeft;
                string message;
                lock (SyncRoot)
                {
                    // previousDays equals DaysUsed here, so the test below holds whenever the
                    // whole-day gap between now and LastDate is non-zero, in either direction.
                    previousDays = state.DaysUsed;
                    if (previousDays != state.DaysUsed + Math.Abs(DateTime.Now.Subtract(state.LastDate).Days))
                    {
                        DateTime now = DateTime.Now;
                        // Days are added only when the clock is after LastDate; if the clock moved
                        // backwards, nothing is added but LastDate is still reset to today below.
                        if (now.CompareTo(state.LastDate) > 0)
                        {
                            // Example: LastDate at midnight and now 2 days 5 hours later gives
                            // Days = 2, so DaysUsed rises by 2.
                            state.DaysUsed += Math.Abs(DateTime.Now.Subtract(state.LastDate).Days);
                        }
                        DateTime current = DateTime.Now;
                        // Truncated to midnight so the next check measures whole days from the
                        // start of today rather than from this callback's time of day.
                        today = new DateTime(current.Year, current.Month, current.Day);
                        state.LastDate = today;
                        // The session gets the new count before the state is persisted, so both
                        // hold the same value.
                        LicenseSession.Current().SetDaysUsed(state.DaysUsed);
                        SaveState(ref state, stateType, true, null);
                    }
                    // config.BuildNumber acts as the day limit; the trial is over only once
                    // DaysUsed exceeds it, so a limit of 30 still allows day 30.
                    if (state.DaysUsed > config.BuildNumber)
                    {
                        // The timer fires repeatedly, and this flag makes this checker add to
                        // ExpiredCount at most once.
                        if (!counted)
                        {
                            Counters.ExpiredCount++;
                            counted = true;
                        }
                        // When offline use is allowed, expiry needs ExpiredCount to reach
                        // ExpiredThreshold, so a threshold of 2 with a count of 1 does nothing
                        // yet. Otherwise a single count is enough.
                        if (config.IsAllowedOffline && Counters.ExpiredThreshold <= Counters.ExpiredCount || !config.IsAllowedOffline && Counters.ExpiredCount > 0)
                        {
                            // Every failure inside is swallowed, so an exception from saving,
                            // messaging or process calls never escapes the timer callback, where
                            // it would otherwise end the process.
                            try
                            {
                                if (config != null && config.IsFloating)
                                {
                                    LicenseSession.Current().SetLicenseInfo(LicenseInfo.FloatingExpired);
                                }
                                else
                                {
                                    LicenseSession.Current().SetLicenseInfo(LicenseInfo.Expired);
                                }
                                // The expired license data is written back only to the storage
                                // kind the session reports; other kinds are left unchanged.
                                if (LicenseSession.Current().GetStorageKind() == StorageKind.HardDisk)
                                {
                                    LicenseSession.Current().SaveToHardDisk(LicenseSession.Current().GetLicenseData());
                                }
                                if (LicenseSession.Current().GetStorageKind() == StorageKind.ExternalAssembly)
                                {
                                    LicenseSession.Current().SaveToAssembly(LicenseSession.Current().GetLicenseData());
                                }
                                // Disposing the timer stops further checks, so the expiry handling
                                // below normally runs once.
                                CheckTimer.Dispose();
                                if (config.IsGovernment)
                                {
                                    // Clamped at zero: with 35 days used and a limit of 30, the
                                    // message reports 0 days left rather than -5.
                                    daysLeft = config.BuildNumber - state.DaysUsed;
                                    if (daysLeft < 0)
                                    {
                                        daysLeft = 0;
                                    }
                                    // config.ProductCode serves as the message template; each
                                    // token is replaced with its number as text.
                                    message = config.ProductCode;
                                    message = message.Replace(MessageTokens.DaysUsedToken, state.DaysUsed.ToString());
                                    message = message.Replace(MessageTokens.DaysLimitToken, config.BuildNumber.ToString());
                                    message = message.Replace(MessageTokens.DaysLeftToken, daysLeft.ToString());
                                    if (config.IsStudent)
                                    {
                                        if (IsLicensed)
                                        {
                                            // Starts a timer that first fires after Status
                                            // milliseconds and then every 30 seconds, calling
                                            // TimerCallbackHost.OnTimer.
                                            TimerCallbackHost.ShutdownTimer = new System.Threading.Timer(new TimerCallback(new TimerCallbackHost().OnTimer), null, Status, 30000);
                                        }
                                        try
                                        {
                                            // Disabling the main window blocks input while the
                                            // message is shown; a failure here is ignored so the
                                            // message still appears.
                                            EnableWindow(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, false);
                                        }
                                        catch
                                        {
                                        }
                                    }
                                    ShowMessage(message);
                                }
                                // This runs whether or not a message was shown; the process is
                                // ended with exit code 1 and any failure doing so is ignored.
                                if (config.IsStudent)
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

            [MethodImpl(MethodImplOptions.NoInlining)]
            static TrialExpiryChecker()
            {
                f.Bootstrap.Initialize();
            }
        }

        /// <summary>
        /// Counts uses instead of days, one per timer callback, and applies the same expiry rules
        /// as the trial check.
        /// </summary>
        private class UsageLimitChecker
        {
            /// <summary>
            /// Static handle to the active checker, cleared by ReleaseInstance.
            /// </summary>
            internal static UsageLimitChecker Instance;

            /// <summary>
            /// Disposes the timer only if one was assigned, so it can be called before the timer
            /// exists.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            public void ReleaseInstance()
            {
                if (UsageTimer != null)
                {
                    UsageTimer.Dispose();
                }
                Instance = null;
            }

            internal System.Threading.Timer UsageTimer;

            private LicenseConfig config;

            private UsageState state;

            internal UsageCounters Counters;

            /// <summary>
            /// Set on the first over-limit callback so ExpiredCount grows by one per checker, not
            /// per callback.
            /// </summary>
            private bool counted;

            private Type stateType;

            private byte[] ModulusBytes;

            private byte[] ExponentBytes;

            [MethodImpl(MethodImplOptions.NoInlining)]
            public UsageLimitChecker(LicenseConfig config, UsageState state, Type stateType, byte[] modulus, byte[] exponent)
            {
                f.Bootstrap.Initialize();
                ModulusBytes = new byte[0];
                ExponentBytes = new byte[0];
                this.config = config;
                this.state = state;
                this.stateType = stateType;
                ModulusBytes = modulus;
                ExponentBytes = exponent;
            }

            /// <summary>
            /// Each call counts one use and saves it at once, so uses survive a restart even if the
            /// limit is never reached.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void CountUsage(object timerState)
            {
                int usesLeft;
                string message;
                lock (SyncRoot)
                {
                    state.UseCount++;
                    LicenseSession.Current().SetUseCount(state.UseCount);
                    SaveState(ref state, stateType, true, null);
                    // Expiry starts when the count reaches the limit, not after it: with
                    // ConcurrentLimit 10, the 10th call triggers it.
                    if (state.UseCount >= config.ConcurrentLimit)
                    {
                        if (!counted)
                        {
                            Counters.ExpiredCount++;
                            counted = true;
                        }
                        // Same threshold rule as the day check: with offline use allowed
                        // ExpiredThreshold must be reached, otherwise any counted expiry triggers.
                        if (config.IsAllowedOffline && Counters.ExpiredThreshold <= Counters.ExpiredCount || !config.IsAllowedOffline && Counters.ExpiredCount > 0)
                        {
                            // Unlike the day check, this block has no surrounding try, so an
                            // exception from the session or from disposing the timer propagates
                            // out of the callback.
                            if (config != null && config.IsFloating)
                            {
                                LicenseSession.Current().SetLicenseInfo(LicenseInfo.FloatingExpired);
                            }
                            else
                            {
                                LicenseSession.Current().SetLicenseInfo(LicenseInfo.Expired);
                            }
                            if (LicenseSession.Current().GetStorageKind() == StorageKind.HardDisk)
                            {
                                LicenseSession.Current().SaveToHardDisk(LicenseSession.Current().GetLicenseData());
                            }
                            if (LicenseSession.Current().GetStorageKind() == StorageKind.ExternalAssembly)
                            {
                                LicenseSession.Current().SaveToAssembly(LicenseSession.Current().GetLicenseData());
                            }
                            // Stops further counting once the license has been marked expired.
                            UsageTimer.Dispose();
                            if (config.IsTeam)
                            {
                                // Clamped at zero so the message never shows a negative number of
                                // uses left.
                                usesLeft = config.ConcurrentLimit - state.UseCount;
                                if (usesLeft < 0)
                                {
                                    usesLeft = 0;
                                }
                                // config.MachineId is used here as the message template, filled
                                // with the use count, the limit and the uses left.
                                message = config.MachineId;
                                message = message.Replace(MessageTokens.UsesToken, state.UseCount.ToString());
                                message = message.Replace(MessageTokens.UsesLimitToken, config.ConcurrentLimit.ToString());
                                message = message.Replace(MessageTokens.UsesLeftToken, usesLeft.ToString());
                                if (config.IsStudent)
                                {
                                    if (IsLicensed)
                                    {
                                        TimerCallbackHost.ShutdownTimer = new System.Threading.Timer(new TimerCallback(new TimerCallbackHost().OnTimer), null, Status, 30000);
                                    }
                                    try
                                    {
                                        EnableWindow(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, false);
                                    }
                                    catch
                                    {
                                    }
                                }
                                ShowMessage(message);
                            }
                            if (config.IsStudent)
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
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            static UsageLimitChecker()
            {
                f.Bootstrap.Initialize();
            }
        }

        /// <summary>
        /// The attribute makes LicenseManager use RuntimeLicenseProvider when this type is
        /// validated.
        /// </summary>
        [LicenseProvider(typeof(RuntimeLicenseProvider))]
        private class LicenseValidator
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            private void ValidateLicense()
            {
                // LicenseManager.Validate throws a LicenseException when the provider returns no
                // valid license for this type.
                LicenseManager.Validate(typeof(LicenseValidator));
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseValidator()
            {
                f.Bootstrap.Initialize();
            }
        }

        /// <summary>
        /// Holds the owner and key given at construction; LicenseKey returns that key, and Dispose
        /// releases nothing.
        /// </summary>
        private class ProviderLicense : License
        {
            private object owner;

            private string key;

            [MethodImpl(MethodImplOptions.NoInlining)]
            public ProviderLicense(object owner, string key)
            {
                f.Bootstrap.Initialize();
                this.owner = owner;
                this.key = key;
            }

            public override string LicenseKey
            {
                [MethodImpl(MethodImplOptions.NoInlining)]
                get
                {
                    return key;
                }
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            public override void Dispose()
            {
            }
        }

        internal partial class KeyTable : RSA
        {
            private const int KeyFormatOne = 1;

            private const int KeyFormatTwo = 2;

            internal static byte[] DefaultKey;

            /// <summary>
            /// Key size in bytes: 256 by default, or bits / 8, so 2048 bits also gives 256.
            /// </summary>
            internal int keySize;

            internal FieldElement Modulus;

            internal FieldElement Exponent;

            internal FieldElement P;

            internal FieldElement Q;

            internal FieldElement DP;

            internal FieldElement DQ;

            internal FieldElement InverseQ;

            internal FieldElement D;

            [MethodImpl(MethodImplOptions.NoInlining)]
            public KeyTable()
            {
                f.Bootstrap.Initialize();
                keySize = 256;
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            public KeyTable(int bits)
            {
                f.Bootstrap.Initialize();
                keySize = bits / 8;
            }

            /// <summary>
            /// All parameters are cleared first, so any parameter missing from the XML stays null
            /// instead of keeping a value from an earlier load.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            public override void FromXmlString(string xmlString)
            {
                StringReader stringReader = new StringReader(xmlString);
                XmlTextReader reader = new XmlTextReader(stringReader);
                // A document that contains a DTD makes the reader throw instead of processing it.
                reader.DtdProcessing = DtdProcessing.Prohibit;
                string name;
                D = null;
                Modulus = Exponent = P = Q = DP = DQ = InverseQ = null;
                while (true)
                {
                    // MoveToContent skips whitespace, comments and processing instructions; None
                    // means the input is exhausted and loading ends.
                    XmlNodeType nodeType = reader.MoveToContent();
                    switch (nodeType)
                    {
                        case XmlNodeType.None:
                            return;
                        case XmlNodeType.Element:
                            name = reader.Name;
                            // Each parameter name is tried in turn; when ReadParameter reports a
                            // match, the loop moves to the next node.
                            if (ReadParameter(reader, name, EmbeddedStringLoader.LookupString(912), ref Modulus))
                            {
                                continue;
                            }
                            if (ReadParameter(reader, name, EmbeddedStringLoader.LookupString(916), ref Exponent))
                            {
                                continue;
                            }
                            if (ReadParameter(reader, name, EmbeddedStringLoader.LookupString(920), ref P))
                            {
                                continue;
                            }
                            if (ReadParameter(reader, name, EmbeddedStringLoader.LookupString(924), ref Q))
                            {
                                continue;
                            }
                            if (ReadParameter(reader, name, EmbeddedStringLoader.LookupString(928), ref DP))
                            {
                                continue;
                            }
                            if (ReadParameter(reader, name, EmbeddedStringLoader.LookupString(932), ref DQ))
                            {
                                continue;
                            }
                            if (ReadParameter(reader, name, EmbeddedStringLoader.LookupString(936), ref InverseQ))
                            {
                                continue;
                            }
                            if (ReadParameter(reader, name, EmbeddedStringLoader.LookupString(508), ref D))
                            {
                                continue;
                            }
                            // An element whose name matches no parameter has its text read and
                            // discarded, so unknown elements are skipped.
                            reader.ReadString();
                            continue;
                        case XmlNodeType.EndElement:
                            // Consumes closing tags, including the root's, so the loop can reach
                            // the end of input.
                            reader.ReadEndElement();
                            continue;
                        default:
                            // Any other content node, such as text directly inside the root
                            // element, makes the XML invalid for this loader.
                            throw new ArgumentException();
                    }
                }
            }
        }
    }
}
