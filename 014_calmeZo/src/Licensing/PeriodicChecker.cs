/*
 * Enforces trial limits on a usage count and on elapsed days, and reads RSA key parts from XML.
 * UsageReporter.CountUsage and PeriodicChecker.CheckExpiry have the TimerCallback shape and both
 * take LicenseKeyProvider.SyncRoot before touching license state. Each raises its counter,
 * persists it through the session and SaveLicense, and on crossing its limit marks the license
 * Revoked or Expired and saves it to its storage kind. Each then stops its own timer and,
 * depending on settings, shows a filled-in message, disables the main window and terminates the
 * process. LicenseHost.FromXmlString fills its key parts element by element.
 */
using System;
using System.CodeDom;
using System.CodeDom.Compiler;
using System.Text;
using System.Windows.Forms;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using System.Security.Cryptography;
using Microsoft.CSharp;
using System.Threading;
using System.Xml;
using Microsoft.Win32;
using System.Runtime.CompilerServices;
using System.Web.Services;
using System.Management;
using System.Net.NetworkInformation;
using Licensing;
using Resources;
using d;
using f;
using EncryptionHelpers;
using System.ServiceModel;


namespace Licensing
{
    internal partial class LicenseKeyProvider : LicenseProvider
    {
        /// <summary>
        /// Holds per-run state for usage-count enforcement: the settings and license data given to
        /// the constructor, the counters checked at the limit, and the timer that drives
        /// CountUsage.
        /// </summary>
        private class UsageReporter
        {
            static UsageReporter()
            {
                // The static constructor runs Bootstrapper.Initialize before any static member of
                // the class is used; the instance constructor calls it again.
                d.Bootstrapper.Initialize();
            }

            /// <summary>
            /// ReleaseInstance sets this to null after stopping the timer, so a new reporter can be
            /// assigned afterwards.
            /// </summary>
            internal static UsageReporter Instance;

            internal System.Threading.Timer PeriodTimer;

            private LicenseKeyProvider.LicenseSettings Settings;

            private LicenseKeyProvider.LicenseData State;

            /// <summary>
            /// CurrentCount is raised at most once by this reporter and compared with MaxCount, or
            /// with zero, to decide whether the limit takes effect.
            /// </summary>
            internal LicenseKeyProvider.TrialCounters Counters;

            /// <summary>
            /// Keeps CurrentCount from rising again when the callback fires after the usage limit
            /// has already been reached.
            /// </summary>
            private bool UsageCounted;

            private Type LicenseType;

            private byte[] PrimaryKey;

            private byte[] SecondaryKey;

