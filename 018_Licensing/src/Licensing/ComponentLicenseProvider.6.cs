/*
 * Enforces limits on a licensed component and reads RSA key material. TrialChecker.CheckTrial
 * counts elapsed trial days and LicenseRenewer.CheckUsage counts uses; both match the
 * TimerCallback signature and take the shared SyncRoot lock. Each saves updated usage through
 * SaveLicense and the LicenseCore singleton. Past the configured limit, each sets the status to
 * renewal-required or expired and saves it to disk or an external assembly. It then disposes its
 * own timer and, depending on settings, shows a filled-in message, disables the main window and
 * ends the process. LicenseState parses RSA parameters from XML.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Runtime.CompilerServices;
using System.Security.Cryptography;
using System.Threading;
using System.Xml;
using App.Resources;
using Locking;

namespace Licensing
{
    internal partial class ComponentLicenseProvider : LicenseProvider
    {
		/// <summary>
		/// The attribute makes ComponentLicenseProvider the license provider that LicenseManager
		/// consults for this nested type.
		/// </summary>
		[LicenseProvider(typeof(ComponentLicenseProvider))]
		private class LicenseValidator
		{
            [MethodImpl(MethodImplOptions.NoInlining)]
            private void ValidateLicense()
			{
				// LicenseManager.Validate asks the provider registered for the given type for a
				// license and throws LicenseException when none is granted, so this call throws
				// instead of returning false.
				LicenseManager.Validate(typeof(ComponentLicenseProvider));
			}
		}


		/// <summary>
		/// Provides a license object for a licensed object type.
		/// </summary>
		private class ProviderLicense : License
		{
            /// <summary>
            /// The object the license was issued for, as passed by the provider.
            /// </summary>
            private object owner;
            private string licenseKey;
			[MethodImpl(MethodImplOptions.NoInlining)]
			public ProviderLicense(object owner, string licenseKey)
			{
                this.owner = owner;
				this.licenseKey = licenseKey;
			}

			/// <summary>
			/// Returns the key passed to the constructor unchanged, so it may be null if the caller
			/// passed null.
			/// </summary>
			public override string LicenseKey
			{
				[MethodImpl(MethodImplOptions.NoInlining)]
				get
				{
					return licenseKey;
				}
			}

			/// <summary>
			/// Has no effect, so a caller may dispose the license any number of times.
			/// </summary>
			[MethodImpl(MethodImplOptions.NoInlining)]
			public override void Dispose()
			{
			}
        }

        private partial class TrialChecker
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void CheckTrial(object state)
            {
                // Monitor.Enter with the lockTaken flag ensures the finally block releases
                // SyncRoot only if it was actually acquired, even when Enter itself is
                // interrupted.
                object lockObject = null;
                bool lockTaken = false;
                try
                {
                    System.Threading.Monitor.Enter(lockObject = ComponentLicenseProvider.SyncRoot, ref lockTaken);
                    int previousDays = usage.TrialDays;
                    // The sum differs from TrialDays whenever at least one whole day separates now
                    // from LastCheckDate, in either direction. For example, with TrialDays 5 and
                    // the last check 3 days ago, 8 differs from 5 and an update follows; within
                    // the same day nothing is written.
                    if (previousDays != usage.TrialDays + Math.Abs(DateTime.Now.Subtract(usage.LastCheckDate).Days))
                    {
                        DateTime now = DateTime.Now;
                        // Days are added only when the clock is later than the last check. If the
                        // clock has moved back, the absolute gap is ignored, but the date below is
                        // still reset.
                        if (now.CompareTo(usage.LastCheckDate) > 0)
                        {
                            usage.TrialDays = usage.TrialDays + Math.Abs(DateTime.Now.Subtract(usage.LastCheckDate).Days);
                        }
                        {
                            DateTime today = DateTime.Now;
                            // The stored date is truncated to midnight, so later gaps are measured
                            // from the start of the check day.
                            usage.LastCheckDate = new DateTime(today.Year, DateTime.Now.Month, DateTime.Now.Day);
                            LicenseCore.GetInstance().SetTrialDays(usage.TrialDays);

                            // The count is persisted before the limit test, so elapsed days are
                            // saved even if enforcement below fails.
                            ComponentLicenseProvider.SaveLicense(ref usage, hostType, true, null);
                        }
                    }
                    // NumberOption28 acts as the trial-day limit here. With a limit of 30, the
                    // 31st counted day is the first that triggers enforcement.
                    if (usage.TrialDays > config.NumberOption28)
                    {
                        // The counted flag makes this instance add at most one notification to the
                        // shared counter, however often the timer fires.
                        if (!counted)
                        {
                            counter.NotificationCount++;
                            counted = true;
                        }
                        // && binds tighter than ||. With AllowHeadless, enforcement waits until
                        // the count reaches NotificationLimit. Without it, a positive count is
                        // enough, which the increment above guarantees on its first pass.
                        if (config.AllowHeadless && counter.NotificationLimit <= counter.NotificationCount || !config.AllowHeadless && counter.NotificationCount > 0)
                        {
                            try
                            {
                                // With AllowRenewal the status becomes RenewalRequired; otherwise
                                // it is Expired.
                                if (config != null && config.AllowRenewal)
                                {
                                    LicenseCore.GetInstance().SetStatus(LicenseStatus.RenewalRequired);
                                }
                                else
                                {
                                    LicenseCore.GetInstance().SetStatus(LicenseStatus.Expired);
                                }
                                // The status is written back only to the current storage source,
                                // HDD or an external assembly. Any other source keeps the new
                                // status in memory only.
                                if (LicenseCore.GetInstance().GetStorageSource() == StorageSource.HDD)
                                {
                                    LicenseCore.GetInstance().SaveToHdd(LicenseCore.GetInstance().GetData());
                                }
                                if (LicenseCore.GetInstance().GetStorageSource() == StorageSource.ExternalAssembly)
                                {
                                    LicenseCore.GetInstance().SaveToAssembly(LicenseCore.GetInstance().GetData());
                                }
                                // Stopping the reminder timer keeps the expiry path from running
                                // again on later ticks.
                                reminderTimer.Dispose();
                                if (config.AllowTimeRollback)
                                {
                                    // Remaining days are clamped at zero. With a limit of 30 and
                                    // 33 days used, -3 becomes 0.
                                    int remainingDays = config.NumberOption28 - usage.TrialDays;
                                    if (remainingDays < 0)
                                        remainingDays = 0;
                                    // ErrorTitle serves as a template whose placeholders receive
                                    // days used, the limit and the days left.
                                    string message = config.ErrorTitle;
                                    message = message.Replace(ComponentLicenseProvider.SettingNames.BuildKey, usage.TrialDays.ToString());
                                    message = message.Replace(ComponentLicenseProvider.SettingNames.RenewalKey, config.NumberOption28.ToString());
                                    message = message.Replace(ComponentLicenseProvider.SettingNames.TrialKey, remainingDays.ToString());
                                    if (config.AllowRemoteDesktop)
                                    {
                                        if (ComponentLicenseProvider.IsTrialMode)
                                        {
                                            // Starts a repeating timer that first fires after
                                            // ErrorCode milliseconds and then every 30000 ms (30
                                            // seconds). It is stored in a static field so the
                                            // timer object stays referenced.
                                            TimerCallbackHandler.ActiveTimer = new System.Threading.Timer(new TimerCallback(new TimerCallbackHandler().OnTimer), null, ComponentLicenseProvider.ErrorCode, 30000);
                                        }
                                        try
                                        {
                                            // Disabling the main window blocks user input to the
                                            // application while the message is shown. Failures are
                                            // ignored, for example when the process has no window.
                                            ComponentLicenseProvider.EnableWindow(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, false);
                                        }
                                        catch
                                        {
                                        }
                                    }
                                    ComponentLicenseProvider.ShowMessage(message);
                                }
                                if (config.AllowRemoteDesktop)
                                {
                                    try
                                    {
                                        // Ends the current process with exit code 1. When
                                        // AllowRemoteDesktop is off, execution continues and only
                                        // the status change and message remain.
                                        ComponentLicenseProvider.TerminateProcess(ComponentLicenseProvider.GetCurrentProcess(), 1);
                                    }
                                    catch
                                    {
                                    }
                                    // Leaving here still runs the finally block, so the lock is
                                    // released.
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
                        System.Threading.Monitor.Exit(lockObject);
                    }
                }
            }
        }

        /// <summary>
        /// Enforces a use-count limit in the same way CheckTrial enforces a day limit, but each
        /// call counts as one use.
        /// </summary>
        private class LicenseRenewer
        {
            /// <summary>
            /// The static reference to the current renewer; Dispose2 clears it.
            /// </summary>
            internal static ComponentLicenseProvider.LicenseRenewer instance;
            internal System.Threading.Timer renewTimer;
            private ComponentLicenseProvider.LicenseSettings config;
            private ComponentLicenseProvider.LicenseData usage;
            internal ComponentLicenseProvider.LicenseCounter counter;
            private bool counted;
            private Type hostType;
            private byte[] keyData;
            private byte[] iv;
            [MethodImpl(MethodImplOptions.NoInlining)]
            public void Dispose2()
            {
                if (renewTimer != null)
                    renewTimer.Dispose();
                // Clearing the static reference after disposing the timer lets a new renewer be
                // created later.
                instance = null;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseRenewer(ComponentLicenseProvider.LicenseSettings config, ComponentLicenseProvider.LicenseData usage, Type hostType, byte[] keyData, byte[] iv)
            {
              // The key fields are first set to empty arrays and then replaced by the arguments,
              // which are stored as given.
              byte[] empty = new byte[0];
				this.keyData = empty;
				this.iv = empty;
                this.config = config;
                this.usage = usage;
                this.hostType = hostType;
                this.keyData = keyData;
                this.iv = iv;
			}
            [MethodImpl(MethodImplOptions.NoInlining)]
            internal void CheckUsage(object state)
            {
                object lockObject = null;
                bool lockTaken = false;
                try
                {
                    System.Threading.Monitor.Enter(lockObject = ComponentLicenseProvider.SyncRoot, ref lockTaken);
                    // Each call adds one use and persists it at once, before the limit test.
                    usage.SecondaryScore++;
                    LicenseCore.GetInstance().SetUseCount(usage.SecondaryScore);

                    ComponentLicenseProvider.SaveLicense(ref usage, hostType, true, null);
                    // CacheMinutes serves as the use limit. With a value of 10, the tenth call
                    // triggers enforcement.
                    if (usage.SecondaryScore >= config.CacheMinutes)
                    {
                        if (!counted)
                        {
                            counter.NotificationCount++;
                            counted = true;
                        }
                        // Same gating as CheckTrial: with AllowHeadless the shared count must
                        // reach NotificationLimit; without it, any positive count passes.
                        if (config.AllowHeadless &&
                            counter.NotificationLimit <= counter.NotificationCount ||
                            !config.AllowHeadless &&
                            counter.NotificationCount > 0)
                        {
                                // There is no catch around this block, so an exception here
                                // propagates to the timer thread after the finally block releases
                                // the lock.
                                if (config != null && config.AllowRenewal)
                                {
                                    LicenseCore.GetInstance().SetStatus(LicenseStatus.RenewalRequired);
                                }
                                else
                                {
                                    LicenseCore.GetInstance().SetStatus(LicenseStatus.Expired);
                                }
                                    if (LicenseCore.GetInstance().GetStorageSource() == StorageSource.HDD)
                                    {
                                        LicenseCore.GetInstance().SaveToHdd(LicenseCore.GetInstance().GetData());
                                    }
                                    if (LicenseCore.GetInstance().GetStorageSource() == StorageSource.ExternalAssembly)
                                    {
                                        LicenseCore.GetInstance().SaveToAssembly(LicenseCore.GetInstance().GetData());
                                    }
                                    // Disposing renewTimer stops further calls, but the static
                                    // instance stays set until Dispose2 runs.
                                    renewTimer.Dispose();
                                    if (config.AllowAutoRenew)
                                    {
                                        // Remaining uses are clamped at zero, as the remaining
                                        // days are in CheckTrial.
                                        int remainingUses = config.CacheMinutes - usage.SecondaryScore;
                                        if (remainingUses < 0)
                                            remainingUses = 0;
                                        // RenewUrl is used as the message template, and its
                                        // placeholders receive uses so far, the limit and the uses
                                        // left.
                                        string message = config.RenewUrl;
                                        message = message.Replace(ComponentLicenseProvider.SettingNames.WarningKey, usage.SecondaryScore.ToString());
                                        message = message.Replace(ComponentLicenseProvider.SettingNames.GraceKey, config.CacheMinutes.ToString());
                                        message = message.Replace(ComponentLicenseProvider.SettingNames.UpgradeKey, remainingUses.ToString());
                                        if (config.AllowRemoteDesktop)
                                        {
                                            if (ComponentLicenseProvider.IsTrialMode)
                                            {
                                                TimerCallbackHandler.ActiveTimer = new System.Threading.Timer(new TimerCallback(new TimerCallbackHandler().OnTimer), null, ComponentLicenseProvider.ErrorCode, 30000);
                                            }
                                            try
                                            {
                                        ComponentLicenseProvider.EnableWindow(System.Diagnostics.Process.GetCurrentProcess().MainWindowHandle, false);
                                            }
                                            catch
                                            {
                                            }
                                        }
                                        // The message is shown after the window has been disabled,
                                        // if AllowRemoteDesktop is set.
                                        ComponentLicenseProvider.ShowMessage(message);
                                    }
                                    if (config.AllowRemoteDesktop)
                                    {
                                        try
                                        {
                                            // Unlike CheckTrial, there is no return after this
                                            // call; the method simply reaches its end.
                                            ComponentLicenseProvider.TerminateProcess(ComponentLicenseProvider.GetCurrentProcess(), 1);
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
                        System.Threading.Monitor.Exit(lockObject);
                    }
                }
            }
        }
		internal partial class LicenseState : RSA
		{
            private const int PrivateKeyFormat = 0x1;
            private const int PublicKeyFormat = 0x2;
            /// <summary>
            /// A shared exponent value available to every instance.
            /// </summary>
            internal static byte[] defaultExponent;
            /// <summary>
            /// The key size is stored in bytes. The default of 256 matches what the bits
            /// constructor gives for a 2048-bit key.
            /// </summary>
            internal int keySize;
            internal FibonacciMatrix modulus;
            internal FibonacciMatrix exponent;
            internal FibonacciMatrix p;
            internal FibonacciMatrix q;
            internal FibonacciMatrix dp;
            internal FibonacciMatrix dq;
            internal FibonacciMatrix inverseQ;
            internal FibonacciMatrix d;
            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseState() {
                this.keySize = 256;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            public LicenseState(int bits) {
              // Converts bits to bytes by integer division, so 2048 becomes 256 and any remainder
              // below 8 bits is dropped.
              this.keySize = bits / 8;
            }
            [MethodImpl(MethodImplOptions.NoInlining)]
            public override void FromXmlString(string xml) {
                StringReader stringReader = new StringReader(xml);
                XmlTextReader reader = new XmlTextReader(stringReader);
                // A null XmlResolver stops the reader from fetching external entities or DTDs
                // referenced by the input.
                reader.XmlResolver = null;
                this.d = null;
                // All parameters are reset first, so an element missing from the new XML stays
                // null and no value survives from an earlier key.
                this.modulus = this.exponent = this.p = this.q = this.dp = this.dq = this.inverseQ = null;
                while (true) {
                    // MoveToContent skips whitespace, comments and processing instructions. At end
                    // of input it returns None, which is the only normal exit.
                    XmlNodeType nodeType = reader.MoveToContent();
                    switch (nodeType)
                    {
                    case XmlNodeType.None:
                        return;
                    case XmlNodeType.Element:
                        string name = reader.Name;
                        // Each TryReadElement call compares the element name with one decoded
                        // name. A true result continues the loop; otherwise the next parameter is
                        // tried.
                        if (this.TryReadElement(reader, name, KeyValidator.DecodeResourceString(812), ref this.modulus)) continue;
                        if (this.TryReadElement(reader, name, KeyValidator.DecodeResourceString(816), ref this.exponent)) continue;
                        if (this.TryReadElement(reader, name, KeyValidator.DecodeResourceString(820), ref this.p)) continue;
                        if (this.TryReadElement(reader, name, KeyValidator.DecodeResourceString(824), ref this.q)) continue;
                        if (this.TryReadElement(reader, name, KeyValidator.DecodeResourceString(828), ref this.dp)) continue;
                        if (this.TryReadElement(reader, name, KeyValidator.DecodeResourceString(832), ref this.dq)) continue;
                        if (this.TryReadElement(reader, name, KeyValidator.DecodeResourceString(836), ref this.inverseQ)) continue;
                        if (this.TryReadElement(reader, name, KeyValidator.DecodeResourceString(404), ref this.d)) continue;
                        // An element that matches no parameter name has its text skipped, so
                        // unknown elements are tolerated.
                        reader.ReadString();
                        continue;
                    case XmlNodeType.EndElement:
                        // Consumes closing tags, including the root's, and the loop goes on to the
                        // next node.
                        reader.ReadEndElement();
                        break;
                    default:
                        // Any other node type, such as text outside an element, is rejected as
                        // invalid key XML.
                        throw new ArgumentException();
                    }
                }
            }
        }
    }
}