            [MethodImpl(MethodImplOptions.NoInlining)]
            public void ReleaseInstance()
            {
                // The timer is only disposed if one was assigned, so calling this before a timer
                // exists does not throw.
                if (PeriodTimer != null)
                {
                    PeriodTimer.Dispose();
                }
                Instance = null;
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            public UsageReporter(LicenseKeyProvider.LicenseSettings settings, LicenseKeyProvider.LicenseData data, Type licenseType, byte[] primaryKey, byte[] secondaryKey)
            {
                d.Bootstrapper.Initialize();
                PrimaryKey = new byte[0];
                SecondaryKey = new byte[0];
                // Only references are stored, so later changes to the caller's key arrays are
                // visible through PrimaryKey and SecondaryKey.
                Settings = settings;
                State = data;
                LicenseType = licenseType;
                PrimaryKey = primaryKey;
                SecondaryKey = secondaryKey;
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void CountUsage(object state)
            {
                int remaining;
                string message;
                bool lockTaken = false;
                object lockObject = default(object);
                try
                {
                    // SyncRoot is also taken by CheckExpiry, so usage and day updates never
                    // interleave; lockTaken is set only once the lock is held, which lets the
                    // finally block skip Exit if Enter failed.
                    Monitor.Enter(lockObject = LicenseKeyProvider.SyncRoot, ref lockTaken);
                    {
                        // Edition serves as the usage counter here: each call adds one, reports
                        // the new value to the session and saves the license at once.
                        State.Edition++;
                        EncryptionHelpers.LicenseSession.GetInstance().UpdateUsageCount(State.Edition);
                        LicenseKeyProvider.SaveLicense(ref State, LicenseType, true, null);
                        // With Level 10, the tenth call sees Edition 10 >= 10 and enters; every
                        // later call enters as well.
                        if (State.Edition >= Settings.Level)
                        {
                            if (!UsageCounted)
                            {
                                Counters.CurrentCount++;
                                UsageCounted = true;
                            }
                            // && binds tighter than ||. With CheckMacAddress set and MaxCount 3, a
                            // CurrentCount of 2 does nothing and 3 triggers; with CheckMacAddress
                            // clear, any positive CurrentCount triggers.
                            if (Settings.CheckMacAddress && Counters.MaxCount <= Counters.CurrentCount || !Settings.CheckMacAddress && Counters.CurrentCount > 0)
                            {
                                // IsRevocable chooses which status is recorded; either way the
                                // stored license is then written back.
                                if (Settings != null && Settings.IsRevocable)
                                {
                                    EncryptionHelpers.LicenseSession.GetInstance().SetStatus(EncryptionHelpers.LicenseStatus.Revoked);
                                }
                                else
                                {
                                    EncryptionHelpers.LicenseSession.GetInstance().SetStatus(EncryptionHelpers.LicenseStatus.Expired);
                                }
                                // Only the HDD and ExternalAssembly storage kinds get an explicit
                                // save here; any other kind keeps only the status set in the
                                // session.
                                if (EncryptionHelpers.LicenseSession.GetInstance().GetStorageKind() == EncryptionHelpers.StorageKind.HDD)
                                {
                                    EncryptionHelpers.LicenseSession.GetInstance().SaveToDisk(EncryptionHelpers.LicenseSession.GetInstance().GetStoredLicense());
                                }
                                if (EncryptionHelpers.LicenseSession.GetInstance().GetStorageKind() == EncryptionHelpers.StorageKind.ExternalAssembly)
                                {
                                    EncryptionHelpers.LicenseSession.GetInstance().SaveToAssembly(EncryptionHelpers.LicenseSession.GetInstance().GetStoredLicense());
                                }
                                // Stops further ticks so the limit handling does not run again on
                                // the next period.
                                PeriodTimer.Dispose();
                                if (Settings.CheckDisplay)
                                {
                                    // The remainder is clamped at zero: Level 10 and Edition 12
                                    // give -2, which becomes 0.
                                    remaining = Settings.Level - State.Edition;
                                    if (remaining < 0)
                                    {
                                        remaining = 0;
                                    }
                                    // The template comes from Settings.Address; the three
                                    // placeholders become the used count, the limit and the
                                    // remainder, e.g. 12, 10 and 0.
                                    message = Settings.Address;
                                    message = message.Replace(LicenseFieldNames.ScopeKey, State.Edition.ToString());
                                    message = message.Replace(LicenseFieldNames.RoleKey, Settings.Level.ToString());
                                    message = message.Replace(LicenseFieldNames.PrefixKey, remaining.ToString());
                                    if (Settings.CheckDiskId)
                                    {
                                        // When licensed, a ReminderCallback timer starts with
                                        // LicenseStatus as its due time and a 30-second period,
                                        // and the main window is disabled; a failure to disable it
                                        // is ignored.
                                        if (LicenseKeyProvider.IsLicensed) ReminderCallback.SharedTimer = new System.Threading.Timer(new System.Threading.TimerCallback(new ReminderCallback().OnTick), null, LicenseKeyProvider.LicenseStatus, 30000);
                                        try
                                        {
                                            LicenseKeyProvider.EnableWindow(Process.GetCurrentProcess().MainWindowHandle, false);
                                        }
                                        catch
                                        {
                                        }
                                    }
                                    // The message is shown before any termination below, so the
                                    // user sees it first.
                                    ShowMessage(message);
                                }
                                if (Settings.CheckDiskId)
                                {
                                    try
                                    {
                                        // Ends the process with exit code 1; any exception from
                                        // the call is swallowed.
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
                finally
                {
                    // Releases SyncRoot only if Enter actually acquired it.
                    if (lockTaken)
                    {
                        Monitor.Exit(lockObject);
                    }
                }
            }
        }



        private partial class PeriodicChecker
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            static PeriodicChecker()
            {
                d.Bootstrapper.Initialize();
            }

            /// <summary>
            /// Tracks elapsed calendar days in State.TrialDays against Settings.GracePeriodDays,
            /// with the same limit handling as CountUsage.
            /// </summary>
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void CheckExpiry(object state)
            {
                int previousDays;
                DateTime today;
                int remaining;
                string message;
                bool lockTaken = false;
                object lockObject = default(object);
                try
                {
                    Monitor.Enter(lockObject = LicenseKeyProvider.SyncRoot, ref lockTaken);
                    // previousDays equals TrialDays, so the test below is true exactly when the
                    // whole days since LastCheckDate are not zero.
                    previousDays = State.TrialDays;
                    // With LastCheckDate at yesterday's midnight and the time now 10:00, Days is
                    // 1, so the values differ and the state is updated.
                    if (previousDays != State.TrialDays + Math.Abs(DateTime.Now.Subtract(State.LastCheckDate).Days))
                    {
                        DateTime now = DateTime.Now;
                        // Days are only added when the clock is past LastCheckDate; if it has
                        // moved back, nothing is added but LastCheckDate is still reset below.
                        if (now.CompareTo(State.LastCheckDate) > 0)
                        {
                            State.TrialDays = State.TrialDays + Math.Abs(DateTime.Now.Subtract(State.LastCheckDate).Days);
                        }
                        {
                            DateTime current = DateTime.Now;
                            // Truncating to midnight makes the next Subtract(...).Days count
                            // calendar days from the start of today.
                            today = new DateTime(current.Year, current.Month, current.Day, 0, 0, 0, 0);
                            State.LastCheckDate = today;
                            // The new day count goes to the session and is saved at once, like the
                            // usage count in CountUsage.
                            EncryptionHelpers.LicenseSession.GetInstance().UpdateTrialDays(State.TrialDays);
                            LicenseKeyProvider.SaveLicense(ref State, LicenseType, true, null);
                        }
                    }
                    // With GracePeriodDays 30, TrialDays 31 is the first value that triggers.
                    if (State.TrialDays > Settings.GracePeriodDays)
                    {
                        // Counted keeps CurrentCount from rising again on later ticks once the
                        // grace period has passed.
                        if (!Counted)
                        {
                            Counters.CurrentCount++;
                            Counted = true;
                        }
                        if (Settings.CheckMacAddress && Counters.MaxCount <= Counters.CurrentCount || !Settings.CheckMacAddress && Counters.CurrentCount > 0)
                        {
                            // Any exception in the expiry handling is swallowed; the finally block
                            // still releases the lock.
                            try
                            {
                                if (Settings != null && Settings.IsRevocable)
                                {
                                    EncryptionHelpers.LicenseSession.GetInstance().SetStatus(EncryptionHelpers.LicenseStatus.Revoked);
                                }
                                else
                                {
                                    EncryptionHelpers.LicenseSession.GetInstance().SetStatus(EncryptionHelpers.LicenseStatus.Expired);
                                }
                                if (EncryptionHelpers.LicenseSession.GetInstance().GetStorageKind() == EncryptionHelpers.StorageKind.HDD)
                                {
                                    EncryptionHelpers.LicenseSession.GetInstance().SaveToDisk(EncryptionHelpers.LicenseSession.GetInstance().GetStoredLicense());
                                }
                                if (EncryptionHelpers.LicenseSession.GetInstance().GetStorageKind() == EncryptionHelpers.StorageKind.ExternalAssembly)
                                {
                                    EncryptionHelpers.LicenseSession.GetInstance().SaveToAssembly(EncryptionHelpers.LicenseSession.GetInstance().GetStoredLicense());
                                }
                                // Stops the expiry timer so this block does not repeat on later
                                // ticks.
                                ExpiryTimer.Dispose();
                                if (Settings.CheckMachineName)
                                {
                                    // Clamped at zero: a grace period of 30 with TrialDays 33
                                    // gives -3, shown as 0.
                                    remaining = Settings.GracePeriodDays - State.TrialDays;
                                    if (remaining < 0)
                                    {
                                        remaining = 0;
                                    }
                                    // The template comes from Settings.Company; the placeholders
                                    // become elapsed days, the grace period and days left.
                                    message = Settings.Company;
                                    message = message.Replace(LicenseFieldNames.ModuleKey, State.TrialDays.ToString());
                                    message = message.Replace(LicenseFieldNames.SuffixKey, Settings.GracePeriodDays.ToString());
                                    message = message.Replace(LicenseFieldNames.FlagKey, remaining.ToString());
                                    if (Settings.CheckDiskId)
                                    {
                                        // Same reminder timer and window disabling as in
                                        // CountUsage, gated here by IsLicensed.
                                        if (IsLicensed) ReminderCallback.SharedTimer = new System.Threading.Timer(new System.Threading.TimerCallback(new ReminderCallback().OnTick), null, LicenseKeyProvider.LicenseStatus, 30000);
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
                                if (Settings.CheckDiskId)
                                {
                                    try
                                    {
                                        TerminateProcess(GetCurrentProcess(), 1);
                                    }
                                    catch
                                    {
                                    }
                                    // Returns once termination has been attempted; the finally
                                    // block still releases the lock.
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
        /// The attribute ties this class to LicenseKeyProvider through the component-model
        /// licensing system.
        /// </summary>
        [LicenseProvider(typeof(LicenseKeyProvider))]
        private class LicenseValidator
        {

            [MethodImpl(MethodImplOptions.NoInlining)]
            private void ValidateLicense()
            {
                // LicenseManager.Validate(Type) throws a LicenseException when no valid license
                // can be granted for the type.
                LicenseManager.Validate(typeof(LicenseHandle));
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseValidator()
            {
                Bootstrapper.Initialize();
            }
        }

        /// <summary>
        /// A License that carries a key string and an owner object; Dispose holds no resources and
        /// does nothing.
        /// </summary>
        private class LicenseHandle : License
        {
            private object owner;
            private string key;

            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseHandle(object owner, string key)
            {
                Bootstrapper.Initialize();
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

        internal partial class LicenseHost : System.Security.Cryptography.RSA
        {
            /// <summary>
            /// Shared by every instance because it is static.
            /// </summary>
            internal static byte[] KeyBytes;

            private const int PublicFlag = 1;
            private const int PrivateFlag = 2;

            internal int KeySize;



            internal LicenseKeyProvider.KeyPart Modulus;

            internal LicenseKeyProvider.KeyPart Exponent;

            internal LicenseKeyProvider.KeyPart PrimeP;

            internal LicenseKeyProvider.KeyPart PrimeQ;

            internal LicenseKeyProvider.KeyPart DP;

            internal LicenseKeyProvider.KeyPart DQ;

            internal LicenseKeyProvider.KeyPart InverseQ;

            internal LicenseKeyProvider.KeyPart D;

            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseHost()
            {
                Bootstrapper.Initialize();
                // The default is 32 * 8 = 256.
                KeySize = 32 * 8;
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseHost(int keySize)
            {
                Bootstrapper.Initialize();
                // The argument is divided by 8, so 2048 is stored as 256.
                KeySize = keySize / 8;
            }

            [MethodImpl(MethodImplOptions.NoInlining)]
            public override void FromXmlString(string xmlString)
            {
                StringReader stringReader = new StringReader(xmlString);
                XmlTextReader reader = new XmlTextReader(stringReader);
                // With no resolver, external entities and DTDs referenced by the XML are not
                // fetched.
                reader.XmlResolver = null;
                // All parts are cleared first, so an element missing from this XML leaves its part
                // null rather than keeping a value from an earlier load.
                Modulus = Exponent = PrimeP = PrimeQ = DP = DQ = InverseQ = D = null;
                while (true)
                {
                    // MoveToContent skips whitespace, comments and processing instructions, and
                    // returns None at the end of input, which ends the parse.
                    XmlNodeType nodeType = reader.MoveToContent();
                    switch (nodeType)
                    {
                        case XmlNodeType.None:
                            {
                                return;
                            }
                        case XmlNodeType.Element:
                            {
                                string name = reader.Name;
                                // Each element name is tried against the key-part names in turn;
                                // the first match reads its value into that part and moves on to
                                // the next node.
                                if (TryReadKeyPart(reader, name, EmbeddedStringReader.GetString(820), ref Modulus))
                                {
                                    continue;
                                }
                                if (TryReadKeyPart(reader, name, EmbeddedStringReader.GetString(824), ref Exponent))
                                {
                                    continue;
                                }
                                if (TryReadKeyPart(reader, name, EmbeddedStringReader.GetString(828), ref PrimeP))
                                {
                                    continue;
                                }
                                if (TryReadKeyPart(reader, name, EmbeddedStringReader.GetString(832), ref PrimeQ))
                                {
                                    continue;
                                }
                                if (TryReadKeyPart(reader, name, EmbeddedStringReader.GetString(836), ref DP))
                                {
                                    continue;
                                }
                                if (TryReadKeyPart(reader, name, EmbeddedStringReader.GetString(840), ref DQ))
                                {
                                    continue;
                                }
                                if (TryReadKeyPart(reader, name, EmbeddedStringReader.GetString(844), ref InverseQ))
                                {
                                    continue;
                                }
                                if (TryReadKeyPart(reader, name, EmbeddedStringReader.GetString(412), ref D))
                                {
                                    continue;
                                }
                                // An element that matches no key part has its text read and
                                // discarded, so unknown elements are skipped.
                                reader.ReadString();
                                continue;
                            }
                        case XmlNodeType.EndElement:
                            {
                                // Consumes a closing tag, such as that of the enclosing root
                                // element, before the loop continues.
                                reader.ReadEndElement();
                                continue;
                            }
                    }
                    // Any other content node, such as text or CDATA outside a recognised element,
                    // causes an ArgumentException.
                    throw new ArgumentException();
                }
            }
        }
    }
}
